' Stand-in for Keyoti RapidSpell (namespaces Keyoti.RapidSpell, Keyoti.RapidSpell.Grid,
' Keyoti.RapidSpell.DialogViews and Keyoti.RapidSpell.Options). Written from the calls that
' Schoolhouse Bingo makes: a spell checker over a plain word list (one word a line) plus a user
' word list, as-you-type checking of the grid's text cells, and the dialog view contract.
Imports System.ComponentModel
Imports System.IO
Imports System.Linq

Namespace Keyoti.RapidSpell

    Public Enum LanguageType
        English
        EnglishUS
        French
        German
        Spanish
        Italian
        Dutch
        Portuguese
        Danish
    End Enum

    Public Enum SuggestionsMethodType
        HashingSuggestions
    End Enum

    Public Enum UnderlineStyle
        Squiggle
    End Enum

    ''' <summary>
    ''' A word of the checked text that is in neither word list, with its place in the text.
    ''' </summary>
    Public Class BadWord
        Private _word As String
        Private _startIndex As Integer

        Public Sub New(ByVal word As String, ByVal startIndex As Integer)
            _word = word
            _startIndex = startIndex
        End Sub

        Public ReadOnly Property Word() As String
            Get
                Return _word
            End Get
        End Property

        Public ReadOnly Property StartIndex() As Integer
            Get
                Return _startIndex
            End Get
        End Property

        ''' <summary>Index just after the word.</summary>
        Public ReadOnly Property EndIndex() As Integer
            Get
                Return _startIndex + _word.Length
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Checks text word by word against the word list at DictFilePath and the user dictionary.
    ''' Word lists are read once per path and shared by all checkers, so a word added through one
    ''' checker is known to all of them.
    ''' </summary>
    Public Class RapidSpellChecker

        Private Shared _lists As New Dictionary(Of String, HashSet(Of String))
        Private Shared _listWords As New Dictionary(Of String, String())

        Private _dictFilePath As String
        Private _languageParser As LanguageType = LanguageType.English
        Private _words As New HashSet(Of String)
        Private _userDictionaryPath As String
        Private _userWords As New HashSet(Of String)
        Private _text As String = String.Empty
        Private _position As Integer

        Public Property DictFilePath() As String
            Get
                Return _dictFilePath
            End Get
            Set(ByVal value As String)
                _dictFilePath = value
                _words = LoadList(value)
            End Set
        End Property

        Public Property LanguageParser() As LanguageType
            Get
                Return _languageParser
            End Get
            Set(ByVal value As LanguageType)
                _languageParser = value
            End Set
        End Property

        ''' <summary>
        ''' Uses the plain word list at path as the user dictionary. A missing file is an empty
        ''' list; AddWord creates it.
        ''' </summary>
        Public Sub SetUserDictionary(ByVal path As String)
            _userDictionaryPath = path
            _userWords = LoadList(path)
        End Sub

        ''' <summary>Adds the word to the user dictionary and appends it to its file.</summary>
        Public Sub AddWord(ByVal word As String)
            _userWords.Add(word)
            If Not String.IsNullOrEmpty(_userDictionaryPath) Then
                File.AppendAllText(_userDictionaryPath, word & Environment.NewLine)
            End If
        End Sub

        ''' <summary>Takes the text to check; scanning starts at its beginning.</summary>
        Public Sub Check(ByVal text As String)
            _text = If(text, String.Empty)
            _position = 0
        End Sub

        Public Sub SetPosition(ByVal index As Integer)
            _position = index
        End Sub

        ''' <summary>
        ''' The next bad word at or after the position, which then moves past it; Nothing when no
        ''' bad word is left.
        ''' </summary>
        Public Function NextBadWord() As BadWord
            For Each span As Integer() In FindWords(_text)
                If span(0) >= _position Then
                    Dim word As String = _text.Substring(span(0), span(1))
                    If Not IsCorrect(word) Then
                        _position = span(0) + span(1)
                        Return New BadWord(word, span(0))
                    End If
                End If
            Next
            _position = _text.Length
            Return Nothing
        End Function

        ''' <summary>
        ''' True when the word is in a list as written, in lower case (a capital at the start of a
        ''' sentence) or, for a word in capitals, with only its first letter capital. Words with
        ''' digits are not checked.
        ''' </summary>
        Public Function IsCorrect(ByVal word As String) As Boolean
            word = word.Replace(ChrW(8217), "'"c)
            If word.IndexOfAny("0123456789".ToCharArray) >= 0 Then Return True
            For Each form As String In New String() {word, word.ToLower, word.Substring(0, 1) & word.Substring(1).ToLower}
                If _words.Contains(form) OrElse _userWords.Contains(form) Then Return True
            Next
            Return False
        End Function

        ''' <summary>
        ''' Words of the list close to the bad word: at most two letters added, dropped, changed or
        ''' swapped, nearest first, at most ten. They take the bad word's capitals.
        ''' </summary>
        Public Function FindSuggestions(ByVal badWord As String) As List(Of String)
            Dim found As New List(Of KeyValuePair(Of Integer, String))
            Dim lower As String = badWord.ToLower
            Dim words As String() = Nothing
            If _dictFilePath Is Nothing OrElse Not _listWords.TryGetValue(_dictFilePath, words) Then Return New List(Of String)
            For Each candidate As String In words
                If System.Math.Abs(candidate.Length - lower.Length) > 2 Then Continue For
                If candidate.IndexOf("'"c) >= 0 AndAlso lower.IndexOf("'"c) < 0 Then Continue For
                Dim distance As Integer = EditDistance(lower, candidate.ToLower)
                If distance <= 2 Then
                    ' At the same distance, words with the same first letter come first, then
                    ' those with the same letters (two swapped), and names last for a word that
                    ' is not one.
                    Dim rank As Integer = distance * 4
                    If Char.ToLower(candidate(0)) = lower(0) Then rank -= 2
                    If String.Concat(candidate.ToLower.OrderBy(Function(c) c)) = String.Concat(lower.OrderBy(Function(c) c)) Then rank -= 1
                    If Char.IsUpper(candidate(0)) AndAlso Not Char.IsUpper(badWord(0)) Then rank += 1
                    found.Add(New KeyValuePair(Of Integer, String)(rank, candidate))
                End If
            Next
            Dim result As New List(Of String)
            For Each pair As KeyValuePair(Of Integer, String) In found.OrderBy(Function(p) p.Key)
                Dim suggestion As String = pair.Value
                If suggestion = suggestion.ToLower Then
                    If badWord = badWord.ToUpper AndAlso badWord.Length > 1 Then
                        suggestion = suggestion.ToUpper
                    ElseIf Char.IsUpper(badWord(0)) Then
                        suggestion = Char.ToUpper(suggestion(0)) & suggestion.Substring(1)
                    End If
                End If
                If Not result.Contains(suggestion) Then result.Add(suggestion)
                If result.Count = 10 Then Exit For
            Next
            Return result
        End Function

        ''' <summary>
        ''' Start and length of each word of the text: letters and digits, with apostrophes
        ''' inside a word.
        ''' </summary>
        Public Shared Function FindWords(ByVal text As String) As List(Of Integer())
            Dim spans As New List(Of Integer())
            Dim index As Integer = 0
            While index < text.Length
                If Char.IsLetterOrDigit(text(index)) Then
                    Dim start As Integer = index
                    While index < text.Length AndAlso (Char.IsLetterOrDigit(text(index)) OrElse
                        ((text(index) = "'"c OrElse text(index) = ChrW(8217)) AndAlso index + 1 < text.Length AndAlso Char.IsLetter(text(index + 1))))
                        index += 1
                    End While
                    spans.Add(New Integer() {start, index - start})
                Else
                    index += 1
                End If
            End While
            Return spans
        End Function

        ''' <summary>Letters added, dropped, changed, or two neighbours swapped.</summary>
        Private Shared Function EditDistance(ByVal a As String, ByVal b As String) As Integer
            Dim d(a.Length, b.Length) As Integer
            For i As Integer = 0 To a.Length : d(i, 0) = i : Next
            For j As Integer = 0 To b.Length : d(0, j) = j : Next
            For i As Integer = 1 To a.Length
                For j As Integer = 1 To b.Length
                    Dim cost As Integer = If(a(i - 1) = b(j - 1), 0, 1)
                    d(i, j) = System.Math.Min(System.Math.Min(d(i - 1, j) + 1, d(i, j - 1) + 1), d(i - 1, j - 1) + cost)
                    If i > 1 AndAlso j > 1 AndAlso a(i - 1) = b(j - 2) AndAlso a(i - 2) = b(j - 1) Then
                        d(i, j) = System.Math.Min(d(i, j), d(i - 2, j - 2) + 1)
                    End If
                Next
            Next
            Return d(a.Length, b.Length)
        End Function

        Private Shared Function LoadList(ByVal path As String) As HashSet(Of String)
            If String.IsNullOrEmpty(path) Then Return New HashSet(Of String)
            SyncLock _lists
                Dim words As HashSet(Of String) = Nothing
                If Not _lists.TryGetValue(path, words) Then
                    Dim lines As String() = If(File.Exists(path), File.ReadAllLines(path), New String() {})
                    lines = Array.FindAll(lines, Function(line) line.Trim <> String.Empty)
                    words = New HashSet(Of String)(lines.Select(Function(line) line.Trim))
                    _lists(path) = words
                    _listWords(path) = words.ToArray
                End If
                Return words
            End SyncLock
        End Function

    End Class

    ''' <summary>
    ''' Checks the text boxes of a grid as the user types: text cells with bad words get a wavy
    ''' underline (drawn by DataGridView_AYT_Manager), and the word at the caret of the current
    ''' box gets suggestions for a menu.
    ''' </summary>
    Public Class RapidSpellAsYouType
        Inherits Component

        Private _checker As New RapidSpellChecker
        Private _checkAsYouType As Boolean = True
        Private _textBoxBase As TextBoxBase
        Private _userDictionaryFile As String
        Private _showSuggestionsWhenTextIsSelected As Boolean

        ''' <summary>Raised when the underlines must be drawn again.</summary>
        Friend Event HighlightsChanged As EventHandler

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Friend ReadOnly Property Checker() As RapidSpellChecker
            Get
                Return _checker
            End Get
        End Property

        Public Property DictFilePath() As String
            Get
                Return _checker.DictFilePath
            End Get
            Set(ByVal value As String)
                _checker.DictFilePath = value
                RaiseEvent HighlightsChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property LanguageParser() As LanguageType
            Get
                Return _checker.LanguageParser
            End Get
            Set(ByVal value As LanguageType)
                _checker.LanguageParser = value
            End Set
        End Property

        Public Property UserDictionaryFile() As String
            Get
                Return _userDictionaryFile
            End Get
            Set(ByVal value As String)
                _userDictionaryFile = value
                _checker.SetUserDictionary(value)
            End Set
        End Property

        ''' <summary>Whether bad words are underlined.</summary>
        Public Property CheckAsYouType() As Boolean
            Get
                Return _checkAsYouType
            End Get
            Set(ByVal value As Boolean)
                _checkAsYouType = value
                RaiseEvent HighlightsChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>The box being edited; the grid manager sets it.</summary>
        Public Property TextBoxBase() As TextBoxBase
            Get
                Return _textBoxBase
            End Get
            Set(ByVal value As TextBoxBase)
                _textBoxBase = value
            End Set
        End Property

        Public Property ShowSuggestionsWhenTextIsSelected() As Boolean
            Get
                Return _showSuggestionsWhenTextIsSelected
            End Get
            Set(ByVal value As Boolean)
                _showSuggestionsWhenTextIsSelected = value
            End Set
        End Property

        ''' <summary>Removes the underlines; they come back on the next check.</summary>
        Public Sub ClearAllHighlights()
            RaiseEvent HighlightsChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Checks all text again, with the current lists.</summary>
        Public Sub ForceCheckAll()
            RaiseEvent HighlightsChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Menu items with the suggestions for the bad word at the caret of the current box; a
        ''' click puts the suggestion in place of the word. Nothing when there is no box, the word
        ''' is correct or nothing is close to it.
        ''' </summary>
        Public Function GetSuggestionsToolStripItems() As ToolStripItem()
            Dim box As TextBoxBase = _textBoxBase
            If box Is Nothing Then Return Nothing
            If box.SelectionLength > 0 AndAlso Not _showSuggestionsWhenTextIsSelected Then Return Nothing
            Dim caret As Integer = box.SelectionStart
            For Each span As Integer() In RapidSpellChecker.FindWords(box.Text)
                If caret >= span(0) AndAlso caret <= span(0) + span(1) Then
                    Dim word As String = box.Text.Substring(span(0), span(1))
                    If _checker.IsCorrect(word) Then Return Nothing
                    Dim suggestions As List(Of String) = _checker.FindSuggestions(word)
                    If suggestions.Count = 0 Then Return Nothing
                    Dim start As Integer = span(0)
                    Return suggestions.Select(Function(s) DirectCast(New ToolStripMenuItem(s, Nothing,
                        Sub(sender, e)
                            box.Select(start, word.Length)
                            box.SelectedText = s
                        End Sub), ToolStripItem)).ToArray
                End If
            Next
            Return Nothing
        End Function

