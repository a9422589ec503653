' Stand-in for the CryptoLicensing library (assembly LogicNP.CryptoLicensing), which cannot be had
' here. It holds no key and no licence code, so it never validates a licence: Status always
' refuses, and nothing makes it Valid.

Public Enum LicenseStatus
    Valid
    Invalid
End Enum

Public Class CryptoLicense
    Implements IDisposable

    ''' <summary>
    ''' No licence can be validated without the library's key, so the status is always a refusal.
    ''' </summary>
    Public ReadOnly Property Status As LicenseStatus
        Get
            Return LicenseStatus.Invalid
        End Get
    End Property

    ''' <summary>
    ''' No licence is loaded, so it is not an evaluation licence either.
    ''' </summary>
    Public ReadOnly Property IsEvaluationLicense As Boolean
        Get
            Return False
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class
