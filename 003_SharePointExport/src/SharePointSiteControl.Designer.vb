<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SharePointSiteControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SharePointSiteControl))
        Me.SiteComboBox = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.UrlLabel = New System.Windows.Forms.Label()
        Me.UsernameLabel = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.AuthenticationLabel = New System.Windows.Forms.Label()
        Me.RefreshButton = New System.Windows.Forms.Button()
        Me.TestLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.SuspendLayout()
        '
        'SiteComboBox
        '
        Me.SiteComboBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SiteComboBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.SiteComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SiteComboBox.FormattingEnabled = True
        Me.SiteComboBox.Location = New System.Drawing.Point(0, 0)
        Me.SiteComboBox.Name = "SiteComboBox"
        Me.SiteComboBox.Size = New System.Drawing.Size(174, 21)
        Me.SiteComboBox.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(0, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "URL:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(0, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "User name:"
        '
        'UrlLabel
        '
        Me.UrlLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UrlLabel.AutoEllipsis = True
        Me.UrlLabel.Location = New System.Drawing.Point(84, 24)
        Me.UrlLabel.Name = "UrlLabel"
        Me.UrlLabel.Size = New System.Drawing.Size(115, 13)
        Me.UrlLabel.TabIndex = 3
        Me.UrlLabel.Text = "<Not specified>"
        '
        'UsernameLabel
        '
        Me.UsernameLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsernameLabel.AutoEllipsis = True
        Me.UsernameLabel.Location = New System.Drawing.Point(84, 56)
        Me.UsernameLabel.Name = "UsernameLabel"
        Me.UsernameLabel.Size = New System.Drawing.Size(115, 13)
        Me.UsernameLabel.TabIndex = 4
        Me.UsernameLabel.Text = "<Not specified>"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(0, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Authentication:"
        '
        'AuthenticationLabel
        '
        Me.AuthenticationLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AuthenticationLabel.AutoEllipsis = True
        Me.AuthenticationLabel.Location = New System.Drawing.Point(84, 40)
        Me.AuthenticationLabel.Name = "AuthenticationLabel"
        Me.AuthenticationLabel.Size = New System.Drawing.Size(115, 13)
        Me.AuthenticationLabel.TabIndex = 7
        Me.AuthenticationLabel.Text = "<Not specified>"
        '
        'RefreshButton
        '
        Me.RefreshButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RefreshButton.BackgroundImage = CType(resources.GetObject("RefreshButton.BackgroundImage"), System.Drawing.Image)
        Me.RefreshButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.RefreshButton.Location = New System.Drawing.Point(180, 0)
        Me.RefreshButton.Name = "RefreshButton"
        Me.RefreshButton.Size = New System.Drawing.Size(23, 23)
        Me.RefreshButton.TabIndex = 22
        Me.RefreshButton.UseVisualStyleBackColor = True
        '
        'TestLinkLabel
        '
        Me.TestLinkLabel.AutoSize = True
        Me.TestLinkLabel.Location = New System.Drawing.Point(0, 78)
        Me.TestLinkLabel.Name = "TestLinkLabel"
        Me.TestLinkLabel.Size = New System.Drawing.Size(129, 13)
        Me.TestLinkLabel.TabIndex = 23
        Me.TestLinkLabel.TabStop = True
        Me.TestLinkLabel.Text = "Test SharePoint access..."
        '
        'SharePointSiteControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TestLinkLabel)
        Me.Controls.Add(Me.RefreshButton)
        Me.Controls.Add(Me.AuthenticationLabel)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.UsernameLabel)
        Me.Controls.Add(Me.UrlLabel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.SiteComboBox)
        Me.Name = "SharePointSiteControl"
        Me.Size = New System.Drawing.Size(205, 91)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SiteComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents UrlLabel As System.Windows.Forms.Label
    Friend WithEvents UsernameLabel As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents AuthenticationLabel As System.Windows.Forms.Label
    Friend WithEvents RefreshButton As System.Windows.Forms.Button
    Friend WithEvents TestLinkLabel As System.Windows.Forms.LinkLabel

End Class