#Region "Settings the designer sets"
        Public Property AddMenuText As String = "Add"
        Public Property AllowAnyCase As Boolean
        Public Property AllowMixedCase As Boolean
        Public Property AutoCorrectEnabled As Boolean
        Public Property CheckCompoundWords As Boolean
        Public Property CheckDisabledTextBoxes As Boolean
        Public Property CheckReadOnlyTextBoxes As Boolean
        Public Property ConsiderationRange As Integer
        Public Property ContextMenuStripEnabled As Boolean
        Public Property FindCapitalizedSuggestions As Boolean
        Public Property GUILanguage As LanguageType
        Public Property IgnoreAllMenuText As String = "Ignore All"
        Public Property IgnoreCapitalizedWords As Boolean
        Public Property IgnoreIncorrectSentenceCapitalization As Boolean
        Public Property IgnoreInEnglishLowerCaseI As Boolean
        Public Property IgnoreMenuText As String = "Ignore"
        Public Property IgnoreURLsAndEmailAddresses As Boolean
        Public Property IgnoreWordsWithDigits As Boolean
        Public Property IgnoreXML As Boolean
        Public Property IncludeUserDictionaryInSuggestions As Boolean
        Public Property LookIntoHyphenatedText As Boolean
        Public Property OptionsEnabled As Boolean
        Public Property OptionsFileName As String
        Public Property OptionsStorageLocation As Options.UserOptions.StorageType
        Public Property RemoveDuplicateWordText As String
        Public Property SeparateHyphenWords As Boolean
        Public Property ShowAddMenuOption As Boolean
        Public Property ShowCutCopyPasteMenuOnTextBoxBase As Boolean
        Public Property ShowSuggestionsContextMenu As Boolean
        Public Property SuggestionsMethod As SuggestionsMethodType
        Public Property SuggestSplitWords As Boolean
        Public Property TextComponent As Object
        Public Property UnderlineColor As Color = Color.Red
        Public Property UnderlineStyle As UnderlineStyle
        Public Property UpdateAllTextBoxes As Boolean
        Public Property V2Parser As Boolean
        Public Property WarnDuplicates As Boolean
