' Shows a game's items in an editable grid, one row per item with its number, Active box, answer,
' picture, clue, assigned column and tag, and keeps them in step with a GameDataCollection and the
' Game generator that produced it. A constructor picks the generator from the game type and name
' and acquires data, and LoadForm then wires the option grid, spell checking and command states.
' Grid edits raise DataChanged, which notifies listeners and sets the redraw flags; UpdateGameData
' copies the rows back into GameData before they are written as XML. m_blockControlEvents turns
' off the grid's row and value handlers while bulk code rebuilds rows, and that code then recounts
' and recolours itself. In the limited edition the grid holds at most 25 items plus the new-row
' placeholder.
Imports Keyoti.RapidSpell.Grid
Imports Keyoti.RapidSpell
Imports DevComponents.DotNetBar.Controls
Imports ZallaLor.RalraBex.EventArguments
Imports ZallaLor.RalraBex.MyCollections
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath

Public Class UDataView

#Region "Members"

    ''' <summary>
    ''' Option editor for math generators. LoadForm subscribes its OnGenerate to Generate, but the
    ''' constructor adds it to the panel only for the "math" game type.
    ''' </summary>
    Public WithEvents MyPropertyGrid As New MyPropertyGridCollection
    ''' <summary>
    ''' The grid's current text editor of this type, captured in
    ''' DataGridView1_EditingControlShowing. It stays Nothing until such an editor is first shown,
    ''' and afterwards it keeps pointing at the last one. Cut, copy, paste, symbols, thesaurus and
    ''' spelling all act on it.
    ''' </summary>
    Public WithEvents CurrentCellAYTTextBox As AYTTextBox
    ''' <summary>
    ''' Set for any TextBox editor, which then gets an empty context menu.
    ''' </summary>
    Public WithEvents CurrentCellTextBox As TextBox
    ''' <summary>
    ''' Editor of the assigned-column cell. Its KeyPress and Leave handlers limit what can be typed
    ''' into it.
    ''' </summary>
    Public WithEvents CurrentComboBox As ComboBoxEx

    Public Event RunSpellCheck As EventHandler(Of System.EventArgs)
    ''' <summary>
    ''' Raised by DataChanged before the three dirty flags are set, so a handler that reads them
    ''' still sees their previous values.
    ''' </summary>
    Public Event DataChangedEvent As EventHandler(Of System.EventArgs)

    ''' <summary>
    ''' The items behind the grid. Generate and the non-limited branch of UpdateGameData replace it
    ''' with a new collection. The limited branch edits it in place, so items past the shown rows
    ''' survive.
    ''' </summary>
    Private _gameData As New GameDataCollection
    ''' <summary>
    ''' Stays Nothing with the parameterless constructor and when AddGameGenerator meets an unknown
    ''' type or math name.
    ''' </summary>
    Private _gameGenerator As Game
    ''' <summary>
    ''' Only AddGameGenerator sets this, and only to "classic".
    ''' </summary>
    Private _gameStyle As String = String.Empty
    ''' <summary>
    ''' Set True by DataChanged. Nothing in this class resets it.
    ''' </summary>
    Private _dataRequiresUpdate As Boolean
    ''' <summary>
    ''' Both redraw flags start True, so the first view is always drawn. DataChanged and the two
    ''' import routines set them again.
    ''' </summary>
    Private _cardSheetMustRedraw As Boolean = True
    Private _callSheetMustRedraw As Boolean = True
    ''' <summary>
    ''' Copied from the generator in the parameterised constructor. It stays True for a blank view.
    ''' </summary>
    Private _canPrintForLimited As Boolean = True

    Friend Property GameData() As GameDataCollection
        Get
            Return _gameData
        End Get
        Set(ByVal value As GameDataCollection)
            _gameData = value
        End Set
    End Property

    Public Property GameGenerator() As Game
        Get
            Return _gameGenerator
        End Get
        Set(ByVal value As Game)
            _gameGenerator = value
        End Set
    End Property

    Public Property GameStyle() As String
        Get
            Return _gameStyle
        End Get
        Set(ByVal value As String)
            _gameStyle = value
        End Set
    End Property

    Public Property DataRequiresUpdate() As Boolean
        Get
            Return _dataRequiresUpdate
        End Get
        Set(ByVal value As Boolean)
            _dataRequiresUpdate = value
        End Set
    End Property

    Public Property CardSheetMustRedraw() As Boolean
        Get
            Return _cardSheetMustRedraw
        End Get
        Set(ByVal value As Boolean)
            _cardSheetMustRedraw = value
        End Set
    End Property

    Public Property CallSheetMustRedraw() As Boolean
        Get
            Return _callSheetMustRedraw
        End Get
        Set(ByVal value As Boolean)
            _callSheetMustRedraw = value
        End Set
    End Property

    Public Property CanPrintForLimited() As Boolean
        Get
            Return _canPrintForLimited
        End Get
        Set(ByVal value As Boolean)
            _canPrintForLimited = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Builds a blank view with no generator. The grid's first row gets the same defaults a
    ''' placeholder row gets elsewhere: number 1, the default picture, column "Any", and gray text
    ''' as inactive.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Fills whatever container hosts the view.
        Me.Dock = DockStyle.Fill
        Me.DataGridView1.Font = FormWorkspace.AppSettings.DefaultDataGridFont
        ' Mono does not carry the grid font over to the designer's cell style font.
        Me.DataGridView1.DefaultCellStyle.Font = Me.DataGridView1.Font

        'Setup drop down menus for editing column
        Me.ColumnAssignedColumn.Items.AddRange(GetComboItems)

        'Add new row
        DataGridView1.Rows(0).Cells(0).Value = "1"
        ' Column 3 holds the picture. Image16 is the default shown when an item has none.
        DataGridView1.Rows(0).Cells(3).Value = My.Resources.Image16

        DataGridView1.Rows(0).Cells(5).Value = "Any"
        ' The row is gray because it has no Active value yet.
        UpdateRowActiveForeColor(False, 0)
        ' The counts labels are filled before LoadForm runs, while grid events are still blocked.
        UpdateItemCounts()

        ' Must come last: LoadForm is where m_blockControlEvents and m_isLoading are cleared, so
        ' the grid's handlers ignore everything the constructor did.
        LoadForm()

    End Sub

    ''' <summary>
    ''' Creates the generator and its first data set, then finishes the form. The acquired data is
    ''' not put into the grid here; ShowData does that when it is called later, for example by
    ''' ReadProperties or Generate.
    ''' </summary>
    Public Sub New(gameName As String, gameType As String, activeItems As Integer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Dock = DockStyle.Fill
        Me.DataGridView1.Font = FormWorkspace.AppSettings.DefaultDataGridFont
        ' Mono does not carry the grid font over to the designer's cell style font.
        Me.DataGridView1.DefaultCellStyle.Font = Me.DataGridView1.Font

        Me.ColumnAssignedColumn.Items.AddRange(GetComboItems)

        ' Must come before the next line, which reads the generator this call creates.
        AddGameGenerator(gameName, gameType, activeItems)
        CanPrintForLimited = GameGenerator.CanPrintForLimited
        ' Only math games get the option grid. It is loaded with the generator itself, so edits in
        ' it change the generator's settings directly.
        If gameType = "math" Then 'DataOptions

            Me.PanelPropertyGrid.Controls.Add(MyPropertyGrid)
            MyPropertyGrid.LoadProperties(GameGenerator)
        End If
        LoadForm()

    End Sub

#Region "Setup Generation"

    ''' <summary>
    ''' Shared tail of both constructors. The OnGenerate handler is added each time this runs, so it
    ''' is meant to run once per instance.
    ''' </summary>
    Private Sub LoadForm()

        AddHandler MyPropertyGrid.OnGenerate, AddressOf OnGenerate

        MyPropertyGrid.Setup()

        ' Restoring the dock width resizes Bar1, and Bar1_Resize ignores that resize because
        ' m_isLoading is still True here.
        LoadDocking()

        ' The dictionary is loaded before PrepareRapidSpell points the as-you-type checker at
        ' SpellingUtilities' dictionary paths.
        SpellingUtilities.LoadSpellCheckDictionary()
        PrepareRapidSpell()

        'Disable copy/paste functions
        DisableEditCommands()
        EnableCommands()

        'Enable row commands
        EnableRowCommands()

        ' Restores the choice that Close writes back to the settings.
        Me.CheckBoxSaveOptions.Checked = FormWorkspace.AppSettings.DataViewSaveOptions

        ' From here on, grid row and value changes raise DataChanged and update counts.
        m_blockControlEvents = False
        m_isLoading = False
    End Sub

#End Region

#Region "OnNotify Events"

    ''' <summary>
    ''' This is a plain flag, not a count. Bulk methods set it True around their work and False at
    ''' the end, so whichever method clears it last reopens the handlers; ItemActivation clears it
    ''' even when called from ItemActivationRandom or ItemActivationOrdered. It starts True so that
    ''' designer and constructor changes are ignored.
    ''' </summary>
    Private m_blockControlEvents As Boolean = True
    ''' <summary>
    ''' Only Bar1_Resize reads this. It keeps the width restored during loading from being written
    ''' back as a user change.
    ''' </summary>
    Private m_isLoading As Boolean = True
    ''' <summary>
    ''' How many items of GameData the grid's rows stand for; the Limited edition keeps the items
    ''' after them.
    ''' </summary>
    Private m_shownItems As Integer

    Private Sub UDataView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    'Saves bar size
    Private Sub Bar1_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bar1.Resize
        ' Saves the dock width the user drags to, so LoadDocking can restore it the next time.
        If Not m_isLoading Then
            FormWorkspace.AppSettings.DataOptionsWidth = Me.DockContainerItem1.Width
        End If
    End Sub

    'User settings dictate the initial bar size each time the form is loaded
    Public Sub LoadDocking()
        Me.DockContainerItem1.Width = FormWorkspace.AppSettings.DataOptionsWidth
    End Sub

    Private Sub Bar1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Bar1.MouseDown
        ' Drops any resize cursor that is still showing when the bar is pressed.
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Single point of change notification for user edits and bulk operations. Every path that
    ''' alters item content, activation or row count goes through here, except the two import
    ''' routines.
    ''' </summary>
    Private Sub DataChanged()
        RaiseEvent DataChangedEvent(Me, New System.EventArgs)

        DataRequiresUpdate = True
        CardSheetMustRedraw = True
        CallSheetMustRedraw = True
    End Sub

    ''' <summary>
    ''' Raised by the option grid, so a generate request from it runs the same code as the toolbar
    ''' button.
    ''' </summary>
    Private Sub OnGenerate(ByVal sender As System.Object, ByVal e As MyEventArgs)
        Generate()
    End Sub

    ''' <summary>
    ''' Regenerates as many items as are currently active. For example, with 20 rows checked,
    ''' m_activeItemCount is 20 and AcquireData(20) is asked for 20 new items. The new collection
    ''' replaces GameData, and ShowData rebuilds the rows only if it is non-empty.
    ''' </summary>
    Private Sub Generate()
        GameData = GameGenerator.AcquireData(m_activeItemCount)
        ShowData()
        DataChanged()
        CheckHasDuplicates()
    End Sub

    ''' <summary>
    ''' Reads HasDuplicates from the generator, so it reports on the last data that generator
    ''' produced, not on rows edited since.
    ''' </summary>
    Public Sub CheckHasDuplicates()
        If GameGenerator IsNot Nothing AndAlso GameGenerator.HasDuplicates Then
            Call Utilities.ShowInfoMessage(Me, "Generated question set has duplicates.")
            DataGridView1.Focus()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Number of checked rows. UpdateItemCounts recounts it in full, and UpdateActiveCount adjusts
    ''' it by one per checkbox toggle. Generate and EditItemActivation use it as the size to work
    ''' with.
    ''' </summary>
    Private m_activeItemCount As Integer

    ''' <summary>
    ''' Chooses the generator class from the game type and, for math, from the game name; the name
    ''' also decides whether limited-edition printing is allowed. Classic games always acquire 75
    ''' items whatever activeItems is. Vocabulary games pass the name on so the generator can pick
    ''' its list.
    ''' </summary>
    Private Sub AddGameGenerator(gameName As String, gameType As String, activeItems As Integer)

        Select Case gameType

            Case "classic"
                GameGenerator = New ClassicBingoGame
                GameData = GameGenerator.AcquireData(75)
                GameStyle = "classic"

            Case "vocab"
                GameGenerator = New VocabularyGame
                GameGenerator.Name = gameName
                Select Case gameName
                    ' Only these four vocabulary lists may be printed in the limited edition.
                    ' Every other list name turns it off.
                    Case "Antonyms", "Countries and Capitals", "Literary Terms", "Plurals"
                        GameGenerator.CanPrintForLimited = True
                    Case Else
                        GameGenerator.CanPrintForLimited = False
                End Select
                GameData = GameGenerator.AcquireData(gameName, activeItems)
            Case "math"
                ' Only math games can regenerate from options, so the Generate button is switched
                ' on just here.
                ToolStripButtonGenerate.Enabled = True
                Select Case gameName
                    Case "Telling Time"
                        GameGenerator = New TellingTimeGame
                        GameGenerator.Name = "Telling Time"

                        GameGenerator.CanPrintForLimited = False
                    Case "Roman Numerals"
                        GameGenerator = New RomanNumeralsGame
                        GameGenerator.Name = "Roman Numerals"
                        GameGenerator.CanPrintForLimited = True
                    Case "Expanded Notation"
                        GameGenerator = New ExpandedNotationGame
                        GameGenerator.Name = "Expanded Notation"
                        GameGenerator.CanPrintForLimited = False
                    Case "Advanced Addition"
                        GameGenerator = New AdvancedAdditionGame
                        GameGenerator.Name = "Advanced Addition"
                        GameGenerator.CanPrintForLimited = True
                    Case "Advanced Subtraction"
                        GameGenerator = New AdvancedSubtractionGame
                        GameGenerator.Name = "Advanced Subtraction"
                        GameGenerator.CanPrintForLimited = False
                    Case "Advanced Multiplication"
                        GameGenerator = New AdvancedMultiplicationGame
                        GameGenerator.Name = "Advanced Multiplication"
                        GameGenerator.CanPrintForLimited = False
                    Case "Advanced Division"
                        GameGenerator = New AdvancedDivisionGame
                        GameGenerator.Name = "Advanced Division"
                        GameGenerator.CanPrintForLimited = False
                    Case "Basic Addition"
                        GameGenerator = New AdditionGame
                        GameGenerator.Name = "Basic Addition"
                        GameGenerator.CanPrintForLimited = False
                    Case "Basic Subtraction"
                        GameGenerator = New SubtractionGame
                        GameGenerator.Name = "Basic Subtraction"
                        GameGenerator.CanPrintForLimited = False
                    Case "Basic Multiplication"
                        GameGenerator = New MultiplicationGame
                        GameGenerator.Name = "Basic Multiplication"
                        GameGenerator.CanPrintForLimited = True
                    Case "Basic Division"
                        GameGenerator = New DivisionGame
                        GameGenerator.Name = "Basic Division"
                        GameGenerator.CanPrintForLimited = False
                    Case "Quick Facts"
                        GameGenerator = New QuickFactsGame
                        GameGenerator.Name = "Quick Facts"
                        GameGenerator.CanPrintForLimited = False
                    Case "Fractions and Decimals"
                        GameGenerator = New FractionsDecimalsGame
                        GameGenerator.Name = "Fractions and Decimals"
                        GameGenerator.CanPrintForLimited = False
                    Case Else
                        'Math game not found
                End Select
                ' Saved options are loaded before AcquireData so the first data set is generated
                ' with them.
                LoadOptions()
                GameData = GameGenerator.AcquireData(activeItems)
            Case Else
                'game type not defined
        End Select

    End Sub

#Region "DataGrid"

    ''' <summary>
    ''' Rebuilds every row from GameData. An empty collection leaves the grid as it is. Events are
    ''' blocked and the placeholder is switched off while rows are appended, so RowsAdded adds no
    ''' defaults and each data row is added as a plain row.
    ''' </summary>
    Public Sub ShowData()
        If GameData.Count > 0 Then

            m_blockControlEvents = True

            DataGridView1.Rows.Clear()
            DataGridView1.AllowUserToAddRows = False
            Dim dataGridRowCount As Integer

            Me.DataGridView1.SuspendLayout()

            For dataIndex As Integer = 0 To GameData.Count - 1
                Dim dataItem As GameDataItem = GameData(dataIndex)

                Dim dataGridRow As New DataGridViewRow
                ' Fixed height that leaves room for the small default picture. LoadPicture
                ' enlarges a row for a taller image.
                dataGridRow.Height = 30

                dataGridRowCount += 1
                dataGridRow.CreateCells(Me.DataGridView1)

                ' Row numbers are 1-based: the first item shows 1.
                dataGridRow.Cells(0).Value = dataGridRowCount
                dataGridRow.Cells(1).Value = dataItem.Active
                dataGridRow.Cells(2).Value = dataItem.Answer
                ' With no picture the cell is left empty, which AcquireActiveGameData and
                ' UpdateGameData pass on as they find it.
                If dataItem.Picture IsNot Nothing Then
                    dataGridRow.Cells(3).Value = dataItem.Picture
                End If
                dataGridRow.Cells(4).Value = dataItem.Clue
                dataGridRow.Cells(5).Value = dataItem.SelectedColumn
                dataGridRow.Cells(6).Value = dataItem.Tag

                Me.DataGridView1.Rows.Add(dataGridRow)
                ' Limited-edition cap. With 40 items, only the first 25 become rows, and the other
                ' 15 stay in GameData.
                If GlobalVariables.MyGlobalVariables.Limited AndAlso Me.DataGridView1.RowCount >= 25 Then Exit For
            Next dataIndex
            ' UpdateGameData uses this to match rows to the first items of GameData.
            m_shownItems = Me.DataGridView1.RowCount

            Me.DataGridView1.ResumeLayout()

            ' Turning the placeholder back on appends it after the data rows. It then gets the
            ' next number and the defaults: with 10 rows it becomes row 11, numbered 11, with
            ' Image16 and "Any".
            If GlobalVariables.MyGlobalVariables.Limited Then
                ' A full limited grid of 25 rows gets no placeholder, so no more rows can be typed
                ' in.
                If DataGridView1.RowCount >= 25 Then
                    DataGridView1.AllowUserToAddRows = False
                Else
                    'If a row has been given a value, reactivate "new row" functions
                    DataGridView1.AllowUserToAddRows = True
                    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = DataGridView1.Rows.Count
                    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = My.Resources.Image16
                    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = "Any"
                End If
            Else
                DataGridView1.AllowUserToAddRows = True
                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = DataGridView1.Rows.Count
                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = My.Resources.Image16
                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = "Any"

            End If

            ' Events are reopened before the recount and recolouring, which rely on the rows now
            ' in the grid.
            m_blockControlEvents = False
            UpdateRowsForeColor()
            UpdateItemCounts()
            EnableCommands()
        End If
    End Sub

    ''' <summary>
    ''' The assigned-column choices: "Any" or a column from 1 to 7. CurrentComboBox_KeyPress lets
    ''' through only the keys these need.
    ''' </summary>
    Private Function GetComboItems() As String()
        Dim comboItems() As String = New String() {"Any", "1", "2", "3", "4", "5", "6", "7"}
        Return comboItems
    End Function

    ''' <summary>
    ''' Builds a new collection from the checked rows of the grid, not from GameData. It does not
    ''' commit an open edit or change GameData, and the Active flag is not set on the items it
    ''' makes.
    ''' </summary>
    Public Function AcquireActiveGameData() As GameDataCollection
        Dim activeData As New GameDataCollection
        For Each row As DataGridViewRow In DataGridView1.Rows
            If row.Cells(1).FormattedValue Then
                Dim currentItem As New GameDataItem
                currentItem.Answer = row.Cells(2).Value
                currentItem.Clue = row.Cells(4).Value
                currentItem.Picture = ImageUtilities.CopyImage(row.Cells(3).Value)
                ' FormattedValue gives the text shown in the combo cell.
                currentItem.SelectedColumn = row.Cells(5).FormattedValue
                currentItem.Tag = row.Cells(6).Value
                activeData.Add(currentItem)
            End If
        Next row
        Return activeData
    End Function

    ''' <summary>
    ''' Copies the grid back into GameData. Pending edits are committed first, so text still being
    ''' typed into a cell is included. The limited edition edits the collection in place; otherwise
    ''' the collection is rebuilt from the rows alone.
    ''' </summary>
    Public Sub UpdateGameData()
        'Create game data collection
        Dim newGameData As New GameDataCollection
        Dim gameDataItem As GameDataItem
        DataGridView1.CommitEdit(DataGridViewDataErrorContexts.CurrentCellChange)
        ' After both commits the cells' Values hold what the user typed.
        DataGridView1.EndEdit()

        'Store all grid rows in game data collection
        If GlobalVariables.MyGlobalVariables.Limited Then
            ' Counts the non-placeholder rows copied so far. It is also the position in GameData
            ' that the next row writes to.
            Dim count As Integer
            For Each row As DataGridViewRow In DataGridView1.Rows
                If Not row.IsNewRow Then
                    gameDataItem = New GameDataItem

                    'store row items
                    gameDataItem.Active = CBool(row.Cells(1).FormattedValue)
                    gameDataItem.Answer = row.Cells(2).Value
                    gameDataItem.Clue = row.Cells(4).Value
                    gameDataItem.Picture = ImageUtilities.CopyImage(row.Cells(3).Value)
                    gameDataItem.SelectedColumn = row.Cells(5).FormattedValue
                    gameDataItem.Tag = row.Cells(6).Value
                    ' In the limited edition, the items the rows stand for are replaced by
                    ' position and extra rows are inserted after them. Items beyond those stay in
                    ' the collection. The other branch builds a fresh collection instead.
                    If count < m_shownItems Then
                        ' A row that stood for an item replaces that item at the same position.
                        GameData.Item(count) = gameDataItem
                    Else
                        ' Rows added past the items once shown go in before the unshown tail. For
                        ' example, with 10 items shown and 3 rows added, they become items 10 to
                        ' 12.
                        GameData.Insert(count, gameDataItem)
                    End If
                    count += 1
                End If
            Next row
            ' The items of deleted rows go.
            For removed As Integer = count To m_shownItems - 1
                ' Always removes at the same index, because each removal shifts the next old item
                ' down into it. For example, with 25 shown and 22 rows left, three removals at
                ' index 22 drop the old items 22 to 24, and the unshown items move up behind the
                ' rows.
                GameData.RemoveAt(count)
            Next
            ' The rows now stand for exactly the first count items.
            m_shownItems = count
        Else
            For Each row As DataGridViewRow In DataGridView1.Rows
                If Not row.IsNewRow Then
                    gameDataItem = New GameDataItem

                    'store row items
                    gameDataItem.Active = CBool(row.Cells(1).FormattedValue)
                    gameDataItem.Answer = row.Cells(2).Value
                    gameDataItem.Clue = row.Cells(4).Value
                    gameDataItem.Picture = ImageUtilities.CopyImage(row.Cells(3).Value)
                    gameDataItem.SelectedColumn = row.Cells(5).FormattedValue
                    gameDataItem.Tag = row.Cells(6).Value
                    newGameData.Add(gameDataItem)
                End If
            Next row
            ' Items not in the grid, such as ones never shown, are not kept in this branch.
            GameData = newGameData
        End If

    End Sub

#End Region

#Region "ToolStrip"

    ''' <summary>
    ''' Incremental update for a single checkbox toggle, called from DataGridView1_CellValueChanged.
    ''' Bulk changes call UpdateItemCounts instead, which recounts from the rows.
    ''' </summary>
    Private Sub UpdateActiveCount(active As Boolean)
        If active Then
            m_activeItemCount += 1
        Else
            m_activeItemCount -= 1
        End If

        Me.ToolStripLabelActiveItems.Text = "Active Items:  " & m_activeItemCount
    End Sub

    ''' <summary>
    ''' Lets the user choose how many items are active and whether they are picked at random or from
    ''' the top. The dialog's upper bound is the number of item rows, so the later loops never index
    ''' past the last item.
    ''' </summary>
    Public Sub EditItemActivation()
        Using selectionForm As New FormDataSelection

            'Comes form altered value of data, which must be retrieved before generation
            selectionForm.NumericUpDownSelect.Value = m_activeItemCount
            'the maximum items on a card
            selectionForm.NumericUpDownSelect.Maximum = DataItemCount()

            Dim dialogResult As DialogResult = selectionForm.ShowDialog()
            If dialogResult = Windows.Forms.DialogResult.OK Then
                If selectionForm.RadioButtonRandom.Checked Then
                    ItemActivationRandom(Convert.ToInt32(selectionForm.NumericUpDownSelect.Value))
                Else
                    ItemActivationOrdered(Convert.ToInt32(selectionForm.NumericUpDownSelect.Value))
                End If
            End If
        End Using
    End Sub

    'Randomizes active items
    Private Sub ItemActivationRandom(numberOfItems As Integer)
        ' ItemActivation below clears this flag again before this method finishes.
        m_blockControlEvents = True
        Me.DataGridView1.SuspendLayout()

        'Deactivate everything
        ItemActivation(False)

        ' The first numberOfItems entries of this scrambled list are used as row indexes. The
        ' dialog's maximum keeps numberOfItems at or below DataItemCount(), the length asked for.
        Dim randomInts As TCollection(Of Integer) = Math.Utilities.GetScrambledIntegers(DataItemCount())

        'Activate the specified number of items
        For rowsGenerated As Integer = 0 To numberOfItems - 1
            Dim rowIndex As Integer = randomInts(rowsGenerated)
            DataGridView1.Rows(rowIndex).Cells(1).Value = True
        Next rowsGenerated

        UpdateItemCounts()
        UpdateRowsForeColor()
        Me.DataChanged()
        'Resume layout
        Me.DataGridView1.ResumeLayout()
        m_blockControlEvents = False
    End Sub

    'Activates items based on the original order of items entered
    Private Sub ItemActivationOrdered(numberOfItems As Integer)
        m_blockControlEvents = True
        Me.DataGridView1.SuspendLayout()

        'Deactivate everything
        ItemActivation(False)

        For rowIndex As Integer = 0 To numberOfItems - 1
            DataGridView1.Rows(rowIndex).Cells(1).Value = True
        Next rowIndex

        UpdateItemCounts()
        UpdateRowsForeColor()
        Me.DataChanged()
        'Resume layout
        Me.DataGridView1.ResumeLayout()
        m_blockControlEvents = False
    End Sub

    ''' <summary>
    ''' Sets every item row's Active box at once, then recounts, recolours and signals the change.
    ''' Grid events stay off throughout, so none of this happens row by row.
    ''' </summary>
    Public Sub ItemActivation(active As Boolean)
        'Hack: Changes to data grid were taking a long time, so deactivate all events from firing until it is done editing
        m_blockControlEvents = True

        ItemsActivate(active)
        UpdateItemCounts()
        UpdateRowsForeColor()
        Me.DataChanged()

        m_blockControlEvents = False
    End Sub

    'On or off
    Private Sub ItemsActivate(active As Boolean)
        'Changes to data grid were taking a long time, so deactivate all events from firing until it is done editing
        Me.DataGridView1.SuspendLayout()

        ' Stops before the placeholder, the last row when there is one.
        For rowIndex As Integer = 0 To DataItemCount() - 1
            ' Only the Value is set here. An Active cell that is being edited is handled below.
            DataGridView1.Rows(rowIndex).Cells(1).Value = active
        Next rowIndex

        If Me.DataGridView1.CurrentCell IsNot Nothing Then
            ' An Active cell in edit mode would keep showing its editing value. Its value is set
            ' directly, and moving the current cell to column 0 ends that edit.
            If Me.DataGridView1.CurrentCell.IsInEditMode AndAlso Me.DataGridView1.CurrentCell.ColumnIndex = 1 Then
                Me.DataGridView1.CurrentCell.Value = active

                'THIS UPDATES CURRENT TEXT BOX IN EDIT MODE
                Me.DataGridView1.CurrentCell = Me.DataGridView1.Rows(Me.DataGridView1.CurrentCell.RowIndex).Cells(0)
            End If
        End If
        Me.DataGridView1.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Counts checked rows, with the upper index leaving out the placeholder. For example, 11 rows
    ''' with a placeholder scan indexes 0 to 9. With no placeholder and no rows the loop runs To -1
    ''' and returns 0.
    ''' </summary>
    Private Function ItemActivationCount() As Integer
        Dim rowCount As Integer
        Dim counter As Integer
        Dim count As Integer
        If DataGridView1.AllowUserToAddRows Then 'ie true
            rowCount = DataGridView1.RowCount - 2
        Else
            rowCount = DataGridView1.RowCount - 1
        End If
        For counter = 0 To rowCount
            ' An empty Active cell formats as unchecked and is not counted.
            If CBool(DataGridView1.Rows(counter).Cells(1).FormattedValue) Then
                count += 1
            End If
        Next counter
        Return count
    End Function

    ''' <summary>
    ''' The rows that hold items: all rows but the new-row placeholder, when there is one.
    ''' </summary>
    Private Function DataItemCount() As Integer
        Return DataGridView1.Rows.Count - If(DataGridView1.AllowUserToAddRows, 1, 0)
    End Function

    ''' <summary>
    ''' Full recount. It overwrites any drift in the incremental count kept by UpdateActiveCount.
    ''' </summary>
    Private Sub UpdateItemCounts()
        ToolStripLabelTotalItems.Text = "Total Items:  " & DataItemCount()
        m_activeItemCount = ItemActivationCount()
        ToolStripLabelActiveItems.Text = "Active Items:  " & m_activeItemCount
    End Sub

#Region "Rows Changing Back Color"

    ''' <summary>
    ''' Recolours every row, the placeholder included. Checked rows turn black and all others,
    ''' including rows with an empty Active cell, turn gray.
    ''' </summary>
    Public Sub UpdateRowsForeColor()
        Me.DataGridView1.SuspendLayout()

        For counter As Integer = 0 To DataGridView1.Rows.Count - 1
            If Not CBool(DataGridView1.Rows(counter).Cells(1).FormattedValue) Then
                UpdateRowActiveForeColor(False, counter)
            Else
                UpdateRowActiveForeColor(True, counter)
            End If
        Next counter

        Me.DataGridView1.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Colour is set cell by cell through each cell's own style, so it stays with the row when rows
    ''' move.
    ''' </summary>
    Private Sub UpdateRowActiveForeColor(active As Boolean, rowIndex As Integer)
        Dim color As Color
        If active Then
            color = Color.Black
        Else
            color = Color.Gray
        End If
        For counter As Integer = 0 To DataGridView1.Rows(rowIndex).Cells.Count - 1
            Me.DataGridView1.Rows.Item(rowIndex).Cells.Item(counter).Style.ForeColor = color
        Next counter
    End Sub

    ''' <summary>
    ''' Used for the row just committed from the placeholder. Its colour comes from the raw Active
    ''' Value, which DataGridView1_RowsAdded has just set True. An open text editor is recoloured
    ''' too, because it is a separate control from the cell.
    ''' </summary>
    Private Sub UpdateNewRowActiveForeColor(rowIndex As Integer)
        Dim color As Color
        If DataGridView1.Rows(rowIndex).Cells.Item(1).Value Then
            color = Color.Black
        Else
            color = Color.Gray
        End If

        If Me.CurrentCellAYTTextBox IsNot Nothing Then
            Me.CurrentCellAYTTextBox.ForeColor = color
        End If

        For counter As Integer = 0 To DataGridView1.Rows(rowIndex).Cells.Count - 1
            Me.DataGridView1.Rows.Item(rowIndex).Cells.Item(counter).Style.ForeColor = color
        Next counter
    End Sub
#End Region

#End Region

#Region "Row Command"

    ''' <summary>
    ''' Inserts a blank row at the first selected row's position. Events are blocked, so the new row
    ''' gets no defaults from RowsAdded; it gets its number from UpdateIndexing and has no picture,
    ''' column or Active value. In the limited edition nothing is inserted once the grid has 25
    ''' rows, the placeholder included.
    ''' </summary>
    Private Sub InsertRowAbove()
        If DataGridView1.SelectedRows.Count > 0 Then
            If (GlobalVariables.MyGlobalVariables.Limited AndAlso (DataGridView1.RowCount >= 25)) Then Exit Sub

            'Hack: Changes to data grid were taking a long time, so deactivate all events from firing until it is done editing
            m_blockControlEvents = True

            DataGridView1.Rows.Insert(DataGridView1.SelectedRows.Item(0).Index)
            ' The insert pushes the selected row down by one, so Index - 1 is the new row. For
            ' example, inserting at 4 moves the selected row to 5, and row 4 is grayed.
            UpdateRowActiveForeColor(False, DataGridView1.SelectedRows.Item(0).Index - 1)
            Me.DataChanged()
            Me.UpdateIndexing()
            m_blockControlEvents = False
        End If

    End Sub

    ''' <summary>
    ''' Inserts directly after the first selected row, which stays in place, so the new row is at
    ''' Index + 1. It is refused on the placeholder, since a row cannot follow it.
    ''' </summary>
    Private Sub InsertRowBelow()
        If DataGridView1.SelectedRows.Count > 0 Then
            If (GlobalVariables.MyGlobalVariables.Limited AndAlso (DataGridView1.RowCount >= 25)) Then Exit Sub
            'Hack: Changes to data grid were taking a long time, so deactivate all events from firing until it is done editing
            m_blockControlEvents = True
            If Not DataGridView1.SelectedRows.Item(0).IsNewRow Then
                DataGridView1.Rows.Insert(DataGridView1.SelectedRows(0).Index + 1)
                UpdateRowActiveForeColor(False, DataGridView1.SelectedRows(0).Index + 1)
                Me.DataChanged()
                Me.UpdateIndexing()
            Else
                Call Utilities.ShowInfoMessage(Me, "Cannot insert a row below an uncommitted row.")
            End If
            m_blockControlEvents = False
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected rows but never the placeholder. DataChanged is raised once per removed
    ''' row in a multiple selection. Events are blocked, so RowsRemoved adds nothing; renumbering
    ''' and recounting are done here instead.
    ''' </summary>
    Private Sub DeleteRow()
        If DataGridView1.SelectedRows.Count > 0 Then
            m_blockControlEvents = True

            If DataGridView1.SelectedRows.Count = 0 Then
                Call Utilities.ShowInfoMessage(Me, "Rows not selected for deletion.")
            End If
            If DataGridView1.SelectedRows.Count = 1 Then
                If Not DataGridView1.SelectedRows(0).IsNewRow Then
                    DataGridView1.Rows.RemoveAt(DataGridView1.SelectedRows(0).Index)
                    Me.DataChanged()
                    Me.UpdateIndexing()
                Else
                    Call Utilities.ShowInfoMessage(Me, "Cannot delete an uncommitted row.")
                End If
            End If
            If DataGridView1.SelectedRows.Count > 1 Then
                ' Walks the selection from its last entry down. Removing a row drops it from
                ' SelectedRows, and the entries below the counter keep their positions.
                For counter As Integer = DataGridView1.SelectedRows.Count - 1 To 0 Step -1
                    If Not DataGridView1.SelectedRows(counter).IsNewRow Then
                        DataGridView1.Rows.RemoveAt(DataGridView1.SelectedRows(counter).Index)
                        Me.DataChanged()
                    End If
                Next counter
                Me.UpdateIndexing()
            End If

            m_blockControlEvents = False
        End If
        ' After a delete in the limited edition, a grid under 26 rows gets its placeholder back so
        ' items can be added again. This runs even when nothing was selected.
        If GlobalVariables.MyGlobalVariables.Limited Then
            If DataGridView1.RowCount < 26 Then DataGridView1.AllowUserToAddRows = True
        End If
    End Sub

    ''' <summary>
    ''' Renumbers every row from 1 in grid order, the placeholder included, then recounts totals and
    ''' active items.
    ''' </summary>
    Private Sub UpdateIndexing()
        'Hack: Changes to data grid were taking a long time, so deactivate all events from firing until it is done editing
        Me.DataGridView1.SuspendLayout()

        For counter As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(counter).Cells(0).Value = counter + 1
        Next counter

        Me.DataGridView1.ResumeLayout()

        'Update counter
        Me.UpdateItemCounts()
    End Sub

#End Region

#Region "Dlg Text Navigation"

    ''' <summary>
    ''' Inserts the chosen symbols by placing them on the clipboard and pasting them into the
    ''' focused editor, so whatever the clipboard held before is replaced.
    ''' </summary>
    Private Sub InsertSymbol()
        If Me.CurrentCellAYTTextBox.Focused Then
            Using form As New FSymbols
                If form.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    Clipboard.SetDataObject(form.Symbols)
                    Me.CurrentCellAYTTextBox.Paste()
                End If
            End Using
        End If
    End Sub

    Private Sub LaunchCharacterMap()
        Try
            ' Starts the system Character Map. If it cannot be started, the resulting
            ' Win32Exception is reported as a missing utility.
            System.Diagnostics.Process.Start("charmap.exe")
        Catch ex As System.ComponentModel.Win32Exception
            Call Utilities.ShowInfoMessage(Me, "Character Map utility could not be found on system.")
        End Try
    End Sub

#End Region

#Region "PropertyGrid"

    Private Sub ToolStripButtonCollapseAll_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButtonCollapseAll.Click
        ' Collapses every property in the option grid; the Expand All button below passes True to
        ' expand them instead.
        MyPropertyGrid.ExpandAllProperties(False)
    End Sub

    Private Sub ToolStripButtonExpandAll_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButtonExpandAll.Click
        MyPropertyGrid.ExpandAllProperties(True)
    End Sub

    Private Sub ToolStripButtonGenerate_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButtonGenerate.Click
        Generate()
    End Sub

    ''' <summary>
    ''' Hides the base Close. It saves the generator's options to file only when the generator has
    ''' options and the save box is checked. The checkbox state itself is always written back to the
    ''' settings.
    ''' </summary>
    Public Overloads Sub Close()

        'Data Saves prior to close

        If Not GameGenerator Is Nothing AndAlso GameGenerator.HasOptions AndAlso Me.CheckBoxSaveOptions.Checked Then SaveOptions()

        FormWorkspace.AppSettings.DataViewSaveOptions = Me.CheckBoxSaveOptions.Checked

    End Sub

    ''' <summary>
    ''' Writes the generator's options to the same application-data file LoadOptions reads. Only
    ''' errors from opening the writer are caught and reported; later write errors are not caught
    ''' here.
    ''' </summary>
    Private Sub SaveOptions()

        If Not GameGenerator.HasOptions Then Exit Sub

        Dim fileName As String = GameGenerator.OptionsFileName
        Dim filePath As String = FileUtilities.AcquireApplicationDataPath() & "\" & fileName & ".xml"

        Dim writer As XmlTextWriter
        Try
            ' Encoding.Unicode writes the file as UTF-16.
            writer = New XmlTextWriter(filePath, System.Text.Encoding.Unicode)
        Catch exception As System.ArgumentNullException
            Call Utilities.ShowWarningMessage("Data options could not be saved. Reason: " & exception.Message)
            Exit Sub
        Catch exception As System.ArgumentException
            Call Utilities.ShowWarningMessage("Data options could not be saved. Reason: " & exception.Message)
            Exit Sub
        Catch exception As System.UnauthorizedAccessException
            Call Utilities.ShowWarningMessage("Data options could not be saved. Reason: " & exception.Message)
            Exit Sub
        End Try


        writer.Formatting = Formatting.Indented
        writer.Indentation = 4
        writer.WriteStartDocument()
        writer.WriteComment(My.Resources.TextCompanyWebsite)
        writer.WriteComment(My.Resources.TextCompanyEmail)
        writer.WriteComment(My.Resources.MessageXMLWarning)
        ' This element is never ended explicitly. WriteEndDocument closes any elements still open.
        writer.WriteStartElement("DataOptions", "http://www.zallalor.com")
        XmlUtilities.WriteApplicationInfo(writer)

        'Properties saved as game options object
        MyPropertyGrid.SaveOptionsExpansion(GameGenerator.GameOptionsExpansion)
        writer = GameGenerator.WriteProperties(writer)
        writer = GameGenerator.GameOptionsExpansion.WriteProperties(writer, "OptionsExpansion")

        writer.WriteEndDocument()
        writer.Flush()
        writer.Close()
        writer = Nothing
    End Sub

    ''' <summary>
    ''' Reads saved options into the generator when the file exists. A missing, unopenable or
    ''' malformed file leaves the generator's current settings and gives no message.
    ''' </summary>
    Public Sub LoadOptions()

        If Not GameGenerator.HasOptions Then Exit Sub

        Dim fileName As String = GameGenerator.OptionsFileName

        'Default Name
        Dim filePath As String = FileUtilities.AcquireApplicationDataPath() & "\" & fileName & ".xml"

        If Not File.Exists(filePath) Then Exit Sub

        Dim stream As FileStream = Nothing
        Try
            stream = FileUtilities.OpenFileStreamReadOnly(filePath, False)
            If stream Is Nothing Then Exit Sub

            Dim xmlDoc As New XmlDocument
            ' With no resolver, loading does not fetch external resources the document refers to.
            xmlDoc.XmlResolver = Nothing
            Try
                xmlDoc.Load(stream)
            Catch exception As XmlException
                Exit Sub
            End Try
            Dim nav As XPathNavigator = xmlDoc.CreateNavigator
            If nav Is Nothing Then Exit Sub

            ' matchSelf True lets the root element itself match. MoveNext positions the iterator
            ' on the first match, which both readers then start from.
            Dim iterator As XPathNodeIterator = nav.SelectDescendants("DataOptions", "http://www.zallalor.com", True)
            iterator.MoveNext()

            ' The generator's own properties are read before the expansion state, in the same
            ' order SaveOptions wrote them.
            GameGenerator.ReadProperties(iterator)
            GameGenerator.GameOptionsExpansion.ReadProperties(iterator, "OptionsExpansion")

        Finally
            If Not stream Is Nothing Then
                stream.Close()
                stream.Dispose()
            End If
        End Try
    End Sub

#End Region

#Region "DataGrid"

    Private Sub DataGridView1_Scroll(sender As Object, e As System.Windows.Forms.ScrollEventArgs) Handles DataGridView1.Scroll
        ' Keeps keyboard focus on the grid while it scrolls.
        Me.DataGridView1.Focus()
    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Double-clicking the picture column of a data row, not its header (-1), opens the picture
        ' editor for that row.
        If e.ColumnIndex = 3 AndAlso e.RowIndex <> -1 Then
            ' The current cell is marked dirty while the picture editor runs, and the mark is
            ' cleared afterwards.
            DataGridView1.NotifyCurrentCellDirty(True)
            LoadPicture(e.RowIndex)
            DataGridView1.NotifyCurrentCellDirty(False)
        End If
    End Sub

    Private Sub DataGridView1_CellContentDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentDoubleClick
        ' Ends the edit on the Active checkbox at once. The toggle is then committed now and
        ' CellValueChanged updates colour and count straight away, not when the cell is left.
        If e.ColumnIndex = 1 Then
            Me.DataGridView1.EndEdit()
        End If
    End Sub

    Private Sub DataGridView1_CellLeave(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs)
        DisableEditCommands()
    End Sub

    ''' <summary>
    ''' Each kind of editor gets its own context menu when it appears. The AYTTextBox test comes
    ''' after the TextBox test, so a control that passes both ends with ContextMenuStripText and
    ''' edit commands enabled.
    ''' </summary>
    Private Sub DataGridView1_EditingControlShowing(sender As Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing
        If TypeOf e.Control Is TextBox Then
            Me.CurrentCellTextBox = DirectCast(e.Control, TextBox)
            Me.CurrentCellTextBox.ContextMenuStrip = New ContextMenuStrip
        End If

        If TypeOf e.Control Is AYTTextBox Then
            Me.CurrentCellAYTTextBox = (DirectCast(e.Control, AYTTextBox))
            Me.CurrentCellAYTTextBox.ContextMenuStrip = Me.ContextMenuStripText
            Me.EnableEditCommands()
        End If

        If TypeOf e.Control Is ComboBoxEx Then
            Me.CurrentComboBox = DirectCast(e.Control, ComboBoxEx)
            Me.CurrentComboBox.ContextMenuStrip = New ContextMenuStrip
        End If

    End Sub

    ''' <summary>
    ''' Runs when the grid adds the placeholder after the user commits a row. The row above
    ''' e.RowIndex is the one just committed; it is switched on and coloured, and the new
    ''' placeholder gets its number and defaults. For example, with 5 items, committing row 5 adds a
    ''' placeholder at 6, which gets 7 (Rows.Count), Image16 and "Any".
    ''' </summary>
    Private Sub DataGridView1_RowsAdded(sender As Object, e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded
        If Me.m_blockControlEvents Then Exit Sub

        UpdateRowActiveForeColor(False, e.RowIndex)
        Me.DataChanged()
        ' Renumbering and recounting run before the committed row is activated.
        Me.UpdateIndexing()
        Try
            ' This assignment is not blocked, so CellValueChanged adds one to the active count. At
            ' index 0 there is no row above, and the out-of-range error is ignored.
            DataGridView1.Rows(e.RowIndex - 1).Cells(1).Value = True
            UpdateNewRowActiveForeColor(e.RowIndex - 1)
        Catch ex As System.ArgumentOutOfRangeException
        End Try

        DataGridView1.Rows(e.RowIndex).Cells(0).Value = DataGridView1.Rows.Count
        DataGridView1.Rows(e.RowIndex).Cells(3).Value = My.Resources.Image16
        DataGridView1.Rows(e.RowIndex).Cells(5).Value = "Any"
        EnableCommands()
    End Sub

    Private Sub DataGridView1_UserAddedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles DataGridView1.UserAddedRow
        ' Mono raises no RowsAdded for the new placeholder, but raises this when the placeholder is
        ' entered and again when the row typed into it is committed: that row, above e.Row, is the
        ' one not yet given an Active value. The placeholder rebuilt when first shown lost its defaults.
        If e.Row.Index > 0 AndAlso DataGridView1.Rows(e.Row.Index - 1).Cells(1).Value Is Nothing Then
            ' Replays RowsAdded with the placeholder's index, so the committed row above is
            ' activated and the placeholder gets its defaults, as on the other platform.
            DataGridView1_RowsAdded(sender, New DataGridViewRowsAddedEventArgs(e.Row.Index, 1))
        Else
            ' The row above already has an Active value, so only the placeholder's own defaults
            ' are restored.
            e.Row.Cells(0).Value = e.Row.Index + 1
            e.Row.Cells(3).Value = My.Resources.Image16
            e.Row.Cells(5).Value = "Any"
        End If
        If GlobalVariables.MyGlobalVariables.Limited Then
            ' After the user commits a row, a fresh placeholder follows it. So 26 rows is 25 items
            ' plus the placeholder, and no more rows may be added. Mono is still committing the
            ' row, so the placeholder goes once it is done.
            If DataGridView1.RowCount >= 26 Then Me.BeginInvoke(New MethodInvoker(Sub() Me.DataGridView1.AllowUserToAddRows = False))
        End If
    End Sub

    Private Sub DataGridView1_RowsRemoved(sender As Object, e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved
        ' Mono drops the placeholder, the last row, and makes it again when first shown: no item goes.
        If Me.m_blockControlEvents OrElse (DataGridView1.AllowUserToAddRows AndAlso e.RowIndex = DataGridView1.Rows.Count) Then Exit Sub

        ' A real item row went, so the rows are renumbered and the commands re-evaluated.
        Me.DataChanged()
        Me.UpdateIndexing()
        EnableCommands()

    End Sub

    ''' <summary>
    ''' Same early commit as on double-click, for a single click on the Active box.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        If e.ColumnIndex = 1 Then
            Me.DataGridView1.EndEdit()
        End If
    End Sub

    ''' <summary>
    ''' Every user change to a cell marks the data as changed. Active-box changes also recolour the
    ''' row and adjust the active count by one. Bulk code blocks this handler and recounts
    ''' afterwards.
    ''' </summary>
    Private Sub DataGridView1_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
        If Me.m_blockControlEvents Then Exit Sub

        If e.ColumnIndex = 1 Then
            Dim currentCell As DataGridViewCell = Me.DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex)
            UpdateRowActiveForeColor(CBool(currentCell.FormattedValue), currentCell.RowIndex)
            Me.UpdateActiveCount(CBool(currentCell.FormattedValue))
        End If

        Me.DataChanged()

    End Sub

    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        ' Row commands are enabled only while at least one row is selected.
        EnableRowCommands()
    End Sub

