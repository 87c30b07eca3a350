<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LicenseControl
    Inherits Laserfiche.UI.EditPanel.EditPanelControlBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso componentsField IsNot Nothing Then
                componentsField.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private componentsField As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblSetup = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblSetup
        '
        Me.lblSetup.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblSetup.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSetup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSetup.Location = New System.Drawing.Point(0, 0)
        Me.lblSetup.Name = "lblSetup"
        Me.lblSetup.Size = New System.Drawing.Size(139, 58)
        Me.lblSetup.TabIndex = 0
        Me.lblSetup.Text = "Click here for Toolkit activity licensing information"
        Me.lblSetup.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LicenseControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.Controls.Add(Me.lblSetup)
        Me.Name = "LicenseControl"
        Me.Size = New System.Drawing.Size(139, 58)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents lblSetup As System.Windows.Forms.Label
End Class
