<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DestinationOptionsControl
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.FilenameLabel = New System.Windows.Forms.Label()
        Me.FilenameTextBox = New Laserfiche.Custom.Activities.UI.TextboxEditControl()
        Me.ExploreButton = New System.Windows.Forms.Button()
        Me.FilenamePanel = New System.Windows.Forms.Panel()
        Me.ReportFilenameErrorRadioButton = New System.Windows.Forms.RadioButton()
        Me.OverwriteWarnRadioButton = New System.Windows.Forms.RadioButton()
        Me.OverwriteRadioButton = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.FolderTextBox = New System.Windows.Forms.TextBox()
        Me.FilenamePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Folder"
        '
        'FilenameLabel
        '
        Me.FilenameLabel.AutoSize = True
        Me.FilenameLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilenameLabel.Location = New System.Drawing.Point(-3, 43)
        Me.FilenameLabel.Name = "FilenameLabel"
        Me.FilenameLabel.Size = New System.Drawing.Size(57, 13)
        Me.FilenameLabel.TabIndex = 3
        Me.FilenameLabel.Text = "Filename"
        '
        'FilenameTextBox
        '
        Me.FilenameTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilenameTextBox.BackColor = System.Drawing.Color.Transparent
        Me.FilenameTextBox.Context = Nothing
        Me.FilenameTextBox.IsValid = True
        Me.FilenameTextBox.Location = New System.Drawing.Point(12, 56)
        Me.FilenameTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.FilenameTextBox.MaxLength = 32767
        Me.FilenameTextBox.Name = "FilenameTextBox"
        Me.FilenameTextBox.Provider = Nothing
        Me.FilenameTextBox.ReadOnly = False
        Me.FilenameTextBox.RightToLeftLayout = False
        Me.FilenameTextBox.Size = New System.Drawing.Size(209, 20)
        Me.FilenameTextBox.SupportsGoToDefinition = False
        Me.FilenameTextBox.TabIndex = 3
        Me.FilenameTextBox.Theme = Nothing
        Me.FilenameTextBox.TypeConverter = Nothing
        Me.FilenameTextBox.UITypeEditor = Nothing
        Me.FilenameTextBox.ValidationMessage = Nothing
        Me.FilenameTextBox.Value = Nothing
        '
        'ExploreButton
        '
        Me.ExploreButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExploreButton.Location = New System.Drawing.Point(180, 16)
        Me.ExploreButton.Name = "ExploreButton"
        Me.ExploreButton.Size = New System.Drawing.Size(24, 20)
        Me.ExploreButton.TabIndex = 2
        Me.ExploreButton.Text = "..."
        Me.ExploreButton.UseVisualStyleBackColor = True
        '
        'FilenamePanel
        '
        Me.FilenamePanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilenamePanel.Controls.Add(Me.ReportFilenameErrorRadioButton)
        Me.FilenamePanel.Controls.Add(Me.OverwriteWarnRadioButton)
        Me.FilenamePanel.Controls.Add(Me.OverwriteRadioButton)
        Me.FilenamePanel.Controls.Add(Me.Label4)
        Me.FilenamePanel.Location = New System.Drawing.Point(12, 81)
        Me.FilenamePanel.Name = "FilenamePanel"
        Me.FilenamePanel.Size = New System.Drawing.Size(192, 85)
        Me.FilenamePanel.TabIndex = 19
        '
        'ReportFilenameErrorRadioButton
        '
        Me.ReportFilenameErrorRadioButton.AutoSize = True
        Me.ReportFilenameErrorRadioButton.Location = New System.Drawing.Point(10, 62)
        Me.ReportFilenameErrorRadioButton.Name = "ReportFilenameErrorRadioButton"
        Me.ReportFilenameErrorRadioButton.Size = New System.Drawing.Size(96, 17)
        Me.ReportFilenameErrorRadioButton.TabIndex = 6
        Me.ReportFilenameErrorRadioButton.TabStop = True
        Me.ReportFilenameErrorRadioButton.Text = "Report an error"
        Me.ReportFilenameErrorRadioButton.UseVisualStyleBackColor = True
        '
        'OverwriteWarnRadioButton
        '
        Me.OverwriteWarnRadioButton.AutoSize = True
        Me.OverwriteWarnRadioButton.Location = New System.Drawing.Point(10, 39)
        Me.OverwriteWarnRadioButton.Name = "OverwriteWarnRadioButton"
        Me.OverwriteWarnRadioButton.Size = New System.Drawing.Size(178, 17)
        Me.OverwriteWarnRadioButton.TabIndex = 5
        Me.OverwriteWarnRadioButton.TabStop = True
        Me.OverwriteWarnRadioButton.Text = "Overwrite it and report a warning"
        Me.OverwriteWarnRadioButton.UseVisualStyleBackColor = True
        '
        'OverwriteRadioButton
        '
        Me.OverwriteRadioButton.AutoSize = True
        Me.OverwriteRadioButton.Location = New System.Drawing.Point(10, 16)
        Me.OverwriteRadioButton.Name = "OverwriteRadioButton"
        Me.OverwriteRadioButton.Size = New System.Drawing.Size(78, 17)
        Me.OverwriteRadioButton.TabIndex = 4
        Me.OverwriteRadioButton.TabStop = True
        Me.OverwriteRadioButton.Text = "Overwrite it"
        Me.OverwriteRadioButton.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(115, 13)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "If destination file exists:"
        '
        'FolderTextBox
        '
        Me.FolderTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FolderTextBox.Location = New System.Drawing.Point(15, 17)
        Me.FolderTextBox.Name = "FolderTextBox"
        Me.FolderTextBox.ReadOnly = True
        Me.FolderTextBox.Size = New System.Drawing.Size(159, 20)
        Me.FolderTextBox.TabIndex = 1
        '
        'DestinationControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.FolderTextBox)
        Me.Controls.Add(Me.FilenamePanel)
        Me.Controls.Add(Me.ExploreButton)
        Me.Controls.Add(Me.FilenameTextBox)
        Me.Controls.Add(Me.FilenameLabel)
        Me.Controls.Add(Me.Label1)
        Me.Name = "DestinationControl"
        Me.Size = New System.Drawing.Size(205, 163)
        Me.FilenamePanel.ResumeLayout(False)
        Me.FilenamePanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents FilenameLabel As System.Windows.Forms.Label
    Friend WithEvents FilenameTextBox As Laserfiche.Custom.Activities.UI.TextboxEditControl
    Friend WithEvents ExploreButton As System.Windows.Forms.Button
    Friend WithEvents FilenamePanel As System.Windows.Forms.Panel
    Friend WithEvents ReportFilenameErrorRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents OverwriteWarnRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents OverwriteRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents FolderTextBox As System.Windows.Forms.TextBox

End Class
