' A Windows Forms edit panel whose only action is opening a modal license dialog. A click on its
' setup label reaches it through EditProperty. Hovering switches the label between two background
' shades.
Imports System.Drawing
Imports System.Windows.Forms
Imports Laserfiche.UI
Imports Laserfiche.UI.EditPanel

Public Class LicenseControl
    Inherits EditPanelControlBase

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Overrides Sub EditProperty()
        ShowLicenseDialog()
    End Sub

    ' Brings up the license info dialog
    Protected Sub ShowLicenseDialog()
        Try
            Using dlg As New LicenseDialog
                dlg.ShowDialog()
                ' Returning inside Using still disposes the dialog; its result is not used.
                Return
            End Using

        Catch ex As Exception
            ' Any failure creating or showing the dialog is reported in a message box instead of
            ' propagating.
            LfMessageBox.Show(ex.Message, "Error", LfMessageBoxConfiguration.Error)
        End Try
    End Sub

    Private Sub lblSetup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblSetup.Click
        EditProperty()
    End Sub

    Private Sub lblSetup_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles lblSetup.MouseEnter
        lblSetup.BackColor = Color.FromArgb(184, 209, 248)
    End Sub

    Private Sub lblSetup_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles lblSetup.MouseLeave
        lblSetup.BackColor = Color.FromArgb(219, 235, 253)
    End Sub
End Class
