<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FieldValuesControl
    Inherits Laserfiche.UI.EditPanel.EditPanelControlBase

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PanelRichTextBox = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'PanelRichTextBox
        '
        Me.PanelRichTextBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelRichTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.PanelRichTextBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelRichTextBox.DetectUrls = False
        Me.PanelRichTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelRichTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelRichTextBox.Location = New System.Drawing.Point(0, 0)
        Me.PanelRichTextBox.Name = "PanelRichTextBox"
        Me.PanelRichTextBox.ReadOnly = True
        Me.PanelRichTextBox.ShortcutsEnabled = False
        Me.PanelRichTextBox.Size = New System.Drawing.Size(180, 148)
        Me.PanelRichTextBox.TabIndex = 0
        Me.PanelRichTextBox.TabStop = False
        Me.PanelRichTextBox.Text = ""
        Me.PanelRichTextBox.Visible = False
        Me.PanelRichTextBox.WordWrap = False
        '
        'FieldValuesControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Controls.Add(Me.PanelRichTextBox)
        Me.Name = "FieldValuesControl"
        Me.Size = New System.Drawing.Size(180, 148)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelRichTextBox As System.Windows.Forms.RichTextBox

End Class
