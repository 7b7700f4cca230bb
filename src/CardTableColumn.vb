''' <summary>
''' One vertical strip of the grid. All of its cells are built in the constructor and stored top
''' to bottom, so Cells(0) is the top row.
''' </summary>
Public Class CardTableColumn
    Implements IDisposable

#Region " Fields "

    Private _index As Integer
    Private _width As Integer
    Private _left As Integer
    Private _cells As New CardTableCellCollection

#End Region

#Region " Properties "

    Public Property Index() As Integer
        Get
            Return _index
        End Get
        Set(ByVal value As Integer)
            _index = value
        End Set
    End Property

    Public Overloads Property Width() As Integer
        Get
            Return _width
        End Get
        Set(ByVal value As Integer)
            _width = value
        End Set
    End Property

    Public Property Left() As Integer
        Get
            Return _left
        End Get
        Set(ByVal value As Integer)
            _left = value
        End Set
    End Property

    Public ReadOnly Property Cells() As CardTableCellCollection
        Get
            Return _cells
        End Get
    End Property

#End Region

#Region " Constructor "

    Public Sub New(ByVal index As Integer, _
        ByVal width As Integer, _
        ByVal left As Integer, _
        ByVal gridTop As Integer, _
        ByVal numberOfRows As Integer, _
        ByVal rowHeight As Integer, _
        ByVal cardItems As CardItemProperties)
        ' Index is set before the loop because each cell is given Me.Index as its column
        ' number.
        Me.Index = index
        Me.Width = width
        Me.Left = left
        Dim objCell As CardTableCell
        ' Each cell starts where the previous one ended. With gridTop 100, rowHeight 40 and
        ' three rows, the cell tops are 100, 140 and 180.
        Dim cellTop As Integer = gridTop
        ' If numberOfRows is zero or negative, the loop does not run and the column has no
        ' cells.
        For rowIndex As Integer = 0 To numberOfRows - 1
            objCell = _
                New CardTableCell( _
                left, _
                cellTop, _
                width, _
                rowHeight, _
                Me.Index, _
                rowIndex, _
                cardItems)

            Me.Cells.Add(objCell)
            cellTop += rowHeight
        Next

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
                _cells.Dispose()
            End If
            ' Add code here to release the unmanaged resources shared
            ' by all instances of this class.

        End If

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