#End Region

#Region "SpellCheck"

    ''' <summary>
    ''' Checks spelling from the current row down to the last row, then wraps round to rows 0 to row
    ''' - 1 unless the check was cancelled or started at row 0. For example, from row 7 of 20 it
    ''' checks rows 7 to 19 and then 0 to 6. The cell that was current is restored afterwards. It
    ''' needs a current cell.
    ''' </summary>
    Public Sub CheckGridSpelling()

        Dim result As New SpellCheckResult
        Dim column As Integer
        Dim row As Integer = Me.DataGridView1.CurrentCell.RowIndex
        column = (Me.DataGridView1.CurrentCell.ColumnIndex)
        Dim startRowIndex As Integer
        Dim endRowIndex As Integer
        startRowIndex = (Me.DataGridView1.CurrentCell.RowIndex)
        endRowIndex = Me.DataGridView1.Rows.Count - 1

        result = CheckSpelling(startRowIndex, endRowIndex)

        If Not result.Canceled AndAlso startRowIndex <> 0 Then
            startRowIndex = 0
            endRowIndex = row - 1

            result = CheckSpelling(startRowIndex, endRowIndex)
        End If

        Me.DataGridView1.CurrentCell = Me.DataGridView1.Rows(row).Cells(column)

        If Not result.Canceled Then Call Utilities.ShowInfoMessage(Me, "The spelling check is complete.")

    End Sub

    ''' <summary>
    ''' Checks the answer (column 2) and clue (column 4) cells of each row in the range: c starts at
    ''' 2 and steps by 2 until it passes 4. Cancelling stops the whole run, and the returned result
    ''' is the one from the last cell checked.
    ''' </summary>
    Private Function CheckSpelling(startRowIndex As Integer, endRowIndex As Integer) As SpellCheckResult

        Dim Cell As DataGridViewCell = Nothing
        Dim result As New SpellCheckResult

        ' A placeholder row in the range holds no text, unless it is being edited.
        For counter As Integer = startRowIndex To endRowIndex
            Dim c As Integer = 2
            Do
                Cell = Me.DataGridView1.Rows(counter).Cells(c)
                ' A cell being edited is checked through its editor, whose text may not yet have
                ' reached the cell's Value.
                If Cell.IsInEditMode Then
                    result = SpellingUtilities.SpellCheckItem(Me.CurrentCellAYTTextBox.Text)
                    If result.Canceled Then
                        ' This Exit For leaves the row loop directly from inside the column loop.
                        Exit For
                    End If
                    Me.CurrentCellAYTTextBox.Text = result.CheckedText
                ElseIf SpellingUtilities.PreSpellCheck(Cell.Value) Then
                    Me.DataGridView1.CurrentCell = Cell
                    Cell.Selected = True
                    result = SpellingUtilities.SpellCheckItem(Cell.Value)
                    If result.Canceled Then
                        Exit For
                    Else
                        Cell.Value = result.CheckedText
                    End If
                End If

                c += 2
            Loop Until c > 4
            If result.Canceled Then
                Exit For
            End If
        Next counter
        Return result
    End Function

    ''' <summary>
    ''' Sets up the as-you-type spell checker from SpellingUtilities and the app settings. If the
    ''' user dictionary is denied, checking still runs without it. Its own suggestion and
    ''' cut/copy/paste menus are off, since ContextMenuStripTextItemSetup builds the text menu.
    ''' </summary>
    Private Sub PrepareRapidSpell()
        Me.RapidSpellAsYouType1.ClearAllHighlights()
        Me.RapidSpellAsYouType1.DictFilePath = SpellingUtilities.DictionaryFilePath
        Me.RapidSpellAsYouType1.LanguageParser = SpellingUtilities.LanguageType
        Try
            Me.RapidSpellAsYouType1.UserDictionaryFile = SpellingUtilities.UserDictionaryFilePath
        Catch exception As System.UnauthorizedAccessException
            'nothing to add
        End Try
        Me.RapidSpellAsYouType1.CheckAsYouType = FormWorkspace.AppSettings.AutoSpellCheck
        Me.RapidSpellAsYouType1.ContextMenuStripEnabled = True
        Me.RapidSpellAsYouType1.ShowCutCopyPasteMenuOnTextBoxBase = False
        Me.RapidSpellAsYouType1.ShowSuggestionsContextMenu = False
        Me.RapidSpellAsYouType1.ShowSuggestionsWhenTextIsSelected = False
        Me.DataGridView1.Refresh()
        ' Runs after the refresh so every visible cell is checked again with the new settings.
        Me.RapidSpellAsYouType1.ForceCheckAll()
    End Sub

    ''' <summary>
    ''' Switches dictionary and parser together, as one named dictionary defines both. Existing text
    ''' is not rechecked here.
    ''' </summary>
    Public Sub ChangeSpellingDictionary(ByVal dictionaryName As String)
        Me.RapidSpellAsYouType1.DictFilePath = SpellingUtilities.GetDictionaryFilePath(dictionaryName)
        Me.RapidSpellAsYouType1.LanguageParser = SpellingUtilities.GetLanguageParser(dictionaryName)
    End Sub

    ''' <summary>
    ''' Turning auto checking on or off rechecks at once, so highlights appear or clear without
    ''' waiting for new typing.
    ''' </summary>
    Public Sub SetAutoSpellCheck(ByVal autoSpellCheck As Boolean)
        Me.RapidSpellAsYouType1.CheckAsYouType = autoSpellCheck
        Me.RapidSpellAsYouType1.ForceCheckAll()
        Me.DataGridView1.Refresh()
    End Sub

