' Lays out one bingo card as an optional header strip above a grid of rows and columns, and draws
' it onto a Graphics at a given zoom and offset. The constructor fixes every coordinate in
' unzoomed units: it places the header, gives the remaining height to the grid, and builds equal
' rows and columns, passing each column what it needs for its cells. Draw scales those stored
' values and paints the background, border, lines, header and cells in that order, and may add a
' banner when printing. CardTableCollection holds the tables and disposes each one with itself.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing.Imaging
Imports System.Drawing
Imports ZallaLor.RalraBex.Enumerations

''' <summary>
''' Stores the properties for a table used to display and print bingo cards
''' </summary>
Public Class CardTable
    Implements IDisposable

#Region "Instance Variables"
    'sizes and dimensions
    Private _index As Integer
    Private _width As Integer
    Private _height As Integer
    Private _top As Integer
    Private _left As Integer
    ''' <summary>
    ''' GridTop and GridHeight cover only the grid below the header. With no header they equal Top
    ''' and Height.
    ''' </summary>
    Private _gridTop As Integer
    Private _gridHeight As Integer

    'collections
    Private _cells As New CardTableCellCollection
    Private _rows As New CardTableRowCollection
    Private _columns As New CardTableColumnCollection

    'grid properties
    Private _borderWidth As Integer = 1
    Private _borderColor As Color = Color.Black
    Private _linesWidth As Integer = 1
    Private _linesColor As Color = Color.Black
    Private _backgroundColor As Color = Color.Black
    ''' <summary>
    ''' When True, vertical lines start at the second row, so the first row stays one undivided
    ''' strip.
    ''' </summary>
    Private m_columnHeaderBoxVisible As Boolean

    'header
    Private _header As CardTableHeader

    'evaluation flag
    Private _canPrintForLimited As Boolean = True
#End Region

#Region "Public Properties"

    'sizes and dimensions
    Public Property Index() As Integer
        Get
            Return _index
        End Get
        Set(ByVal value As Integer)
            _index = value
        End Set
    End Property
    Public Property Width() As Integer
        Get
            Return _width
        End Get
        Set(ByVal value As Integer)
            _width = value
        End Set
    End Property
    Public Property Height() As Integer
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
    Public Property Left() As Integer
        Get
            Return _left
        End Get
        Set(ByVal value As Integer)
            _left = value
        End Set
    End Property
    Public Property GridTop() As Integer
        Get
            Return _gridTop
        End Get
        Set(ByVal value As Integer)
            _gridTop = value
        End Set
    End Property
    Public Property GridHeight() As Integer
        Get
            Return _gridHeight
        End Get
        Set(ByVal value As Integer)
            _gridHeight = value
        End Set
    End Property

    'collections
    Public ReadOnly Property Cells() As CardTableCellCollection
        Get
            Return _cells
        End Get
    End Property
    Public ReadOnly Property Rows() As CardTableRowCollection
        Get
            Return _rows
        End Get
    End Property
    Public ReadOnly Property Columns() As CardTableColumnCollection
        Get
            Return _columns
        End Get
    End Property

    'grid properties
    Public Property BorderWidth() As Integer
        Get
            Return _borderWidth
        End Get
        Set(ByVal value As Integer)
            _borderWidth = value
        End Set
    End Property
    Public Property BorderColor() As Color
        Get
            Return _borderColor
        End Get
        Set(ByVal value As Color)
            _borderColor = value
        End Set
    End Property
    Public Property LinesWidth() As Integer
        Get
            Return _linesWidth
        End Get
        Set(ByVal value As Integer)
            _linesWidth = value
        End Set
    End Property
    Public Property LinesColor() As Color
        Get
            Return _linesColor
        End Get
        Set(ByVal value As Color)
            _linesColor = value
        End Set
    End Property
    Public Property BackgroundColor() As Color
        Get
            Return _backgroundColor
        End Get
        Set(ByVal value As Color)
            _backgroundColor = value
        End Set
    End Property

    'header
    Public Property Header() As CardTableHeader
        Get
            Return _header
        End Get
        Set(ByVal value As CardTableHeader)
            _header = value
        End Set
    End Property

    'evaluation flag
    Public Property CanPrintForLimited() As Boolean
        Get
            Return _canPrintForLimited
        End Get
        Set(ByVal value As Boolean)
            _canPrintForLimited = value
        End Set
    End Property

#End Region

#Region "New"
    ''' <summary>
    ''' New: creates cells, rows, columns and populates the appropriate collections
    ''' </summary>
    Public Sub New(ByVal index As Integer, ByVal numberOfColumns As Integer, ByVal numberOfRows As Integer, _
        ByVal top As Integer, ByVal left As Integer, ByVal height As Integer, ByVal width As Integer, _
        ByVal itemProperties As CardItemProperties, _
        ByVal gridProperties As CardGridProperties, _
        ByVal headerProperties As CardHeaderProperties, _
        ByVal cardNumber As Integer, ByVal columnHeaderBoxVisible As Boolean)

        'sets the position and size of the card
        Me.Index = index
        Me.Top = top
        Me.Left = left
        Me.Height = height
        Me.Width = width

        'sets the grid properties
        Me.BorderWidth = gridProperties.CardBorder.LineWidth
        ' gridProperties and headerProperties are used without a check, so neither may be Nothing.
        Me.BorderColor = gridProperties.CardBorder.Color
        Me.LinesWidth = gridProperties.CardLines.LineWidth
        Me.LinesColor = gridProperties.CardLines.Color
        Me.BackgroundColor = gridProperties.BackgroundColor
        Me.m_columnHeaderBoxVisible = columnHeaderBoxVisible

        Dim cellHeight As Integer
        Dim cellWidth As Integer
        Dim myColumn As CardTableColumn
        Dim headerHeight As Integer
        Dim buildingTop As Integer
        Dim buildingLeft As Integer

        'creates the card header
        If headerProperties.Visible Then
            Header = New CardTableHeader(headerProperties, cardNumber, Me.Left, Me.Top, Me.Width)
            ' The extra 2 leaves a gap between header and grid. With the header hidden,
            ' headerHeight stays 0.
            headerHeight = (Header.Height + 2)
        End If

        'sets local values for the grid
        Me.GridTop = Me.Top + headerHeight
        ' Example: Top 100, Height 300 and a 28-unit header give headerHeight 30, GridTop 130 and
        ' GridHeight 270.
        Me.GridHeight = Me.Height - headerHeight
        buildingTop = Me.GridTop
        buildingLeft = Me.Left

        Dim row As CardTableRow
        ' Integer / Integer gives a Double, and CInt rounds half to even. So 270 over 4 rows gives
        ' 67.5, then 68, and the rows end 2 units past the grid, while 250 over 3 columns gives 83
        ' and ends 1 unit short. Zero rows or columns gives an infinite quotient, and CInt throws
        ' OverflowException.
        cellHeight = CInt(Me.GridHeight / numberOfRows)
        cellWidth = CInt(Me.Width / numberOfColumns)

        'creates the rows
        For index = 0 To numberOfRows - 1
            ' A row only records its top and height. buildingTop advances by cellHeight, so each
            ' row starts where the previous one ended.
            row = New CardTableRow(cellHeight, buildingTop)
            Rows.Add(row)
            buildingTop += cellHeight
        Next

        'creates the columns
        For index = 0 To numberOfColumns - 1
            ' The column gets its left edge, the grid top, the row count, the cell height and the
            ' item properties, and its cells are what Draw later walks.
            myColumn = New CardTableColumn(index, cellWidth, buildingLeft, Me.GridTop, numberOfRows, cellHeight, itemProperties)
            Columns.Add(myColumn)
            buildingLeft += cellWidth
        Next
    End Sub
