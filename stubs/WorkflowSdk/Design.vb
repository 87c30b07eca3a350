' Stand-in for the design-time part of the workflow activity SDK: the proxy base class, its
' attributes and interfaces, and the XML property serializer. It also does what the Workflow
' Designer does with a proxy: edit panels bound to its properties, save and load, validation of
' every property, and publishing onto a new instance of the activity type.
Imports Laserfiche.RepositoryAccess
Imports Laserfiche.UI.EditPanel
Imports Laserfiche.Workflow.ComponentModel

Namespace Laserfiche.Custom.Activities.Design

    Public MustInherit Class CustomSingleEntryActivityProxy

        ''' <summary>Raised by OnPropertyChanged; the designer host saves and validates again.</summary>
        Public Event PropertyValueChanged As EventHandler

        Public Overridable Property EntryInformation As EntryInformation82

        Public Overridable Sub Initialize(ByVal workflow As IWorkflow)
        End Sub

        Public Overridable Sub Uninitialize(ByVal workflow As IWorkflow)
        End Sub

        Public Overridable Function GetPropertyNames() As ReadOnlyCollection(Of String)
            Return New List(Of String)().AsReadOnly()
        End Function

        Public Overridable Function GetProperty(ByVal propertyName As String) As Object
            Return Nothing
        End Function

        Public Overridable Function SetProperty(ByVal propertyName As String, ByVal value As Object) As Boolean
            Return False
        End Function

        Public Overridable Sub Publish(ByVal publisher As IWorkflowProxyPublisher)
        End Sub

        Protected Overridable Sub ReadProperties(ByVal reader As XmlReader)
        End Sub

        Protected Overridable Sub WriteProperties(ByVal writer As XmlWriter)
        End Sub

        Protected Overridable Sub ValidateProperty(ByVal propertyName As String, ByVal collection As IValidationErrorCollection)
        End Sub

        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String, ByVal oldValue As Object, ByVal newValue As Object)
            RaiseEvent PropertyValueChanged(Me, EventArgs.Empty)
        End Sub

        Public Sub Save(ByVal workflowFile As String)
            Using writer As XmlWriter = XmlWriter.Create(workflowFile, New XmlWriterSettings With {.Indent = True})
                writer.WriteStartElement("Activity")
                writer.WriteAttributeString("Type", Me.GetType().FullName)
                WriteProperties(writer)
                writer.WriteEndElement()
            End Using
        End Sub

        Public Sub Load(ByVal workflowFile As String)
            Using reader As XmlReader = XmlReader.Create(workflowFile)
                reader.MoveToContent()
                reader.ReadStartElement("Activity")
                ReadProperties(reader)
            End Using
        End Sub

        Public Function Validate() As List(Of String)
            Dim errors As New ValidationErrorCollection()
            For Each propertyName As String In GetPropertyNames()
                ValidateProperty(propertyName, errors)
            Next
            Return errors
        End Function

        Public Function PublishActivity() As Object
            Dim publisher As New ActivityPublisher()
            publisher.Activity = Activator.CreateInstance(Me.GetType().GetCustomAttribute(Of ActivityTypeAttribute)().ActivityType)
            Publish(publisher)
            Return publisher.Activity
        End Function

        ''' <summary>The edit panels that the CustomEditControl attributes name, in SortIndex order.</summary>
        Public Function CreateEditPanels() As List(Of EditPanelControlBase)
            Dim panels As New List(Of EditPanelControlBase)
            For Each prop As PropertyInfo In Me.GetType().GetProperties().OrderBy(Function(p) If(p.GetCustomAttribute(Of SortIndexAttribute)()?.Index, 0))
                Dim editControl As CustomEditControlAttribute = prop.GetCustomAttribute(Of CustomEditControlAttribute)()
                If editControl IsNot Nothing Then
                    Dim panel As EditPanelControlBase = CType(Activator.CreateInstance(editControl.EditControlType), EditPanelControlBase)
                    panel.Context = New PropertyContext(Me, prop.Name)
                    panels.Add(panel)
                End If
            Next
            Return panels
        End Function

    End Class

    ''' <summary>The context an edit panel gets: the proxy and one of its properties.</summary>
    Public Class PropertyContext
        Implements ITypeDescriptorContext

        Public Sub New(ByVal instance As Object, ByVal propertyName As String)
            Me.Instance = instance
            PropertyDescriptor = TypeDescriptor.GetProperties(instance)(propertyName)
        End Sub

        Public ReadOnly Property Instance As Object Implements ITypeDescriptorContext.Instance
        Public ReadOnly Property PropertyDescriptor As PropertyDescriptor Implements ITypeDescriptorContext.PropertyDescriptor

        Public ReadOnly Property Container As IContainer Implements ITypeDescriptorContext.Container
            Get
                Return Nothing
            End Get
        End Property

        Public Sub OnComponentChanged() Implements ITypeDescriptorContext.OnComponentChanged
        End Sub

        Public Function OnComponentChanging() As Boolean Implements ITypeDescriptorContext.OnComponentChanging
            Return True
        End Function

        Public Function GetService(ByVal serviceType As Type) As Object Implements IServiceProvider.GetService
            Return Nothing
        End Function

    End Class

    Friend Class ActivityPublisher
        Implements IWorkflowProxyPublisher

        Public Activity As Object

        Public Sub AssignToProperty(ByVal proxy As Object, ByVal propertyName As String, ByVal value As Object) Implements IWorkflowProxyPublisher.AssignToProperty
            CallByName(Activity, propertyName, CallType.Let, value)
        End Sub

    End Class

    Friend Class ValidationErrorCollection
        Inherits List(Of String)
        Implements IValidationErrorCollection

        Public Sub AddError(ByVal message As String) Implements IValidationErrorCollection.AddError
            Add(message)
        End Sub

    End Class

    ''' <summary>Writes each property as an element named after it; Nothing is marked null.</summary>
    Public NotInheritable Class PropertySerializer

        Public Shared Sub Serialize(ByVal value As Object, ByVal writer As XmlWriter, ByVal name As String)
            writer.WriteStartElement(name)
            If value Is Nothing Then
                writer.WriteAttributeString("null", "true")
            Else
                writer.WriteString(Convert.ToString(value, Globalization.CultureInfo.InvariantCulture))
            End If
            writer.WriteEndElement()
        End Sub

        Public Shared Function Deserialize(Of T)(ByVal reader As XmlReader, ByVal name As String) As T
            reader.MoveToContent()
            If Not reader.IsStartElement(name) Then Return Nothing
            Dim isNull As Boolean = reader.GetAttribute("null") = "true"
            Dim text As String = reader.ReadElementContentAsString()
            If isNull Then Return Nothing
            Return CType(Convert.ChangeType(text, GetType(T), Globalization.CultureInfo.InvariantCulture), T)
        End Function

    End Class

    <AttributeUsage(AttributeTargets.Class)>
    Public Class ActivityTypeAttribute
        Inherits Attribute
        Public Sub New(ByVal activityType As Type)
            Me.ActivityType = activityType
        End Sub
        Public ReadOnly Property ActivityType As Type
    End Class

    ''' <summary>Names the embedded image resource the Designer shows for the activity.</summary>
    <AttributeUsage(AttributeTargets.Class)>
    Public Class DynamicActivityImageAttribute
        Inherits Attribute
        Public Sub New(ByVal resourceName As String, ByVal embedded As Boolean)
            Me.ResourceName = resourceName
        End Sub
        Public ReadOnly Property ResourceName As String
    End Class

    <AttributeUsage(AttributeTargets.Class)>
    Public Class ActivityKeywordsAttribute
        Inherits Attribute
        Public Sub New(ByVal keywords As String)
        End Sub
    End Class

    <AttributeUsage(AttributeTargets.Property)>
    Public Class SortIndexAttribute
        Inherits Attribute
        Public Sub New(ByVal index As Integer)
            Me.Index = index
        End Sub
        Public ReadOnly Property Index As Integer
    End Class

    <AttributeUsage(AttributeTargets.Property)>
    Public Class CustomEditControlAttribute
        Inherits Attribute
        Public Sub New(ByVal editControlType As Type)
            Me.EditControlType = editControlType
        End Sub
        Public ReadOnly Property EditControlType As Type
    End Class

    <AttributeUsage(AttributeTargets.Property)>
    Public Class CheckboxAttribute
        Inherits Attribute
        Public Sub New(ByVal text As String)
        End Sub
    End Class

    <AttributeUsage(AttributeTargets.Property)>
    Public Class AdvertiseTokenAttribute
        Inherits Attribute
        Public Sub New(ByVal tokenName As String)
        End Sub
    End Class

    <AttributeUsage(AttributeTargets.Property)>
    Public Class AllowBindingAttribute
        Inherits Attribute
        Public Sub New(ByVal allow As Boolean)
        End Sub
    End Class

    <AttributeUsage(AttributeTargets.Property)>
    Public Class UseDefaultEntrySelectionEditControlAttribute
        Inherits Attribute
    End Class

End Namespace

Namespace Laserfiche.Workflow.ComponentModel

    Public Class PropertyChangedEventArgs
        Inherits EventArgs
    End Class

    Public Interface IWorkflow
        Event ActivityPropertyChanged As EventHandler(Of PropertyChangedEventArgs)
    End Interface

    Public Interface IActivityProxyEx
    End Interface

    Public Interface ICompositeActivityProxyEx
    End Interface

    Public Interface IWorkflowNotifyTarget
        Sub OnActivityAdded(ByVal workflow As IWorkflow, ByVal activity As IActivityProxyEx)
        Sub OnActivityMoved(ByVal workflow As IWorkflow, ByVal activity As IActivityProxyEx, ByVal previousParent As ICompositeActivityProxyEx, ByVal previousIndex As Integer)
        Sub OnActivityRemoved(ByVal workflow As IWorkflow, ByVal activity As IActivityProxyEx, ByVal previousParent As ICompositeActivityProxyEx, ByVal previousIndex As Integer)
        Sub OnActivityCopied(ByVal workflow As IWorkflow, ByVal source As IActivityProxyEx, ByVal copy As IActivityProxyEx)
        Sub OnActivityUpdated(ByVal workflow As IWorkflow, ByVal activity As IActivityProxyEx, ByVal reason As String)
    End Interface

    Public Interface IWorkflowProxyPublisher
        Sub AssignToProperty(ByVal proxy As Object, ByVal propertyName As String, ByVal value As Object)
    End Interface

    Public Interface IValidationErrorCollection
        Sub AddError(ByVal message As String)
    End Interface

End Namespace

Namespace Laserfiche.RepositoryAccess

    Public Class EntryInformation82
    End Class

End Namespace