#End Region

    End Class

    ''' <summary>
    ''' The editing box of an AYTDataGridViewTextBoxColumn cell.
    ''' </summary>
    Public Class AYTTextBox
        Inherits DataGridViewTextBoxEditingControl

        Public Sub New()
            MyBase.New()
            ' Mono gives every TextBox a built-in menu that would show instead of the
            ' ContextMenuStrip the program sets.
            Me.ContextMenu = Nothing
        End Sub
    End Class

End Namespace

Namespace Keyoti.RapidSpell.Options

    Public Class UserOptions
        Public Enum StorageType
            AlwaysAppDataFolder
        End Enum
    End Class

End Namespace

Namespace Keyoti.RapidSpell.Grid

    ''' <summary>A text column whose editing box is an AYTTextBox.</summary>
    Public Class AYTDataGridViewTextBoxColumn
        Inherits DataGridViewTextBoxColumn

        Public Sub New()
            MyBase.New()
            Me.CellTemplate = New AYTDataGridViewTextBoxCell
        End Sub
    End Class

    Public Class AYTDataGridViewTextBoxCell
        Inherits DataGridViewTextBoxCell

        Public Overrides ReadOnly Property EditType() As Type
            Get
                Return GetType(AYTTextBox)
            End Get
        End Property

        ''' <summary>
        ''' A value set while the cell is being edited goes into its editing box as well, so that
        ''' ending the edit keeps it.
        ''' </summary>
        Protected Overrides Function SetValue(ByVal rowIndex As Integer, ByVal value As Object) As Boolean
            Dim result As Boolean = MyBase.SetValue(rowIndex, value)
            If Me.DataGridView IsNot Nothing AndAlso Me.DataGridView.CurrentCell Is Me AndAlso Me.DataGridView.IsCurrentCellInEditMode Then
                Dim box As AYTTextBox = TryCast(Me.DataGridView.EditingControl, AYTTextBox)
                Dim text As String = If(value Is Nothing, String.Empty, value.ToString)
                If box IsNot Nothing AndAlso box.Text <> text Then box.Text = text
            End If
            Return result
        End Function

        ''' <summary>
        ''' Fills the grid's editing box, the AYTTextBox made from EditType, with the cell's text
        ''' and style. (Mono's text box cell would put a plain box of its own in its place.)
        ''' </summary>
        Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
            Dim box As AYTTextBox = DirectCast(Me.DataGridView.EditingControl, AYTTextBox)
            box.BorderStyle = BorderStyle.None
            box.Multiline = False
            box.MaxLength = Me.MaxInputLength
            box.Text = If(initialFormattedValue Is Nothing, String.Empty, initialFormattedValue.ToString)
            box.ApplyCellStyleToEditingControl(dataGridViewCellStyle)
            box.PrepareEditingControlForEdit(True)
        End Sub
    End Class

    ''' <summary>
    ''' Joins a grid to a RapidSpellAsYouType: the box being edited becomes its TextBoxBase, and
    ''' AYT text cells holding bad words get a wavy underline under each of them.
    ''' </summary>
    Public Class DataGridView_AYT_Manager

        Private WithEvents _dataGridView As DataGridView
        Private WithEvents _rapidSpellAsYouType As RapidSpellAsYouType

        Public Property DataGridView() As DataGridView
            Get
                Return _dataGridView
            End Get
            Set(ByVal value As DataGridView)
                _dataGridView = value
            End Set
        End Property

        Public Property RapidSpellAsYouType() As RapidSpellAsYouType
            Get
                Return _rapidSpellAsYouType
            End Get
            Set(ByVal value As RapidSpellAsYouType)
                _rapidSpellAsYouType = value
            End Set
        End Property

        Private Sub Grid_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles _dataGridView.EditingControlShowing
            If _rapidSpellAsYouType IsNot Nothing Then
                _rapidSpellAsYouType.TextBoxBase = TryCast(e.Control, AYTTextBox)
            End If
        End Sub

        Private Sub Speller_HighlightsChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _rapidSpellAsYouType.HighlightsChanged
            If _dataGridView IsNot Nothing Then _dataGridView.Invalidate()
        End Sub

        Private Sub Grid_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs) Handles _dataGridView.CellPainting
            If _rapidSpellAsYouType Is Nothing OrElse Not _rapidSpellAsYouType.CheckAsYouType Then Exit Sub
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
            If Not TypeOf _dataGridView.Columns(e.ColumnIndex) Is AYTDataGridViewTextBoxColumn Then Exit Sub
            Dim text As String = TryCast(e.FormattedValue, String)
            If String.IsNullOrEmpty(text) Then Exit Sub

            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)
            e.Handled = True

            ' The text sits in the cell less its padding and a two-pixel margin, as the cell
            ' draws it.
            Dim area As Rectangle = e.CellBounds
            area.X += e.CellStyle.Padding.Left + 2
            area.Y += e.CellStyle.Padding.Top + 1
            area.Width -= e.CellStyle.Padding.Horizontal + 4
            area.Height -= e.CellStyle.Padding.Vertical + 2
            ' The grid draws cell text on one line.
            Using format As New StringFormat(StringFormatFlags.NoWrap)
                Select Case e.CellStyle.Alignment
                    Case DataGridViewContentAlignment.TopLeft, DataGridViewContentAlignment.TopCenter, DataGridViewContentAlignment.TopRight
                        format.LineAlignment = StringAlignment.Near
                    Case DataGridViewContentAlignment.BottomLeft, DataGridViewContentAlignment.BottomCenter, DataGridViewContentAlignment.BottomRight
                        format.LineAlignment = StringAlignment.Far
                    Case Else
                        format.LineAlignment = StringAlignment.Center
                End Select
                For Each span As Integer() In RapidSpellChecker.FindWords(text)
                    If _rapidSpellAsYouType.Checker.IsCorrect(text.Substring(span(0), span(1))) Then Continue For
                    format.SetMeasurableCharacterRanges(New CharacterRange() {New CharacterRange(span(0), span(1))})
                    For Each region As Region In e.Graphics.MeasureCharacterRanges(text, e.CellStyle.Font, area, format)
                        Dim box As RectangleF = region.GetBounds(e.Graphics)
                        If box.Width > 0 AndAlso box.Right <= area.Right Then DrawWave(e.Graphics, _rapidSpellAsYouType.UnderlineColor, box.Left, box.Right, box.Bottom)
                        region.Dispose()
                    Next
                Next
            End Using
        End Sub

        Private Shared Sub DrawWave(ByVal graphics As Graphics, ByVal color As Color, ByVal left As Single, ByVal right As Single, ByVal y As Single)
            Dim points As New List(Of PointF)
            Dim x As Single = left
            Dim up As Boolean
            While x <= right
                points.Add(New PointF(x, If(up, y - 2, y)))
                up = Not up
                x += 2
            End While
            If points.Count > 1 Then
                Using pen As New Pen(color)
                    graphics.DrawLines(pen, points.ToArray)
                End Using
            End If
        End Sub

    End Class