#End Region

#Region "Pictures"

    ''' <summary>
    ''' Opens the picture editor on the row's current image. Cancelling keeps that image, and
    ''' removing the picture puts back the default Image16. The row grows to fit a taller image but
    ''' is never made smaller.
    ''' </summary>
    Private Sub LoadPicture(rowIndex As Integer)
        Dim row As DataGridViewRow = Me.DataGridView1.Rows(rowIndex)
        Dim cell As DataGridViewCell = row.Cells(3)
        Dim image As Image = CType(cell.Value, Image)
        image = EditPicture(image)

        If image Is Nothing Then image = My.Resources.Image16
        row.Cells(3).Value = image
        If image.Height > row.Height Then row.Height = image.Height
    End Sub

    ''' <summary>
    ''' The editor works on a clone, and a clone of its result is returned, so the grid and the
    ''' disposed form never share one image object. If cloning the result throws ArgumentException,
    ''' the image passed in is returned.
    ''' </summary>
    Private Function EditPicture(ByVal image As Image) As Image
        Dim formPictureEditor As FormPictureEditor = Nothing

        Try
            Cursor.Current = Cursors.WaitCursor
            formPictureEditor = New FormPictureEditor

            If image IsNot Nothing Then
                formPictureEditor.OriginalImage = CType(image.Clone, Image)
            End If

            Dim dialogResult As DialogResult = formPictureEditor.ShowDialog()
            If dialogResult = Windows.Forms.DialogResult.OK Then
                'Try to copy the image to prevent issues later
                Try
                    If formPictureEditor.ModifiedImage Is Nothing Then
                        image = Nothing
                    Else
                        image = DirectCast(formPictureEditor.ModifiedImage.Clone, Image)
                    End If
                Catch exception As System.ArgumentException
                    'Do nothing.
                End Try

            End If

            Return image
        Finally
            If formPictureEditor IsNot Nothing Then formPictureEditor.Dispose()
            Cursor.Current = Cursors.Default
        End Try
    End Function

