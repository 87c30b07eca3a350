' The example does the two hosts' part for the SharePoint Export activity, through the SDK
' stand-in, and no more.
'   SharePointExportExample [workflow file]: the Workflow Designer's property pane for one activity,
'     its edit panels bound to the proxy; every change is saved to the workflow file (default
'     SharePointExport.workflow.xml), which is loaded when it exists, and validated.
'   SharePointExportExample run <workflow file> <entry id>: the Workflow Server's run of the saved
'     activity on an entry of the repository that LF_REPOSITORY names.
Imports System.IO
Imports Laserfiche.Custom.Activities.Design
Imports SharePointExport.SharePointExport
Imports SharePointExport.SharePointExport.SharePointExport

Module Program

    Function Main(ByVal args() As String) As Integer
        If args.Length = 3 AndAlso args(0) = "run" Then
            Dim proxy As New SharePointExportActivityProxy()
            proxy.Load(args(1))
            Dim activity As SharePointExportActivity = CType(proxy.PublishActivity(), SharePointExportActivity)
            For Each message As String In activity.Run(Environment.GetEnvironmentVariable("LF_REPOSITORY"), CInt(args(2)))
                Console.WriteLine(message.TrimEnd())
            Next
            Console.WriteLine("Success: " & activity.Success)
            Return If(activity.Success, 0, 1)
        End If

        Application.EnableVisualStyles()
        Application.Run(New PropertyPane(If(args.Length > 0, args(0), "SharePointExport.workflow.xml")))
        Return 0
    End Function

End Module

''' <summary>
''' The property pane of one SharePointExportActivityProxy.
''' </summary>
Public Class PropertyPane
    Inherits Form

    Private ReadOnly _proxy As New SharePointExportActivityProxy()
    Private ReadOnly _workflowFile As String
    Private ReadOnly _panels As List(Of Laserfiche.UI.EditPanel.EditPanelControlBase)
    Private ReadOnly _validationLabel As New Label With {.AutoSize = True, .MaximumSize = New Size(230, 0), .ForeColor = Color.DarkRed}

    Public Sub New(ByVal workflowFile As String)
        _workflowFile = workflowFile
        If File.Exists(workflowFile) Then _proxy.Load(workflowFile)
        Dim image As DynamicActivityImageAttribute = GetType(SharePointExportActivityProxy).GetCustomAttributes(GetType(DynamicActivityImageAttribute), False)(0)
        Icon = New Icon(GetType(SharePointExportActivityProxy).Assembly.GetManifestResourceStream(image.ResourceName))
        Text = "SharePoint Export - " & Path.GetFileName(workflowFile)
        ClientSize = New Size(260, 700)

        Dim pane As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .FlowDirection = FlowDirection.TopDown, .WrapContents = False, .AutoScroll = True}
        _panels = _proxy.CreateEditPanels()
        For Each panel As Laserfiche.UI.EditPanel.EditPanelControlBase In _panels
            pane.Controls.Add(New Label With {.Text = panel.Context.PropertyDescriptor.DisplayName, .Font = New Font(Font, FontStyle.Bold), .AutoSize = True})
            ' Keeps a self-sizing panel at least at its designed size, as Windows Forms does.
            If panel.AutoSize Then panel.MinimumSize = panel.Size
            pane.Controls.Add(panel)
        Next
        pane.Controls.Add(_validationLabel)
        Controls.Add(pane)
        AddHandler _proxy.PropertyValueChanged, AddressOf Proxy_PropertyValueChanged
        ShowValidation()
    End Sub

    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        For Each panel As Laserfiche.UI.EditPanel.EditPanelControlBase In _panels
            panel.NotifyPanelShown()
        Next
    End Sub

    Private Sub Proxy_PropertyValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        _proxy.Save(_workflowFile)
        ShowValidation()
    End Sub

    Private Sub ShowValidation()
        _validationLabel.Text = String.Join(Environment.NewLine, _proxy.Validate())
    End Sub

End Class
