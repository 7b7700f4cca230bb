''' <summary>
''' A Windows Forms dialog that acts as the view for an interactive spell check. A controller,
''' working through the implemented dialog-view interface, sends in the misspelled word with its
''' sentence context. It also fills and reads the suggestions list and sets the text, enabled state
''' and visibility of the buttons and labels. The controller attaches itself to the controls' click,
''' change, load and closing events through RegisterEvents and detaches through UnregisterEvents, so
''' the two are used in pairs with the same handler object. SetQuery records how many characters lie
''' before and after the word; the selection and key handlers use those two counts to keep editing
''' inside the word, and GetQueryCorrection uses them to cut the edited word back out. Calls from
''' other threads go through UIThreadInvoke, which runs the delegate on the form's own thread once
''' its window handle exists.
''' </summary>
Public Class CustomGUIView
    Implements Keyoti.RapidSpell.DialogViews.IDialogView

    ''' <summary>
    ''' Style and colour given to the editable word in the query pane; they are read again on every
    ''' SetQuery and every selection change, so a new value shows up at the next of those. The
    ''' defaults are bold and red.
    ''' </summary>
    Private _HighlightFontStyle As FontStyle = Drawing.FontStyle.Bold
    Private _HighlightFontColor As Color = Drawing.Color.Red

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#Region "Thread safety: Invoke commands on the user interface thread"
    ' Allows other threads to talk to this GUI in a thread-safe manner
    Public Shadows Sub UIThreadInvoke(ByVal d As [Delegate]) Implements Keyoti.RapidSpell.DialogViews.IDialogView.UIThreadInvoke
        ' Invoke needs a window handle to reach the UI thread. Before the handle is created, or
        ' after it is destroyed, the delegate is skipped: it does not run and no error is raised,
        ' so the caller cannot tell it was dropped.
        If MyBase.IsHandleCreated Then
            Me.Invoke(d)
        End If
    End Sub
    ''' <summary>
    ''' Same as the overload above, but passes the array to the delegate as its arguments; Invoke
    ''' blocks the calling thread until the UI thread has run the delegate.
    ''' </summary>
    Public Shadows Sub UIThreadInvoke(ByVal d As [Delegate], ByVal parameters As Object()) Implements Keyoti.RapidSpell.DialogViews.IDialogView.UIThreadInvoke
        If MyBase.IsHandleCreated Then
            Me.Invoke(d, parameters)
        End If
    End Sub

    ' Properties (get)
    Public Shadows Property Location() As Point Implements Keyoti.RapidSpell.DialogViews.IDialogView.Location
        Get
            ' The Shadows members in this region re-expose inherited Form members so that they can
            ' implement the interface; each one only forwards to the base form.
            Return MyBase.Location
        End Get
        Set(ByVal Value As Point)
            MyBase.Location = Value
        End Set
    End Property
    Public Shadows Sub Close() Implements Keyoti.RapidSpell.DialogViews.IDialogView.Close
        MyBase.Close()
    End Sub
    ''' <summary>
    ''' Overloads adds this parameterless Dispose beside the inherited ones so it can satisfy the
    ''' interface; after it runs, IsDisposed reports True.
    ''' </summary>
    Public Overloads Sub Dispose() Implements Keyoti.RapidSpell.DialogViews.IDialogView.Dispose
        MyBase.Dispose()
    End Sub
    Public Shadows ReadOnly Property IsDisposed() As Boolean Implements Keyoti.RapidSpell.DialogViews.IDialogView.IsDisposed
        Get
            Return MyBase.IsDisposed
        End Get
    End Property
    Public Shadows Sub Show() Implements Keyoti.RapidSpell.DialogViews.IDialogView.Show
        MyBase.Show()
    End Sub
    Public Shadows Property Visible() As Boolean Implements Keyoti.RapidSpell.DialogViews.IDialogView.Visible
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Visible = Value
        End Set
    End Property
    ''' <summary>
    ''' TryCast turns an owner that is not a window, or Nothing, into Nothing, so the dialog then
    ''' opens as the parameterless overload would instead of raising an error.
    ''' </summary>
    Public Shadows Function ShowDialog(ByVal owner As Object) As DialogResult Implements Keyoti.RapidSpell.DialogViews.IDialogView.ShowDialog
        Return MyBase.ShowDialog(TryCast(owner, IWin32Window))
    End Function
    Public Shadows Function ShowDialog() As DialogResult Implements Keyoti.RapidSpell.DialogViews.IDialogView.ShowDialog
        Return MyBase.ShowDialog()
    End Function

    Public Function ShowMessageBox(ByVal message As String, ByVal title As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon) As DialogResult Implements Keyoti.RapidSpell.DialogViews.IDialogView.ShowMessageBox
        ' Passing Me makes the message box owned by this dialog and modal over it, not over
        ' whatever window happens to be active.
        Return MessageBox.Show(Me, message, title, buttons, icon)
    End Function


#End Region

#Region "Event Handling"
    Public Event SpellingCheckCanceled As EventHandler(Of EventArgs) Implements Keyoti.RapidSpell.DialogViews.IDialogView.SpellingCheckCanceled

#End Region

#Region "Querytextbox"

    Public Property QueryTextBoxMultiline() As Boolean Implements Keyoti.RapidSpell.DialogViews.IDialogView.QueryTextBoxMultiline
        Get
            Return queryWordPane.Multiline
        End Get
        Set(ByVal Value As Boolean)
            queryWordPane.Multiline = Value
        End Set
    End Property
#Region "UndoButton"
    Public Property UndoButtonEnabled() As Boolean Implements Keyoti.RapidSpell.DialogViews.IDialogView.UndoButtonEnabled
        Get
            Return undoButton.Enabled
        End Get
        Set(ByVal Value As Boolean)
            undoButton.Enabled = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Length of the fixed text before the word and length of the fixed text after it. The tail is
    ''' counted back from the end, so it stays correct while the word between them grows or shrinks.
    ''' SetQuery writes both; the selection handler, the key handler and GetQueryCorrection read
    ''' them.
    ''' </summary>
    Private editableStart, editableEndFromEnd As Integer

    Public Sub SetQuery(ByVal beforeSentence As String, ByVal word As String, ByVal afterSentence As String) Implements Keyoti.RapidSpell.DialogViews.IDialogView.SetQuery

        ' The counts are stored before the text and selection change, because moving the selection
        ' raises SelectionChanged, and that handler clamps the selection with these values.
        Me.editableStart = beforeSentence.Length
        Me.editableEndFromEnd = afterSentence.Length

        queryWordPane.Text = beforeSentence + word + afterSentence
        ' Select only the word, so that the colour and font set next apply to it and not to the
        ' context around it.
        queryWordPane.Select(Me.editableStart, word.Length)

        queryWordPane.SelectionColor = HighlightFontColor
        ' The new Font copies the selection's current font but swaps in the highlight style.
        queryWordPane.SelectionFont = New Font(queryWordPane.SelectionFont, HighlightFontStyle)
        ' Collapse the selection to a caret at the start of the word and scroll it into view, so
        ' the user starts typing inside the editable range.
        queryWordPane.Select(Me.editableStart, 0)
        queryWordPane.ScrollToCaret()

    End Sub

    Public Function GetQueryCorrection() As String Implements Keyoti.RapidSpell.DialogViews.IDialogView.GetQueryCorrection
        ' The correction is whatever now lies between the fixed prefix and suffix. In the example,
        ' if the user replaces "teh" with "the", TextLength is 14 and this returns Substring(6, 14
        ' - 5 - 6) = "the". Substring throws if the prefix and suffix together come out longer
        ' than the text.
        Return queryWordPane.Text.Substring(Me.editableStart, Me.queryWordPane.TextLength - Me.editableEndFromEnd - Me.editableStart)
    End Function

    Public Property HighlightFontColor() As System.Drawing.Color Implements Keyoti.RapidSpell.DialogViews.IDialogView.HighlightFontColor
        Get
            Return _HighlightFontColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            _HighlightFontColor = Value
        End Set
    End Property

    Public Property HighlightFontStyle() As System.Drawing.FontStyle Implements Keyoti.RapidSpell.DialogViews.IDialogView.HighlightFontStyle
        Get
            Return _HighlightFontStyle
        End Get
        Set(ByVal Value As System.Drawing.FontStyle)
            _HighlightFontStyle = Value
        End Set
    End Property

    ''' <summary>
    ''' Keeps the caret and any selection inside the word. With text length 14 and counts 6 and 5,
    ''' the editable range is positions 6 to 9. A caret at 2 moves to 6, a caret at 12 moves to 9,
    ''' and a selection starting at 7 with length 5 is cut down to length 2.
    ''' </summary>
    Private Sub queryWordPane_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles queryWordPane.SelectionChanged
        If queryWordPane.SelectionStart < editableStart Then
            queryWordPane.SelectionStart = editableStart
        End If
        ' This and the next check compare against the current TextLength, so the limit follows the
        ' end of the word after each edit.
        If queryWordPane.TextLength - queryWordPane.SelectionStart < editableEndFromEnd Then
            queryWordPane.SelectionStart = queryWordPane.TextLength - editableEndFromEnd
        End If
        If queryWordPane.TextLength - (queryWordPane.SelectionStart + queryWordPane.SelectionLength) < editableEndFromEnd Then
            queryWordPane.SelectionLength = queryWordPane.TextLength - editableEndFromEnd - queryWordPane.SelectionStart
        End If

        ' Whatever is selected, or typed at the caret, takes the highlight colour and style, so
        ' characters typed into the word look the same as the original word.
        queryWordPane.SelectionColor = Me.HighlightFontColor
        queryWordPane.SelectionFont = New Font(queryWordPane.SelectionFont, Me.HighlightFontStyle)
    End Sub

    ''' <summary>
    ''' Blocks keys that would edit across the word's edges. Backspace with the caret at the word's
    ''' first position would delete the last character of the prefix. Delete at the word's end would
    ''' delete the first character of the suffix. Enter is always suppressed, so no line break can
    ''' enter the pane.
    ''' </summary>
    Private Sub queryWordPane_KeyDown(ByVal sender As Object, _
                                                    ByVal e As System.Windows.Forms.KeyEventArgs) Handles queryWordPane.KeyDown
        If e.KeyCode = Keys.Back AndAlso queryWordPane.SelectionStart = editableStart Then
            e.SuppressKeyPress = True
        End If
        If e.KeyCode = Keys.Delete AndAlso queryWordPane.TextLength - queryWordPane.SelectionStart = editableEndFromEnd Then
            e.SuppressKeyPress = True
        End If
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
        End If
    End Sub