#End Region

#Region "Xml Read Writing"

    ''' <summary>
    ''' Commits the grid into GameData before writing, so the saved DataView reflects what is on
    ''' screen. A Nothing writer is returned untouched and nothing is written.
    ''' </summary>
    Public Function WriteProperties(ByVal writer As XmlTextWriter) As XmlTextWriter
        If writer IsNot Nothing Then
            writer.WriteStartElement("DataView", "http://www.zallalor.com")
            Me.UpdateGameData()

            writer = GameData.WriteProperties(writer)
            writer.WriteEndElement()
        End If
        Return writer
    End Function

    ''' <summary>
    ''' Reads this view's own properties, then the item data from the DataView child of the current
    ''' node, and rebuilds the grid from it. It returns True in every case.
    ''' </summary>
    Public Function ReadProperties(iterator As XPathNodeIterator) As Boolean


        XmlUtilities.ReadProperties(iterator, Me, "DataView")
        Dim classIterator As XPathNodeIterator = iterator.Current.SelectChildren("DataView", "http://www.zallalor.com")
        classIterator.MoveNext()
        Dim elementIterator As XPathNodeIterator = classIterator.Clone

        ' Items are read into the existing GameData, and ShowData shows them only if the
        ' collection ends up non-empty.
        GameData.ReadProperties(elementIterator)
        ShowData()
        UpdateRowsForeColor()

        Return True
    End Function

    ''' <summary>
    ''' Appends the legacy items to the current GameData, skipping any whose answer is blank or only
    ''' spaces. Each one becomes active, with the legacy question as its clue and no picture.
    ''' </summary>
    Public Sub LoadLegacyData(ByVal dataColumns As LegacyDataColumnCollection)

        Dim gameDataItem As GameDataItem = Nothing
        For Each lDataColumn As LegacyDataColumn In dataColumns
            For Each legacyDataItem As LegacyDataItem In lDataColumn.DataItems
                If legacyDataItem.Answer.Trim <> String.Empty Then
                    gameDataItem = New GameDataItem
                    gameDataItem.Answer = legacyDataItem.Answer
                    gameDataItem.Clue = legacyDataItem.Question
                    gameDataItem.Active = True
                    Me.GameData.Add(gameDataItem)
                End If
            Next legacyDataItem
        Next lDataColumn

        Me.ShowData()
        Me.UpdateRowsForeColor()

    End Sub

