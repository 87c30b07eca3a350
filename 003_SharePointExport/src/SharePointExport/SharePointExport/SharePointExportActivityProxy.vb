' Defines the designer-side proxy for a workflow activity that exports repository entries to a
' SharePoint site, holding six configurable values: the site, destination, field values, export
' options, a license dialog value and a Success flag. Each value lives in a private field behind a
' property whose setter reports changes through OnPropertyChanged. The same string constants key
' every generic path: name listing, GetProperty and SetProperty lookup, XML reading and writing,
' publishing to the runtime activity, and validation. The designer edits values through the custom
' edit controls named in the attributes, WriteProperties and ReadProperties persist them, and
' Publish hands them to the runtime activity. Initialize and Uninitialize must be called as a
' pair, so that the property-changed handler attached to a workflow is later detached from that
' same workflow.
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Workflow.ComponentModel
Imports System.Workflow.ComponentModel.Compiler
Imports System.Workflow.ComponentModel.Serialization
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Xml
Imports Laserfiche.Custom.Activities
Imports Laserfiche.Custom.Activities.Design
Imports Laserfiche.Workflow.ComponentModel
Imports Laserfiche.RepositoryAccess

Namespace SharePointExport.SharePointExport
    ''' <summary>
    ''' This class, which derives from CustomSingleEntryActivityProxy, contains the property definitions of the activity.
    ''' </summary>
    <ActivityType(GetType(SharePointExportActivity)), _
    DisplayName("SharePoint Export"), _
    Description("Custom workflow activity to export Laserfiche documents to a SharePoint site.  Version 10.0.0  Copyright 2013-2018 Altador LLC"), _
    Category("Altador Toolkit"), _
    DynamicActivityImage("SharePointExport.ico", True), _
    ActivityKeywords("export"), _
    System.ComponentModel.DefaultProperty("SharePointSite")> _
    Public Class SharePointExportActivityProxy
        Inherits CustomSingleEntryActivityProxy
        Implements IWorkflowNotifyTarget

        ''' <summary>
        ''' These names are the single key for each property in lookup, serialization, publishing
        ''' and validation; renaming one changes the key under which its value is written, read and
        ''' published, so every use moves together.
        ''' </summary>
        Protected Const SharePointSitePropertyName As String = "SharePointSite"
        Protected Const DestinationPropertyName As String = "Destination"
        Protected Const FieldValuesPropertyName As String = "FieldValues"
        Protected Const ExportOptionsPropertyName As String = "ExportOptions"
        Protected Const LicenseDialogPropertyName As String = "LicenseDialog"
        Protected Const SuccessPropertyName As String = "Success"

