Imports System.Collections.ObjectModel

Namespace MyCollections

    ''' <summary>
    ''' A generic list of items kept in the order they are added, read through the default
    ''' Item indexer and For Each.
    ''' </summary>
    Public Class TCollection(Of T)
        Inherits Collection(Of T)

    End Class

End Namespace
