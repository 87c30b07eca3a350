Imports LogicNP.CryptoLicensing

''' <summary>
''' Shows the state of the activity's licence.
''' </summary>
Public Class LicenseDialog

    Private Sub LicenseDialog_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' The license is read from the license file. Without that file the code stays unset, so
        ' the test environment sees the status NotValidated. Using disposes the license once its
        ' status has been read.
        Using license As CryptoLicense = ActivityLicense.CreateLicense()
            If license.Status = LicenseStatus.Valid Then
                StatusLabel.Text = "This activity is licensed."
            Else
                ' The enum value's name is shown, for example "This activity is not licensed
                ' (license status: NotValidated)."
                StatusLabel.Text = "This activity is not licensed (license status: " & license.Status.ToString() & ")."
            End If
        End Using
    End Sub

End Class
