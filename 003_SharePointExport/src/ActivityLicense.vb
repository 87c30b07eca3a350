Imports System.IO
Imports LogicNP.CryptoLicensing

''' <summary>
''' The activity's licence: the licence code stored in the account's application data folder,
''' checked by CryptoLicense.
''' </summary>
Public Class ActivityLicense

    Public Shared ReadOnly Property LicenseFile() As String
        Get
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Altador Toolkit", "SharePointExport.lic")
        End Get
    End Property

    Public Shared Function CreateLicense() As CryptoLicense
        Dim license As New CryptoLicense()
        If File.Exists(LicenseFile) Then
            license.LicenseCode = File.ReadAllText(LicenseFile).Trim()
        End If
        Return license
    End Function

End Class
