<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditFieldValuesDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.FieldsListView = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.AddRemoveButton = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.FieldValueTextBox = New Laserfiche.Custom.Activities.UI.TextboxEditControl()
        Me.CancelDialogButton = New System.Windows.Forms.Button()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.DummyTextBox = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FieldsListView
        '
        Me.FieldsListView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FieldsListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.FieldsListView.FullRowSelect = True
        Me.FieldsListView.HideSelection = False
        Me.FieldsListView.Location = New System.Drawing.Point(13, 13)
        Me.FieldsListView.MultiSelect = False
        Me.FieldsListView.Name = "FieldsListView"
        Me.FieldsListView.ShowGroups = False
        Me.FieldsListView.Size = New System.Drawing.Size(537, 161)
        Me.FieldsListView.TabIndex = 0
        Me.FieldsListView.UseCompatibleStateImageBehavior = False
        Me.FieldsListView.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Field Name"
        Me.ColumnHeader1.Width = 100
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Value"
        Me.ColumnHeader2.Width = 432
        '
        'AddRemoveButton
        '
        Me.AddRemoveButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.AddRemoveButton.Location = New System.Drawing.Point(207, 181)
        Me.AddRemoveButton.Name = "AddRemoveButton"
        Me.AddRemoveButton.Size = New System.Drawing.Size(137, 23)
        Me.AddRemoveButton.TabIndex = 2
        Me.AddRemoveButton.Text = "Add/Remove Fields..."
        Me.AddRemoveButton.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.FieldValueTextBox)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 210)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(537, 50)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Field Value"
        '
        'FieldValueTextBox
        '
        Me.FieldValueTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FieldValueTextBox.BackColor = System.Drawing.Color.Transparent
        Me.FieldValueTextBox.Context = Nothing
        Me.FieldValueTextBox.IsValid = True
        Me.FieldValueTextBox.Location = New System.Drawing.Point(11, 16)
        Me.FieldValueTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.FieldValueTextBox.MaxLength = 32767
        Me.FieldValueTextBox.Name = "FieldValueTextBox"
        Me.FieldValueTextBox.Provider = Nothing
        Me.FieldValueTextBox.ReadOnly = False
        Me.FieldValueTextBox.RightToLeftLayout = False
        Me.FieldValueTextBox.Size = New System.Drawing.Size(539, 20)
        Me.FieldValueTextBox.SupportsGoToDefinition = False
        Me.FieldValueTextBox.TabIndex = 6
        Me.FieldValueTextBox.TabStop = False
        Me.FieldValueTextBox.Theme = Nothing
        Me.FieldValueTextBox.TypeConverter = Nothing
        Me.FieldValueTextBox.UITypeEditor = Nothing
        Me.FieldValueTextBox.ValidationMessage = Nothing
        Me.FieldValueTextBox.Value = Nothing
        '
        'CancelDialogButton
        '
        Me.CancelDialogButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelDialogButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelDialogButton.Location = New System.Drawing.Point(474, 267)
        Me.CancelDialogButton.Name = "CancelDialogButton"
        Me.CancelDialogButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelDialogButton.TabIndex = 10
        Me.CancelDialogButton.Text = "Cancel"
        Me.CancelDialogButton.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OkButton.Location = New System.Drawing.Point(393, 266)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(75, 23)
        Me.OkButton.TabIndex = 8
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'DummyTextBox
        '
        Me.DummyTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DummyTextBox.Enabled = False
        Me.DummyTextBox.Location = New System.Drawing.Point(24, 226)
        Me.DummyTextBox.Name = "DummyTextBox"
        Me.DummyTextBox.Size = New System.Drawing.Size(492, 20)
        Me.DummyTextBox.TabIndex = 4
        '
        'EditFieldValuesDialog
        '
        Me.AcceptButton = Me.OkButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(562, 300)
        Me.Controls.Add(Me.DummyTextBox)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.CancelDialogButton)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.AddRemoveButton)
        Me.Controls.Add(Me.FieldsListView)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(380, 338)
        Me.Name = "EditFieldValuesDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Edit Field Values"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FieldsListView As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents AddRemoveButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents FieldValueTextBox As Laserfiche.Custom.Activities.UI.TextboxEditControl
    Friend WithEvents CancelDialogButton As System.Windows.Forms.Button
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents DummyTextBox As System.Windows.Forms.TextBox
End Class
