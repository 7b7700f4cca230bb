Imports System.Collections.ObjectModel

''' <summary>
''' The item columns of a game file from the earlier version.
''' </summary>
Public Class LegacyDataColumnCollection
    Inherits Collection(Of LegacyDataColumn)
End Class

''' <summary>
''' One column of items from the earlier version.
''' </summary>
Public Class LegacyDataColumn

    Private _dataItems As New Collection(Of LegacyDataItem)

    Public ReadOnly Property DataItems() As Collection(Of LegacyDataItem)
        Get
            Return _dataItems
        End Get
    End Property

End Class

''' <summary>
''' An item of the earlier version: the answer and the question that calls it.
''' </summary>
Public Class LegacyDataItem

    Private _answer As String = String.Empty
    Private _question As String = String.Empty

    Public Property Answer() As String
        Get
            Return _answer
        End Get
        Set(ByVal value As String)
            _answer = value
        End Set
    End Property

    Public Property Question() As String
        Get
            Return _question
        End Get
        Set(ByVal value As String)
            _question = value
        End Set
    End Property

End Class
