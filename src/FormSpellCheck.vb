Imports Keyoti.RapidSpell
Imports Keyoti.RapidSpell.DialogViews

''' <summary>
''' The spelling dialog for one piece of text. It is a CustomGUIView and handles that view's
''' events itself: each word of the text that Spellchecker does not know is shown in turn, and
''' Ignore, Ignore All, Add, Change, Change All, Undo and Cancel act on it. CheckedText is the
''' text with the changes made so far. Ignore All and Change All words are kept in
''' SpellingUtilities, so they hold for every text checked after.
''' </summary>
Public Class FormSpellCheck
    Inherits CustomGUIView
    Implements IDialogViewEventHandler

    ''' <summary>
    ''' What Undo restores: the text and the place of the word that was acted on, and the word
    ''' that Ignore All or Change All recorded, if any.
    ''' </summary>
    Private Structure UndoStep
        Dim Text As String
        Dim Position As Integer
        Dim IgnoredWord As String
        Dim ChangedAllWord As String
    End Structure

    Private _spellchecker As New RapidSpellChecker
    Private _checkedText As String
    Private _badWord As BadWord
    ''' <summary>
    ''' Checking goes on from here.
    ''' </summary>
    Private _position As Integer
    Private _undoSteps As New Stack(Of UndoStep)

    Public Sub New(ByVal text As String)
        MyBase.New()
        _checkedText = If(text, String.Empty)

        Me.Title = "Spelling"
        Me.NotInDictionaryLabelText = "Not in dictionary:"
        Me.SuggestionsLabelText = "Suggestions:"
        Me.IgnoreButtonText = "Ignore"
        Me.IgnoreAllButtonText = "Ignore All"
        Me.AddButtonText = "Add"
        Me.ChangeButtonText = "Change"
        Me.ChangeAllButtonText = "Change All"
        Me.CancelButtonText = "Cancel"
        Me.UndoButtonText = "Undo"
        Me.UndoButtonEnabled = False
        Me.ShowOptionsButton = False
        Me.SuggestionFinderCheckBoxChecked = True

        Me.RegisterEvents(Me)
    End Sub

    ''' <summary>
    ''' The checker; its dictionary, parser and user dictionary are set before the dialog shows.
    ''' </summary>
    Public ReadOnly Property Spellchecker() As RapidSpellChecker
        Get
            Return _spellchecker
        End Get
    End Property

    Public ReadOnly Property CheckedText() As String
        Get
            Return _checkedText
        End Get
    End Property

    ''' <summary>
    ''' Shows the next bad word from the current position. Change All words are changed and
    ''' Ignore All words passed over on the way. With no bad word left the dialog closes with OK.
    ''' </summary>
    Private Sub ShowNextBadWord()
        Do
            _spellchecker.Check(_checkedText)
            _spellchecker.SetPosition(_position)
            _badWord = _spellchecker.NextBadWord
            If _badWord Is Nothing Then
                Me.DialogResult = DialogResult.OK
                Exit Sub
            End If

            If SpellingUtilities.ChangeAllList.ContainsKey(_badWord.Word) Then
                ReplaceBadWord(SpellingUtilities.ChangeAllList(_badWord.Word))
            ElseIf SpellingUtilities.IgnoreList.Contains(_badWord.Word) Then
                _position = _badWord.EndIndex
            Else
                Exit Do
            End If
        Loop

        Me.SetQuery(_checkedText.Substring(0, _badWord.StartIndex), _badWord.Word, _checkedText.Substring(_badWord.EndIndex))
        ShowSuggestions()
        Me.UndoButtonEnabled = _undoSteps.Count > 0
    End Sub

    Private Sub ShowSuggestions()
        Dim suggestions As List(Of String) = Nothing
        If Me.SuggestionFinderCheckBoxChecked Then suggestions = _spellchecker.FindSuggestions(_badWord.Word)
        If suggestions Is Nothing OrElse suggestions.Count = 0 Then
            Me.SuggestionsListClear()
        Else
            Me.SuggestionsListItems = suggestions
        End If
        Me.ChangeButtonEnabled = Me.SuggestionsListSelectedItem IsNot Nothing
        Me.ChangeAllButtonEnabled = Me.ChangeButtonEnabled
    End Sub

    ''' <summary>
    ''' The word typed over the bad word, or else the suggestion selected.
    ''' </summary>
    Private Function GetCorrection() As String
        Dim typed As String = Me.GetQueryCorrection()
        If typed = _badWord.Word AndAlso Me.SuggestionsListSelectedItem IsNot Nothing Then Return Me.SuggestionsListSelectedItem
        Return typed
    End Function

    Private Sub ReplaceBadWord(ByVal correction As String)
        _checkedText = _checkedText.Substring(0, _badWord.StartIndex) & correction & _checkedText.Substring(_badWord.EndIndex)
        _position = _badWord.StartIndex + correction.Length
    End Sub

    Private Sub PushUndoStep(ByVal ignoredWord As String, ByVal changedAllWord As String)
        Dim undoStep As UndoStep
        undoStep.Text = _checkedText
        undoStep.Position = _badWord.StartIndex
        undoStep.IgnoredWord = ignoredWord
        undoStep.ChangedAllWord = changedAllWord
        _undoSteps.Push(undoStep)
    End Sub

