Public Class LicenseDialog

    ''' <summary>
    ''' Shows the status that the licensing library reports for the activity's licence.
    ''' </summary>
    Private Sub LicenseDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Using license As LogicNP.CryptoLicensing.CryptoLicense = LicenseModule.CreateLicense()
            uiStatusLabel.Text = "License status: " & license.Status.ToString()
        End Using
    End Sub

    Private Sub uiCloseButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiCloseButton.Click
        Me.Close()
    End Sub
End Class
