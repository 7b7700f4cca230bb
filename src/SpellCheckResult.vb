''' <summary>
''' The outcome of the spelling dialog for one piece of text.
''' </summary>
Public Class SpellCheckResult

    Private _canceled As Boolean
    Private _checkedText As String = String.Empty

    ''' <summary>
    ''' True when the user cancelled the dialog.
    ''' </summary>
    Public Property Canceled() As Boolean
        Get
            Return _canceled
        End Get
        Set(ByVal value As Boolean)
            _canceled = value
        End Set
    End Property

    ''' <summary>
    ''' The text with the user's corrections.
    ''' </summary>
    Public Property CheckedText() As String
        Get
            Return _checkedText
        End Get
        Set(ByVal value As String)
            _checkedText = value
        End Set
    End Property

End Class