#End Region

#Region "ContextMenus"

    ''' <summary>
    ''' Rebuilds the text menu's dynamic part on every opening, so suggestions follow the word under
    ''' the caret.
    ''' </summary>
    Private Sub ContextMenuStripText_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStripText.Opening
        Me.ContextMenuStripText = ContextMenuStripTextItemSetup(Me.ContextMenuStripText)
    End Sub

    ''' <summary>
    ''' Undo is enabled only while the open editor has something to undo.
    ''' </summary>
    Private Sub CurrentCellTextBox_TextChanged(sender As Object, e As System.EventArgs) Handles CurrentCellAYTTextBox.TextChanged
        If Me.CurrentCellAYTTextBox.CanUndo Then
            Me.UndoToolStripMenuItem.Enabled = True
        Else
            Me.UndoToolStripMenuItem.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Keeps the first six items of the menu and rebuilds everything after them: a synonyms submenu
    ''' and an auto-correct submenu. Removing from index 6 until six items remain stops entries from
    ''' piling up each time the menu opens.
    ''' </summary>
    Public Function ContextMenuStripTextItemSetup(ByVal menuStrip As ContextMenuStrip) As ContextMenuStrip
        If menuStrip.Items.Count > 6 Then
            While menuStrip.Items.Count > 6
                menuStrip.Items.RemoveAt(6)
            End While
        End If

        '''THESAURUS'''
        Dim DropDownMenuThesaurus As New ToolStripMenuItem("Synonyms")
        Dim MenuItem As ToolStripMenuItem
        ' Synonyms come from the text of the current editor. A lookup that throws, or returns no
        ' items, shows "No suggestions" instead.
        Me.Thesaurus1.TextBoxBase = Me.CurrentCellAYTTextBox
        Try
            Dim itemCollection As ToolStripItem() = Me.Thesaurus1.GetSuggestionToolStripItems
            If Not itemCollection Is Nothing Then
                DropDownMenuThesaurus.DropDownItems.AddRange(itemCollection)
            Else
                MenuItem = New ToolStripMenuItem("No suggestions")
                DropDownMenuThesaurus.DropDownItems.Add(MenuItem)
            End If
        Catch exception As System.ArgumentOutOfRangeException
            MenuItem = New ToolStripMenuItem("No suggestions")
            DropDownMenuThesaurus.DropDownItems.Add(MenuItem)
        Catch exception As System.NullReferenceException
            MenuItem = New ToolStripMenuItem("No suggestions")
            DropDownMenuThesaurus.DropDownItems.Add(MenuItem)
        End Try
        DropDownMenuThesaurus.DropDownItems.Add(New ToolStripSeparator)
        Dim menuItemThesaurus As New ToolStripMenuItem("&Thesaurus...", Nothing, AddressOf ContextMenuThesaurusClick)
        menuItemThesaurus.Image = My.Resources.Thesaurus16
        Try
            ' The Thesaurus entry is disabled when there is no word at the caret.
            Dim wordInfo() As Object = Me.Thesaurus1.GetWord(Me.CurrentCellAYTTextBox.SelectionStart, Me.CurrentCellAYTTextBox.Text)
            If wordInfo(0).ToString = String.Empty Then menuItemThesaurus.Enabled = False
        Catch exception As System.ArgumentOutOfRangeException
            menuItemThesaurus.Enabled = False
        End Try

        DropDownMenuThesaurus.DropDownItems.Add(menuItemThesaurus)
        menuStrip.Items.Add(DropDownMenuThesaurus)


        '''SPELLING'''
        Dim DropDownMenuSpell As New ToolStripMenuItem("Auto Correct")

        Try
            ' Spelling suggestions for the text under the caret in the open editor. A null result
            ' or a NullReferenceException gives "No suggestions".
            Dim itemCollection As ToolStripItem() = Me.RapidSpellAsYouType1.GetSuggestionsToolStripItems
            If Not itemCollection Is Nothing Then
                DropDownMenuSpell.DropDownItems.AddRange(itemCollection)
            Else
                Dim noSuggestionsItem As New ToolStripMenuItem("No suggestions")
                DropDownMenuSpell.DropDownItems.Add(noSuggestionsItem)
            End If
        Catch exception As System.NullReferenceException
            Dim noSuggestionsItem As New ToolStripMenuItem("No suggestions")
            DropDownMenuSpell.DropDownItems.Add(noSuggestionsItem)
        End Try

        DropDownMenuSpell.DropDownItems.Add(New ToolStripSeparator)
        Dim MenuItemSpelling As New ToolStripMenuItem("&Spelling...", Nothing, AddressOf ContextMenuSpellingClick)
        MenuItemSpelling.Image = My.Resources.Spell_Check16
        DropDownMenuSpell.DropDownItems.Add(MenuItemSpelling)

        menuStrip.Items.Add(DropDownMenuSpell)

        Return menuStrip
    End Function

    ''' <summary>
    ''' With a cell being edited, the thesaurus works on the editor's text and can change it.
    ''' Otherwise a standalone thesaurus dialog opens that is not linked to any cell.
    ''' </summary>
    Private Sub ContextMenuThesaurusClick(ByVal sender As Object, ByVal e As EventArgs)
        If Me.DataGridView1.IsCurrentCellInEditMode Then
            ShowThesaurus()
        Else
            Using thesaurusForm As New FormThesaurus
                thesaurusForm.ShowDialog()
            End Using
        End If
    End Sub

    Private Sub ShowThesaurus()
        If Me.CurrentCellAYTTextBox IsNot Nothing Then
            Me.Thesaurus1.TextBoxBase = Me.CurrentCellAYTTextBox
            ' The dialog is centred on its parent and uses the workspace font.
            Me.Thesaurus1.DialogForm.StartPosition = FormStartPosition.CenterParent
            Me.Thesaurus1.DialogForm.Font = FormWorkspace.Font
            Me.Thesaurus1.ShowDialog()
        End If
    End Sub

    Private Sub ContextMenuSpellingClick(ByVal sender As Object, ByVal e As EventArgs)
        Me.CheckGridSpelling()

    End Sub

    Private Sub UndoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles UndoToolStripMenuItem.Click
        If Me.CurrentCellAYTTextBox.CanUndo Then Me.CurrentCellAYTTextBox.Undo()
    End Sub

    Private Sub CutToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CutToolStripMenuItem.Click
        Me.CurrentCellAYTTextBox.Cut()
        ' After a cut or copy the clipboard holds text, so Paste is re-evaluated.
        UpdatePasteCommand()
    End Sub

    Private Sub CopyToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        Me.CurrentCellAYTTextBox.Copy()
        UpdatePasteCommand()
    End Sub

    Private Sub PasteToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        Me.CurrentCellAYTTextBox.Paste()
    End Sub

