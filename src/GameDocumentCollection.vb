' Collection of UGameDoc objects that stamps each item with its position when it is added, finds
' an item by ID, and disposes every item when the collection is disposed.
Imports System
Imports System.Collections.ObjectModel

Public Class GameDocumentCollection
  Inherits Collection(Of UGameDoc)
  Implements IDisposable

  Public Overloads Sub Add(ByVal item As UGameDoc)

    If item Is Nothing Then
      Throw New ArgumentNullException("item")
    End If
    MyBase.Add(item)
    ' Index is the item's position at the moment it is added.
    item.Index = MyBase.Count - 1
  End Sub

  ''' <summary>
  ''' Linear search by ID; the first match is returned, or Nothing when none matches.
  ''' </summary>
  Default Public Overloads ReadOnly Property Item(ByVal id As Long) As UGameDoc

    Get
      For Each game As UGameDoc In Me
        If game.ID = id Then
          Return game
        End If
      Next
      Return Nothing
    End Get
  End Property

#Region "IDisposable Support"

  Private disposedValue As Boolean ' To detect redundant calls

  ' IDisposable
  Protected Overridable Sub Dispose(ByVal disposing As Boolean)
    ' Items are disposed and the list cleared only on the first call with disposing True; later
    ' calls do nothing.
    If Not Me.disposedValue Then
      If disposing Then
        For Each game As UGameDoc In Me
          If game IsNot Nothing Then
            game.Dispose()
          End If
        Next
        Me.Clear()
      End If
    End If
    Me.disposedValue = True
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub

#End Region

End Class