#Region "Dialog view events"

    Public Sub DialogView_Load(ByVal sender As Object, ByVal e As EventArgs) Implements IDialogViewEventHandler.DialogView_Load
        ShowNextBadWord()
    End Sub

    Public Sub DialogView_IgnoreButtonClick(ByVal sender As Object, ByVal e As EventArgs) Implements IDialogViewEventHandler.DialogView_IgnoreButtonClick
        PushUndoStep(Nothing, Nothing)
        _position = _badWord.EndIndex
        ShowNextBadWord()
    End Sub

    Public Sub DialogView_IgnoreAllButtonClick(ByVal sender As Object, ByVal e As EventArgs) Implements IDialogViewEventHandler.DialogView_IgnoreAllButtonClick
        PushUndoStep(_badWord.Word, Nothing)
        SpellingUtilities.IgnoreList.Add(_badWord.Word)
        _position = _badWord.EndIndex
        ShowNextBadWord()
    End Sub

    ''' <summary>
    ''' Adds the word to the user dictionary. That cannot be undone here.
    ''' </summary>
    Public Sub DialogView_AddButtonClick(ByVal sender As Object, ByVal e As EventArgs) Implements IDialogViewEventHandler.DialogView_AddButtonClick
        _spellchecker.AddWord(_badWord.Word)
        _position = _badWord.EndIndex
        ShowNextBadWord()
    End Sub

    Public Sub DialogView_ChangeButtonClick(ByVal sender As Object, ByVal e As EventArgs) Implements IDialogViewEventHandler.DialogView_ChangeButtonClick
        PushUndoStep(Nothing, Nothing)
        ReplaceBadWord(GetCorrection())
        ShowNextBadWord()
    End Sub

    Public Sub DialogView_ChangeAllButtonClick(ByVal sender As Object, ByVal e As EventArgs) Implements IDialogViewEventHandler.DialogView_ChangeAllButtonClick
        Dim correction As String = GetCorrection()
        PushUndoStep(Nothing, _badWord.Word)
        SpellingUtilities.ChangeAllList(_badWord.Word) = correction
        ReplaceBadWord(correction)
        ShowNextBadWord()
    End Sub

    Public Sub DialogView_UndoButtonClick(ByVal sender As Object, ByVal e As EventArgs) Implements IDialogViewEventHandler.DialogView_UndoButtonClick
        If _undoSteps.Count = 0 Then Exit Sub
        Dim undoStep As UndoStep = _undoSteps.Pop
        _checkedText = undoStep.Text
        _position = undoStep.Position
        If undoStep.IgnoredWord IsNot Nothing Then SpellingUtilities.IgnoreList.Remove(undoStep.IgnoredWord)
        If undoStep.ChangedAllWord IsNot Nothing Then SpellingUtilities.ChangeAllList.Remove(undoStep.ChangedAllWord)
        ShowNextBadWord()
    End Sub

    Public Sub DialogView_CancelButtonClick(ByVal sender As Object, ByVal e As EventArgs) Implements IDialogViewEventHandler.DialogView_CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Public Sub DialogView_SuggestionsListDoubleClick(ByVal sender As Object, ByVal e As EventArgs) Implements IDialogViewEventHandler.DialogView_SuggestionsListDoubleClick
        If Me.SuggestionsListSelectedItem IsNot Nothing Then DialogView_ChangeButtonClick(sender, e)
    End Sub

    ''' <summary>
    ''' A word typed over the bad word takes the place of the suggestions.
    ''' </summary>
    Public Sub DialogView_QueryTextBoxTextChanged(ByVal sender As Object, ByVal e As EventArgs) Implements IDialogViewEventHandler.DialogView_QueryTextBoxTextChanged
        If _badWord Is Nothing OrElse Me.GetQueryCorrection() = _badWord.Word Then Exit Sub
        Me.SuggestionsListDeselect()
        Me.ChangeButtonEnabled = True
        Me.ChangeAllButtonEnabled = True
    End Sub

    Public Sub DialogView_UserNeedsSuggestionsChanged(ByVal sender As Object, ByVal e As EventArgs) Implements IDialogViewEventHandler.DialogView_UserNeedsSuggestionsChanged
        If _badWord IsNot Nothing Then ShowSuggestions()
    End Sub

    Public Sub DialogView_QueryTextBoxEnter(ByVal sender As Object, ByVal e As EventArgs) Implements IDialogViewEventHandler.DialogView_QueryTextBoxEnter
    End Sub

    Public Sub DialogView_OptionsButtonClick(ByVal sender As Object, ByVal e As EventArgs) Implements IDialogViewEventHandler.DialogView_OptionsButtonClick
    End Sub

    Public Sub DialogView_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Implements IDialogViewEventHandler.DialogView_Closing
    End Sub

#End Region

End Class
