Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports Keyoti.RapidSpell

''' <summary>
''' The data view's item commands, imports, pictures, symbols, spelling and thesaurus, run as the
''' main window runs them (the command's Execute). The dialogs they open are answered by the steps
''' given to RunWithDialogs.
''' </summary>
Public Class DataViewTests
    Inherits TestEnvironment

    Public Overrides Sub Dispose()
        SpellingUtilities.IgnoreList.Clear()
        SpellingUtilities.ChangeAllList.Clear()
        MyBase.Dispose()
    End Sub

#Region "Helpers"

    ''' <summary>
    ''' A vocabulary game's data view. With answers, it holds just those items (all active, clue
    ''' "A word"); without, the Antonyms list cut to the Limited edition's 25 items.
    ''' </summary>
    Private Shared Function NewDataView(ByVal ParamArray answers As String()) As UDataView
        Dim view As New UDataView("Antonyms", "vocab", 25)
        If answers.Length > 0 Then
            Dim items As New GameDataCollection
            For Each answer As String In answers
                items.Add(New GameDataItem With {.Answer = answer, .Clue = "A word", .Active = True, .SelectedColumn = "Any"})
            Next
            view.GameData = items
        End If
        view.ShowData()
        Return view
    End Function

    ''' <summary>Shows the view in a window, as the main window does.</summary>
    Private Shared Function ShowInForm(ByVal view As UDataView) As Form
        Dim host As New Form With {.Width = 900, .Height = 600}
        host.Controls.Add(view)
        host.Show()
        Application.DoEvents()
        Return host
    End Function

    ''' <summary>Makes the cell current and opens its editing box.</summary>
    Private Shared Function EditCell(ByVal view As UDataView, ByVal row As Integer, ByVal column As Integer) As AYTTextBox
        view.DataGridView1.Focus()
        view.DataGridView1.CurrentCell = view.DataGridView1.Rows(row).Cells(column)
        view.DataGridView1.BeginEdit(False)
        Application.DoEvents()
        view.CurrentCellAYTTextBox.Focus()
        Application.DoEvents()
        Return view.CurrentCellAYTTextBox
    End Function

    Private Shared Function Answers(ByVal view As UDataView) As String()
        Return view.DataGridView1.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow) _
            .Select(Function(r) CStr(If(r.Cells(2).Value, ""))).ToArray()
    End Function

    Private Shared Function FindControl(Of T As Control)(ByVal parent As Control, ByVal predicate As Func(Of T, Boolean)) As T
        For Each child As Control In parent.Controls
            If TypeOf child Is T AndAlso predicate(DirectCast(child, T)) Then Return DirectCast(child, T)
            Dim found As T = FindControl(child, predicate)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    Private Shared Sub ClickButton(ByVal dialog As Form, ByVal text As String)
        FindControl(Of Button)(dialog, Function(b) b.Text.Replace("&", "") = text).PerformClick()
    End Sub

    ''' <summary>Chooses the file in Mono's open file dialog.</summary>
    Private Shared Sub OpenFile(ByVal dialog As Form, ByVal filePath As String)
        FindControl(Of ComboBox)(dialog, Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = filePath
        ClickButton(dialog, "Open")
    End Sub

#End Region

    <Fact>
    Public Sub RowsAreInsertedAboveAndBelowAndDeleted()
        Using view As UDataView = NewDataView("cat", "dog", "hen")
            Dim grid As DataGridView = view.DataGridView1
            grid.ClearSelection()
            grid.Rows(1).Selected = True
            view.CommandInsertRowAbove.Execute()
            Assert.Equal({"cat", "", "dog", "hen"}, Answers(view))

            grid.ClearSelection()
            grid.Rows(0).Selected = True
            view.CommandInsertRowBelow.Execute()
            Assert.Equal({"cat", "", "", "dog", "hen"}, Answers(view))

            grid.ClearSelection()
            grid.Rows(3).Selected = True
            view.CommandDeleteRow.Execute()
            Assert.Equal({"cat", "", "", "hen"}, Answers(view))
            Assert.Equal({1, 2, 3, 4}, grid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CInt(r.Cells(0).Value)).ToArray())
            Assert.Equal("Total Items:  4", view.ToolStripLabelTotalItems.Text)

            ' A deleted row's item leaves the game too, once it has been saved with the row.
            view.UpdateGameData()
            grid.ClearSelection()
            grid.Rows(0).Selected = True
            view.CommandDeleteRow.Execute()
            view.UpdateGameData()
            Assert.Equal({"", "", "hen"}, view.GameData.Select(Function(item) If(item.Answer, "")).ToArray())
        End Using
    End Sub

    ''' <summary>
    ''' Rows typed into the new-item row and committed with Tab become active, numbered and counted
    ''' items in column "Any"; in the Limited edition the 25th stays and the new-item row goes.
    ''' </summary>
    <Fact>
    Public Sub TypedRowsBecomeItemsUpToTheLimit()
        Using view As UDataView = NewDataView(Enumerable.Range(1, 23).Select(Function(i) "w" & i).ToArray())
            Using host As Form = ShowInForm(view)
                Dim grid As DataGridView = view.DataGridView1
                For Each answer As String In {"big", "small"}
                    EditCell(view, grid.NewRowIndex, 2).Text = answer
                    GetType(DataGridView).GetMethod("ProcessDialogKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, New Object() {Keys.Tab})
                    Application.DoEvents()
                Next
                For row As Integer = 23 To 24
                    Assert.True(CBool(grid.Rows(row).Cells(1).Value))
                    Assert.Equal(row + 1, CInt(grid.Rows(row).Cells(0).Value))
                    Assert.Equal("Any", CStr(grid.Rows(row).Cells(5).Value))
                Next
                Assert.Equal("small", CStr(grid.Rows(24).Cells(2).Value))
                Assert.False(grid.AllowUserToAddRows)
                Assert.Equal("Total Items:  25", view.ToolStripLabelTotalItems.Text)
                Assert.Equal("Active Items:  25", view.ToolStripLabelActiveItems.Text)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' A full Limited grid has no placeholder row, and every command still counts its last row.
    ''' </summary>
    <Fact>
    Public Sub ActivationCommandsChangeTheActiveCount()
        Using view As UDataView = NewDataView()
            Dim grid As DataGridView = view.DataGridView1
            Assert.False(grid.AllowUserToAddRows)
            Assert.Equal("Total Items:  25", view.ToolStripLabelTotalItems.Text)

            view.CommandDeactivateAll.Execute()
            Assert.Equal("Active Items:  0", view.ToolStripLabelActiveItems.Text)
            view.CommandActivateAll.Execute()
            Assert.Equal("Active Items:  25", view.ToolStripLabelActiveItems.Text)

            RunWithDialogs(Sub() view.CommandItemActivation.Execute(),
                Sub(dialog)
                    Dim selection As FormDataSelection = DirectCast(dialog, FormDataSelection)
                    selection.NumericUpDownSelect.Value = 10
                    selection.RadioButtonOrdered.Checked = True
                    selection.ButtonOk.PerformClick()
                End Sub)
            Assert.Equal("Active Items:  10", view.ToolStripLabelActiveItems.Text)
            For row As Integer = 0 To 24
                Assert.Equal(row < 10, CBool(grid.Rows(row).Cells(1).Value))
            Next

            ' At random, as many as the dialog allows: every row.
            RunWithDialogs(Sub() view.CommandItemActivation.Execute(),
                Sub(dialog)
                    Dim selection As FormDataSelection = DirectCast(dialog, FormDataSelection)
                    selection.NumericUpDownSelect.Value = selection.NumericUpDownSelect.Maximum
                    selection.RadioButtonRandom.Checked = True
                    selection.ButtonOk.PerformClick()
                End Sub)
            Assert.Equal("Active Items:  25", view.ToolStripLabelActiveItems.Text)
        End Using
    End Sub

    ''' <summary>
    ''' Both imports add active rows with column "Any" (a file without a word list adds none); in
    ''' the Limited edition they stop at 25 items and leave a full grid's last row as it was.
    ''' </summary>
    <Fact>
    Public Sub DelimitedTextAndWordListImportAsRows()
        Dim textFile As String = Path.Combine(TempFolder, "words.txt")
        File.WriteAllText(textFile, "big|large" & vbCrLf & vbCrLf & "hot" & vbCrLf)
        Dim wordList As String = Path.Combine(TempFolder, "fruit.vwl")
        File.WriteAllText(wordList, "<?xml version=""1.0""?><WordList xmlns=""http://www.zallalor.com"">" &
            "<Item><WORD>apple</WORD><CLUE>A red fruit</CLUE></Item><Item><WORD>pear</WORD></Item></WordList>")
        Dim otherXml As String = Path.Combine(TempFolder, "other.vwl")
        File.WriteAllText(otherXml, "<Other><Thing>x</Thing></Other>")
        Dim importText As Action(Of Form) =
            Sub(dialog)
                Dim delimiter As FormImportDelimiter = DirectCast(dialog, FormImportDelimiter)
                delimiter.ComboBoxEx1.SelectedIndex = 0
                delimiter.ComboBoxEx2.SelectedIndex = 0
                delimiter.ButtonOk.PerformClick()
            End Sub

        Using view As UDataView = NewDataView("cat")
            RunWithDialogs(Sub() view.CommandImportText.Execute(), importText, Sub(dialog) OpenFile(dialog, textFile))
            RunWithDialogs(Sub() view.CommandImportVocabList.Execute(), Sub(dialog) OpenFile(dialog, wordList))
            ' A file without a word list is refused with a message and adds nothing.
            RunWithDialogs(Sub() view.CommandImportVocabList.Execute(), Sub(dialog) OpenFile(dialog, otherXml), Sub(message) message.Close())

            Dim rows As DataGridViewRow() = view.DataGridView1.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).ToArray()
            Assert.Equal({"cat", "big", "hot", "apple", "pear"}, Answers(view))
            Assert.Equal({"A word", "large", Nothing, "A red fruit", ""}, rows.Select(Function(r) CStr(r.Cells(4).Value)).ToArray())
            Assert.All(rows, Sub(r) Assert.True(CBool(r.Cells(1).Value) AndAlso CStr(r.Cells(5).Value) = "Any"))
            Assert.Equal("Active Items:  5", view.ToolStripLabelActiveItems.Text)
        End Using

        Using view As UDataView = NewDataView()
            Dim lastRow As DataGridViewRow = view.DataGridView1.Rows(24)
            lastRow.Cells(5).Value = "3"
            RunWithDialogs(Sub() view.CommandImportText.Execute(), importText, Sub(dialog) OpenFile(dialog, textFile))
            Assert.Equal(25, view.DataGridView1.RowCount)
            Assert.Equal("3", CStr(lastRow.Cells(5).Value))
        End Using
    End Sub

    <Fact>
    Public Sub PictureIsSetOnARowAndCleared()
        Using view As UDataView = NewDataView("apple")
            Dim grid As DataGridView = view.DataGridView1
            Dim doubleClickPicture As Action =
                Sub() GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance) _
                    .Invoke(grid, New Object() {New DataGridViewCellEventArgs(3, 0)})

            RunWithDialogs(doubleClickPicture,
                Sub(dialog)
                    Dim editor As FormPictureEditor = DirectCast(dialog, FormPictureEditor)
                    editor.ModifiedImage = New Bitmap(40, 60)
                    editor.ButtonOk.PerformClick()
                End Sub)
            Assert.Equal(New Size(40, 60), CType(grid.Rows(0).Cells(3).Value, Image).Size)
            Assert.True(grid.Rows(0).Height >= 60)

            RunWithDialogs(doubleClickPicture,
                Sub(dialog)
                    Dim editor As FormPictureEditor = DirectCast(dialog, FormPictureEditor)
                    Assert.Equal(New Size(40, 60), editor.OriginalImage.Size)
                    editor.ButtonClear.PerformClick()
                    editor.ButtonOk.PerformClick()
                End Sub)
            Assert.Equal(Global.ZallaLor.RalraBex.My.Resources.Resources.Image16.Size, CType(grid.Rows(0).Cells(3).Value, Image).Size)
        End Using
    End Sub

    ''' <summary>
    ''' The main window's Items > Symbols... is greyed while no answer or clue is being edited, and
    ''' while one is, pastes the chosen symbol at the caret.
    ''' </summary>
    <Fact>
    Public Sub SymbolsEntryPastesOnlyIntoAnEditedCell()
        Workspace.Show()
        Try
            RunWithDialogs(AddressOf Workspace.NewGame,
                Sub(dialog)
                    Dim chooser As FormNewGame = DirectCast(dialog, FormNewGame)
                    chooser.TreeViewGames.SelectedNode = chooser.TreeViewGames.Nodes(1).Nodes(11)
                    chooser.ButtonOk.PerformClick()
                End Sub)
            Dim gameDoc As UGameDoc = Workspace.ActiveGameDocument
            Dim itemsMenu As ToolStripMenuItem = Workspace.MenuStripMain.Items.OfType(Of ToolStripMenuItem)().First(Function(i) i.Text = "&Items")
            Dim symbols As ToolStripItem = itemsMenu.DropDownItems.Cast(Of ToolStripItem)().First(Function(i) i.Text = "S&ymbols...")
            itemsMenu.ShowDropDown()
            Assert.False(symbols.Enabled)
            symbols.PerformClick()
            itemsMenu.HideDropDown()

            Dim box As AYTTextBox = EditCell(gameDoc.DataView, 0, 2)
            box.Text = "tiny"
            box.SelectionStart = 4
            itemsMenu.ShowDropDown()
            Assert.True(symbols.Enabled)
            RunWithDialogs(AddressOf symbols.PerformClick, Sub(dialog) ClickButton(dialog, "½"))
            Assert.Equal("tiny½", box.Text)
            gameDoc.Modified = False
            Assert.True(Workspace.CloseGame(gameDoc))
        Finally
            Workspace.Hide()
        End Try
    End Sub

    ''' <summary>
    ''' Started on the third row, the check runs to the end and then wraps round to the rows above
    ''' the start, each misspelt cell offered once (an ignored one is not offered again).
    ''' </summary>
    <Fact>
    Public Sub SpellingFindsMisspeltAnswersAndChangeWritesTheSuggestion()
        Using view As UDataView = NewDataView("Mexcio", "apple", "bananna", "pear")
            Using host As Form = ShowInForm(view)
                view.DataGridView1.CurrentCell = view.DataGridView1.Rows(2).Cells(0)
                Dim answer As Func(Of String, String, Action(Of Form)) =
                    Function(suggestion, button) Sub(dialog)
                                                     Assert.Equal(suggestion, DirectCast(dialog, FormSpellCheck).SuggestionsListSelectedItem)
                                                     ClickButton(dialog, button)
                                                 End Sub
                RunWithDialogs(Sub() view.CommandSpelling.Execute(),
                    answer("banana", "Ignore"), answer("Mexico", "Change"),
                    Sub(message)
                        Assert.IsNotType(Of FormSpellCheck)(message)
                        message.Close()
                    End Sub)
                Assert.Equal({"Mexico", "apple", "bananna", "pear"}, Answers(view))
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The spelling dialog's buttons: Change All and Ignore All hold for later texts too, Add
    ''' puts the word in the user dictionary file, Undo goes back one word, Cancel marks the
    ''' result. A word with no suggestions shows none (not the last word's).
    ''' </summary>
    <Fact>
    Public Sub SpellingDialogButtons()
        Assert.True(SpellingUtilities.LoadSpellCheckDictionary())
        Dim result As SpellCheckResult = Nothing
        RunWithDialogs(Sub() result = SpellingUtilities.SpellCheckItem("cta teh cta zzqxv wibblez"),
            Sub(dialog)
                ClickButton(dialog, "Change All")
                ClickButton(dialog, "Ignore")
                Dim spellCheck As FormSpellCheck = DirectCast(dialog, FormSpellCheck)
                Assert.Null(spellCheck.SuggestionsListSelectedItem)
                ClickButton(dialog, "Undo")
                Assert.Equal("the", spellCheck.SuggestionsListSelectedItem)
                ClickButton(dialog, "Change")
                ClickButton(dialog, "Add")
                ClickButton(dialog, "Ignore All")
            End Sub)
        Assert.False(result.Canceled)
        Assert.Equal("cat the cat zzqxv wibblez", result.CheckedText)
        Assert.Contains("zzqxv", File.ReadAllLines(SpellingUtilities.GetUserDictionaryFilePath()))

        Assert.Equal("cat zzqxv wibblez", SpellingUtilities.SpellCheckItem("cta zzqxv wibblez").CheckedText)

        RunWithDialogs(Sub() result = SpellingUtilities.SpellCheckItem("teh"), Sub(dialog) ClickButton(dialog, "Cancel"))
        Assert.True(result.Canceled)
    End Sub

    ''' <summary>
    ''' The build puts the word lists in Dictionaries; the chosen one decides which words are bad,
    ''' a Danish one too once its file is there.
    ''' </summary>
    <Fact>
    Public Sub DictionaryFromSettingsDecidesBadWords()
        Dim settings As ApplicationSettings = Workspace.AppSettings
        Dim danish As String = Path.Combine(Application.StartupPath, "Dictionaries", "danish.dict")
        Assert.Equal({"English (U.K.)", "English (U.S.)"}, SpellingUtilities.GetAvailableSpellCheckDictionaries().Cast(Of String)())
        Try
            settings.SpellingDictionaryName = "English (U.K.)"
            Assert.True(SpellingUtilities.LoadSpellCheckDictionary())
            Assert.False(SpellingUtilities.PreSpellCheck("The colour of the sea"))
            settings.SpellingDictionaryName = "English (U.S.)"
            Assert.True(SpellingUtilities.LoadSpellCheckDictionary())
            Assert.True(SpellingUtilities.PreSpellCheck("The colour of the sea"))
            Assert.False(SpellingUtilities.PreSpellCheck("THE COLOR OF PARIS, 1920's"))
            Assert.False(SpellingUtilities.PreSpellCheck(" "))

            File.WriteAllLines(danish, {"hej", "verden"})
            settings.SpellingDictionaryName = "Danish"
            Assert.True(SpellingUtilities.LoadSpellCheckDictionary())
            Assert.False(SpellingUtilities.PreSpellCheck("hej verden"))
            Assert.Equal(LanguageType.Danish, SpellingUtilities.PreviewSpellChecker.LanguageParser)

            settings.SpellingDictionaryName = "Klingon"
            Assert.False(SpellingUtilities.LoadSpellCheckDictionary())
        Finally
            File.Delete(danish)
            settings.SpellingDictionaryName = "English (U.S.)"
            SpellingUtilities.LoadSpellCheckDictionary()
        End Try
    End Sub

    ''' <summary>
    ''' The grid font of the settings reaches the answers and clues of a game made afterwards; a
    ''' game already open keeps its font.
    ''' </summary>
    <Fact>
    Public Sub GridFontReachesTheCellsOfLaterGames()
        Dim settings As ApplicationSettings = Workspace.AppSettings
        Dim kept As Font = settings.DefaultDataGridFont
        Using before As UDataView = NewDataView("small")
            Try
                settings.DefaultDataGridFont = New Font(FontFamily.GenericSansSerif, 14, FontStyle.Bold)
                Using after As UDataView = NewDataView("big")
                    Dim font As Font = after.DataGridView1.Rows(0).Cells(4).InheritedStyle.Font
                    Assert.True(font.Size = 14 AndAlso font.Bold)
                End Using
                Assert.Equal(kept.Size, before.DataGridView1.Rows(0).Cells(2).InheritedStyle.Font.Size)
            Finally
                settings.DefaultDataGridFont = kept
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ThesaurusReplacesTheWordWithASynonym()
        Using view As UDataView = NewDataView("a big dog", "cat")
            Using host As Form = ShowInForm(view)
                Dim box As AYTTextBox = EditCell(view, 0, 2)
                box.Select(3, 0)
                RunWithDialogs(Sub() view.CommandThesaurus.Execute(),
                    Sub(dialog)
                        Dim synonyms As ListBox = FindControl(Of ListBox)(dialog, Function(l) True)
                        synonyms.SelectedItem = "large"
                        ClickButton(dialog, "Replace")
                    End Sub)
                Assert.Equal("a large dog", box.Text)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The editing box's menu lists spelling suggestions for the word at the caret; each puts
    ''' itself in place of the word.
    ''' </summary>
    <Fact>
    Public Sub EditMenuOffersSpellingSuggestions()
        Using view As UDataView = NewDataView("a lrage dog")
            Using host As Form = ShowInForm(view)
                Dim box As AYTTextBox = EditCell(view, 0, 2)
                box.Select(4, 0)
                Dim menu As ContextMenuStrip = view.ContextMenuStripTextItemSetup(view.ContextMenuStripText)
                Dim autoCorrect As ToolStripMenuItem = menu.Items.OfType(Of ToolStripMenuItem)().Single(Function(i) i.Text = "Auto Correct")
                Assert.Equal("large", autoCorrect.DropDownItems(0).Text)
                autoCorrect.DropDownItems(0).PerformClick()
                Assert.Equal("a large dog", box.Text)
            End Using
        End Using
    End Sub

End Class
