Imports System.IO
Imports System.Xml
Imports System.Xml.XPath

''' <summary>
''' The main window. Its default instance is the running window (see My Project), so the rest of
''' the program reaches the settings and the open games through FormWorkspace.
''' </summary>
Public Class FormWorkspace
    Implements IMessageFilter

#Region "Members"

    ''' <summary>
    ''' A new game starts with this many active items (classic bingo asks for its own 75).
    ''' </summary>
    Private Const NewGameActiveItems As Integer = 25
    Private Const GameNamespace As String = "http://www.zallalor.com"
    Private Const GameFileFilter As String = "Bingo Games (*.bingo)|*.bingo|All Files (*.*)|*.*"
    Private Const MessageCaption As String = "Schoolhouse Bingo"

    Private _appSettings As New ApplicationSettings
    Private _blockSaveAppSettings As Boolean
    Private _gameDocuments As New GameDocumentCollection

    ''' <summary>
    ''' The settings of the whole program, read at start and written at exit.
    ''' </summary>
    Public Property AppSettings() As ApplicationSettings
        Get
            Return _appSettings
        End Get
        Set(ByVal value As ApplicationSettings)
            _appSettings = value
        End Set
    End Property

    ''' <summary>
    ''' Set once the settings file has been deleted, so that exit does not write it again.
    ''' </summary>
    Public Property BlockSaveAppSettings() As Boolean
        Get
            Return _blockSaveAppSettings
        End Get
        Set(ByVal value As Boolean)
            _blockSaveAppSettings = value
        End Set
    End Property

    ''' <summary>
    ''' The open games, one document each.
    ''' </summary>
    Public ReadOnly Property GameDocuments() As GameDocumentCollection
        Get
            Return _gameDocuments
        End Get
    End Property

    ''' <summary>
    ''' The game of the selected tab, or Nothing while the start page is shown.
    ''' </summary>
    Public ReadOnly Property ActiveGameDocument() As UGameDoc
        Get
            If TabControlDocuments.SelectedTab Is Nothing OrElse TabControlDocuments.SelectedTab.Controls.Count = 0 Then Return Nothing
            Return TryCast(TabControlDocuments.SelectedTab.Controls(0), UGameDoc)
        End Get
    End Property

    ''' <summary>
    ''' The help file, a web page in the program's Help folder. It starts with a separator because
    ''' Application.StartupPath ends without one.
    ''' </summary>
    Public ReadOnly Property HelpFile() As String
        Get
            Return "\Help\SchoolhouseBingo.html"
        End Get
    End Property

#End Region

#Region "Form Methods"

    Private Sub FormWorkspace_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AppSettings.ReadProperties()

        ' The saved bounds apply to the normal window; the saved state is applied last.
        Dim locationSize As WindowLocationSize = AppSettings.AppWindowLocationSize
        Me.StartPosition = FormStartPosition.Manual
        Me.Bounds = New Rectangle(locationSize.Left, locationSize.Top, locationSize.Width, locationSize.Height)
        If locationSize.WindowState <> FormWindowState.Minimized Then
            Me.WindowState = CType(locationSize.WindowState, FormWindowState)
        End If

        ShowStartPage()
        Application.AddMessageFilter(Me)
        SetSaveReminderInterval(AppSettings.SaveReminder)
        UpdateGameCommands()
    End Sub

    Private Sub FormWorkspace_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' The games are closed first, so their options are saved and the settings written below
        ' hold what closing them changed; the user may stay to save a changed game.
        For Each gameDoc As UGameDoc In New List(Of UGameDoc)(GameDocuments)
            If Not CloseGame(gameDoc) Then
                e.Cancel = True
                Exit Sub
            End If
        Next

        Dim locationSize As WindowLocationSize = AppSettings.AppWindowLocationSize
        If Me.WindowState = FormWindowState.Normal Then
            locationSize.Left = Me.Left
            locationSize.Top = Me.Top
            locationSize.Width = Me.Width
            locationSize.Height = Me.Height
        End If
        If Me.WindowState <> FormWindowState.Minimized Then
            locationSize.WindowState = Me.WindowState
        End If

        If Not BlockSaveAppSettings Then
            AppSettings.WriteProperties()
        End If
    End Sub

#End Region

#Region "Start Page"

    ''' <summary>
    ''' Shows a new start page in the first tab, so its recent games list is up to date.
    ''' </summary>
    Public Sub ShowStartPage()
        Dim startPage As New UStartPage
        startPage.Dock = DockStyle.Fill
        For Each oldPage As Control In TabPageStart.Controls
            oldPage.Dispose()
        Next
        TabPageStart.Controls.Clear()
        TabPageStart.Controls.Add(startPage)
    End Sub

    ''' <summary>
    ''' Shows the start page afresh once the current event has been handled, so that a start page
    ''' whose own handler changed the recent games is not disposed while that handler runs.
    ''' </summary>
    Public Sub RefreshStartPage()
        If Me.IsHandleCreated Then
            Me.BeginInvoke(New MethodInvoker(AddressOf ShowStartPage))
        Else
            ShowStartPage()
        End If
    End Sub