#Region "Designer Properties"
        ''' <summary>
        ''' <para>SharePoint Site</para>
        ''' <para></para>
        ''' <para>This property stores the SharePointSite object.</para>
        ''' <para>This property is of type Object.</para>
        ''' </summary>
        <DisplayName("SharePoint Site"), SortIndex(12), CustomEditControl(GetType(SharePointSiteControl))> _
        Public Property SharePointSite() As Object
            Get
                Return _SharePointSite
            End Get
            Set(ByVal value As Object)
                ' OnPropertyChanged is raised only when the new value differs by Object.Equals,
                ' which also copes with a Nothing current value; assigning the same site twice
                ' raises one notification, not two.
                If Not Object.Equals(_SharePointSite, value) Then
                    ' The previous value is captured before it is overwritten so the change
                    ' notification can report both the old and the new value.
                    Dim oldValue As Object = _SharePointSite
                    _SharePointSite = value
                    OnPropertyChanged(SharePointSitePropertyName, oldValue, value)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Starts as an empty string rather than Nothing; validation passes this value through CStr
        ''' before deserializing it into a SharePointSite.
        ''' </summary>
        Private _SharePointSite As Object = String.Empty

        ''' <summary>
        ''' <para>SharePoint Destination</para>
        ''' <para></para>
        ''' <para>This property stores the SharePointDestination object.</para>
        ''' <para>This property is of type Object.</para>
        ''' </summary>
        <DisplayName("SharePoint Destination"), SortIndex(14), CustomEditControl(GetType(DestinationOptionsControl))> _
        Public Property Destination() As Object
            Get
                Return _Destination
            End Get
            Set(ByVal value As Object)
                ' Same compare-then-notify pattern as SharePointSite; an assignment of an equal
                ' value, such as ReadProperties loading what is already held, raises no event.
                If Not Object.Equals(_Destination, value) Then
                    Dim oldValue As Object = _Destination
                    _Destination = value
                    OnPropertyChanged(DestinationPropertyName, oldValue, value)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Empty-string default; ValidateProperty_Destination converts it with CStr and
        ''' deserializes a SharePointDestination from it.
        ''' </summary>
        Private _Destination As Object = String.Empty

        ''' <summary>
        ''' <para>Field Values</para>
        ''' <para></para>
        ''' <para>This property stores the FieldValuesDialog object.</para>
        ''' <para>This property is of type Object.</para>
        ''' </summary>
        <DisplayName("Field Values"), SortIndex(16), CustomEditControl(GetType(FieldValuesControl))> _
        Public Property FieldValues() As Object
            Get
                Return _FieldValues
            End Get
            Set(ByVal value As Object)
                ' Same pattern again; FieldValues has no validation rule of its own, so any value
                ' set here passes design-time validation.
                If Not Object.Equals(_FieldValues, value) Then
                    Dim oldValue As Object = _FieldValues
                    _FieldValues = value
                    OnPropertyChanged(FieldValuesPropertyName, oldValue, value)
                End If
            End Set
        End Property
        Private _FieldValues As Object = String.Empty

        ''' <summary>
        ''' <para>Export Options</para>
        ''' <para></para>
        ''' <para>This property stores the ExportOptionsDialog object.</para>
        ''' <para>This property is of type Object.</para>
        ''' </summary>
        <DisplayName("Export Options"), SortIndex(18), CustomEditControl(GetType(ExportOptionsControl))> _
        Public Property ExportOptions() As Object
            Get
                Return _ExportOptions
            End Get
            Set(ByVal value As Object)
                ' Same pattern; ValidateProperty_ExportOptions is empty, so no option value is
                ' rejected at design time.
                If Not Object.Equals(_ExportOptions, value) Then
                    Dim oldValue As Object = _ExportOptions
                    _ExportOptions = value
                    OnPropertyChanged(ExportOptionsPropertyName, oldValue, value)
                End If
            End Set
        End Property
        Private _ExportOptions As Object = String.Empty

        ''' <summary>
        ''' <para>License Dialog</para>
        ''' <para></para>
        ''' <para>This property stores the Licensing Dialog.</para>
        ''' <para>This property is of type Object.</para>
        ''' </summary>
        <DisplayName("License Dialog"), SortIndex(20), CustomEditControl(GetType(LicenseControl))> _
        Public Property LicenseDialog() As Object
            Get
                Return _LicenseDialog
            End Get
            Set(ByVal value As Object)
                If Not Object.Equals(_LicenseDialog, value) Then
                    Dim oldValue As Object = _LicenseDialog
                    _LicenseDialog = value
                    OnPropertyChanged(LicenseDialogPropertyName, oldValue, value)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Unlike the other four object properties this one starts as Nothing, so Object.Equals
        ''' treats the first non-Nothing assignment as a change and a notification is raised.
        ''' </summary>
        Private _LicenseDialog As Object = Nothing


        ''' <summary>
        ''' <para>This property stores the Success object.</para>
        ''' <para>This property is of type Boolean.</para>
        ''' </summary>
        <DisplayName("Success"), SortIndex(22), Browsable(False), Checkbox("Check this box"), AdvertiseToken("Success")> Public Overloads Property Success() As Boolean
            Get
                Return _Success
            End Get
            Set(ByVal value As Boolean)
                ' Compares the Booleans directly; oldValue is boxed to Object so OnPropertyChanged
                ' gets the same argument shape as the other properties. Example: with Success
                ' False, setting True notifies with False then True; setting True again does
                ' nothing.
                If Not _Success.Equals(value) Then
                    Dim oldValue As Object = _Success
                    _Success = value
                    OnPropertyChanged(SuccessPropertyName, oldValue, value)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Defaults to False, so the advertised Success token reads False until something assigns
        ''' it.
        ''' </summary>
        Private _Success As Boolean = False


