Imports System.IO
Imports System.Xml

Imports Laserfiche.Workflow
Imports Laserfiche.Workflow.Objects

''' <summary>
''' Utility class for registering Workflow activities on a Workflow Server or 
''' updating an existing Workflow Designer layout file to include a reference 
''' to a changed assembly.
''' </summary>
Public Class ActivityRegistrationDialog

#Region "Constructors"

	''' <summary>
	''' Creates a new instance of the ActivityRegistrationDialog class.
	''' </summary>
	Public Sub New()
		MyBase.New()
		'
		'This call is required by the Windows Form Designer.
		'
		InitializeComponent()
	End Sub

#End Region

#Region "Methods: Event handlers"

	''' <summary>
	''' Action to take if Accept button is clicked.
	''' </summary>
	Private Sub RegisterButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RegisterButton.Click
		' Register the activity if necessary.
		Dim result As Boolean = False
		' Select Case True runs the first case whose radio button is checked; the three buttons
		' share one group box, so exactly one is checked.
		Select Case True

			' Register and update both the Workflow Server and the Workflow Designer layout file.
			Case RegisterBothRadioButton.Checked
				result = RegisterActivityOnServer(True)

			Case ServerOnlyRadioButton.Checked
				result = RegisterActivityOnServer(False)

			' Update the Workflow Designer layout file from the Workflow Server definitions.
			Case DesignerOnlyRadioButton.Checked
				' This path uploads nothing; it only reads an assembly the server already has
				' registered and copies it into the layout file.
				result = ReadRegistrationFromServer(True)
		End Select

		If (result) Then
			MessageBox.Show("The Altador Toolkit " & My.Settings.DisplayName & " activity has been registered.")
		End If

		' The dialog closes whether or not registration succeeded; any failure has already been
		' shown in a message box.
		Close()
	End Sub

	''' <summary>
	''' Action to take if Exit button is clicked.
	''' </summary>
	Private Sub ExitButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExitButton.Click
		Close()
	End Sub

