''' <summary>
''' One horizontal band of the grid, described only by its top edge and height. Cells belong to
''' columns, not to rows.
''' </summary>
Public Class CardTableRow
    Implements IDisposable
#Region " Fields "

    Private _height As Integer
    Private _top As Integer
#End Region
#Region " Properties "

    Public Overloads Property Height() As Integer
        Get
            Return _height
        End Get
        Set(ByVal value As Integer)
            _height = value
        End Set
    End Property

    Public Property Top() As Integer
        Get
            Return _top
        End Get
        Set(ByVal value As Integer)
            _top = value
        End Set
    End Property

#End Region

#Region " Constructor "

    ''' <summary>
    ''' The height and top are stored exactly as given, with no range check.
    ''' </summary>
    Public Sub New(ByVal height As Integer, ByVal top As Integer)
        Me.Height = height
        Me.Top = top
    End Sub

#End Region

#Region " IDisposable "
#Region " IDisposable Support "
    ' To detect redundant calls
    Private disposedValue As Boolean

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' disposedValue makes repeated Dispose calls harmless.
        If Not Me.disposedValue Then
            If disposing Then
                ' Dispose managed resources.

            End If
            ' Add code here to release the unmanaged resources shared
            ' by all instances of this class.

        End If

        ' Set even when disposing is False, so later calls do nothing.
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

#End Region
End Class
