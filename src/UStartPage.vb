' Start page of the workspace: tiles create or open a game, run the update dialog, show help, or
' open web pages in a browser, and two extra tiles appear only in limited mode. On load it lists
' recent documents whose files still exist, keeping each full path in the item's tooltip. A click
' or Enter on the list opens the selected item. If that file has gone, the user is warned, the
' path is dropped from the recent list and the page is refreshed.
Imports DevComponents.DotNetBar

Public Class UStartPage
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ListViewRecentDocs.Font = FontUtilities.GetSafeFont("Segoe UI", 9.75, FontStyle.Regular)
    End Sub
    Private Sub UStartPage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' These two tiles are made visible only in limited mode; otherwise they keep whatever
        ' visibility they already had.
        If GlobalVariables.MyGlobalVariables.Limited = True Then
            MetroTileItemLimited.Visible = True
            MetroTileItemBuyNow.Visible = True
        End If
        ' The single column fills the list width less 4 pixels, so a 300-pixel list gets a
        ' 296-pixel column.
        ListViewRecentDocs.Columns(0).Width = ListViewRecentDocs.Width - 4
        ShowRecentDocuments()
    End Sub
    Private Sub MetroTileItemBuyNow_Click(sender As Object, e As System.EventArgs) Handles MetroTileItemBuyNow.Click
        Dim uriPurchase As New Uri("http://www.vendor.example/store?utm_source=app&utm_medium=buy&utm_campaign=appbingo2")
        Utilities.OpenInBrowser(Me, uriPurchase)
    End Sub

    Private Sub MetroTileItemUpdate_Click(sender As Object, e As System.EventArgs) Handles MetroTileItemUpdate.Click
        Using updateForm As New FormUpdate
            updateForm.ShowDialog()
        End Using
    End Sub

    Private Sub MetroTileItemTutorials_Click(sender As Object, e As System.EventArgs) Handles MetroTileItemTutorials.Click
        Dim uriTutorials As New Uri("http://www.vendor.example/learning/bingo2?utm_source=app&utm_medium=tutorials&utm_campaign=appbingo2")
        Utilities.OpenInBrowser(Me, uriTutorials)
    End Sub

    Private Sub MetroTileItemSupport_Click(sender As Object, e As System.EventArgs) Handles MetroTileItemSupport.Click
        Dim uriSupport As New Uri("http://support.vendor.example")
        Utilities.OpenInBrowser(Me, uriSupport)
    End Sub

    Private Sub MetroTileItemHelp_Click(sender As Object, e As System.EventArgs) Handles MetroTileItemHelp.Click
        FormWorkspace.ShowHelpFile(Me)
    End Sub

    Private Sub MetroTileItemWebsite_Click(sender As Object, e As System.EventArgs) Handles MetroTileItemWebsite.Click
        Dim uriWebsite As New Uri("http://www.vendor.example?utm_source=app&utm_medium=website&utm_campaign=appbingo2")
        Utilities.OpenInBrowser(Me, uriWebsite)
    End Sub

    Private Sub MetroTileItemOpen_Click(sender As Object, e As System.EventArgs) Handles MetroTileItemOpen.Click
        FormWorkspace.OpenGameDialog()
    End Sub

    Private Sub MetroTileItemNew_Click(sender As Object, e As System.EventArgs) Handles MetroTileItemNew.Click
        FormWorkspace.NewGame()
    End Sub

    Private Sub ShowRecentDocuments()
        Dim recentListItem As ListViewItem
        ' Entries whose files are missing are skipped but stay in the settings. The tooltip holds
        ' the full path, and OpenRecentDocument reads it back as the file to open.
        For Each recentDoc As RecentDocument In FormWorkspace.AppSettings.RecentDocuments
            If System.IO.File.Exists(recentDoc.FilePath) Then
                recentListItem = New ListViewItem
                recentListItem.Text = recentDoc.FileName
                recentListItem.ToolTipText = recentDoc.FilePath
                ListViewRecentDocs.Items.Add(recentListItem)
            End If
        Next
    End Sub

    Private Sub ListViewRecentDocs_Click(sender As Object, e As System.EventArgs) Handles ListViewRecentDocs.Click
        OpenRecentDocument()
    End Sub

    Private Sub ListViewRecentDocs_GotFocus(sender As Object, e As System.EventArgs) Handles ListViewRecentDocs.GotFocus
        ' select the first list item automatically
        If ListViewRecentDocs.Items.Count > 0 Then
            ' Selecting the first item on focus lets Enter open a document before anything has
            ' been clicked.
            ListViewRecentDocs.Items.Item(0).Selected = True
        End If
    End Sub

    Private Sub ListViewRecentDocs_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ListViewRecentDocs.KeyUp
        If (e.KeyCode = Keys.Enter) Then
            OpenRecentDocument()
        End If
    End Sub

    Private Sub OpenRecentDocument()
        Dim recentItem As ListViewItem

        If ListViewRecentDocs.SelectedItems.Count > 0 Then
            recentItem = ListViewRecentDocs.SelectedItems(0)
        Else
            ' nothing selected so just exit
            Exit Sub
        End If

        ' The file is checked again because it may have been deleted after the list was built.
        If System.IO.File.Exists(recentItem.ToolTipText) Then
            FormWorkspace.OpenGame(recentItem.ToolTipText)
        Else
            Utilities.ShowWarningMessage("File could not be found.")

            ' The stale path is removed from the recent documents first, so that the refresh
            ' rebuilds the list without it.
            RecentDocumentUtilities.RemoveFromRecentDocuments(recentItem.ToolTipText)
            FormWorkspace.RefreshStartPage()
        End If
    End Sub
End Class
