''' <summary>
''' Looks up synonyms of the word at the caret of its text box, through the thesaurus component.
''' Replace puts the chosen synonym in place of that word.
''' </summary>
Public Class FormThesaurus

    Private _synonymItems As ToolStripItem()

    Private Sub FormThesaurus_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Font = FormWorkspace.Font
        Me.Thesaurus1.TextBoxBase = Me.TextBoxWord
    End Sub

    Private Sub ButtonLookUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLookUp.Click
        Me.ListBoxSynonyms.Items.Clear()
        _synonymItems = Me.Thesaurus1.GetSuggestionToolStripItems
        If _synonymItems Is Nothing Then
            Me.LabelSynonyms.Text = "No synonyms found."
        Else
            Me.LabelSynonyms.Text = "Synonyms:"
            For Each item As ToolStripItem In _synonymItems
                Me.ListBoxSynonyms.Items.Add(item.Text)
            Next
            Me.ListBoxSynonyms.SelectedIndex = 0
        End If
    End Sub

    Private Sub ButtonReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReplace.Click, ListBoxSynonyms.DoubleClick
        If Me.ListBoxSynonyms.SelectedIndex < 0 Then Exit Sub
        ' Each item replaces the word it was made for.
        _synonymItems(Me.ListBoxSynonyms.SelectedIndex).PerformClick()
        Me.ListBoxSynonyms.Items.Clear()
        Me.TextBoxWord.Focus()
    End Sub

End Class