#End Region

#Region "Not in dictionary label"
    Public Property NotInDictionaryLabelText() As String Implements Keyoti.RapidSpell.DialogViews.IDialogView.NotInDictionaryLabelText
        Get
            Return notInDictionaryLabel.Text
        End Get
        Set(ByVal Value As String)
            notInDictionaryLabel.Text = Value
        End Set
    End Property
#End Region

#Region "Suggestions list"
    Public Sub SuggestionsListDeselect() Implements Keyoti.RapidSpell.DialogViews.IDialogView.SuggestionsListDeselect
        ' Index -1 clears the selection, so SuggestionsListSelectedItem returns Nothing until the
        ' user picks again.
        suggestionsList.SelectedIndex = -1
    End Sub
    Public Property SuggestionsListEnabled() As Boolean Implements Keyoti.RapidSpell.DialogViews.IDialogView.SuggestionsListEnabled
        Get
            Return suggestionsList.Enabled
        End Get
        Set(ByVal Value As Boolean)
            suggestionsList.Enabled = Value
        End Set
    End Property
#End Region

#Region "Ignore button"
    Public Property IgnoreButtonText() As String Implements Keyoti.RapidSpell.DialogViews.IDialogView.IgnoreButtonText
        Get
            Return ignoreButton.Text
        End Get
        Set(ByVal Value As String)
            ignoreButton.Text = Value
        End Set
    End Property