#End Region

	''' <summary>
	''' Registers a custom activity assembly on a Workflow Server and optionally registers the 
	''' activity in the user's Workflow Designer configuration.
	''' </summary>
	''' <returns>Success or failure.</returns>
	Private Function RegisterActivityOnServer(ByVal updateLayout As Boolean) As Boolean

		Dim result As Boolean = False
		Dim connection As WorkflowConnection = Nothing

		Cursor.Current = Cursors.WaitCursor

		Try
			Dim assemblyName As String = My.Settings.AssemblyName
			' The activity assembly must sit beside this executable and be named after the
			' AssemblyName setting plus ".dll".
			Dim assemblyLocation As String = Path.Combine(My.Application.Info.DirectoryPath, assemblyName & ".dll")

			' Check if the assembly exists.
			If (Not File.Exists(assemblyLocation)) Then

				Throw New Exception("Workflow assembly not found at '" & assemblyLocation & ".")
			End If

			' Connect to the Workflow Server.
			connection =
			 WorkflowConnection.CreateConnection(ServerNameTextBox.Text, "Altador Toolkit Activity Registration")

			' Remove any earlier reference to the assembly.
			For Each reference As CustomActivityReference In connection.Server.GetAllCustomActivityAssemblyReferences
				' Only the first reference whose name contains the AssemblyName setting is
				' deleted, so a new upload does not sit beside the old one.
				If (reference.AssemblyName.Contains(assemblyName)) Then
					reference.Delete()
					Exit For
				End If
			Next

			' Create a new assembly reference for the Workflow Server.
			Dim activityReference As CustomActivityReference = connection.Server.CreateCustomActivityAssemblyReference(assemblyLocation)

			If (updateLayout) Then
				result = UpdateLayoutFile(activityReference)
			Else
				result = True
			End If

		Catch ex As Exception
			MessageBox.Show("Unable to register activity. " & ex.Message,
							"Error", MessageBoxButtons.OK)
		Finally
			' Clean up. The connection is closed and the wait cursor cleared on failure as well as
			' on success.
			If (connection IsNot Nothing) Then connection.Disconnect()
			Cursor.Current = Cursors.Default
		End Try

		Return result

	End Function

	''' <summary>
	''' Updates the user's Workflow Designer layout file from the server's registered activities.
	''' </summary>
	''' <returns>Success or failure.</returns>
	Private Function ReadRegistrationFromServer(ByVal updateLayout As Boolean) As Boolean

		Dim result As Boolean = False
		Dim connection As WorkflowConnection = Nothing

		Cursor.Current = Cursors.WaitCursor

		Try
			Dim assemblyName As String = My.Settings.AssemblyName

			' Connect to the Workflow Server.
			connection =
			 WorkflowConnection.CreateConnection(ServerNameTextBox.Text, "Altador Toolkit Activity Registration")

			' Find the registered assembly and create a reference for the Workflow Designer from it.
			Dim activityReference As CustomActivityReference = Nothing
			For Each reference As CustomActivityReference In connection.Server.GetAllCustomActivityAssemblyReferences
				' If nothing matches, activityReference stays Nothing and the check below raises
				' the error.
				If (reference.AssemblyName.Contains(assemblyName)) Then
					activityReference = reference
					Exit For
				End If
			Next

			' Check if a reference was created.
			If (activityReference Is Nothing) Then
				Throw New Exception("Unable to locate reference to assembly '" & assemblyName &
				 "' in Workflow Server custom activity list.")
			End If

			If (updateLayout) Then
				' Update the Workflow Designer layout file.
				result = UpdateLayoutFile(activityReference)
			Else
				result = True
			End If

		Catch ex As Exception
			MessageBox.Show("Unable to register activity. " & ex.Message,
							"Error", MessageBoxButtons.OK)
		Finally
			' Clean up.
			If (connection IsNot Nothing) Then connection.Disconnect()
			Cursor.Current = Cursors.Default
		End Try

		Return result

	End Function

	''' <summary>
	''' Updates the current user's Workflow Designer layout file to reference a custom activity assembly.
	''' </summary>
	Private Function UpdateLayoutFile(ByVal activityReference As CustomActivityReference) As Boolean

		Dim result As Boolean = False

		Try
			Dim layoutFileName As String = My.Settings.AppDataFileName
			' The partial path is appended by plain concatenation, not Path.Combine, so the
			' setting must begin with a path separator.
			Dim layoutDirectory As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & My.Settings.AppDataPartialPath
			Dim layoutFileLocation As String = Path.Combine(layoutDirectory, layoutFileName)

			If (Not File.Exists(layoutFileLocation)) Then
				Throw New Exception("Workflow Designer layout file not found at '" & layoutFileLocation & ".")
			End If

			' Create a backup file before attempting to write the updated XML.
			Try
				Dim versionIndex As Integer = 1
				Do
					Dim backupFileLocation As String =
					 Path.Combine(layoutDirectory, layoutFileName & " (" & versionIndex.ToString & ")")
					If (Not File.Exists(backupFileLocation)) Then
						' The copy is made before the XML is loaded and saved, so the unchanged
						' file is kept if the update fails.
						File.Copy(layoutFileLocation, backupFileLocation)
						Exit Do
					End If
					versionIndex = versionIndex + 1
				Loop Until versionIndex > 999

			Catch ex As Exception
				Throw New Exception("Unable to create layout backup file. " & ex.Message)
			End Try

			' Update the layout file with the activity reference.
			Try
				Dim doc As New XmlDocument
				' With no resolver, external DTDs and entities named in the layout file are not
				' fetched while loading.
				doc.XmlResolver = Nothing
				doc.Load(layoutFileLocation)

				' Get the assemblies and toolbox sections of the layout file document.
				Dim assemblyElement As XmlNode = doc.SelectSingleNode(My.Settings.AssembliesNode)
				Dim toolboxElement As XmlNode = doc.SelectSingleNode(My.Settings.ToolboxNode)

				' If either section is missing, nothing is changed, the file is not saved and the
				' failure is shown.
				If (toolboxElement IsNot Nothing AndAlso assemblyElement IsNot Nothing) Then

					' Get or create the Altador Toolkit element in the toolbox.
					Dim altadorElement As XmlNode = toolboxElement.SelectSingleNode(My.Settings.AltadorNode)
					If (altadorElement Is Nothing) Then
						' The category is created only on the first run; later runs reuse the
						' existing one.
						altadorElement = toolboxElement.AppendChild(CreateAltadorNode(doc))
					End If

					' Remove the current registered activity with the same name.
					Dim activityElement As XmlElement =
					 altadorElement.SelectSingleNode("Activity[@Name='" & My.Settings.DisplayName & "']")
					' Removing before appending keeps a single entry for this activity when the
					' tool is run again.
					If (activityElement IsNot Nothing) Then altadorElement.RemoveChild(activityElement)

					' Add the new activity to the Altador Toolkit element.
					altadorElement.AppendChild(CreateActivityElement(doc, activityReference))

					' Remove any assembly element with the same name.
					Dim tempAssemblyElement As XmlElement =
					 assemblyElement.SelectSingleNode("Assembly[FullName='" & activityReference.AssemblyName & "']")
					' This match is on the exact FullName child element that CreateAssemblyElement
					' writes, while the server lookup matches by substring.
					If (tempAssemblyElement IsNot Nothing) Then assemblyElement.RemoveChild(tempAssemblyElement)

					' Add the new assembly element.
					assemblyElement.AppendChild(CreateAssemblyElement(doc, activityReference))
					doc.Save(layoutFileLocation)

					result = True
				Else
					Throw New Exception("The assemblies or toolbox section is missing.")
				End If

			Catch ex As Exception
				Throw New Exception("Unable to update Workflow Designer layout file. " & ex.Message)
			End Try

			result = True

		Catch ex As Exception
			' Rethrown so the calling method's Catch shows the message to the user.
			Throw
		End Try

		Return result

	End Function

	''' <summary>
	''' Create an assembly element for the layout file with a data structure modeled on an 
	''' existing registered assembly in the user's current layout file (created by using 
	''' the Workflow Designer Custom Activity Dialog).
	''' </summary>
	Private Function CreateAssemblyElement(ByVal layoutDocument As XmlDocument,
	 ByVal activityReference As Objects.CustomActivityReference) As System.Xml.XmlElement

		Dim assemblyElement As XmlElement = layoutDocument.CreateElement("Assembly")

		Dim fullNameElement As XmlElement = layoutDocument.CreateElement("FullName")
		Dim locationElement As XmlElement = layoutDocument.CreateElement("Location")

		fullNameElement.InnerText = activityReference.AssemblyName
		locationElement.InnerText = "file:///" & activityReference.AssemblyPath.Replace("\", "/")

		assemblyElement.AppendChild(fullNameElement)
		assemblyElement.AppendChild(locationElement)

		Return assemblyElement

	End Function

	''' <summary>
	''' Create an activity element for the layout file with a data structure modeled on an 
	''' existing registered activity in the user's current layout file (created by using 
	''' the Workflow Designer Custom Activity Dialog).
	''' </summary>
	Private Function CreateActivityElement(ByVal layoutDocument As XmlDocument,
	 ByVal activityReference As Objects.CustomActivityReference) As System.Xml.XmlElement

		Dim activityName As String = My.Settings.DisplayName
		Dim assemblyName As String = My.Settings.AssemblyName

		Dim activityElement As XmlElement = layoutDocument.CreateElement("Activity")
		Dim nameAttribute As XmlAttribute = layoutDocument.CreateAttribute("Name")
		Dim selectedAttribute As XmlAttribute = layoutDocument.CreateAttribute("Selected")
		Dim typeAttribute As XmlAttribute = layoutDocument.CreateAttribute("Type")

		nameAttribute.InnerText = activityName
		selectedAttribute.InnerText = "false"
		' For AssemblyName "Abc" this gives "Abc.Abc.Abc.AbcActivityProxy, " followed by the
		' server's full assembly name: the proxy type name in the registered assembly.
		typeAttribute.InnerText = assemblyName & "." & assemblyName & "." & assemblyName & "." &
		 assemblyName & "ActivityProxy, " & activityReference.AssemblyName

		activityElement.Attributes.Append(nameAttribute)
		activityElement.Attributes.Append(selectedAttribute)
		activityElement.Attributes.Append(typeAttribute)

		Return activityElement

	End Function

	''' <summary>
	''' Create The Altador Toolkit element for the layout file toolbox with a
	''' data structure modeled on an existing registered activity in the user's
	''' current layout file (created by using the Workflow Designer Custom Activity Dialog).
	''' </summary>
	Private Function CreateAltadorNode(ByVal layoutDocument As XmlDocument) As System.Xml.XmlNode

		Dim categoryElement As XmlElement = layoutDocument.CreateElement("Category")
		Dim nameAttribute As XmlAttribute = layoutDocument.CreateAttribute("Name")
		Dim expandedAttribute As XmlAttribute = layoutDocument.CreateAttribute("Expanded")
		Dim selectedAttribute As XmlAttribute = layoutDocument.CreateAttribute("Selected")

		nameAttribute.InnerText = "Altador Toolkit"
		expandedAttribute.InnerText = "true"
		selectedAttribute.InnerText = "false"

		categoryElement.Attributes.Append(nameAttribute)
		categoryElement.Attributes.Append(expandedAttribute)
		categoryElement.Attributes.Append(selectedAttribute)

		Return categoryElement

	End Function

#Region "Methods: Event handlers"

	''' <summary>
	''' When the text box gets focus, select the entire contents.
	''' </summary>
	Private Sub ServerNameTextBox_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles ServerNameTextBox.GotFocus
		Me.ServerNameTextBox.SelectAll()
	End Sub

	''' <summary>
	''' Enable button if the server name text box is not empty.
	''' </summary>
	Private Sub ServerNameTextBox_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ServerNameTextBox.TextChanged
		' Register stays disabled while the server name is empty, so CreateConnection is never
		' called with an empty name from this dialog.
		Me.RegisterButton.Enabled = ServerNameTextBox.Text.Length > 0
	End Sub

#End Region

End Class
