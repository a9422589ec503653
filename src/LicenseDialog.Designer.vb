<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class LicenseDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.uiStatusLabel = New System.Windows.Forms.Label()
        Me.uiCloseButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'uiStatusLabel
        '
        Me.uiStatusLabel.Location = New System.Drawing.Point(12, 12)
        Me.uiStatusLabel.Name = "uiStatusLabel"
        Me.uiStatusLabel.Size = New System.Drawing.Size(260, 40)
        Me.uiStatusLabel.TabIndex = 0
        Me.uiStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'uiCloseButton
        '
        Me.uiCloseButton.Location = New System.Drawing.Point(105, 60)
        Me.uiCloseButton.Name = "uiCloseButton"
        Me.uiCloseButton.Size = New System.Drawing.Size(75, 23)
        Me.uiCloseButton.TabIndex = 1
        Me.uiCloseButton.Text = "Close"
        Me.uiCloseButton.UseVisualStyleBackColor = True
        '
        'LicenseDialog
        '
        Me.AcceptButton = Me.uiCloseButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 95)
        Me.Controls.Add(Me.uiStatusLabel)
        Me.Controls.Add(Me.uiCloseButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LicenseDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Toolkit activity licensing"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiStatusLabel As System.Windows.Forms.Label
    Friend WithEvents uiCloseButton As System.Windows.Forms.Button

End Class