#End Region

#Region "Games"

    ''' <summary>
    ''' Lets the user choose a game in the game chooser and opens it in a new tab.
    ''' </summary>
    Public Sub NewGame()
        Using chooser As New FormNewGame
            If chooser.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

            Cursor.Current = Cursors.WaitCursor
            Dim gameDoc As New UGameDoc(chooser.GameName, chooser.GameType, NewGameActiveItems)
            ' The data view leaves showing its first items to its caller.
            gameDoc.DataView.ShowData()
            AddGameDocument(gameDoc)
            Cursor.Current = Cursors.Default
            gameDoc.DataView.CheckHasDuplicates()
        End Using
    End Sub

    ''' <summary>
    ''' Lets the user pick a game file, starting in the games folder, and opens it.
    ''' </summary>
    Public Sub OpenGameDialog()
        Using dlg As New OpenFileDialog
            dlg.Title = "Open Game"
            dlg.Filter = GameFileFilter
            dlg.InitialDirectory = FileUtilities.AcquireTestsFolder()
            If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' Lets the dialog leave the screen before the game is built.
                Utilities.PauseForEvents(100)
                OpenGame(dlg.FileName)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Opens a saved game in a new tab: a file of the current format with its items, active
    ''' flags and options, or a file of the earlier version with its items. Other files are
    ''' refused with a message.
    ''' </summary>
    Public Sub OpenGame(ByVal filePath As String)
        Dim gameDoc As UGameDoc = Nothing

        Cursor.Current = Cursors.WaitCursor
        Try
            Select Case FileUtilities.IsCompatibleDocumentFile(filePath)
                Case 1
                    gameDoc = ReadLegacyGame(filePath)
                Case 2
                    gameDoc = ReadGame(filePath)
            End Select
        Finally
            Cursor.Current = Cursors.Default
        End Try

        If gameDoc Is Nothing Then
            Utilities.ShowWarningMessage("""" & filePath & """ is not a Schoolhouse Bingo game that this version can open.")
            Exit Sub
        End If

        AddGameDocument(gameDoc)
        RecentDocumentUtilities.AddToRecentDocuments(filePath)
    End Sub

    ''' <summary>
    ''' Saves the game to its file, or asks for one when it has none yet. Returns False when
    ''' nothing was saved.
    ''' </summary>
    Public Function SaveGame(ByVal gameDoc As UGameDoc) As Boolean
        If gameDoc.FilePath = String.Empty Then Return SaveGameAs(gameDoc)
        Return SaveGame(gameDoc, gameDoc.FilePath)
    End Function

    ''' <summary>
    ''' Asks for a file, starting in the games folder, and saves the game to it.
    ''' </summary>
    Public Function SaveGameAs(ByVal gameDoc As UGameDoc) As Boolean
        Using dlg As New SaveFileDialog
            dlg.Title = "Save Game As"
            dlg.Filter = GameFileFilter
            dlg.DefaultExt = "bingo"
            dlg.InitialDirectory = FileUtilities.AcquireTestsFolder()
            dlg.FileName = GetGameTitle(gameDoc)
            If dlg.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Return False
            Return SaveGame(gameDoc, dlg.FileName)
        End Using
    End Function

    ''' <summary>
    ''' Writes the game as one XML document: the ApplicationInfo element that
    ''' FileUtilities.IsCompatibleDocumentFile checks, then what the game document writes. The
    ''' file becomes the game's file and the first of the recent games.
    ''' </summary>
    Public Function SaveGame(ByVal gameDoc As UGameDoc, ByVal filePath As String) As Boolean
        Dim stream As FileStream = FileUtilities.OpenFileStreamWrite(filePath, "The game could not be saved.")
        If stream Is Nothing Then Return False

        Dim writer As New XmlTextWriter(stream, System.Text.Encoding.Unicode)
        Try
            writer.Formatting = Formatting.Indented
            writer.Indentation = 4
            writer.WriteStartDocument()
            writer.WriteComment(My.Resources.TextCompanyWebsite)
            writer.WriteComment(My.Resources.TextCompanyEmail)
            writer.WriteComment(My.Resources.MessageXMLWarning)
            writer.WriteStartElement("BingoGame", GameNamespace)
            writer = XmlUtilities.WriteApplicationInfo(writer)
            writer = gameDoc.WriteProperties(writer)
            writer.WriteEndDocument()
            writer.Flush()
        Finally
            writer.Close()
        End Try

        gameDoc.FilePath = filePath
        gameDoc.Modified = False
        If TypeOf gameDoc.Parent Is TabPage Then gameDoc.Parent.Text = GetGameTitle(gameDoc)
        RecentDocumentUtilities.AddToRecentDocuments(filePath)
        Return True
    End Function

    ''' <summary>
    ''' Closes the game after offering to save its changes: its data view saves the generator's
    ''' options, and the sheet views save theirs when disposed. Returns False when the user
    ''' keeps the game open.
    ''' </summary>
    Public Function CloseGame(ByVal gameDoc As UGameDoc) As Boolean
        Dim tabPage As TabPage = TryCast(gameDoc.Parent, TabPage)

        If gameDoc.Modified Then
            If tabPage IsNot Nothing Then TabControlDocuments.SelectedTab = tabPage
            Select Case MessageBox.Show(Me, "Save the changes to """ & GetGameTitle(gameDoc) & """?", MessageCaption, _
                                        MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case Windows.Forms.DialogResult.Yes
                    If Not SaveGame(gameDoc) Then Return False
                Case Windows.Forms.DialogResult.Cancel
                    Return False
            End Select
        End If

        gameDoc.DataView.Close()
        GameDocuments.Remove(gameDoc)
        If tabPage IsNot Nothing Then
            ' The selection moves first to a tab that stays: Mono's TabControl does not move it
            ' itself and fails on a selected index past the last tab.
            If TabControlDocuments.TabPages.IndexOf(tabPage) <= TabControlDocuments.SelectedIndex Then
                TabControlDocuments.SelectedIndex -= 1
            End If
            TabControlDocuments.TabPages.Remove(tabPage)
            tabPage.Dispose()
        End If
        gameDoc.Dispose()
        UpdateGameCommands()
        Return True
    End Function

    ''' <summary>
    ''' Sets the save reminder from the index of the Preferences list: 0 no reminder, 1 five,
    ''' 2 ten and 3 fifteen minutes.
    ''' </summary>
    Public Sub SetSaveReminderInterval(ByVal index As Integer)
        TimerSaveReminder.Stop()
        If index > 0 Then
            TimerSaveReminder.Interval = index * 5 * 60000
            TimerSaveReminder.Start()
        End If
    End Sub

    Private Sub TimerSaveReminder_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerSaveReminder.Tick
        ' Stopped while the user answers, so reminders do not pile up.
        TimerSaveReminder.Stop()
        For Each gameDoc As UGameDoc In New List(Of UGameDoc)(GameDocuments)
            If gameDoc.Modified Then
                TabControlDocuments.SelectedTab = TryCast(gameDoc.Parent, TabPage)
                If MessageBox.Show(Me, """" & GetGameTitle(gameDoc) & """ has changes that are not saved. Save them now?", MessageCaption, _
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    SaveGame(gameDoc)
                End If
            End If
        Next
        TimerSaveReminder.Start()
    End Sub

    ''' <summary>
    ''' Shows the game in a new tab beside the start page and selects it.
    ''' </summary>
    Private Sub AddGameDocument(ByVal gameDoc As UGameDoc)
        Dim tabPage As New TabPage(GetGameTitle(gameDoc))
        tabPage.UseVisualStyleBackColor = True
        tabPage.Controls.Add(gameDoc)
        TabControlDocuments.TabPages.Add(tabPage)
        GameDocuments.Add(gameDoc)
        TabControlDocuments.SelectedTab = tabPage
        ' The game is unchanged until the user edits it, whatever showing its grid does.
        gameDoc.CreateControl()
        gameDoc.Modified = False
        UpdateGameCommands()
    End Sub

    ''' <summary>
    ''' The file's name without its folder and extension, or the game's name before it is saved.
    ''' </summary>
    Private Function GetGameTitle(ByVal gameDoc As UGameDoc) As String
        If gameDoc.FilePath = String.Empty Then Return gameDoc.GameName
        Return Path.GetFileNameWithoutExtension(gameDoc.FilePath.Replace("\"c, Path.DirectorySeparatorChar))
    End Function

    ''' <summary>
    ''' Builds the game of a current format file: the game element names the game and its kind,
    ''' the rest is read by the game document. Returns Nothing for any other XML file.
    ''' </summary>
    Private Function ReadGame(ByVal filePath As String) As UGameDoc
        Dim stream As FileStream = FileUtilities.OpenFileStreamReadOnly(filePath, False)
        If stream Is Nothing Then Return Nothing

        Try
            Dim document As New XmlDocument
            document.XmlResolver = Nothing
            document.Load(stream)

            Dim gameIterator As XPathNodeIterator = document.CreateNavigator().SelectChildren("BingoGame", GameNamespace)
            If Not gameIterator.MoveNext() Then Return Nothing
            Dim infoIterator As XPathNodeIterator = gameIterator.Current.SelectChildren("Game", GameNamespace)
            If Not infoIterator.MoveNext() Then Return Nothing
            Dim nameIterator As XPathNodeIterator = infoIterator.Current.SelectChildren("GameName", GameNamespace)
            Dim typeIterator As XPathNodeIterator = infoIterator.Current.SelectChildren("GameType", GameNamespace)
            If Not nameIterator.MoveNext() OrElse Not typeIterator.MoveNext() Then Return Nothing

            Dim gameDoc As New UGameDoc(nameIterator.Current.Value, typeIterator.Current.Value, NewGameActiveItems)
            gameDoc.ReadProperties(gameIterator)
            gameDoc.FilePath = filePath
            Return gameDoc
        Finally
            stream.Close()
        End Try
    End Function

    ''' <summary>
    ''' Builds a game from a file of the earlier version: its DataColumn elements, each holding
    ''' DataItem elements of an Answer and a Question, become the items of a word list named
    ''' after the file. The game has no file of its own until it is saved in the current format.
    ''' </summary>
    Private Function ReadLegacyGame(ByVal filePath As String) As UGameDoc
        Dim dataColumns As New LegacyDataColumnCollection
        Dim stream As FileStream = FileUtilities.OpenFileStreamReadOnly(filePath, False)
        If stream Is Nothing Then Return Nothing

        Try
            Dim document As New XmlDocument
            document.XmlResolver = Nothing
            document.Load(stream)

            Dim columnIterator As XPathNodeIterator = document.CreateNavigator().Select("//*[local-name()='DataColumn']")
            While columnIterator.MoveNext()
                Dim dataColumn As New LegacyDataColumn
                Dim itemIterator As XPathNodeIterator = columnIterator.Current.Select("*[local-name()='DataItem']")
                While itemIterator.MoveNext()
                    Dim dataItem As New LegacyDataItem
                    dataItem.Answer = ReadLegacyValue(itemIterator.Current, "Answer")
                    dataItem.Question = ReadLegacyValue(itemIterator.Current, "Question")
                    dataColumn.DataItems.Add(dataItem)
                End While
                dataColumns.Add(dataColumn)
            End While
        Finally
            stream.Close()
        End Try
        If dataColumns.Count = 0 Then Return Nothing

        Dim gameName As String = Path.GetFileNameWithoutExtension(filePath.Replace("\"c, Path.DirectorySeparatorChar))
        Dim gameDoc As New UGameDoc(gameName, "vocab", NewGameActiveItems)
        gameDoc.DataView.GameData = New GameDataCollection
        gameDoc.DataView.LoadLegacyData(dataColumns)
        gameDoc.Modified = False
        Return gameDoc
    End Function

    Private Function ReadLegacyValue(ByVal item As XPathNavigator, ByVal name As String) As String
        Dim child As XPathNavigator = item.SelectSingleNode("*[local-name()='" & name & "']")
        If child Is Nothing Then Return String.Empty
        Return child.Value
    End Function

#End Region

#Region "Commands"

    ''' <summary>
    ''' The commands on a game are offered while a game's tab is selected.
    ''' </summary>
    Private Sub UpdateGameCommands()
        Dim hasGame As Boolean = ActiveGameDocument IsNot Nothing
        SaveToolStripMenuItem.Enabled = hasGame
        SaveAsToolStripMenuItem.Enabled = hasGame
        CloseToolStripMenuItem.Enabled = hasGame
    End Sub

    Private Sub TabControlDocuments_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControlDocuments.SelectedIndexChanged
        ' The start page is made afresh whenever it is shown, so it lists the latest recent games.
        If TabControlDocuments.SelectedTab Is TabPageStart Then RefreshStartPage()
        UpdateGameCommands()
    End Sub

    Private Sub TabControlDocuments_Deselecting(ByVal sender As Object, ByVal e As TabControlCancelEventArgs) Handles TabControlDocuments.Deselecting
        ' Leaving a game's tab commits its data view as leaving the data view for a sheet does.
        If ActiveGameDocument IsNot Nothing AndAlso ActiveGameDocument.ViewIndex = 0 Then ActiveGameDocument.CommitDataView()
    End Sub

    ''' <summary>
    ''' A press on the tabs commits the game's data view first, as Deselecting does: Mono's tab
    ''' control takes the focus on the press, which commits the grid, before it changes tab.
    ''' </summary>
    Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
        Const WM_LBUTTONDOWN As Integer = &H201
        If m.Msg = WM_LBUTTONDOWN AndAlso m.HWnd = TabControlDocuments.Handle Then TabControlDocuments_Deselecting(Me, Nothing)
        Return False
    End Function

    Private Sub NewToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click
        NewGame()
    End Sub

    Private Sub OpenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        OpenGameDialog()
    End Sub

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        If ActiveGameDocument IsNot Nothing Then SaveGame(ActiveGameDocument)
    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        If ActiveGameDocument IsNot Nothing Then SaveGameAs(ActiveGameDocument)
    End Sub

    Private Sub CloseToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        If ActiveGameDocument IsNot Nothing Then CloseGame(ActiveGameDocument)
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' After OK the open games follow the spelling choices at once; the grid font applies to
    ''' games made or opened later.
    ''' </summary>
    Private Sub PreferencesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PreferencesToolStripMenuItem.Click
        Using preferences As New FormPreferences
            If preferences.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                SpellingUtilities.LoadSpellCheckDictionary()
                For Each gameDoc As UGameDoc In GameDocuments
                    gameDoc.DataView.ChangeSpellingDictionary(AppSettings.SpellingDictionaryName)
                    gameDoc.DataView.SetAutoSpellCheck(AppSettings.AutoSpellCheck)
                Next
            End If
        End Using
    End Sub

    Private Sub HelpContentsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpContentsToolStripMenuItem.Click
        ShowHelpFile(Me)
    End Sub

    ''' <summary>
    ''' Opens the help file in the browser: Mono's Help.ShowHelp with a HelpNavigator opens nothing.
    ''' </summary>
    Public Sub ShowHelpFile(ByVal owner As IWin32Window)
        Utilities.OpenInBrowser(owner, New Uri((Application.StartupPath & HelpFile).Replace("\"c, Path.DirectorySeparatorChar)))
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        Using about As New FormAbout
            about.ShowDialog(Me)
        End Using
    End Sub

#End Region

#Region "Printing"

    ''' <summary>
    ''' File > Print, placed above Exit; it prints the game of the selected tab.
    ''' </summary>
    Private WithEvents PrintToolStripMenuItem As New ToolStripMenuItem("&Print...") With {.ShortcutKeys = Keys.Control Or Keys.P}

    Private Sub FormWorkspace_LoadPrintCommand(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FileToolStripMenuItem.DropDownItems.Insert(FileToolStripMenuItem.DropDownItems.IndexOf(ToolStripSeparatorExit), PrintToolStripMenuItem)
        PrintToolStripMenuItem.Enabled = ActiveGameDocument IsNot Nothing
    End Sub

    Private Sub TabControlDocuments_SelectedIndexChangedPrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControlDocuments.SelectedIndexChanged
        PrintToolStripMenuItem.Enabled = ActiveGameDocument IsNot Nothing
    End Sub

    Private Sub PrintToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        If ActiveGameDocument IsNot Nothing Then PrintGame(ActiveGameDocument)
    End Sub

    ''' <summary>
    ''' Opens the print dialog for the game, then prints its card sheets and its call sheet pages,
    ''' each as many times as the dialog says, on the printers chosen there.
    ''' </summary>
    Public Sub PrintGame(ByVal gameDoc As UGameDoc)
        Using cardSheetDocument As Printing.PrintDocument = gameDoc.CardSheetView.CreatePrintDocument(), _
            callSheetDocument As Printing.PrintDocument = gameDoc.CallSheetView.CreatePrintDocument(), _
            printDialog As New FormPrintDialog

            AddHandler printDialog.OnCardSheetPrinterChanged, _
                Sub(sender As Object, e As EventArguments.PrinterChangeEventArgs) SetPrinter(cardSheetDocument, e.PrinterSettings)
            AddHandler printDialog.OnCallSheetPrinterChanged, _
                Sub(sender As Object, e As EventArguments.PrinterChangeEventArgs) SetPrinter(callSheetDocument, e.PrinterSettings)
            printDialog.PrepareDialog(cardSheetDocument, callSheetDocument)

            If printDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                For copy As Integer = 1 To printDialog.CardSheetCopies
                    cardSheetDocument.Print()
                Next
                For copy As Integer = 1 To printDialog.CallSheetCopies
                    callSheetDocument.Print()
                Next
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Puts the printer chosen in the print dialog, with its page settings, into the document.
    ''' </summary>
    Private Shared Sub SetPrinter(ByVal document As Printing.PrintDocument, ByVal settings As Printing.PrinterSettings)
        document.PrinterSettings = settings
        document.DefaultPageSettings = settings.DefaultPageSettings
    End Sub

#End Region

#Region "Item Commands"

    ''' <summary>
    ''' The Items menu, before Tools: the data view's commands on the items of the selected game.
    ''' Each entry runs its command and, when the menu opens, is enabled as the command is (and
    ''' only while the game shows its data view).
    ''' </summary>
    Private WithEvents ItemsToolStripMenuItem As New ToolStripMenuItem("&Items")
    Private _itemCommands As New Dictionary(Of ToolStripItem, Func(Of UDataView, DevComponents.DotNetBar.Command))

    Private Sub FormWorkspace_LoadItemCommands(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddItemCommand("Cu&t", Function(view) view.CommandCut)
        AddItemCommand("&Copy", Function(view) view.CommandCopy)
        AddItemCommand("&Paste", Function(view) view.CommandPaste)
        AddItemCommand(Nothing, Nothing)
        AddItemCommand("Insert Row &Above", Function(view) view.CommandInsertRowAbove)
        AddItemCommand("Insert Row &Below", Function(view) view.CommandInsertRowBelow)
        AddItemCommand("&Delete Row", Function(view) view.CommandDeleteRow)
        AddItemCommand(Nothing, Nothing)
        AddItemCommand("Item Acti&vation...", Function(view) view.CommandItemActivation)
        AddItemCommand("Activate A&ll", Function(view) view.CommandActivateAll)
        AddItemCommand("Deactivate All", Function(view) view.CommandDeactivateAll)
        AddItemCommand(Nothing, Nothing)
        AddItemCommand("Import &Text...", Function(view) view.CommandImportText)
        AddItemCommand("Import &Word List...", Function(view) view.CommandImportVocabList)
        AddItemCommand(Nothing, Nothing)
        AddItemCommand("S&ymbols...", Function(view) view.CommandQuickSymbols, Function(view) view.CommandSymbols)
        AddItemCommand("Character &Map", Function(view) view.CommandCharacterMap)
        AddItemCommand(Nothing, Nothing)
        AddItemCommand("&Spelling...", Function(view) view.CommandSpelling)
        AddItemCommand("T&hesaurus...", Function(view) view.CommandThesaurus)
        MenuStripMain.Items.Insert(MenuStripMain.Items.IndexOf(ToolsToolStripMenuItem), ItemsToolStripMenuItem)
    End Sub

    ''' <summary>
    ''' Adds an entry that runs the command, or a separator when text is Nothing. The entry is
    ''' enabled as enabledBy is, when given, else as the command is.
    ''' </summary>
    Private Sub AddItemCommand(ByVal text As String, ByVal command As Func(Of UDataView, DevComponents.DotNetBar.Command), _
    Optional ByVal enabledBy As Func(Of UDataView, DevComponents.DotNetBar.Command) = Nothing)
        If text Is Nothing Then
            ItemsToolStripMenuItem.DropDownItems.Add(New ToolStripSeparator)
            Exit Sub
        End If
        Dim item As New ToolStripMenuItem(text)
        AddHandler item.Click, Sub() If ActiveDataView() IsNot Nothing Then command(ActiveDataView()).Execute()
        _itemCommands.Add(item, If(enabledBy, command))
        ItemsToolStripMenuItem.DropDownItems.Add(item)
    End Sub

    ''' <summary>
    ''' The data view of the selected game while it is shown, else Nothing.
    ''' </summary>
    Private Function ActiveDataView() As UDataView
        If ActiveGameDocument Is Nothing OrElse ActiveGameDocument.ViewIndex <> 0 Then Return Nothing
        Return ActiveGameDocument.DataView
    End Function

    Private Sub ItemsToolStripMenuItem_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles ItemsToolStripMenuItem.DropDownOpening
        Dim view As UDataView = ActiveDataView()
        For Each pair As KeyValuePair(Of ToolStripItem, Func(Of UDataView, DevComponents.DotNetBar.Command)) In _itemCommands
            pair.Key.Enabled = view IsNot Nothing AndAlso pair.Value(view).Enabled
        Next
    End Sub

#End Region

End Class
