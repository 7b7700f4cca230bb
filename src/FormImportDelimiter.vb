''' <summary>
''' A dialog for choosing an import delimiter and pattern. On Load it restores the previous choices
''' from FormWorkspace.AppSettings. On OK it saves the combo indices back to those settings and
''' exposes the chosen values through the Delimiter and Pattern properties.
''' </summary>
Public Class FormImportDelimiter
    ''' <summary>
    ''' Stays "/" unless OK is clicked, because only ButtonOk_Click assigns Delimiter.
    ''' </summary>
    Private _delimiter As String = "/"
    Private _pattern As Integer

    Property Delimiter() As String
        Get
            Return _delimiter
        End Get
        Set(ByVal value As String)
            _delimiter = value
        End Set
    End Property
    Property Pattern() As Integer
        Get
            Return _pattern
        End Get
        Set(ByVal value As Integer)
            _pattern = value
        End Set
    End Property

    Private Sub FormImportDelimiter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Font = FormWorkspace.Font
        ' The settings store combo indices, not characters, so reordering the combo items changes
        ' what the saved values mean.
        ComboBoxEx1.SelectedIndex = FormWorkspace.AppSettings.ImportDelimiter
        ComboBoxEx2.SelectedIndex = FormWorkspace.AppSettings.ImportPattern
    End Sub

    Private Sub ButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        'save the user's choice of delimiter for next time they import
        FormWorkspace.AppSettings.ImportDelimiter = ComboBoxEx1.SelectedIndex
        FormWorkspace.AppSettings.ImportPattern = ComboBoxEx2.SelectedIndex


        ' Maps the index to a character. For example, index 4 gives a tab, and any other index,
        ' including -1 when nothing is selected, falls back to "|".
        Select Case ComboBoxEx1.SelectedIndex
            Case 0
                Delimiter = "|"
            Case 1
                Delimiter = "/"
            Case 2
                Delimiter = ","
            Case 3
                Delimiter = ";"
            Case 4
                Delimiter = vbTab
            Case Else 'old default
                Delimiter = "|"
        End Select
        ' Pattern is the raw combo index with no mapping.
        Pattern = ComboBoxEx2.SelectedIndex

    End Sub
End Class
