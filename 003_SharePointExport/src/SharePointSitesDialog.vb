Imports Laserfiche.UI

Public Class SharePointSitesDialog

  Private _siteCollection As SharePointSiteCollection
#Region "Properties"

  Private _selectedSiteName As String = String.Empty
  Public ReadOnly Property SelectedSiteName() As String
    Get
      Return _selectedSiteName
    End Get
  End Property
#End Region
  ''' <summary>
  ''' Initializes a new instance of SharePointSitesDialog
  ''' </summary>
  ''' <param name="siteName">The name of the site to select.</param>
  ''' <param name="collection">The collection of SharePoint sites.</param>
  Public Sub New(ByVal siteName As String, ByVal collection As SharePointSiteCollection)
    Me.InitializeComponent()

    ' The site with this name is selected when the list first loads, if one exists.
    _selectedSiteName = siteName
    _siteCollection = collection
  End Sub

#Region "Events"

  ''' <summary>
  ''' Handles the Load event of the SharePointSitesDialog form.
  ''' </summary>
  ''' <param name="sender">The source of the event.</param>
  ''' <param name="e">The <see cref="System.EventArgs"/> instance containing the event data.</param>
  Private Sub SharePointSitesDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    Me.RefreshListView()
  End Sub

  ''' <summary>
  ''' Handles the DoubleClick event of the SitesListView control.
  ''' </summary>
  ''' <param name="sender">The source of the event.</param>
  ''' <param name="e">The <see cref="System.EventArgs"/> instance containing the event data.</param>
  Private Sub SitesListView_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SitesListView.DoubleClick
    Me.EditSite()
  End Sub

  ''' <summary>
  ''' Handles the SelectedIndexChanged event of the SitesListView control.
  ''' </summary>
  ''' <param name="sender">The source of the event.</param>
  ''' <param name="e">The <see cref="System.EventArgs"/> instance containing the event data.</param>
  Private Sub SitesListView_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SitesListView.SelectedIndexChanged
    ' MultiSelect is off, so item 0 is the whole selection. An empty selection clears the name,
    ' which disables Edit, Remove and OK.
    If SitesListView.SelectedItems.Count > 0 Then
      _selectedSiteName = SitesListView.SelectedItems(0).Text
    Else
      _selectedSiteName = String.Empty
    End If

    Me.SetControls()
  End Sub

  ''' <summary>
  ''' Handles the Click event of the AddButton control.
  ''' </summary>
  ''' <param name="sender">The source of the event.</param>
  ''' <param name="e">The <see cref="System.EventArgs"/> instance containing the event data.</param>
  Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
    Me.ShowSiteDialog(True)
  End Sub

  ''' <summary>
  ''' Handles the Click event of the EditButton control.
  ''' </summary>
  ''' <param name="sender">The source of the event.</param>
  ''' <param name="e">The <see cref="System.EventArgs"/> instance containing the event data.</param>
  Private Sub EditButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditButton.Click
    Me.EditSite()
  End Sub

  ''' <summary>
  ''' Handles the Click event of the RemoveButton control.
  ''' </summary>
  ''' <param name="sender">The source of the event.</param>
  ''' <param name="e">The <see cref="System.EventArgs"/> instance containing the event data.</param>
  Private Sub RemoveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveButton.Click
    If SitesListView.SelectedItems.Count > 0 Then
      If LfMessageBox.Show("Are you sure you want to remove the selected SharePoint site?", "Remove Site?", LfMessageBoxConfiguration.YesNo) = DialogResult.Yes Then
        _siteCollection.Remove(SitesListView.SelectedItems(0).Tag)
        ' The stored list is written before the view is rebuilt, so the file matches what the list
        ' shows.
        SaveProfiles()
        Me.RefreshListView()
      End If
    End If
  End Sub

  Private Sub OKButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OKButton.Click
    ' OK is enabled only while a row is selected (see SetControls), so SelectedItems(0) exists
    ' here.
    _selectedSiteName = SitesListView.SelectedItems(0).Text
  End Sub
#End Region

#Region "Methods: Private"

  ''' <summary>
  ''' Fills the ListView with the current state of the sites collection.
  ''' </summary>
  Private Sub RefreshListView()
    Try
      ' Kept before the clear, whose deselection empties _selectedSiteName.
      Dim siteNameToSelect As String = _selectedSiteName
      SitesListView.SuspendLayout()
      SitesListView.Items.Clear()

      Dim listViewItem As ListViewItem

      For Each site As SharePointSite In _siteCollection
        listViewItem = New ListViewItem(site.Name)
        ' The URL is kept encrypted in the collection and is decrypted only for display.
        listViewItem.SubItems.Add(Encryption.DecryptData(site.URL))
        ' Tag holds the site object itself, so Remove gets the exact entry rather than a name
        ' lookup.
        listViewItem.Tag = site

        SitesListView.Items.Add(listViewItem)

        ' Selecting the row raises SelectedIndexChanged, which sets _selectedSiteName and the
        ' buttons again. With MultiSelect off, only one row can stay selected, so if two sites
        ' share a name the later one wins.
        If site.Name = siteNameToSelect Then
          listViewItem.Selected = True
        End If
      Next

      SitesListView.ResumeLayout()

      ' Runs after filling, so the buttons reflect whether a saved name matched a row.
      Me.SetControls()
    Catch ex As Exception
      ' Errors are shown rather than thrown, so the dialog stays open.
      LfMessageBox.Show(ex.Message, "Error", LfMessageBoxConfiguration.Warning)
    End Try
  End Sub

  ''' <summary>
  ''' Edits the Sharepoint site.
  ''' </summary>
  Private Sub EditSite()
    If SitesListView.SelectedItems.Count > 0 Then
      Me.ShowSiteDialog(False)
    End If
  End Sub

  ''' <summary>
  ''' Shows the SharePoint Site Dialog.
  ''' </summary>
  ''' <param name="newSite">true for new else false.</param>
  Private Sub ShowSiteDialog(ByVal newSite As Boolean)
    Try
      Using dialog As New SharePointSiteDialog(newSite, _selectedSiteName, Me._siteCollection)
        If dialog.ShowDialog() = DialogResult.OK Then
          ' Taking the name back from the child dialog means a new or renamed site is reselected
          ' by RefreshListView.
          _selectedSiteName = dialog.SelectedSiteName

          Me.SaveProfiles()
          Me.RefreshListView()
        End If
      End Using
    Catch ex As Exception
      LfMessageBox.Show(ex.Message, "Error", LfMessageBoxConfiguration.Warning)
    End Try
  End Sub

  Private Sub SaveProfiles()
    ObjectSerializer.WriteToFile(Me._siteCollection, "")
  End Sub

  Private Sub SetControls()
    Dim itemIsSelected As Boolean = SitesListView.SelectedItems.Count > 0
    EditButton.Enabled = itemIsSelected
    RemoveButton.Enabled = itemIsSelected
    OKButton.Enabled = itemIsSelected

    SitesListView.Focus()
  End Sub
#End Region

End Class
