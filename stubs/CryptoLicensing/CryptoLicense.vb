' Stand-in for the licensing library LogicNP.CryptoLicensing. A licence code can only be checked
' with the vendor's validation key, which is not to be had, so no licence is ever valid: without a
' code the licence is not validated, and any code fails its signature check.
Namespace LogicNP.CryptoLicensing

    Public Enum LicenseStatus
        Valid
        NotValidated
        InvalidSignature
    End Enum

    Public Class CryptoLicense
        Implements IDisposable

        ''' <summary>The stored licence code that is checked.</summary>
        Public Property LicenseCode As String = String.Empty

        Public ReadOnly Property Status As LicenseStatus
            Get
                Return If(String.IsNullOrEmpty(LicenseCode), LicenseStatus.NotValidated, LicenseStatus.InvalidSignature)
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

End Namespace
