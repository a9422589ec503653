<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionsControl
    Inherits Laserfiche.UI.EditPanel.EditPanelControlBase

    'Control overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Control Designer
    ' It can be modified using the Control Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.uiSelectedFilesRadioButton = New System.Windows.Forms.RadioButton
        Me.uiAllFilesRadioButton = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.uiSelectedFilesPanel = New System.Windows.Forms.Panel
        Me.uiSizeModeratorLinkLabel = New System.Windows.Forms.LinkLabel
        Me.uiFileSizeCheckBox = New System.Windows.Forms.CheckBox
        Me.uiExtensionCheckBox = New System.Windows.Forms.CheckBox
        Me.uiFileSizeLinkLabel = New System.Windows.Forms.LinkLabel
        Me.uiFileSizeNumeric = New System.Windows.Forms.NumericUpDown
        Me.uiExtensionPanel = New System.Windows.Forms.Panel
        Me.uiRemoveButton = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.uiExtensionListBox = New System.Windows.Forms.ListBox
        Me.uiAddButton = New System.Windows.Forms.Button
        Me.uiNameTextBox = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.uiPurgePanel = New System.Windows.Forms.Panel
        Me.uiPurgeFilesCheckBox = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.uiSelectedFilesPanel.SuspendLayout()
        CType(Me.uiFileSizeNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiExtensionPanel.SuspendLayout()
        Me.uiPurgePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.uiSelectedFilesRadioButton)
        Me.Panel1.Controls.Add(Me.uiAllFilesRadioButton)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(241, 59)
        Me.Panel1.TabIndex = 0
        '
        'uiSelectedFilesRadioButton
        '
        Me.uiSelectedFilesRadioButton.AutoSize = True
        Me.uiSelectedFilesRadioButton.Location = New System.Drawing.Point(10, 39)
        Me.uiSelectedFilesRadioButton.Name = "uiSelectedFilesRadioButton"
        Me.uiSelectedFilesRadioButton.Size = New System.Drawing.Size(137, 17)
        Me.uiSelectedFilesRadioButton.TabIndex = 3
        Me.uiSelectedFilesRadioButton.Text = "Selected electronic files"
        Me.uiSelectedFilesRadioButton.UseVisualStyleBackColor = True
        '
        'uiAllFilesRadioButton
        '
        Me.uiAllFilesRadioButton.AutoSize = True
        Me.uiAllFilesRadioButton.Checked = True
        Me.uiAllFilesRadioButton.Location = New System.Drawing.Point(10, 16)
        Me.uiAllFilesRadioButton.Name = "uiAllFilesRadioButton"
        Me.uiAllFilesRadioButton.Size = New System.Drawing.Size(108, 17)
        Me.uiAllFilesRadioButton.TabIndex = 1
        Me.uiAllFilesRadioButton.TabStop = True
        Me.uiAllFilesRadioButton.Text = "Any electronic file"
        Me.uiAllFilesRadioButton.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Delete"
        '
        'uiSelectedFilesPanel
        '
        Me.uiSelectedFilesPanel.Controls.Add(Me.uiSizeModeratorLinkLabel)
        Me.uiSelectedFilesPanel.Controls.Add(Me.uiFileSizeCheckBox)
        Me.uiSelectedFilesPanel.Controls.Add(Me.uiExtensionCheckBox)
        Me.uiSelectedFilesPanel.Controls.Add(Me.uiFileSizeLinkLabel)
        Me.uiSelectedFilesPanel.Controls.Add(Me.uiFileSizeNumeric)
        Me.uiSelectedFilesPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.uiSelectedFilesPanel.Enabled = False
        Me.uiSelectedFilesPanel.Location = New System.Drawing.Point(0, 59)
        Me.uiSelectedFilesPanel.Name = "uiSelectedFilesPanel"
        Me.uiSelectedFilesPanel.Size = New System.Drawing.Size(241, 49)
        Me.uiSelectedFilesPanel.TabIndex = 1
        '
        'uiSizeModeratorLinkLabel
        '
        Me.uiSizeModeratorLinkLabel.AutoSize = True
        Me.uiSizeModeratorLinkLabel.Location = New System.Drawing.Point(61, 8)
        Me.uiSizeModeratorLinkLabel.Name = "uiSizeModeratorLinkLabel"
        Me.uiSizeModeratorLinkLabel.Size = New System.Drawing.Size(64, 13)
        Me.uiSizeModeratorLinkLabel.TabIndex = 7
        Me.uiSizeModeratorLinkLabel.TabStop = True
        Me.uiSizeModeratorLinkLabel.Text = "greater than"
        '
        'uiFileSizeCheckBox
        '
        Me.uiFileSizeCheckBox.AutoSize = True
        Me.uiFileSizeCheckBox.Location = New System.Drawing.Point(20, 7)
        Me.uiFileSizeCheckBox.Name = "uiFileSizeCheckBox"
        Me.uiFileSizeCheckBox.Size = New System.Drawing.Size(47, 17)
        Me.uiFileSizeCheckBox.TabIndex = 13
        Me.uiFileSizeCheckBox.Text = "Files"
        Me.uiFileSizeCheckBox.UseVisualStyleBackColor = True
        '
        'uiExtensionCheckBox
        '
        Me.uiExtensionCheckBox.AutoSize = True
        Me.uiExtensionCheckBox.Location = New System.Drawing.Point(20, 29)
        Me.uiExtensionCheckBox.Name = "uiExtensionCheckBox"
        Me.uiExtensionCheckBox.Size = New System.Drawing.Size(154, 17)
        Me.uiExtensionCheckBox.TabIndex = 12
        Me.uiExtensionCheckBox.Text = "Files with these extensions:"
        Me.uiExtensionCheckBox.UseVisualStyleBackColor = True
        '
        'uiFileSizeLinkLabel
        '
        Me.uiFileSizeLinkLabel.AutoSize = True
        Me.uiFileSizeLinkLabel.Location = New System.Drawing.Point(175, 8)
        Me.uiFileSizeLinkLabel.Name = "uiFileSizeLinkLabel"
        Me.uiFileSizeLinkLabel.Size = New System.Drawing.Size(32, 13)
        Me.uiFileSizeLinkLabel.TabIndex = 11
        Me.uiFileSizeLinkLabel.TabStop = True
        Me.uiFileSizeLinkLabel.Text = "bytes"
        '
        'uiFileSizeNumeric
        '
        Me.uiFileSizeNumeric.Location = New System.Drawing.Point(125, 6)
        Me.uiFileSizeNumeric.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.uiFileSizeNumeric.Name = "uiFileSizeNumeric"
        Me.uiFileSizeNumeric.Size = New System.Drawing.Size(48, 20)
        Me.uiFileSizeNumeric.TabIndex = 9
        '
        'uiExtensionPanel
        '
        Me.uiExtensionPanel.Controls.Add(Me.uiRemoveButton)
        Me.uiExtensionPanel.Controls.Add(Me.Label3)
        Me.uiExtensionPanel.Controls.Add(Me.uiExtensionListBox)
        Me.uiExtensionPanel.Controls.Add(Me.uiAddButton)
        Me.uiExtensionPanel.Controls.Add(Me.uiNameTextBox)
        Me.uiExtensionPanel.Controls.Add(Me.Label2)
        Me.uiExtensionPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.uiExtensionPanel.Enabled = False
        Me.uiExtensionPanel.Location = New System.Drawing.Point(0, 108)
        Me.uiExtensionPanel.Name = "uiExtensionPanel"
        Me.uiExtensionPanel.Size = New System.Drawing.Size(241, 177)
        Me.uiExtensionPanel.TabIndex = 2
        '
        'uiRemoveButton
        '
        Me.uiRemoveButton.Location = New System.Drawing.Point(167, 62)
        Me.uiRemoveButton.Name = "uiRemoveButton"
        Me.uiRemoveButton.Size = New System.Drawing.Size(56, 23)
        Me.uiRemoveButton.TabIndex = 21
        Me.uiRemoveButton.Text = "Remove"
        Me.uiRemoveButton.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(30, 46)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(205, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Files with these extensions will be deleted:"
        '
        'uiExtensionListBox
        '
        Me.uiExtensionListBox.FormattingEnabled = True
        Me.uiExtensionListBox.Location = New System.Drawing.Point(30, 62)
        Me.uiExtensionListBox.Name = "uiExtensionListBox"
        Me.uiExtensionListBox.Size = New System.Drawing.Size(131, 108)
        Me.uiExtensionListBox.TabIndex = 19
        '
        'uiAddButton
        '
        Me.uiAddButton.Location = New System.Drawing.Point(167, 21)
        Me.uiAddButton.Name = "uiAddButton"
        Me.uiAddButton.Size = New System.Drawing.Size(58, 23)
        Me.uiAddButton.TabIndex = 17
        Me.uiAddButton.Text = "Add"
        Me.uiAddButton.UseVisualStyleBackColor = True
        '
        'uiNameTextBox
        '
        Me.uiNameTextBox.Location = New System.Drawing.Point(30, 23)
        Me.uiNameTextBox.Name = "uiNameTextBox"
        Me.uiNameTextBox.Size = New System.Drawing.Size(131, 20)
        Me.uiNameTextBox.TabIndex = 15
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(30, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(99, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Enter file extension:"
        '
        'uiPurgePanel
        '
        Me.uiPurgePanel.Controls.Add(Me.uiPurgeFilesCheckBox)
        Me.uiPurgePanel.Controls.Add(Me.Label4)
        Me.uiPurgePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.uiPurgePanel.Location = New System.Drawing.Point(0, 285)
        Me.uiPurgePanel.Name = "uiPurgePanel"
        Me.uiPurgePanel.Size = New System.Drawing.Size(241, 34)
        Me.uiPurgePanel.TabIndex = 11
        '
        'uiPurgeFilesCheckBox
        '
        Me.uiPurgeFilesCheckBox.AutoSize = True
        Me.uiPurgeFilesCheckBox.Location = New System.Drawing.Point(10, 16)
        Me.uiPurgeFilesCheckBox.Name = "uiPurgeFilesCheckBox"
        Me.uiPurgeFilesCheckBox.Size = New System.Drawing.Size(190, 17)
        Me.uiPurgeFilesCheckBox.TabIndex = 23
        Me.uiPurgeFilesCheckBox.Text = "Purge deleted files from recycle bin"
        Me.uiPurgeFilesCheckBox.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(75, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Recycle Bin"
        '
        'OptionsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiPurgePanel)
        Me.Controls.Add(Me.uiExtensionPanel)
        Me.Controls.Add(Me.uiSelectedFilesPanel)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "OptionsControl"
        Me.Size = New System.Drawing.Size(241, 320)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.uiSelectedFilesPanel.ResumeLayout(False)
        Me.uiSelectedFilesPanel.PerformLayout()
        CType(Me.uiFileSizeNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiExtensionPanel.ResumeLayout(False)
        Me.uiExtensionPanel.PerformLayout()
        Me.uiPurgePanel.ResumeLayout(False)
        Me.uiPurgePanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents uiSelectedFilesRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents uiAllFilesRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents uiSelectedFilesPanel As System.Windows.Forms.Panel
    Friend WithEvents uiFileSizeLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents uiFileSizeNumeric As System.Windows.Forms.NumericUpDown
    Friend WithEvents uiSizeModeratorLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents uiExtensionPanel As System.Windows.Forms.Panel
    Friend WithEvents uiRemoveButton As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents uiExtensionListBox As System.Windows.Forms.ListBox
    Friend WithEvents uiAddButton As System.Windows.Forms.Button
    Friend WithEvents uiNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents uiPurgePanel As System.Windows.Forms.Panel
    Friend WithEvents uiPurgeFilesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents uiFileSizeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents uiExtensionCheckBox As System.Windows.Forms.CheckBox

End Class