#End Region
        ''' <summary>
        ''' <para>Entry</para>
        ''' <para></para>
        ''' <para>This property hide the base ActivityProxy class property Entry Information.</para>
        ''' <para>This property is of type EntryInformation82.</para>
        ''' </summary>
        <DisplayName("Entry"), SortIndex(80), AllowBinding(True), UseDefaultEntrySelectionEditControl()> Public Overrides Property EntryInformation() As EntryInformation82
            Get
                ' The override only forwards to the base; it exists to attach designer attributes,
                ' with sort index 80 placing Entry after the custom properties (12 through 22) and
                ' AllowBinding letting the entry be bound.
                Return MyBase.EntryInformation
            End Get
            Set(ByVal value As EntryInformation82)
                MyBase.EntryInformation = value
            End Set
        End Property

#Region "IWorkflowNotifyTarget Members"

        ''' <summary>
        ''' These notification callbacks are empty and Overridable, so a derived proxy can react to
        ''' activities being added, moved, removed, copied or updated without reimplementing the
        ''' interface.
        ''' </summary>
        Public Overridable Sub OnActivityAdded(ByVal workflow As IWorkflow, ByVal activity As IActivityProxyEx) Implements IWorkflowNotifyTarget.OnActivityAdded

        End Sub

        Public Overridable Sub OnActivityMoved(ByVal workflow As IWorkflow, ByVal activity As IActivityProxyEx, ByVal previousParent As ICompositeActivityProxyEx, ByVal previousIndex As Integer) Implements IWorkflowNotifyTarget.OnActivityMoved

        End Sub

        Public Overridable Sub OnActivityRemoved(ByVal workflow As IWorkflow, ByVal activity As IActivityProxyEx, ByVal previousParent As ICompositeActivityProxyEx, ByVal previousIndex As Integer) Implements IWorkflowNotifyTarget.OnActivityRemoved

        End Sub

        Public Overridable Sub OnActivityCopied(ByVal workflow As IWorkflow, ByVal source As IActivityProxyEx, ByVal copy As IActivityProxyEx) Implements IWorkflowNotifyTarget.OnActivityCopied

        End Sub

        Public Overridable Sub OnActivityUpdated(ByVal workflow As IWorkflow, ByVal activity As IActivityProxyEx, ByVal reason As String) Implements IWorkflowNotifyTarget.OnActivityUpdated

        End Sub

#End Region

        Public Overrides Sub Initialize(ByVal workflow As IWorkflow)
            ' Base initialization runs first so the proxy is set up before it begins receiving
            ' property-changed events from the workflow.
            MyBase.Initialize(workflow)

            ' Subscription is skipped when no workflow is supplied.
            If Not Object.Equals(workflow, Nothing) Then
                AddHandler workflow.ActivityPropertyChanged, AddressOf Workflow_ActivityPropertyChanged
            End If
        End Sub

        Public Overrides Sub Uninitialize(ByVal workflow As IWorkflow)
            ' Detaches the same method reference attached in Initialize; without this matching
            ' RemoveHandler the workflow would keep referring to this proxy and keep invoking its
            ' handler.
            MyBase.Uninitialize(workflow)

            If Not Object.Equals(workflow, Nothing) Then
                RemoveHandler workflow.ActivityPropertyChanged, AddressOf Workflow_ActivityPropertyChanged
            End If
        End Sub

#Region "Polymorphic Property Access"
        Public Overrides Function GetPropertyNames() As ReadOnlyCollection(Of String)
            ' Starts from the base names and appends the six custom names, so callers see
            ' inherited properties first, then wraps the list read-only. A new property must be
            ' added here as well as in GetProperty, SetProperty, both serialization methods and
            ' Publish.
            Return New List(Of String)(MyBase.GetPropertyNames()) From {
                SharePointSitePropertyName,
                DestinationPropertyName,
                FieldValuesPropertyName,
                ExportOptionsPropertyName,
                LicenseDialogPropertyName,
                SuccessPropertyName
                }.AsReadOnly()
        End Function

        Public Overrides Function GetProperty(ByVal propertyName As String) As Object
            ' Custom names are matched first; any other name, including inherited ones such as the
            ' entry property, falls through to the base implementation.
            If propertyName = SharePointSitePropertyName Then
                Return Me.SharePointSite
            ElseIf propertyName = DestinationPropertyName Then
                Return Me.Destination
            ElseIf propertyName = FieldValuesPropertyName Then
                Return Me.FieldValues
            ElseIf propertyName = ExportOptionsPropertyName Then
                Return Me.ExportOptions
            ElseIf propertyName = LicenseDialogPropertyName Then
                Return Me.LicenseDialog
            ElseIf propertyName = SuccessPropertyName Then
                ' The Boolean is returned boxed as an Object, like every other value from this
                ' method.
                Return Me.Success
            End If

            Return MyBase.GetProperty(propertyName)
        End Function

        Public Overrides Function SetProperty(ByVal propertyName As String, ByVal value As Object) As Boolean
            ' Returning True tells the caller the name was handled here; unmatched names go to the
            ' base, whose result is returned unchanged.
            If propertyName = SharePointSitePropertyName Then
                Me.SharePointSite = value
                Return True
            ElseIf propertyName = DestinationPropertyName Then
                Me.Destination = value
                Return True
            ElseIf propertyName = FieldValuesPropertyName Then
                Me.FieldValues = value
                Return True
            ElseIf propertyName = ExportOptionsPropertyName Then
                Me.ExportOptions = value
                Return True
            ElseIf propertyName = LicenseDialogPropertyName Then
                Me.LicenseDialog = value
                Return True
            ElseIf propertyName = SuccessPropertyName Then
                ' CBool converts the incoming object: a Boolean or a string such as "True"
                ' converts, while a value CBool cannot convert raises an exception rather than
                ' returning False.
                Me.Success = CBool(value)
                Return True
            End If

            Return MyBase.SetProperty(propertyName, value)
        End Function
#End Region

#Region "IUpgradable Members"
        Public Overrides Sub Publish(ByVal publisher As IWorkflowProxyPublisher)
            ' Base values are published first, then each custom value is assigned to the runtime
            ' activity under the same name string used throughout this class.
            MyBase.Publish(publisher)

            publisher.AssignToProperty(Me, SharePointSitePropertyName, Me.SharePointSite)
            publisher.AssignToProperty(Me, DestinationPropertyName, Me.Destination)
            publisher.AssignToProperty(Me, FieldValuesPropertyName, Me.FieldValues)
            publisher.AssignToProperty(Me, ExportOptionsPropertyName, Me.ExportOptions)
            publisher.AssignToProperty(Me, LicenseDialogPropertyName, Me.LicenseDialog)
            publisher.AssignToProperty(Me, SuccessPropertyName, Me.Success)
        End Sub
#End Region

#Region "Overridden Serialization" 'to serialize your property overrides and custom properties
        Protected Overrides Sub ReadProperties(ByVal reader As XmlReader)
            ' Base properties are read before the custom ones, mirroring WriteProperties; each
            ' value goes through its setter, so loading raises change notifications for values
            ' that differ from what the proxy holds.
            MyBase.ReadProperties(reader)

            Me.SharePointSite = PropertySerializer.Deserialize(Of Object)(reader, SharePointSitePropertyName)
            Me.Destination = PropertySerializer.Deserialize(Of Object)(reader, DestinationPropertyName)
            Me.FieldValues = PropertySerializer.Deserialize(Of Object)(reader, FieldValuesPropertyName)
            Me.ExportOptions = PropertySerializer.Deserialize(Of Object)(reader, ExportOptionsPropertyName)
            Me.LicenseDialog = PropertySerializer.Deserialize(Of Object)(reader, LicenseDialogPropertyName)
            ' Success is read as Boolean rather than Object so the typed setter receives a Boolean
            ' directly, with no CBool step as in SetProperty.
            Me.Success = PropertySerializer.Deserialize(Of Boolean)(reader, SuccessPropertyName)
        End Sub

        Protected Overrides Sub WriteProperties(ByVal writer As XmlWriter)
            ' Base properties are written first, then the six custom values in the order
            ' ReadProperties reads them; a property added to one method but not the other will not
            ' survive a save and reload.
            MyBase.WriteProperties(writer)

            PropertySerializer.Serialize(Me.SharePointSite, writer, SharePointSitePropertyName)
            PropertySerializer.Serialize(Me.Destination, writer, DestinationPropertyName)
            PropertySerializer.Serialize(Me.FieldValues, writer, FieldValuesPropertyName)
            PropertySerializer.Serialize(Me.ExportOptions, writer, ExportOptionsPropertyName)
            PropertySerializer.Serialize(Me.LicenseDialog, writer, LicenseDialogPropertyName)
            PropertySerializer.Serialize(Me.Success, writer, SuccessPropertyName)
        End Sub
#End Region

#Region "Designer Validation"
        Protected Overrides Sub ValidateProperty(ByVal propertyName As String, ByVal collection As IValidationErrorCollection)
            ' Base validation runs first; the checks below are separate Ifs, so only the routine
            ' for the named property runs, adding its errors to the shared collection.
            MyBase.ValidateProperty(propertyName, collection)
            If propertyName = SharePointSitePropertyName Then
                ValidateProperty_SharePointSite(collection)
            End If
            If propertyName = DestinationPropertyName Then
                ValidateProperty_Destination(collection)
            End If
            If propertyName = FieldValuesPropertyName Then
                ValidateProperty_FieldValues(collection)
            End If
            If propertyName = ExportOptionsPropertyName Then
                ValidateProperty_ExportOptions(collection)
            End If
            If propertyName = LicenseDialogPropertyName Then
                ValidateProperty_LicenseDialog(collection)
            End If
            If propertyName = SuccessPropertyName Then
                ValidateProperty_Success(collection)
            End If
        End Sub

        Protected Overridable Sub ValidateProperty_SharePointSite(ByVal collection As IValidationErrorCollection)
            ' The stored value is converted with CStr and deserialized into a SharePointSite; an
            ' error is added only when that yields an object whose Name is empty.
            Dim sharePointSiteValue As SharePointSite = ObjectSerializer.Deserialize(Of SharePointSite)(CStr(Me.SharePointSite))
            If Not sharePointSiteValue Is Nothing AndAlso String.IsNullOrEmpty(sharePointSiteValue.Name) Then
                collection.AddError("The SharePoint site must be selected and configured.")
            End If

        End Sub

        Protected Overridable Sub ValidateProperty_Destination(ByVal collection As IValidationErrorCollection)
            ' The folder and filename checks are independent, so a destination missing both
            ' produces two separate errors in the collection.
            Dim destinationValue As SharePointDestination = ObjectSerializer.Deserialize(Of SharePointDestination)(CStr(Me.Destination))
            ' validate the FolderName property
            If String.IsNullOrEmpty(destinationValue.FolderName) Then
                collection.AddError("The destination folder must be specified.")
            End If

            ' validate the Filename property
            If String.IsNullOrEmpty(destinationValue.Filename) Then
                collection.AddError("The destination filename must be specified.")
            End If
        End Sub

        ''' <summary>
        ''' These validation hooks are empty and Overridable; a derived proxy can override them to
        ''' add rules for the remaining properties.
        ''' </summary>
        Protected Overridable Sub ValidateProperty_FieldValues(ByVal collection As IValidationErrorCollection)
        End Sub

        Protected Overridable Sub ValidateProperty_ExportOptions(ByVal collection As IValidationErrorCollection)
        End Sub

        Protected Overridable Sub ValidateProperty_LicenseDialog(ByVal collection As IValidationErrorCollection)
        End Sub

        Protected Overridable Sub ValidateProperty_Success(ByVal collection As IValidationErrorCollection)
        End Sub

#End Region

#Region "Internal Implementation"

        ' This method will be called by the framework whenever an activity 
        ' property value has been changed. To add additional logic whenever  
        ' this occurs, replace the implementation of this method.
        ' From there, you may call other methods specific to the property 
        ' that was updated.
        Private Sub Workflow_ActivityPropertyChanged(ByVal sender As Object, ByVal e As Laserfiche.Workflow.ComponentModel.PropertyChangedEventArgs)
        End Sub
#End Region
    End Class

End Namespace
