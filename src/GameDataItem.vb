''' <summary>
''' One item of a game: the answer and clue shown on cards and call sheets, an optional picture,
''' the card column it is limited to ("Any" or "1" to "7"), and whether it takes part in the game.
''' </summary>
Public Class GameDataItem

    Private _active As Boolean
    Private _answer As String = String.Empty
    Private _clue As String = String.Empty
    Private _picture As Image
    Private _selectedColumn As String = "Any"
    Private _tag As String = String.Empty

    <System.ComponentModel.Browsable(True)> _
    Public Property Active() As Boolean
        Get
            Return _active
        End Get
        Set(ByVal value As Boolean)
            _active = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property Answer() As String
        Get
            Return _answer
        End Get
        Set(ByVal value As String)
            _answer = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property Clue() As String
        Get
            Return _clue
        End Get
        Set(ByVal value As String)
            _clue = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property Picture() As Image
        Get
            Return _picture
        End Get
        Set(ByVal value As Image)
            _picture = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property SelectedColumn() As String
        Get
            Return _selectedColumn
        End Get
        Set(ByVal value As String)
            _selectedColumn = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property Tag() As String
        Get
            Return _tag
        End Get
        Set(ByVal value As String)
            _tag = value
        End Set
    End Property

End Class
