Imports System.Linq
Imports System.IO

''' <summary>
''' Tests of the main window's jobs: saving and opening games, the games of the earlier version,
''' the recent games, the settings file and the save reminder. The program's running window is
''' its FormWorkspace default instance, which the tests reach as the program does.
''' </summary>
Public Class ShellTests
    Inherits TestEnvironment

    ''' <summary>
    ''' A saved math game of fewer than 25 items opens with the same items, active flags and counts
    ''' and generator options (not those saved in the application data folder), becomes the first
    ''' recent game, and closing it saves the generator's options.
    ''' </summary>
    <Fact>
    Public Sub SavedGameOpensWithItemsFlagsAndOptions()
        Dim filePath As String = Path.Combine(TempFolder, "Addition.bingo")
        Dim answers As New List(Of String)
        Dim flags As New List(Of Boolean)
        Using saved As New UGameDoc("Basic Addition", "math", 25)
            CType(saved.DataView.GameGenerator, AdditionGame).Addend1.RangeHigh = 5
            CType(saved.DataView.GameGenerator, AdditionGame).NumberOfQuestions = 10
            saved.DataView.GameData = saved.DataView.GameGenerator.AcquireData(25)
            saved.DataView.GameData(0).Answer = "changed"
            saved.DataView.GameData(1).Active = False
            saved.DataView.ShowData()
            Assert.True(Workspace.SaveGame(saved, filePath))
            For Each item As GameDataItem In saved.DataView.GameData
                answers.Add(item.Answer)
                flags.Add(item.Active)
            Next
        End Using
        Assert.Equal(2, FileUtilities.IsCompatibleDocumentFile(filePath))

        Workspace.OpenGame(filePath)
        Dim opened As UGameDoc = Workspace.ActiveGameDocument
        Assert.Equal("Basic Addition", opened.GameName)
        Assert.Equal(filePath, opened.FilePath)
        Assert.False(opened.Modified)
        Assert.Equal(5L, CType(opened.DataView.GameGenerator, AdditionGame).Addend1.RangeHigh)
        Assert.Equal("Total Items:  10", opened.DataView.ToolStripLabelTotalItems.Text)
        Assert.Equal("Active Items:  9", opened.DataView.ToolStripLabelActiveItems.Text)
        opened.CommitDataView()
        Assert.Equal(answers.Count, opened.DataView.GameData.Count)
        For index As Integer = 0 To answers.Count - 1
            Assert.Equal(answers(index), opened.DataView.GameData(index).Answer)
            Assert.Equal(flags(index), opened.DataView.GameData(index).Active)
        Next
        Assert.Equal(filePath, Workspace.AppSettings.RecentDocuments(0).FilePath)

        Assert.True(Workspace.CloseGame(opened))
        Assert.DoesNotContain(opened, Workspace.GameDocuments)
        Assert.True(File.Exists(FileUtilities.AcquireApplicationDataPath() & "\addition.xml"))
    End Sub

    ''' <summary>
    ''' Only files with an ApplicationInfo and a version that reads as one are games (others are
    ''' refused with a message): a game of the earlier version (a version and
    ''' no application name) opens with its non-blank items, all active, and keeps no file of its
    ''' own so that saving does not overwrite it.
    ''' </summary>
    <Fact>
    Public Sub EarlierVersionGameOpensAndOtherFilesAreRefused()
        Dim textPath As String = Path.Combine(TempFolder, "notes.bingo")
        File.WriteAllText(textPath, "not a game")
        Assert.Equal(0, FileUtilities.IsCompatibleDocumentFile(textPath))
        Dim xmlPath As String = Path.Combine(TempFolder, "other.xml")
        File.WriteAllText(xmlPath, "<Other><Version>2.0</Version></Other>")
        Assert.Equal(0, FileUtilities.IsCompatibleDocumentFile(xmlPath))
        Dim badVersionPath As String = Path.Combine(TempFolder, "bad.bingo")
        File.WriteAllText(badVersionPath, "<Game><ApplicationInfo xmlns=""http://www.zallalor.com""><Application>Schoolhouse Bingo</Application>" &
            "<Version>abc</Version></ApplicationInfo></Game>")
        RunWithDialogs(Sub() Workspace.OpenGame(badVersionPath), Sub(message) message.Close())
        Assert.Empty(Workspace.GameDocuments)

        Dim legacyPath As String = Path.Combine(TempFolder, "Pets.bingo")
        File.WriteAllText(legacyPath, "<Game><ApplicationInfo xmlns=""http://www.zallalor.com""><Version>1.2</Version></ApplicationInfo>" &
            "<DataColumn><DataItem><Answer>cat</Answer><Question>purrs</Question></DataItem>" &
            "<DataItem><Answer> </Answer><Question>blank</Question></DataItem></DataColumn>" &
            "<DataColumn><DataItem><Answer>owl</Answer><Question>hoots</Question></DataItem></DataColumn></Game>")
        Assert.Equal(1, FileUtilities.IsCompatibleDocumentFile(legacyPath))

        Workspace.OpenGame(legacyPath)
        Dim opened As UGameDoc = Workspace.ActiveGameDocument
        Assert.Equal("Pets", opened.GameName)
        Assert.Equal(String.Empty, opened.FilePath)
        opened.CommitDataView()
        Assert.Equal(2, opened.DataView.GameData.Count)
        Assert.Equal("owl", opened.DataView.GameData(1).Answer)
        Assert.Equal("hoots", opened.DataView.GameData(1).Clue)
        Assert.True(opened.DataView.GameData(0).Active AndAlso opened.DataView.GameData(1).Active)
        Assert.Equal(legacyPath, Workspace.AppSettings.RecentDocuments(0).FilePath)
        Assert.True(Workspace.CloseGame(opened))
    End Sub

    ''' <summary>
    ''' Leaving a game's tab for the start page, by a press on the tabs or from the code, commits its
    ''' grid, but marks the game as changed only when a cell was edited.
    ''' </summary>
    <Fact>
    Public Sub TabSwitchMarksOnlyAnEditedGameAsChanged()
        Dim filePath As String = Path.Combine(TempFolder, "Synonyms.bingo")
        Using saved As New UGameDoc("Synonyms", "vocab", 25)
            saved.DataView.ShowData()
            Assert.True(Workspace.SaveGame(saved, filePath))
        End Using
        Workspace.Show()
        Try
            Workspace.OpenGame(filePath)
            Dim opened As UGameDoc = Workspace.ActiveGameDocument
            Dim tabs As TabControl = Workspace.TabControlDocuments
            Dim gameTab As TabPage = tabs.SelectedTab
            Dim grid As DataGridView = opened.DataView.DataGridView1
            grid.Focus()
            Application.DoEvents()
            ' A press on the tabs: the main window sees it first, then Mono's tab control takes the focus.
            Dim press As Message = Message.Create(tabs.Handle, &H201, IntPtr.Zero, IntPtr.Zero)
            Application.FilterMessage(press)
            tabs.Focus()
            tabs.SelectedTab = Workspace.TabPageStart
            tabs.SelectedTab = gameTab
            Assert.False(opened.Modified)

            grid.CurrentCell = grid.Rows(0).Cells(2)
            grid.BeginEdit(False)
            grid.EditingControl.Text = "changed"
            tabs.SelectedTab = Workspace.TabPageStart
            Assert.True(opened.Modified)
            opened.Modified = False
            Assert.True(Workspace.CloseGame(opened))
        Finally
            Workspace.Hide()
        End Try
    End Sub

    ''' <summary>
    ''' The recent games hold each file once, the latest first, at most ten, and drop a file on
    ''' request.
    ''' </summary>
    <Fact>
    Public Sub RecentGamesKeepLatestFirstOnce()
        Dim recentDocs As RecentDocumentCollection = Workspace.AppSettings.RecentDocuments
        Dim kept As New List(Of RecentDocument)(recentDocs)
        Try
            For index As Integer = 1 To 12
                RecentDocumentUtilities.AddToRecentDocuments("game" & index & ".bingo")
            Next
            RecentDocumentUtilities.AddToRecentDocuments("GAME5.bingo")
            Assert.Equal(10, recentDocs.Count)
            Assert.Equal("GAME5.bingo", recentDocs(0).FilePath)
            Assert.Equal("game12.bingo", recentDocs(1).FilePath)
            Assert.Equal(1, recentDocs.Where(Function(doc As RecentDocument) doc.FilePath.ToLower() = "game5.bingo").Count())

            RecentDocumentUtilities.RemoveFromRecentDocuments("game12.bingo")
            Assert.Equal("game11.bingo", recentDocs(1).FilePath)
        Finally
            recentDocs.Clear()
            kept.ForEach(AddressOf recentDocs.Add)
        End Try
    End Sub

    ''' <summary>
    ''' The settings written at exit are read back at the next start.
    ''' </summary>
    <Fact>
    Public Sub SettingsSurviveRestart()
        Dim settings As New ApplicationSettings
        settings.SaveReminder = 1
        settings.SpellingDictionaryName = "English (U.K.)"
        settings.DefaultDataGridFont = New Font(FontFamily.GenericSerif, 12, FontStyle.Bold)
        Dim recentDoc As New RecentDocument
        recentDoc.FilePath = Path.Combine(TempFolder, "game.bingo")
        settings.RecentDocuments.Add(recentDoc)
        settings.WriteProperties()

        Dim restarted As New ApplicationSettings
        restarted.ReadProperties()
        Assert.Equal(1, restarted.SaveReminder)
        Assert.Equal("English (U.K.)", restarted.SpellingDictionaryName)
        Assert.Equal(FontFamily.GenericSerif.Name, restarted.DefaultDataGridFont.Name)
        Assert.Equal(12.0F, restarted.DefaultDataGridFont.Size)
        Assert.True(restarted.DefaultDataGridFont.Bold)
        Assert.Equal(recentDoc.FilePath, restarted.RecentDocuments(0).FilePath)
    End Sub

    ''' <summary>
    ''' The Preferences list index sets the reminder: none, five, ten or fifteen minutes.
    ''' </summary>
    <Fact>
    Public Sub SaveReminderFollowsPreferencesIndex()
        Try
            Workspace.SetSaveReminderInterval(1)
            Assert.True(Workspace.TimerSaveReminder.Enabled)
            Assert.Equal(5 * 60000, Workspace.TimerSaveReminder.Interval)
            Workspace.SetSaveReminderInterval(3)
            Assert.Equal(15 * 60000, Workspace.TimerSaveReminder.Interval)
            Workspace.SetSaveReminderInterval(0)
            Assert.False(Workspace.TimerSaveReminder.Enabled)
        Finally
            Workspace.SetSaveReminderInterval(0)
        End Try
    End Sub

End Class
