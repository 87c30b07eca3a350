' Stand-in for the Designer UI: the message box, the edit panel base class and the token text box.
Imports Laserfiche.ComponentModel

Namespace Laserfiche.UI

    Public Enum LfMessageBoxConfiguration
        [Default]
        Ok
        [Error]
        ErrorOk
        YesNo
        Warning
    End Enum

    Public NotInheritable Class LfMessageBox

        Public Shared Function Show(ByVal text As String, ByVal caption As String, ByVal configuration As LfMessageBoxConfiguration) As DialogResult
            Select Case configuration
                Case LfMessageBoxConfiguration.YesNo
                    Return MessageBox.Show(text, caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Case LfMessageBoxConfiguration.Error, LfMessageBoxConfiguration.ErrorOk
                    Return MessageBox.Show(text, caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case LfMessageBoxConfiguration.Warning
                    Return MessageBox.Show(text, caption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Case Else
                    Return MessageBox.Show(text, caption, MessageBoxButtons.OK)
            End Select
        End Function

    End Class

End Namespace

Namespace Laserfiche.UI.EditPanel

    ''' <summary>A panel of the property pane, bound to one property of Context.Instance.</summary>
    Public Class EditPanelControlBase
        Inherits UserControl

        Private _context As ITypeDescriptorContext

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Context As ITypeDescriptorContext
            Get
                Return _context
            End Get
            Set(ByVal value As ITypeDescriptorContext)
                _context = value
                OnContextChanged()
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Value As Object
            Get
                Return _context.PropertyDescriptor.GetValue(_context.Instance)
            End Get
            Set(ByVal value As Object)
                _context.PropertyDescriptor.SetValue(_context.Instance, value)
            End Set
        End Property

        Protected Overridable Sub OnContextChanged()
        End Sub

        Public Overridable Sub NotifyPanelShown()
        End Sub

        Public Overridable Sub EditProperty()
        End Sub

    End Class

End Namespace

Namespace Laserfiche.ComponentModel

    Public Class PropertyValueChangedEventArgs
        Inherits EventArgs
    End Class

End Namespace

Namespace Laserfiche.Custom.Activities.UI

    ''' <summary>A text box whose token button inserts a %(...) token of the run.</summary>
    Public Class TextboxEditControl
        Inherits UserControl

        Private WithEvents InnerTextBox As New TextBox With {.Dock = DockStyle.Fill}
        Private WithEvents TokenButton As New Button With {.Text = "%", .Dock = DockStyle.Left, .Width = 24, .Visible = False}

        Public Event ValueChanged(ByVal sender As Object, ByVal e As PropertyValueChangedEventArgs)

        Public Sub New()
            Controls.Add(InnerTextBox)
            Controls.Add(TokenButton)
            Height = InnerTextBox.Height
        End Sub

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Context As ITypeDescriptorContext
        Public Property IsValid As Boolean
        Public Property Provider As Object
        Public Property RightToLeftLayout As Boolean
        Public Property SupportsGoToDefinition As Boolean
        Public Property Theme As Object
        Public Property TypeConverter As TypeConverter
        Public Property UITypeEditor As Object
        Public Property ValidationMessage As String

        Public Property ShowTokenButton As Boolean
            Get
                Return TokenButton.Visible
            End Get
            Set(ByVal value As Boolean)
                TokenButton.Visible = value
            End Set
        End Property

        Public Property Value As Object
            Get
                Return InnerTextBox.Text
            End Get
            Set(ByVal value As Object)
                InnerTextBox.Text = If(value, String.Empty).ToString()
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                Return InnerTextBox.Text
            End Get
            Set(ByVal value As String)
                InnerTextBox.Text = value
            End Set
        End Property

        Public Property MaxLength As Integer
            Get
                Return InnerTextBox.MaxLength
            End Get
            Set(ByVal value As Integer)
                InnerTextBox.MaxLength = value
            End Set
        End Property

        Public Property [ReadOnly] As Boolean
            Get
                Return InnerTextBox.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                InnerTextBox.ReadOnly = value
            End Set
        End Property

        Private Sub InnerTextBox_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles InnerTextBox.TextChanged
            RaiseEvent ValueChanged(Me, New PropertyValueChangedEventArgs())
        End Sub

        Private Sub TokenButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TokenButton.Click
            Dim menu As New ContextMenuStrip()
            For Each token As String In {"Name", "Id", "Date"}
                menu.Items.Add("%(" & token & ")", Nothing, Sub(item, args) InnerTextBox.SelectedText = CType(item, ToolStripItem).Text)
            Next
            menu.Show(TokenButton, 0, TokenButton.Height)
        End Sub

    End Class

End Namespace
