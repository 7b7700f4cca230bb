Imports ZallaLor.RalraBex.MyCollections

Namespace Math

    ''' <summary>
    ''' One math item: its operands in Numbers, in the order the game reads them, and its answer
    ''' in Solution. Both exist from construction.
    ''' </summary>
    Public Class NumberGroup

        Private _numbers As New TCollection(Of Number)
        Private _solution As New Number

        Public ReadOnly Property Numbers() As TCollection(Of Number)
            Get
                Return _numbers
            End Get
        End Property

        Public ReadOnly Property Solution() As Number
            Get
                Return _solution
            End Get
        End Property

    End Class

End Namespace