#End Region

#Region "Ignore all button"
    Public Property IgnoreAllButtonText() As String Implements Keyoti.RapidSpell.DialogViews.IDialogView.IgnoreAllButtonText
        Get
            Return ignoreAllButton.Text
        End Get
        Set(ByVal Value As String)
            ignoreAllButton.Text = Value
        End Set
    End Property
#End Region

#Region "Add button"
    Public Property AddButtonText() As String Implements Keyoti.RapidSpell.DialogViews.IDialogView.AddButtonText
        Get
            Return addButton.Text
        End Get
        Set(ByVal Value As String)
            addButton.Text = Value
        End Set
    End Property
#End Region

#Region "Change button"
    Public Property ChangeButtonText() As String Implements Keyoti.RapidSpell.DialogViews.IDialogView.ChangeButtonText
        Get
            Return changeButton.Text
        End Get
        Set(ByVal Value As String)
            changeButton.Text = Value
        End Set
    End Property
#End Region

#Region "Change all button"

    Public Property ChangeAllButtonText() As String Implements Keyoti.RapidSpell.DialogViews.IDialogView.ChangeAllButtonText
        Get
            Return changeAllButton.Text
        End Get
        Set(ByVal Value As String)
            changeAllButton.Text = Value
        End Set
    End Property
