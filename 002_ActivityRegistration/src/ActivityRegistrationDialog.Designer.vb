<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ActivityRegistrationDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ActivityRegistrationDialog))
        Me.ServerNameTextBox = New System.Windows.Forms.TextBox()
        Me.RegisterButton = New System.Windows.Forms.Button()
        Me.ExitButton = New System.Windows.Forms.Button()
        Me.Disclaimer1Label = New System.Windows.Forms.Label()
        Me.Disclaimer2Label = New System.Windows.Forms.Label()
        Me.ServerGroupBox = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RegisterBothRadioButton = New System.Windows.Forms.RadioButton()
        Me.DesignerOnlyRadioButton = New System.Windows.Forms.RadioButton()
        Me.ServerOnlyRadioButton = New System.Windows.Forms.RadioButton()
        Me.ServerGroupBox.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ServerNameTextBox
        '
        Me.ServerNameTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ServerNameTextBox.Location = New System.Drawing.Point(9, 19)
        Me.ServerNameTextBox.Name = "ServerNameTextBox"
        Me.ServerNameTextBox.Size = New System.Drawing.Size(302, 20)
        Me.ServerNameTextBox.TabIndex = 4
        Me.ServerNameTextBox.Text = "localhost"
        '
        'RegisterButton
        '
        Me.RegisterButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RegisterButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.RegisterButton.Location = New System.Drawing.Point(176, 327)
        Me.RegisterButton.Name = "RegisterButton"
        Me.RegisterButton.Size = New System.Drawing.Size(75, 23)
        Me.RegisterButton.TabIndex = 5
        Me.RegisterButton.Text = "Register"
        Me.RegisterButton.UseVisualStyleBackColor = True
        '
        'ExitButton
        '
        Me.ExitButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExitButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ExitButton.Location = New System.Drawing.Point(257, 327)
        Me.ExitButton.Name = "ExitButton"
        Me.ExitButton.Size = New System.Drawing.Size(75, 23)
        Me.ExitButton.TabIndex = 6
        Me.ExitButton.Text = "Cancel"
        Me.ExitButton.UseVisualStyleBackColor = True
        '
        'Disclaimer1Label
        '
        Me.Disclaimer1Label.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Disclaimer1Label.Location = New System.Drawing.Point(12, 18)
        Me.Disclaimer1Label.Name = "Disclaimer1Label"
        Me.Disclaimer1Label.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Disclaimer1Label.Size = New System.Drawing.Size(320, 48)
        Me.Disclaimer1Label.TabIndex = 0
        Me.Disclaimer1Label.Text = "This utility will register the Altador Toolkit custom workflow activity with the s" & _
    "pecified Workflow Server and/or the Workflow Designer configured for the current" & _
    " user profile."
        '
        'Disclaimer2Label
        '
        Me.Disclaimer2Label.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Disclaimer2Label.Location = New System.Drawing.Point(12, 66)
        Me.Disclaimer2Label.Name = "Disclaimer2Label"
        Me.Disclaimer2Label.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Disclaimer2Label.Size = New System.Drawing.Size(320, 90)
        Me.Disclaimer2Label.TabIndex = 1
        Me.Disclaimer2Label.Text = resources.GetString("Disclaimer2Label.Text")
        '
        'ServerGroupBox
        '
        Me.ServerGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ServerGroupBox.Controls.Add(Me.ServerNameTextBox)
        Me.ServerGroupBox.Location = New System.Drawing.Point(15, 261)
        Me.ServerGroupBox.Name = "ServerGroupBox"
        Me.ServerGroupBox.Size = New System.Drawing.Size(317, 53)
        Me.ServerGroupBox.TabIndex = 5
        Me.ServerGroupBox.TabStop = False
        Me.ServerGroupBox.Text = "Workflow Server Instance"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.ServerOnlyRadioButton)
        Me.GroupBox1.Controls.Add(Me.DesignerOnlyRadioButton)
        Me.GroupBox1.Controls.Add(Me.RegisterBothRadioButton)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 159)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(317, 96)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Register activity with:"
        '
        'RegisterBothRadioButton
        '
        Me.RegisterBothRadioButton.AutoSize = True
        Me.RegisterBothRadioButton.Checked = True
        Me.RegisterBothRadioButton.Location = New System.Drawing.Point(9, 19)
        Me.RegisterBothRadioButton.Name = "RegisterBothRadioButton"
        Me.RegisterBothRadioButton.Size = New System.Drawing.Size(279, 17)
        Me.RegisterBothRadioButton.TabIndex = 0
        Me.RegisterBothRadioButton.TabStop = True
        Me.RegisterBothRadioButton.Text = "the Workflow Server and the local Workflow Designer"
        Me.RegisterBothRadioButton.UseVisualStyleBackColor = True
        '
        'DesignerOnlyRadioButton
        '
        Me.DesignerOnlyRadioButton.AutoSize = True
        Me.DesignerOnlyRadioButton.Location = New System.Drawing.Point(9, 65)
        Me.DesignerOnlyRadioButton.Name = "DesignerOnlyRadioButton"
        Me.DesignerOnlyRadioButton.Size = New System.Drawing.Size(180, 17)
        Me.DesignerOnlyRadioButton.TabIndex = 3
        Me.DesignerOnlyRadioButton.Text = "the local Workflow Designer only"
        Me.DesignerOnlyRadioButton.UseVisualStyleBackColor = True
        '
        'ServerOnlyRadioButton
        '
        Me.ServerOnlyRadioButton.AutoSize = True
        Me.ServerOnlyRadioButton.Location = New System.Drawing.Point(9, 42)
        Me.ServerOnlyRadioButton.Name = "ServerOnlyRadioButton"
        Me.ServerOnlyRadioButton.Size = New System.Drawing.Size(144, 17)
        Me.ServerOnlyRadioButton.TabIndex = 2
        Me.ServerOnlyRadioButton.Text = "the Workflow Server only"
        Me.ServerOnlyRadioButton.UseVisualStyleBackColor = True
        '
        'ActivityRegistrationDialog
        '
        Me.AcceptButton = Me.RegisterButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ExitButton
        Me.ClientSize = New System.Drawing.Size(344, 362)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Disclaimer1Label)
        Me.Controls.Add(Me.Disclaimer2Label)
        Me.Controls.Add(Me.ServerGroupBox)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.RegisterButton)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(360, 373)
        Me.Name = "ActivityRegistrationDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Activity Registration"
        Me.ServerGroupBox.ResumeLayout(False)
        Me.ServerGroupBox.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ServerNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RegisterButton As System.Windows.Forms.Button
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents Disclaimer1Label As System.Windows.Forms.Label
    Friend WithEvents Disclaimer2Label As System.Windows.Forms.Label
    Friend WithEvents ServerGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DesignerOnlyRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents RegisterBothRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ServerOnlyRadioButton As System.Windows.Forms.RadioButton

End Class
