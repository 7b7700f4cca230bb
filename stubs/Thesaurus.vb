' Stand-in for Keyoti Thesaurus (namespace Keyoti.Thesaurus.Windows). Written from the calls that
' Schoolhouse Bingo makes: synonyms of the word at the caret of a text box, as menu items or in a
' dialog, read from MyThes data (th_en_US_v2.dat with its .idx, as Debian's mythes-en-us has them).
Imports System.ComponentModel
Imports System.IO
Imports System.Linq
Imports System.Text

Namespace Keyoti.Thesaurus.Windows

    Public Class DefaultDialogFormProvider
    End Class

    Public Class DefaultThesaurusControlProvider
    End Class

    ''' <summary>
    ''' Looks up the word at the caret of TextBoxBase and puts a chosen synonym in its place.
    ''' </summary>
    Public Class Thesaurus
        Inherits Component

        ''' <summary>The MyThes data file read when no other is given.</summary>
        Friend Const DefaultDataFile As String = "/usr/share/mythes/th_en_US_v2.dat"

        Private Shared _index As Dictionary(Of String, Long)
        Private _textBoxBase As TextBoxBase
        Private _dialogForm As ThesaurusDialog

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public Property TextBoxBase() As TextBoxBase
            Get
                Return _textBoxBase
            End Get
            Set(ByVal value As TextBoxBase)
                _textBoxBase = value
            End Set
        End Property

        Public Property DialogFormProvider As DefaultDialogFormProvider
        Public Property ThesaurusControlProvider As DefaultThesaurusControlProvider
        Public Property TextBoxBases As TextBoxBase()
        Public Property ThirdPartyTextComponent As Object
        Public Property ThirdPartyTextComponents As Object()

        ''' <summary>The dialog that ShowDialog shows; set its position and font before.</summary>
        Public ReadOnly Property DialogForm() As Form
            Get
                If _dialogForm Is Nothing OrElse _dialogForm.IsDisposed Then _dialogForm = New ThesaurusDialog
                Return _dialogForm
            End Get
        End Property

        ''' <summary>
        ''' The word around position in text (letters, apostrophes and hyphens inside it), and
        ''' its start: { word, start }. The word is empty when none touches the position.
        ''' </summary>
        Public Function GetWord(ByVal position As Integer, ByVal text As String) As Object()
            If text Is Nothing Then text = String.Empty
            If position < 0 OrElse position > text.Length Then Throw New ArgumentOutOfRangeException("position")
            Dim start As Integer = position
            While start > 0 AndAlso IsWordChar(text, start - 1)
                start -= 1
            End While
            Dim finish As Integer = position
            While finish < text.Length AndAlso IsWordChar(text, finish)
                finish += 1
            End While
            Return New Object() {text.Substring(start, finish - start), start}
        End Function

        ''' <summary>
        ''' Menu items with synonyms of the word at the caret of TextBoxBase; a click puts the
        ''' synonym in place of the word. Nothing when there is no word or no synonym.
        ''' </summary>
        Public Function GetSuggestionToolStripItems() As ToolStripItem()
            Dim box As TextBoxBase = _textBoxBase
            Dim wordInfo As Object() = GetWord(box.SelectionStart, box.Text)
            Dim word As String = CStr(wordInfo(0))
            Dim start As Integer = CInt(wordInfo(1))
            Dim synonyms As List(Of String) = FindSynonyms(word)
            If synonyms.Count = 0 Then Return Nothing
            Dim items As New List(Of ToolStripItem)
            For Each synonym As String In synonyms.GetRange(0, System.Math.Min(15, synonyms.Count))
                Dim replacement As String = synonym
                items.Add(New ToolStripMenuItem(synonym, Nothing, Sub(sender, e) Replace(box, start, word.Length, replacement)))
            Next
            Return items.ToArray
        End Function

        ''' <summary>
        ''' Shows the synonyms of the word at the caret of TextBoxBase; Replace puts the chosen
        ''' one in place of the word.
        ''' </summary>
        Public Function ShowDialog() As DialogResult
            Dim box As TextBoxBase = _textBoxBase
            Dim wordInfo As Object() = GetWord(box.SelectionStart, box.Text)
            Dim word As String = CStr(wordInfo(0))
            Dim dialog As ThesaurusDialog = DirectCast(DialogForm, ThesaurusDialog)
            dialog.SetWord(word, FindSynonyms(word))
            Dim result As DialogResult = dialog.ShowDialog()
            If result = DialogResult.OK AndAlso dialog.Replacement <> String.Empty Then
                Replace(box, CInt(wordInfo(1)), word.Length, dialog.Replacement)
            End If
            Return result
        End Function

        Private Shared Sub Replace(ByVal box As TextBoxBase, ByVal start As Integer, ByVal length As Integer, ByVal replacement As String)
            box.Select(start, length)
            box.SelectedText = replacement
        End Sub

        Private Shared Function IsWordChar(ByVal text As String, ByVal index As Integer) As Boolean
            Dim c As Char = text(index)
            If Char.IsLetter(c) Then Return True
            ' An apostrophe or hyphen belongs to a word only between two letters.
            Return (c = "'"c OrElse c = "-"c) AndAlso index > 0 AndAlso index + 1 < text.Length _
                AndAlso Char.IsLetter(text(index - 1)) AndAlso Char.IsLetter(text(index + 1))
        End Function

        ''' <summary>
        ''' Synonyms of the word in all its meanings: the meanings' own words first, then similar,
        ''' related and broader terms; antonyms are left out.
        ''' </summary>
        Friend Shared Function FindSynonyms(ByVal word As String) As List(Of String)
            Dim result As New List(Of String)
            Dim offset As Long
            If word = String.Empty OrElse Not GetIndex().TryGetValue(word.ToLower, offset) Then Return result
            Dim related As New List(Of String)
            Using reader As New StreamReader(DefaultDataFile, Encoding.UTF8)
                reader.BaseStream.Seek(offset, SeekOrigin.Begin)
                Dim header As String() = reader.ReadLine.Split("|"c)
                For meaning As Integer = 1 To CInt(header(1))
                    Dim fields As String() = reader.ReadLine.Split("|"c)
                    For Each field As String In fields.Skip(1)
                        Dim note As Integer = field.IndexOf(" (")
                        If field.EndsWith("(antonym)") Then Continue For
                        Dim term As String = If(note > 0, field.Substring(0, note), field)
                        If term.ToLower = word.ToLower Then Continue For
                        Dim list As List(Of String) = If(note > 0, related, result)
                        If Not list.Contains(term) Then list.Add(term)
                    Next
                Next
            End Using
            result.AddRange(related.Where(Function(term) Not result.Contains(term)))
            Return result
        End Function

        ''' <summary>The .idx beside the data file: each entry's word and byte offset.</summary>
        Private Shared Function GetIndex() As Dictionary(Of String, Long)
            If _index Is Nothing Then
                Dim index As New Dictionary(Of String, Long)
                Dim indexFile As String = Path.ChangeExtension(DefaultDataFile, ".idx")
                If File.Exists(indexFile) Then
                    ' The first two lines are the encoding and the entry count.
                    For Each line As String In File.ReadLines(indexFile, Encoding.UTF8).Skip(2)
                        Dim bar As Integer = line.LastIndexOf("|"c)
                        If bar > 0 Then index(line.Substring(0, bar)) = CLng(line.Substring(bar + 1))
                    Next
                End If
                _index = index
            End If
            Return _index
        End Function

    End Class

    ''' <summary>
    ''' The thesaurus dialog: the word looked up, its synonyms, and the word to put in its place.
    ''' </summary>
    Friend Class ThesaurusDialog
        Inherits Form

        Private WithEvents _synonyms As New ListBox
        Private _wordLabel As New Label
        Private _replaceWith As New TextBox
        Private _replaceButton As New Button
        Private _cancelButton As New Button

        Public Sub New()
            Me.Text = "Thesaurus"
            Me.ClientSize = New Size(300, 280)
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            _wordLabel.SetBounds(10, 10, 280, 20)
            _synonyms.SetBounds(10, 35, 280, 170)
            Dim label As New Label With {.Text = "Replace with:"}
            label.SetBounds(10, 215, 90, 20)
            _replaceWith.SetBounds(100, 212, 190, 20)
            _replaceButton.SetBounds(130, 245, 75, 25)
            _replaceButton.Text = "Replace"
            _replaceButton.DialogResult = DialogResult.OK
            _cancelButton.SetBounds(215, 245, 75, 25)
            _cancelButton.Text = "Cancel"
            _cancelButton.DialogResult = DialogResult.Cancel
            Me.Controls.AddRange(New Control() {_wordLabel, _synonyms, label, _replaceWith, _replaceButton, _cancelButton})
            Me.AcceptButton = _replaceButton
            Me.CancelButton = _cancelButton
        End Sub

        Public Sub SetWord(ByVal word As String, ByVal synonyms As List(Of String))
            _wordLabel.Text = If(synonyms.Count = 0, "No synonyms found for: ", "Synonyms of: ") & word
            _synonyms.DataSource = synonyms
            _replaceWith.Text = If(synonyms.Count = 0, String.Empty, synonyms(0))
        End Sub

        Public ReadOnly Property Replacement() As String
            Get
                Return _replaceWith.Text.Trim
            End Get
        End Property

        Private Sub Synonyms_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _synonyms.SelectedIndexChanged
            If _synonyms.SelectedItem IsNot Nothing Then _replaceWith.Text = _synonyms.SelectedItem.ToString
        End Sub

        Private Sub Synonyms_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles _synonyms.DoubleClick
            Me.DialogResult = DialogResult.OK
        End Sub

    End Class

End Namespace