#End Region

#Region "Cancel button"
    Public Property CancelButtonText() As String Implements Keyoti.RapidSpell.DialogViews.IDialogView.CancelButtonText
        Get
            Return cancelCheckButton.Text
        End Get
        Set(ByVal Value As String)
            cancelCheckButton.Text = Value
        End Set
    End Property
#End Region

#Region "User needs suggestions checkbox"
    Public Property SuggestionFinderCheckBoxText() As String Implements Keyoti.RapidSpell.DialogViews.IDialogView.SuggestionFinderCheckBoxText
        Get
            Return suggestionFinderCheckBox.Text
        End Get
        Set(ByVal Value As String)
            suggestionFinderCheckBox.Text = Value
        End Set
    End Property
#End Region

#Region "Enable buttons"
    Public Property IgnoreAllButtonEnabled() As Boolean Implements Keyoti.RapidSpell.DialogViews.IDialogView.IgnoreAllButtonEnabled
        Get
            Return ignoreAllButton.Enabled
        End Get
        Set(ByVal Value As Boolean)
            ignoreAllButton.Enabled = Value
        End Set
    End Property
    Public Property ChangeAllButtonEnabled() As Boolean Implements Keyoti.RapidSpell.DialogViews.IDialogView.ChangeAllButtonEnabled
        Get
            Return changeAllButton.Enabled
        End Get
        Set(ByVal Value As Boolean)
            changeAllButton.Enabled = Value
        End Set
    End Property
    Public Property AddButtonEnabled() As Boolean Implements Keyoti.RapidSpell.DialogViews.IDialogView.AddButtonEnabled
        Get
            Return addButton.Enabled
        End Get
        Set(ByVal Value As Boolean)
            addButton.Enabled = Value
        End Set
    End Property
    Public Property IgnoreButtonEnabled() As Boolean Implements Keyoti.RapidSpell.DialogViews.IDialogView.IgnoreButtonEnabled
        Get
            Return ignoreButton.Enabled
        End Get
        Set(ByVal Value As Boolean)
            ignoreButton.Enabled = Value
        End Set
    End Property
    Public Property ChangeButtonEnabled() As Boolean Implements Keyoti.RapidSpell.DialogViews.IDialogView.ChangeButtonEnabled
        Get
            Return changeButton.Enabled
        End Get
        Set(ByVal Value As Boolean)
            changeButton.Enabled = Value
        End Set
    End Property
    Public Property SuggestionFinderCheckBoxEnabled() As Boolean Implements Keyoti.RapidSpell.DialogViews.IDialogView.SuggestionFinderCheckBoxEnabled
        Get
            Return suggestionFinderCheckBox.Enabled
        End Get
        Set(ByVal Value As Boolean)
            suggestionFinderCheckBox.Enabled = Value
        End Set
    End Property
#End Region

#Region "Visible"
    Public Property AddButtonVisible() As Boolean Implements Keyoti.RapidSpell.DialogViews.IDialogView.AddButtonVisible
        Get
            Return addButton.Visible
        End Get
        Set(ByVal Value As Boolean)
            addButton.Visible = Value
        End Set
    End Property
