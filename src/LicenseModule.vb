Imports LogicNP.CryptoLicensing

Module LicenseModule

    ''' <summary>
    ''' Creates the activity's licence. The caller checks its Status and disposes it.
    ''' </summary>
    Public Function CreateLicense() As CryptoLicense
        Return New CryptoLicense()
    End Function

End Module
