Imports System.Collections.ObjectModel
''' <summary>
''' Owns its cells. Disposing the collection disposes every cell that is not Nothing and then
''' empties the list, so callers should not dispose the cells separately.
''' </summary>
Public Class CardTableCellCollection
    Inherits Collection(Of CardTableCell)
    Implements IDisposable

#Region " IDisposable Support "
    ' To detect redundant calls
    Private disposedValue As Boolean

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' Dispose managed resources.
                For Each objCell As CardTableCell In Me
                    ' Collection(Of T) accepts Nothing as an item, so empty slots are skipped
                    ' rather than dereferenced.
                    If _
                     objCell IsNot Nothing Then _
                     objCell.Dispose()
                Next
                ' Clear runs only after the For Each ends, because changing the list while it
                ' is being enumerated would throw.
                Me.Clear()

            End If
            ' Add code here to release the unmanaged resources shared
            ' by all instances of this class.

        End If

        ' Set even when disposing is False, so any later call does nothing.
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
