' Edit-panel control that opens a modal license dialog both from EditProperty and from a click on
' its setup label. Any exception is shown in an error message box rather than passed on to the
' caller. The label changes colour while the mouse is over it.
Imports Laserfiche.UI.EditPanel

Public Class LicenseControl
    Inherits Laserfiche.UI.EditPanel.EditPanelControlBase

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Public Overrides Sub EditProperty()
        ShowLicenseDialog()
    End Sub

    Protected Sub ShowLicenseDialog()
        Try
            ' Using disposes the dialog after the modal ShowDialog call returns.
            Using licDialog As New LicenseDialog()
                licDialog.ShowDialog()
            End Using
        Catch ex As Exception
            Laserfiche.UI.LfMessageBox.Show(ex.Message, "Error", Laserfiche.UI.LfMessageBoxConfiguration.[Error])
        End Try
    End Sub

    Private Sub lblSetup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSetup.Click
        EditProperty()
    End Sub

    Private Sub lblSetup_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSetup.MouseEnter
        lblSetup.BackColor = Color.FromArgb(184, 209, 248)
    End Sub

    Private Sub lblSetup_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSetup.MouseLeave
        lblSetup.BackColor = Color.FromArgb(219, 235, 253)
    End Sub
End Class