End Namespace

Namespace Keyoti.RapidSpell.DialogViews

    ''' <summary>
    ''' The spelling dialog as the checking engine sees it.
    ''' </summary>
    Public Interface IDialogView
        Sub UIThreadInvoke(ByVal d As [Delegate])
        Sub UIThreadInvoke(ByVal d As [Delegate], ByVal parameters As Object())
        Property Location() As Point
        Sub Close()
        Sub Dispose()
        ReadOnly Property IsDisposed() As Boolean
        Sub Show()
        Property Visible() As Boolean
        Function ShowDialog(ByVal owner As Object) As DialogResult
        Function ShowDialog() As DialogResult
        Function ShowMessageBox(ByVal message As String, ByVal title As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon) As DialogResult
        Event SpellingCheckCanceled As EventHandler(Of EventArgs)
        Property QueryTextBoxMultiline() As Boolean
        Property UndoButtonEnabled() As Boolean
        Sub SetQuery(ByVal beforeSentence As String, ByVal word As String, ByVal afterSentence As String)
        Function GetQueryCorrection() As String
        Property HighlightFontColor() As Color
        Property HighlightFontStyle() As FontStyle
        Property NotInDictionaryLabelText() As String
        Sub SuggestionsListDeselect()
        Property SuggestionsListEnabled() As Boolean
        Property IgnoreButtonText() As String
        Property IgnoreAllButtonText() As String
        Property AddButtonText() As String
        Property ChangeButtonText() As String
        Property ChangeAllButtonText() As String
        Property CancelButtonText() As String
        Property SuggestionFinderCheckBoxText() As String
        Property IgnoreAllButtonEnabled() As Boolean
        Property ChangeAllButtonEnabled() As Boolean
        Property AddButtonEnabled() As Boolean
        Property IgnoreButtonEnabled() As Boolean
        Property ChangeButtonEnabled() As Boolean
        Property SuggestionFinderCheckBoxEnabled() As Boolean
        Property AddButtonVisible() As Boolean
        Sub IgnoreButtonSelect()
        Sub SuggestionsListClear()
        ReadOnly Property SuggestionsListSelectedItem() As String
        Property SuggestionsListItems() As Object
        Property SuggestionsLabelText() As String
        Property SuggestionsLabelEnabled() As Boolean
        Property SuggestionFinderCheckBoxChecked() As Boolean
        Property Title() As String
        Property ShowOptionsButton() As Boolean
        Property ShowUndoButton() As Boolean
        Property OptionsButtonText() As String
        Property UndoButtonText() As String
        Sub RegisterEvents(ByVal handler As IDialogViewEventHandler)
        Sub UnregisterEvents(ByVal handler As IDialogViewEventHandler)
    End Interface

    ''' <summary>
    ''' What the checking engine does when the dialog's buttons, list and box are used.
    ''' </summary>
    Public Interface IDialogViewEventHandler
        Sub DialogView_QueryTextBoxEnter(ByVal sender As Object, ByVal e As EventArgs)
        Sub DialogView_UserNeedsSuggestionsChanged(ByVal sender As Object, ByVal e As EventArgs)
        Sub DialogView_Load(ByVal sender As Object, ByVal e As EventArgs)
        Sub DialogView_IgnoreButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        Sub DialogView_IgnoreAllButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        Sub DialogView_AddButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        Sub DialogView_ChangeButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        Sub DialogView_ChangeAllButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        Sub DialogView_CancelButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        Sub DialogView_QueryTextBoxTextChanged(ByVal sender As Object, ByVal e As EventArgs)
        Sub DialogView_SuggestionsListDoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        Sub DialogView_Closing(ByVal sender As Object, ByVal e As CancelEventArgs)
        Sub DialogView_OptionsButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        Sub DialogView_UndoButtonClick(ByVal sender As Object, ByVal e As EventArgs)
    End Interface

End Namespace