#End Region

#Region "Select"
    Public Sub IgnoreButtonSelect() Implements Keyoti.RapidSpell.DialogViews.IDialogView.IgnoreButtonSelect
        ' Moves keyboard focus to the Ignore button.
        ignoreButton.Select()
    End Sub
#End Region

    Public Sub SuggestionsListClear() Implements Keyoti.RapidSpell.DialogViews.IDialogView.SuggestionsListClear
        ' Removing the data source empties the bound list; items are supplied only through
        ' SuggestionsListItems.
        suggestionsList.DataSource = Nothing
    End Sub

    Public ReadOnly Property SuggestionsListSelectedItem() As String Implements Keyoti.RapidSpell.DialogViews.IDialogView.SuggestionsListSelectedItem
        Get
            ' TryCast returns Nothing when no item is selected or when the selected item is not a
            ' String.
            Return TryCast(suggestionsList.SelectedItem, String)
        End Get
    End Property

    ''' <summary>
    ''' The list is filled by binding whatever object the caller passes in as its data source, not
    ''' by adding items one at a time.
    ''' </summary>
    Public Property SuggestionsListItems() As Object Implements Keyoti.RapidSpell.DialogViews.IDialogView.SuggestionsListItems
        Get
            Return suggestionsList.DataSource
        End Get
        Set(ByVal Value As Object)
            suggestionsList.DataSource = Value
        End Set
    End Property

#Region "Suggestions label"

    Public Property SuggestionsLabelText() As String Implements Keyoti.RapidSpell.DialogViews.IDialogView.SuggestionsLabelText
        Get
            Return suggestionsLabel.Text
        End Get
        Set(ByVal Value As String)
            suggestionsLabel.Text = Value
        End Set
    End Property
    Public Property SuggestionsLabelEnabled() As Boolean Implements Keyoti.RapidSpell.DialogViews.IDialogView.SuggestionsLabelEnabled
        Get
            Return suggestionsLabel.Enabled
        End Get
        Set(ByVal Value As Boolean)
            suggestionsLabel.Enabled = Value
        End Set
    End Property


#End Region

#Region "Suggestion finder checkbox"

    Public Property SuggestionFinderCheckBoxChecked() As Boolean Implements Keyoti.RapidSpell.DialogViews.IDialogView.SuggestionFinderCheckBoxChecked
        Get
            Return suggestionFinderCheckBox.Checked
        End Get
        Set(ByVal Value As Boolean)
            suggestionFinderCheckBox.Checked = Value
        End Set
    End Property
#End Region

#Region "Dialog title"
    Public Property Title() As String Implements Keyoti.RapidSpell.DialogViews.IDialogView.Title
        Get
            ' The dialog title is the form's own caption text.
            Return Me.Text
        End Get
        Set(ByVal Value As String)
            Me.Text = Value
        End Set
    End Property
#End Region

#Region "Options Button"
    Public Property ShowOptionsButton() As Boolean Implements Keyoti.RapidSpell.DialogViews.IDialogView.ShowOptionsButton
        Get
            Return optionsButton.Visible
        End Get
        Set(ByVal Value As Boolean)
            optionsButton.Visible = Value
        End Set
    End Property
#End Region

#Region "Undo button"
    Public Property ShowUndoButton() As Boolean Implements Keyoti.RapidSpell.DialogViews.IDialogView.ShowUndoButton
        Get
            Return undoButton.Visible
        End Get
        Set(ByVal Value As Boolean)
            undoButton.Visible = Value
        End Set
    End Property
    Public Property OptionsButtonText() As String Implements Keyoti.RapidSpell.DialogViews.IDialogView.OptionsButtonText
        Get
            Return optionsButton.Text
        End Get
        Set(ByVal Value As String)
            optionsButton.Text = Value
        End Set
    End Property
    Public Property UndoButtonText() As String Implements Keyoti.RapidSpell.DialogViews.IDialogView.UndoButtonText
        Get
            Return undoButton.Text
        End Get
        Set(ByVal Value As String)
            undoButton.Text = Value
        End Set
    End Property

#End Region

