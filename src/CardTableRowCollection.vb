Imports System.Collections.ObjectModel
''' <summary>
''' Owns its rows. Disposing the collection disposes every row that is not Nothing and then
''' empties the list.
''' </summary>
Public Class CardTableRowCollection
    Inherits Collection(Of CardTableRow)
    Implements IDisposable

#Region " IDisposable Support "
    ' To detect redundant calls
    Private disposedValue As Boolean

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' Dispose managed resources.
                For Each objRow As CardTableRow In Me
                    ' Collection(Of T) accepts Nothing, so empty entries are skipped.
                    If _
                     objRow IsNot Nothing Then _
                     objRow.Dispose()
                Next
                ' Clear runs only after the For Each completes, because clearing during
                ' enumeration would throw.
                Me.Clear()

            End If
            ' Add code here to release the unmanaged resources shared
            ' by all instances of this class.

        End If

        ' Set regardless of disposing, so any further call does nothing.
        Me.disposedValue = True
    End Sub

    ' Visual Basic adds this code to add the ability to dispose of unshared
    ' resources by calling the Dispose method of the base class.
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region
End Class