#End Region

#Region "Draw"
    ''' <summary>
    ''' Draws the table onto the page
    ''' </summary>
    Public Sub Draw(ByVal myGraphics As Graphics, ByVal zoom As Single, ByVal leftOffset As Integer, _
            ByVal topOffset As Integer, ByVal myStringFormat As StringFormat, _
            ByVal drawToPrinter As Boolean, ByVal doNumbering As Boolean)

        Dim solidBrush As New SolidBrush(Me.BackgroundColor)
        Dim pen As Pen
        Dim penWidth As Single
        Dim myLeft As Single
        Dim myRight As Single
        Dim myTop As Single
        Dim myBottom As Single = 0
        Dim myWidth As Integer
        Dim myHeight As Integer

        ' Every stored value is converted as value * zoom - offset. For Left 100, zoom 1.5 and
        ' leftOffset 20, the card edge lands at 130.
        penWidth = Me.BorderWidth * zoom
        pen = New Pen(Me.BorderColor, penWidth)

        'draws the background and border
        myLeft = Me.Left * zoom - leftOffset
        myTop = Me.GridTop * zoom - topOffset
        myWidth = CInt(Me.Width * zoom)
        myHeight = CInt(Me.GridHeight * zoom)
        ' Fill and border cover only the grid, from GridTop down, not the header strip. The border
        ' is drawn after the fill so the fill does not hide it.
        myGraphics.FillRectangle(solidBrush, myLeft, myTop, myWidth, myHeight)
        myGraphics.DrawRectangle(pen, myLeft, myTop, myWidth, myHeight)
        solidBrush.Dispose()

        'redefines the pen
        penWidth = Me.LinesWidth * zoom
        pen.Dispose()
        pen = New Pen(Me.LinesColor, penWidth)

        'draws the horizontal row boundaries
        For rowIndex As Integer = 1 To Me.Rows.Count - 1
            myLeft = Me.Left * zoom - leftOffset
            myRight = (Me.Left + Me.Width) * zoom - leftOffset
            myTop = Me.Rows.Item(rowIndex).Top * zoom - topOffset
            myBottom = Me.Rows.Item(rowIndex).Top * zoom - topOffset
            myGraphics.DrawLine(pen, myLeft, myTop, myRight, myBottom)
        Next

        'draws the beginning line for the columns
        Dim myColumnBegin As Integer
        ' With the box on, vertical lines start at Rows(1).Top, which needs at least two rows.
        ' Otherwise they start at Rows(0).Top, the grid top.
        If Me.m_columnHeaderBoxVisible = True Then
            myColumnBegin = 1
        Else
            myColumnBegin = 0
        End If

        'draws the vertical column boundaries
        For columnIndex As Integer = 1 To Me.Columns.Count - 1
            ' Column 0's left edge is the border, so lines start at column 1 and run down to
            ' GridTop + GridHeight.
            myLeft = Me.Columns.Item(columnIndex).Left * zoom - leftOffset
            myRight = Me.Columns.Item(columnIndex).Left * zoom - leftOffset
            myTop = Me.Rows.Item(myColumnBegin).Top * zoom - topOffset
            myBottom = (Me.GridTop + Me.GridHeight) * zoom - topOffset
            myGraphics.DrawLine(pen, myLeft, myTop, myRight, myBottom)
        Next
        pen.Dispose()

        'draws the header
        If Not Me.Header Is Nothing Then
            ' Header and cells are drawn after the lines, so their contents sit on top of the
            ' grid.
            Me.Header.Draw(myGraphics, zoom, leftOffset, topOffset, myStringFormat)
        End If

        'draws the cells
        For Each tableColumn As CardTableColumn In Me.Columns
            ' Cells are reached through each column's own Cells, not through this table's Cells
            ' property.
            For Each tableCell As CardTableCell In tableColumn.Cells
                tableCell.Draw(myGraphics, zoom, leftOffset, topOffset, myStringFormat)
            Next
        Next

        'if draws to printer, then check the evaluation flag
        'for the number of items per sheet. We don't want this card.
        If drawToPrinter = True _
                AndAlso GlobalVariables.MyGlobalVariables.Limited = True _
                AndAlso Me.CanPrintForLimited = False Then
            ' The banner is drawn only on printer output, and only when the global Limited setting
            ' is True and this card's CanPrintForLimited is False.
            Me.DrawEvaluationBanner(myGraphics, leftOffset, topOffset, myStringFormat)
        End If
    End Sub
#End Region

#Region "DrawEvaluationBanner"
    ''' <summary>
    ''' Draws the evaluation banner on top of a card
    ''' </summary>
    Public Sub DrawEvaluationBanner(ByVal graphics As Graphics, ByVal leftOffset As Integer, ByVal topOffset As Integer, ByVal myStringFormat As StringFormat)
        If graphics Is Nothing Then
            Throw New ArgumentNullException("graphics")
        End If

        Dim solidBrush As SolidBrush = Nothing
        Dim myFont As Font = Nothing
        Dim myString As String
        ' Integer division sets the size from the width alone: a width of 250 gives 12.
        Dim myFontSize As Single = Me.Width \ 20
        Dim myX As Integer
        Dim myY As Integer
        Dim h As Integer
        Dim w As Integer
        Dim bannerRectangle As Rectangle

        Try
            solidBrush = New SolidBrush(Color.LimeGreen)
            myFont = FontUtilities.GetSafeFont("Arial", myFontSize, FontStyle.Regular)
            ' This changes the StringFormat the caller passed in, which stays centered after the
            ' call.
            myStringFormat.Alignment = StringAlignment.Center
            myStringFormat.LineAlignment = StringAlignment.Center

            ' The banner spans the whole card, header included, because it uses Top and Height
            ' rather than the grid values.
            myX = Me.Left - leftOffset
            myY = Me.Top - topOffset
            w = Me.Width
            h = Me.Height

            bannerRectangle = New Rectangle(myX, myY, w, h)
            myString = "SCHOOLHOUSE BINGO LIMITED"
            graphics.DrawString(myString, myFont, solidBrush, bannerRectangle, myStringFormat)
        Finally
            If Not solidBrush Is Nothing Then
                solidBrush.Dispose()
            End If
            If Not myFont Is Nothing Then
                myFont.Dispose()
            End If
        End Try
    End Sub
#End Region

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' Nothing is released here. The call only marks the table as disposed.
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region

End Class

''' <summary>
''' A strongly-typed collection of CardTables
''' </summary>
Public Class CardTableCollection
    Inherits System.Collections.ObjectModel.Collection(Of CardTable)
    Implements IDisposable

    Public Sub New()
        MyBase.New()
    End Sub

    ' To detect redundant calls
    Private disposedValue As Boolean

    ' IDisposable
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' Each non-Nothing table is disposed, then the list is emptied. A second call does
                ' nothing because of disposedValue.
                For Each cardTable As CardTable In Me
                    If Not cardTable Is Nothing Then cardTable.Dispose()
                Next
                Me.Clear()
            End If

        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
