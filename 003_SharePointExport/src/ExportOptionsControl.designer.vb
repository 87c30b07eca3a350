<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExportOptionsControl
    Inherits Laserfiche.UI.EditPanel.EditPanelControlBase

    'Component overrides dispose to clean up the component list.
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

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.IncludeAnnotationsCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.RotationComboBox = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ScaleTrackBar = New System.Windows.Forms.TrackBar()
        Me.ScaleLabel = New System.Windows.Forms.Label()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.BlackoutRedactionsCheckBox = New System.Windows.Forms.CheckBox()
        Me.IncludeStickyNotesCheckBox = New System.Windows.Forms.CheckBox()
        Me.FormatLabel = New System.Windows.Forms.Label()
        Me.FormatComboBox = New System.Windows.Forms.ComboBox()
        Me.EdocRadioButton = New System.Windows.Forms.RadioButton()
        Me.ImagesRadioButton = New System.Windows.Forms.RadioButton()
        Me.TextRadioButton = New System.Windows.Forms.RadioButton()
        CType(Me.ScaleTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'IncludeAnnotationsCheckBox
        '
        Me.IncludeAnnotationsCheckBox.AutoSize = True
        Me.IncludeAnnotationsCheckBox.Location = New System.Drawing.Point(10, 152)
        Me.IncludeAnnotationsCheckBox.Name = "IncludeAnnotationsCheckBox"
        Me.IncludeAnnotationsCheckBox.Size = New System.Drawing.Size(120, 17)
        Me.IncludeAnnotationsCheckBox.TabIndex = 11
        Me.IncludeAnnotationsCheckBox.Text = "Include Annotations"
        Me.ToolTip.SetToolTip(Me.IncludeAnnotationsCheckBox, "Include annotations in the exported file")
        Me.IncludeAnnotationsCheckBox.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 136)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Annotations"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(0, 91)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Redactions"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(0, 206)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(93, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Image Rotation"
        '
        'RotationComboBox
        '
        Me.RotationComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RotationComboBox.FormattingEnabled = True
        Me.RotationComboBox.Items.AddRange(New Object() {"No rotation", "90 degrees", "180 degrees", "270 degrees"})
        Me.RotationComboBox.Location = New System.Drawing.Point(10, 222)
        Me.RotationComboBox.Name = "RotationComboBox"
        Me.RotationComboBox.Size = New System.Drawing.Size(129, 21)
        Me.RotationComboBox.TabIndex = 15
        Me.ToolTip.SetToolTip(Me.RotationComboBox, "Specifies whether and to what degree the exported file should be rotated")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(0, 255)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 13)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Image Scale"
        '
        'ScaleTrackBar
        '
        Me.ScaleTrackBar.Location = New System.Drawing.Point(10, 271)
        Me.ScaleTrackBar.Maximum = 20
        Me.ScaleTrackBar.Minimum = 1
        Me.ScaleTrackBar.Name = "ScaleTrackBar"
        Me.ScaleTrackBar.Size = New System.Drawing.Size(103, 45)
        Me.ScaleTrackBar.TabIndex = 17
        Me.ToolTip.SetToolTip(Me.ScaleTrackBar, "Specifies the scale of the exported image")
        Me.ScaleTrackBar.Value = 20
        '
        'ScaleLabel
        '
        Me.ScaleLabel.AutoSize = True
        Me.ScaleLabel.Location = New System.Drawing.Point(119, 281)
        Me.ScaleLabel.Name = "ScaleLabel"
        Me.ScaleLabel.Size = New System.Drawing.Size(33, 13)
        Me.ScaleLabel.TabIndex = 15
        Me.ScaleLabel.Text = "100%"
        '
        'BlackoutRedactionsCheckBox
        '
        Me.BlackoutRedactionsCheckBox.AutoSize = True
        Me.BlackoutRedactionsCheckBox.Location = New System.Drawing.Point(10, 107)
        Me.BlackoutRedactionsCheckBox.Name = "BlackoutRedactionsCheckBox"
        Me.BlackoutRedactionsCheckBox.Size = New System.Drawing.Size(130, 17)
        Me.BlackoutRedactionsCheckBox.TabIndex = 9
        Me.BlackoutRedactionsCheckBox.Text = "Black Out Redactions"
        Me.ToolTip.SetToolTip(Me.BlackoutRedactionsCheckBox, "Redactions should be fully blacked out in exported image")
        Me.BlackoutRedactionsCheckBox.UseVisualStyleBackColor = True
        '
        'IncludeStickyNotesCheckBox
        '
        Me.IncludeStickyNotesCheckBox.AutoSize = True
        Me.IncludeStickyNotesCheckBox.Location = New System.Drawing.Point(10, 175)
        Me.IncludeStickyNotesCheckBox.Name = "IncludeStickyNotesCheckBox"
        Me.IncludeStickyNotesCheckBox.Size = New System.Drawing.Size(124, 17)
        Me.IncludeStickyNotesCheckBox.TabIndex = 13
        Me.IncludeStickyNotesCheckBox.Text = "Include Sticky Notes"
        Me.ToolTip.SetToolTip(Me.IncludeStickyNotesCheckBox, "Include sticky notes in the exported file")
        Me.IncludeStickyNotesCheckBox.UseVisualStyleBackColor = True
        '
        'FormatLabel
        '
        Me.FormatLabel.AutoSize = True
        Me.FormatLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormatLabel.Location = New System.Drawing.Point(0, 0)
        Me.FormatLabel.Name = "FormatLabel"
        Me.FormatLabel.Size = New System.Drawing.Size(45, 13)
        Me.FormatLabel.TabIndex = 16
        Me.FormatLabel.Text = "Format"
        '
        'FormatComboBox
        '
        Me.FormatComboBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FormatComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FormatComboBox.FormattingEnabled = True
        Me.FormatComboBox.Items.AddRange(New Object() {"PDF (color/grayscale)", "TIFF Group IV (B&W only)", "TIFF JPEG (color/grayscale)", "TIFF-LZW (color/grayscale)", "BMP (color/grayscale)", "JPEG (color/grayscale)", "PNG (color/grayscale)"})
        Me.FormatComboBox.Location = New System.Drawing.Point(65, 38)
        Me.FormatComboBox.Name = "FormatComboBox"
        Me.FormatComboBox.Size = New System.Drawing.Size(137, 21)
        Me.FormatComboBox.TabIndex = 5
        '
        'EdocRadioButton
        '
        Me.EdocRadioButton.AutoSize = True
        Me.EdocRadioButton.Location = New System.Drawing.Point(10, 62)
        Me.EdocRadioButton.Name = "EdocRadioButton"
        Me.EdocRadioButton.Size = New System.Drawing.Size(124, 17)
        Me.EdocRadioButton.TabIndex = 7
        Me.EdocRadioButton.TabStop = True
        Me.EdocRadioButton.Text = "Electronic Document"
        Me.EdocRadioButton.UseVisualStyleBackColor = True
        '
        'ImagesRadioButton
        '
        Me.ImagesRadioButton.AutoSize = True
        Me.ImagesRadioButton.Location = New System.Drawing.Point(10, 39)
        Me.ImagesRadioButton.Name = "ImagesRadioButton"
        Me.ImagesRadioButton.Size = New System.Drawing.Size(55, 17)
        Me.ImagesRadioButton.TabIndex = 3
        Me.ImagesRadioButton.TabStop = True
        Me.ImagesRadioButton.Text = "Pages"
        Me.ImagesRadioButton.UseVisualStyleBackColor = True
        '
        'TextRadioButton
        '
        Me.TextRadioButton.AutoSize = True
        Me.TextRadioButton.Location = New System.Drawing.Point(10, 16)
        Me.TextRadioButton.Name = "TextRadioButton"
        Me.TextRadioButton.Size = New System.Drawing.Size(46, 17)
        Me.TextRadioButton.TabIndex = 1
        Me.TextRadioButton.TabStop = True
        Me.TextRadioButton.Text = "Text"
        Me.TextRadioButton.UseVisualStyleBackColor = True
        '
        'ExportOptionsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.FormatComboBox)
        Me.Controls.Add(Me.EdocRadioButton)
        Me.Controls.Add(Me.ImagesRadioButton)
        Me.Controls.Add(Me.TextRadioButton)
        Me.Controls.Add(Me.FormatLabel)
        Me.Controls.Add(Me.IncludeStickyNotesCheckBox)
        Me.Controls.Add(Me.BlackoutRedactionsCheckBox)
        Me.Controls.Add(Me.ScaleLabel)
        Me.Controls.Add(Me.ScaleTrackBar)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.RotationComboBox)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.IncludeAnnotationsCheckBox)
        Me.Name = "ExportOptionsControl"
        Me.Size = New System.Drawing.Size(205, 303)
        CType(Me.ScaleTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents IncludeAnnotationsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RotationComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ScaleTrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents ScaleLabel As System.Windows.Forms.Label
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents BlackoutRedactionsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents IncludeStickyNotesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FormatLabel As System.Windows.Forms.Label
    Friend WithEvents FormatComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents EdocRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ImagesRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents TextRadioButton As System.Windows.Forms.RadioButton
End Class