#End Region

#Region "Command Processing"

    ''' <summary>
    ''' Insert and delete row commands need a selected row; with no selection they are all disabled.
    ''' </summary>
    Private Sub EnableRowCommands()

        Dim enable As Boolean
        If Me.DataGridView1.SelectedRows.Count > 0 Then
            enable = True
        End If

        Me.CommandInsertRowAbove.Enabled = enable
        Me.CommandInsertRowBelow.Enabled = enable
        Me.CommandDeleteRow.Enabled = enable
    End Sub

    ''' <summary>
    ''' More than one row means at least one item beside the placeholder. A full limited grid of 25
    ''' rows has no placeholder and still counts. A blank grid with only the placeholder disables
    ''' the item commands.
    ''' </summary>
    Private Sub EnableCommands()

        Dim enable As Boolean
        If Me.DataGridView1.Rows.Count > 1 Then
            enable = True
        End If

        Me.CommandSpelling.Enabled = enable
        Me.CommandThesaurus.Enabled = enable
        Me.CommandItemActivation.Enabled = enable
        Me.CommandActivateAll.Enabled = enable
        Me.CommandDeactivateAll.Enabled = enable
    End Sub

    ''' <summary>
    ''' Clipboard and symbol commands start off and are enabled only by EnableEditCommands when a
    ''' text editor is shown.
    ''' </summary>
    Private Sub DisableEditCommands()
        Me.CommandCut.Enabled = False
        Me.CutToolStripMenuItem.Enabled = False
        Me.CommandCopy.Enabled = False
        Me.CopyToolStripMenuItem.Enabled = False
        Me.CommandPaste.Enabled = False
        Me.PasteToolStripMenuItem.Enabled = False
        Me.CommandSymbols.Enabled = False
    End Sub

    Private Sub EnableEditCommands()

        Me.CommandCut.Enabled = True
        Me.CutToolStripMenuItem.Enabled = True
        Me.CommandCopy.Enabled = True
        Me.CopyToolStripMenuItem.Enabled = True
        Me.CommandSymbols.Enabled = True
        UpdatePasteCommand()

    End Sub

    ''' <summary>
    ''' Paste is enabled only while the clipboard holds text, and the toolbar command and menu item
    ''' are kept in step.
    ''' </summary>
    Private Sub UpdatePasteCommand()
        If My.Computer.Clipboard.ContainsText Then
            Me.CommandPaste.Enabled = True
            Me.PasteToolStripMenuItem.Enabled = True
        Else
            Me.CommandPaste.Enabled = False
            Me.PasteToolStripMenuItem.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The editor may already have been disposed once editing ended, and then the command does
    ''' nothing.
    ''' </summary>
    Private Sub CommandCut_Executed(sender As System.Object, e As System.EventArgs) Handles CommandCut.Executed
        Try
            Me.CurrentCellAYTTextBox.Cut()
            Me.UpdatePasteCommand()
        Catch exception As System.ObjectDisposedException
            'Do nothing.
        End Try
    End Sub

    Private Sub CommandCopy_Executed(sender As System.Object, e As System.EventArgs) Handles CommandCopy.Executed
        Try
            Me.CurrentCellAYTTextBox.Copy()
            Me.UpdatePasteCommand()
        Catch exception As System.ObjectDisposedException
            'Do nothing.
        End Try
    End Sub

    Private Sub CommandPaste_Executed(sender As System.Object, e As System.EventArgs) Handles CommandPaste.Executed
        Try
            Me.CurrentCellAYTTextBox.Paste()
        Catch exception As System.ObjectDisposedException
            'Do nothing
        End Try
    End Sub

    Private Sub CommandSpelling_Executed(sender As System.Object, e As System.EventArgs) Handles CommandSpelling.Executed
        CheckGridSpelling()
    End Sub

    Private Sub CommandThesaurus_Executed(sender As System.Object, e As System.EventArgs) Handles CommandThesaurus.Executed
        If Me.DataGridView1.IsCurrentCellInEditMode Then
            ShowThesaurus()
        Else
            Using thesaurusForm As New FormThesaurus
                thesaurusForm.ShowDialog()
            End Using
        End If
    End Sub

    Private Sub CommandItemActivation_Executed(sender As System.Object, e As System.EventArgs) Handles CommandItemActivation.Executed
        EditItemActivation()
    End Sub

    Private Sub CommandActivateAll_Executed(sender As System.Object, e As System.EventArgs) Handles CommandActivateAll.Executed
        ItemActivation(True)
    End Sub

    Private Sub CommandDeactivateAll_Executed(sender As System.Object, e As System.EventArgs) Handles CommandDeactivateAll.Executed
        ItemActivation(False)
    End Sub

    Private Sub CommandInsertRowAbove_Executed(sender As System.Object, e As System.EventArgs) Handles CommandInsertRowAbove.Executed
        InsertRowAbove()
    End Sub

    Private Sub CommandInsertRowBelow_Executed(sender As System.Object, e As System.EventArgs) Handles CommandInsertRowBelow.Executed
        InsertRowBelow()
    End Sub

    Private Sub CommandDeleteRow_Executed(sender As System.Object, e As System.EventArgs) Handles CommandDeleteRow.Executed
        DeleteRow()
    End Sub

    Private Sub CommandImportText_Executed(sender As System.Object, e As System.EventArgs) Handles CommandImportText.Executed
        ImportDelimitedTextFile()
    End Sub

    Private Sub CommandImportVocabList_Executed(sender As System.Object, e As System.EventArgs) Handles CommandImportVocabList.Executed
        ImportWordList()
    End Sub

    Private Sub CommandQuickSymbols_Executed(sender As System.Object, e As System.EventArgs) Handles CommandQuickSymbols.Executed
        InsertSymbol()
    End Sub

    Private Sub CommandCharacterMap_Executed(sender As System.Object, e As System.EventArgs) Handles CommandCharacterMap.Executed
        LaunchCharacterMap()
    End Sub