#Region "Register events"

    ''' <summary>
    ''' Wires each control and form event to the handler method with the same meaning. Calling this
    ''' twice with the same handler wires every method twice, so each event would then reach it
    ''' twice.
    ''' </summary>
    Public Sub RegisterEvents(ByVal handler As Keyoti.RapidSpell.DialogViews.IDialogViewEventHandler) Implements Keyoti.RapidSpell.DialogViews.IDialogView.RegisterEvents
        AddHandler queryWordPane.Enter, AddressOf handler.DialogView_QueryTextBoxEnter
        AddHandler suggestionFinderCheckBox.CheckedChanged, AddressOf handler.DialogView_UserNeedsSuggestionsChanged
        AddHandler Me.Load, AddressOf handler.DialogView_Load
        AddHandler ignoreButton.Click, AddressOf handler.DialogView_IgnoreButtonClick
        AddHandler ignoreAllButton.Click, AddressOf handler.DialogView_IgnoreAllButtonClick
        AddHandler addButton.Click, AddressOf handler.DialogView_AddButtonClick
        AddHandler changeButton.Click, AddressOf handler.DialogView_ChangeButtonClick
        AddHandler changeAllButton.Click, AddressOf handler.DialogView_ChangeAllButtonClick
        AddHandler cancelCheckButton.Click, AddressOf handler.DialogView_CancelButtonClick
        AddHandler queryWordPane.TextChanged, AddressOf handler.DialogView_QueryTextBoxTextChanged
        AddHandler suggestionsList.DoubleClick, AddressOf handler.DialogView_SuggestionsListDoubleClick
        AddHandler Me.Closing, AddressOf handler.DialogView_Closing
        AddHandler optionsButton.Click, AddressOf handler.DialogView_OptionsButtonClick
        AddHandler undoButton.Click, AddressOf handler.DialogView_UndoButtonClick
    End Sub

    ''' <summary>
    ''' Mirrors RegisterEvents entry for entry. Each RemoveHandler removes one registration of that
    ''' method on that handler object, so the two lists must change together whenever an event is
    ''' added or dropped.
    ''' </summary>
    Public Sub UnregisterEvents(ByVal handler As Keyoti.RapidSpell.DialogViews.IDialogViewEventHandler) Implements Keyoti.RapidSpell.DialogViews.IDialogView.UnregisterEvents
        RemoveHandler queryWordPane.Enter, AddressOf handler.DialogView_QueryTextBoxEnter
        RemoveHandler suggestionFinderCheckBox.CheckedChanged, AddressOf handler.DialogView_UserNeedsSuggestionsChanged
        RemoveHandler Me.Load, AddressOf handler.DialogView_Load
        RemoveHandler ignoreButton.Click, AddressOf handler.DialogView_IgnoreButtonClick
        RemoveHandler ignoreAllButton.Click, AddressOf handler.DialogView_IgnoreAllButtonClick
        RemoveHandler addButton.Click, AddressOf handler.DialogView_AddButtonClick
        RemoveHandler changeButton.Click, AddressOf handler.DialogView_ChangeButtonClick
        RemoveHandler changeAllButton.Click, AddressOf handler.DialogView_ChangeAllButtonClick
        RemoveHandler cancelCheckButton.Click, AddressOf handler.DialogView_CancelButtonClick
        RemoveHandler queryWordPane.TextChanged, AddressOf handler.DialogView_QueryTextBoxTextChanged
        RemoveHandler suggestionsList.DoubleClick, AddressOf handler.DialogView_SuggestionsListDoubleClick
        RemoveHandler Me.Closing, AddressOf handler.DialogView_Closing
        RemoveHandler optionsButton.Click, AddressOf handler.DialogView_OptionsButtonClick
        RemoveHandler undoButton.Click, AddressOf handler.DialogView_UndoButtonClick
    End Sub

#End Region

    Private Sub CustomGUIView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Copies the font of FormWorkspace so the dialog's text matches it. This handler is bound
        ' with Handles, so it runs on every Load whether or not RegisterEvents has attached a
        ' controller.
        Me.Font = My.Forms.FormWorkspace.Font
    End Sub
End Class
