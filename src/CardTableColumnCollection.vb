Imports System.Collections.ObjectModel
''' <summary>
''' Owns its columns. Disposing the collection disposes every column that is not Nothing and
''' then empties the list.
''' </summary>
Public Class CardTableColumnCollection
    Inherits Collection(Of CardTableColumn)
    Implements IDisposable

#Region " IDisposable Support "
    ' To detect redundant calls
    Private disposedValue As Boolean

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' Dispose managed resources.
                For Each objColumn As CardTableColumn In Me
                    ' Collection(Of T) allows Nothing items, so those are skipped.
                    If _
                     objColumn IsNot Nothing Then _
                     objColumn.Dispose()
                Next
                ' Clear runs only after enumeration finishes, because modifying the list
                ' inside the For Each would invalidate the enumerator.
                Me.Clear()

            End If
            ' Add code here to release the unmanaged resources shared
            ' by all instances of this class.

        End If

        ' Marked as disposed whatever the disposing flag is, so repeat calls do nothing.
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