#End Region

#Region "ImportTools"

    ''' <summary>
    ''' Appends the entries of a word-list file as active rows, answer first and clue second,
    ''' stopping at 25 items in the limited edition. Events are blocked throughout, and numbering,
    ''' colours and counts are redone at the end.
    ''' </summary>
    Private Sub ImportWordList()
        Dim wordListPath As String = String.Empty
        Dim dlg As New System.Windows.Forms.OpenFileDialog
        dlg.ValidateNames = True
        dlg.Filter = "Word List (*.vwl)|*.vwl"
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            wordListPath = dlg.FileName
            If wordListPath Is Nothing Then Exit Sub
        Else
            Exit Sub
        End If
        dlg.Dispose()

        ' Gives the closed file dialog time to clear before the import starts.
        Utilities.PauseForEvents(100)

        Dim wordlistCollection As ArrayList = Me.GetWordListCollection(wordListPath)
        ' Nothing means the file could not be opened or held no word list.
        If wordlistCollection Is Nothing Then
            Utilities.ShowWarningMessage("Unable to open " & wordListPath & ". It may be corrupt or in the wrong format.")
            Exit Sub
        End If

        'set cursor to wait
        Cursor.Current = Cursors.WaitCursor
        m_blockControlEvents = True

        Try
            Me.DataGridView1.SuspendLayout()

            Dim counter As Integer
            For counter = 0 To wordlistCollection.Count - 1

                If GlobalVariables.MyGlobalVariables.Limited Then
                    If DataItemCount() >= 25 Then Exit For
                End If

                Dim itemList As ArrayList = CType((wordlistCollection.Item(counter)), ArrayList)
                Dim row As New DataGridViewRow
                row.CreateCells(DataGridView1)

                'Add new row
                row.Cells(1).Value = CBool("True")
                Try
                    ' An entry with no values leaves the answer empty, and an entry with one value
                    ' leaves the clue empty.
                    row.Cells(2).Value = CStr(itemList.Item(0)).Trim
                Catch exception As System.ArgumentOutOfRangeException

                    row.Cells(2).Value = String.Empty
                End Try

                Try
                    row.Cells(4).Value = CStr(itemList.Item(1)).Trim
                Catch exception As System.ArgumentOutOfRangeException
                    row.Cells(4).Value = String.Empty
                End Try

                'set drop down to any
                row.Cells(5).Value = "Any"
                ' With the placeholder on, added rows go in before it, so the placeholder stays
                ' last.
                DataGridView1.Rows.Add(row)
            Next counter
            'Add another row
            If DataGridView1.AllowUserToAddRows Then
                ' The placeholder lost its defaults while events were blocked, so they are set
                ' again.
                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = DataGridView1.Rows.Count
                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = My.Resources.Image16
                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = "Any"
            End If

            If GlobalVariables.MyGlobalVariables.Limited Then
                If DataGridView1.RowCount >= 26 Then Me.DataGridView1.AllowUserToAddRows = False
            End If

            Me.DataGridView1.ResumeLayout()

            UpdateRowsForeColor()
            UpdateIndexing()
            UpdateItemCounts()
            EnableCommands()

            'Inform the storyboard that card and call sheet may need to be redrawn
            Me.CardSheetMustRedraw = True
            Me.CallSheetMustRedraw = True
        Finally
            m_blockControlEvents = False
            'Change cursor back to default
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns one ArrayList per child element of the word-list element, holding that child's WORD
    ''' and CLUE values in document order. It returns Nothing when the file cannot be opened or
    ''' parsed, or no word-list element is found. Element names are matched without regard to case,
    ''' and other child elements are ignored.
    ''' </summary>
    Public Function GetWordListCollection(ByVal filePath As String) As ArrayList
        Dim wordListCollection As ArrayList = Nothing
        Dim fileStream As FileStream = Nothing

        Try
            fileStream = FileUtilities.OpenFileStreamReadOnly(filePath, False)
            If fileStream Is Nothing Then
                Return wordListCollection
            End If

            'Read XML document
            Dim xmlDoc As New XmlDocument
            xmlDoc.XmlResolver = Nothing
            Try
                xmlDoc.Load(fileStream)
            Catch exception As XmlException
                Return wordListCollection
            Catch exception As ArgumentNullException
                Return wordListCollection
            End Try

            Dim nav As XPathNavigator = xmlDoc.CreateNavigator
            If nav Is Nothing Then
                Return wordListCollection
            End If

            'get dictionary node and iterate its children
            'Reads keys into Vocab Dictionary
            Dim iterator As XPathNodeIterator = nav.SelectDescendants("Wordlist", "Schoolhouse Technologies", False)
            ' Four element name and namespace pairs are tried in turn, and the first pair with any
            ' match wins.
            If iterator.Count = 0 Then
                iterator = nav.SelectDescendants("WordList", "Schoolhouse Technologies", False)
            End If
            If iterator.Count = 0 Then
                iterator = nav.SelectDescendants("WordList", "http://www.zallalor.com", False)
            End If
            If iterator.Count = 0 Then
                iterator = nav.SelectDescendants("Wordlist", "http://www.zallalor.com", False)
            End If
            ' Moves to the first match, and only its children are read. No match: no word list.
            If Not iterator.MoveNext() Then Return wordListCollection

            Dim currentNav As XPathNavigator = iterator.Current
            Dim nodeIterator As XPathNodeIterator = currentNav.SelectChildren(XPathNodeType.Element)

            wordListCollection = New ArrayList
            While nodeIterator.MoveNext

                'Get the element
                currentNav = nodeIterator.Current
                'Create a WORD collection to store each individual word with its clue and images.
                'Put that collection into the wordlist array to hold them all.
                Dim elementIterator As XPathNodeIterator = currentNav.SelectChildren(XPathNodeType.Element)
                Dim itemList As New ArrayList
                While elementIterator.MoveNext
                    ' Values go in the order they appear. If a CLUE comes before its WORD, the
                    ' clue becomes item 0 and is imported as the answer.
                    Select Case elementIterator.Current.Name.ToUpper
                        Case "WORD"
                            itemList.Add(elementIterator.Current.Value)
                        Case "CLUE"
                            itemList.Add(elementIterator.Current.Value)
                    End Select
                End While
                ' An entry with neither element is still added as an empty list.
                wordListCollection.Add(itemList)
            End While

            Return wordListCollection
        Finally
            If fileStream IsNot Nothing Then
                fileStream.Close()
                fileStream.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Imports a text file one line per item, split by the chosen delimiter. Field 0 is the answer,
    ''' and pattern picks the clue field: 0 takes field 1, 1 takes field 2 and 2 takes field 3. For
    ''' example, "cat|gato|x" with delimiter "|" and pattern 0 gives answer cat and clue gato.
    ''' </summary>
    Private Sub ImportDelimitedTextFile()
        Dim delimiter As String = String.Empty
        Dim pattern As Integer

        Using delimiterImportForm As New FormImportDelimiter
            Dim dialogResult As DialogResult = delimiterImportForm.ShowDialog()
            If dialogResult = Windows.Forms.DialogResult.OK Then
                delimiter = delimiterImportForm.Delimiter
                pattern = delimiterImportForm.Pattern
            Else
                Exit Sub
            End If
        End Using

        Dim filePath As String = String.Empty
        Dim dlg As New System.Windows.Forms.OpenFileDialog
        dlg.ValidateNames = True
        dlg.Filter = "Text (*.txt)|*.txt"
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            filePath = dlg.FileName
            If filePath Is Nothing Then Exit Sub
        Else
            Exit Sub
        End If
        dlg.Dispose()

        Utilities.PauseForEvents(100)
        Dim textStream As StreamReader
        Try
            ' The system default encoding is used unless the file starts with a byte order mark.
            textStream = New StreamReader(filePath, System.Text.Encoding.Default, True)
        Catch exception As System.ArgumentNullException
            Utilities.ShowWarningMessage(My.Resources.MessageFileCannotBeAccessed)
            Exit Sub
        Catch exception As System.ArgumentException
            Utilities.ShowWarningMessage(My.Resources.MessageFileCannotBeAccessed)
            Exit Sub
        Catch exception As System.NotSupportedException
            Utilities.ShowWarningMessage(My.Resources.MessageFileCannotBeAccessed)
            Exit Sub
        Catch exception As System.IO.DirectoryNotFoundException
            Utilities.ShowWarningMessage(My.Resources.MessageFileCannotBeAccessed)
            Exit Sub
        Catch exception As System.IO.FileNotFoundException
            Utilities.ShowWarningMessage(My.Resources.MessageFileCannotBeAccessed)
            Exit Sub
        Catch exception As IOException
            Utilities.ShowWarningMessage(My.Resources.MessageFileCannotBeAccessed)
            Exit Sub
        End Try

        'set cursor to wait
        Cursor.Current = Cursors.WaitCursor
        m_blockControlEvents = True
        Try
            Dim stringRead As String = String.Empty
            Dim lineCount As Integer
            Dim stringArray() As String = Nothing
            Do
                Try
                    stringRead = textStream.ReadLine()
                    ' Empty lines are skipped. The array grows by one slot for each line kept.
                    If stringRead <> String.Empty Then
                        ReDim Preserve stringArray(lineCount)
                        stringArray(lineCount) = stringRead
                        lineCount += 1

                    End If
                Catch exception As IOException
                Catch exception As OutOfMemoryException
                End Try
            Loop Until stringRead Is Nothing
            textStream.Close()
            ' A file with only empty lines adds nothing.
            If stringArray Is Nothing Then
                Utilities.ShowWarningMessage("File has no readable data.")
                Exit Sub
            End If

            DataGridView1.SuspendLayout()

            For counter As Integer = 0 To stringArray.Length - 1
                'Check limited version row count - 25 or less
                If GlobalVariables.MyGlobalVariables.Limited Then
                    ' The import stops at the limited-edition cap of 25 items, the placeholder
                    ' row not counted.
                    If DataItemCount() >= 25 Then Exit For
                End If
                'Split the textline by the delimiter
                Dim itemList() As String = Split(stringArray(counter), delimiter)

                'Create a new row
                Dim row As New DataGridViewRow
                row.CreateCells(DataGridView1)
                Dim fieldCount As Integer = itemList.Length
                For fieldIndex As Integer = 0 To itemList.Length - 1

                    If fieldCount >= 2 Then
                        If fieldIndex = 0 Then
                            'if the count of splitStrings count is >=2, the clue would be under the tab on one answer.
                            row.Cells(2).Value = itemList(fieldIndex).Trim
                        End If

                        If fieldIndex = 1 AndAlso pattern = 0 Then
                            row.Cells(4).Value = itemList(fieldIndex).Trim
                        End If

                        If fieldIndex = 2 AndAlso pattern = 1 Then
                            row.Cells(4).Value = itemList(fieldIndex).Trim
                        End If

                        If fieldIndex = 3 AndAlso pattern = 2 Then
                            row.Cells(4).Value = itemList(fieldIndex).Trim
                        End If
                    End If

                    ' A line without the delimiter becomes an answer with no clue.
                    If fieldCount = 1 Then
                        row.Cells(2).Value = itemList(fieldIndex).Trim
                    End If
                    'Input text into the row's 2nd cell, answer
                    row.Cells(1).Value = CBool("True")

                    'in the 6th cell input any.
                    row.Cells(5).Value = "Any"
                Next 'fieldIndex

                'Add new row
                DataGridView1.Rows.Add(row)
            Next 'counter
            'Add another blank row
            If DataGridView1.AllowUserToAddRows Then
                ' Puts back the placeholder defaults lost while events were blocked, as in
                ' ImportWordList.
                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = DataGridView1.Rows.Count
                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = My.Resources.Image16
                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = "Any"
            End If
            'Deactivate add new row functionality on limited version
            If GlobalVariables.MyGlobalVariables.Limited Then
                ' 26 rows means 25 items plus the placeholder, so the placeholder is switched off.
                If DataGridView1.RowCount >= 26 Then Me.DataGridView1.AllowUserToAddRows = False
            End If

            DataGridView1.ResumeLayout()

            UpdateRowsForeColor()
            UpdateIndexing()
            UpdateItemCounts()
            EnableCommands()

            'Inform the storyboard that card and call sheet may need to be redrawn
            Me.CardSheetMustRedraw = True
            Me.CallSheetMustRedraw = True
        Finally
            m_blockControlEvents = False

            'Change cursor back to default
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Only keys that can form "Any" (A, N, Y, in either case) or a column digit 1 to 7 reach the
    ''' combo box; every other key press is swallowed.
    ''' </summary>
    Private Sub CurrentComboBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CurrentComboBox.KeyPress
        If Char.ToUpper(e.KeyChar) = "A"c Or Char.ToUpper(e.KeyChar) = "N"c Or Char.ToUpper(e.KeyChar) = "Y"c _
          Or e.KeyChar = "1"c Or e.KeyChar = "2"c Or e.KeyChar = "3"c Or e.KeyChar = "4"c _
          Or e.KeyChar = "5"c Or e.KeyChar = "6"c Or e.KeyChar = "7"c Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Tidies the typed column when the editor loses focus. Exactly "any" or a number is kept, a
    ''' number longer than one character is cut to its first character (for example "12" becomes
    ''' "1"), and anything else, including "ANY", becomes "Any".
    ''' </summary>
    Private Sub CurrentComboBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CurrentComboBox.Leave
        Dim comboString As String = Me.CurrentComboBox.Text
        If comboString = "any" Or IsNumeric(comboString) Then
            If IsNumeric(comboString) AndAlso comboString.Length > 1 Then
                Me.CurrentComboBox.Text = comboString.Substring(0, 1)
            End If
        Else
            Me.CurrentComboBox.Text = "Any"
        End If
    End Sub

#End Region

End Class
