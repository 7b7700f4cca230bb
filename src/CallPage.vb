''' <summary>
''' The cells of one call sheet page.
''' </summary>
Public Class CallPageCellCollection
    Inherits System.Collections.ObjectModel.Collection(Of CallPageCell)
    Implements IDisposable

#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Dim objCell As CallPageCell
                For Each objCell In Me
                    If objCell IsNot Nothing Then objCell.Dispose()
                Next
                Me.Clear()
            End If
        End If
        Me.disposedValue = True
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class

''' <summary>
''' One call sheet page: the page header and footer of the card sheet pages, and between them the
''' call cells stacked down the page in columns. All positions are unzoomed page units.
''' </summary>
Public Class CallPage
    Implements IDisposable

    Private _index As Integer
    Public Property Index() As Integer
        Get
            Return _index
        End Get
        Set(ByVal Value As Integer)
            _index = Value
        End Set
    End Property

    Private _header As PageHeader
    Public Property Header() As PageHeader
        Get
            Return _header
        End Get
        Set(ByVal Value As PageHeader)
            _header = Value
        End Set
    End Property

    Private _footer As PageFooter
    Public Property Footer() As PageFooter
        Get
            Return _footer
        End Get
        Set(ByVal Value As PageFooter)
            _footer = Value
        End Set
    End Property

    Private _cells As New CallPageCellCollection
    Public ReadOnly Property Cells() As CallPageCellCollection
        Get
            Return _cells
        End Get
    End Property

    Private _cellsTop As Integer
    ''' <summary>
    ''' The top of the cell area, below the header.
    ''' </summary>
    Public ReadOnly Property CellsTop() As Integer
        Get
            Return _cellsTop
        End Get
    End Property

    Private _cellsHeight As Integer
    ''' <summary>
    ''' The height of the cell area, between the header and the footer.
    ''' </summary>
    Public ReadOnly Property CellsHeight() As Integer
        Get
            Return _cellsHeight
        End Get
    End Property

    ''' <summary>
    ''' Builds the header at the inner top and the footer at the inner bottom, as CardPage does;
    ''' the cells are added by CallPageCollection.LayOut.
    ''' </summary>
    Public Sub New(ByVal innerPageDimensions As PageDimensions, _
    ByVal headerProperties As PageHeaderProperties, _
    ByVal footerProperties As PageFooterProperties, _
    ByVal pageNumber As Integer)
        Me.Header = New PageHeader(innerPageDimensions.Left, _
        innerPageDimensions.Top, innerPageDimensions.Width, _
        headerProperties, pageNumber)
        Me.Footer = New PageFooter(innerPageDimensions.Left, _
        innerPageDimensions.Top + innerPageDimensions.Height, _
        innerPageDimensions.Width, footerProperties, pageNumber)
        _cellsTop = innerPageDimensions.Top + Me.Header.Height
        _cellsHeight = innerPageDimensions.Height - Me.Header.Height - Me.Footer.Height
    End Sub

    ''' <summary>
    ''' Draws the header, the cells and the footer with one shared StringFormat, as CardPage.Draw
    ''' does. The caller paints the paper.
    ''' </summary>
    Public Sub Draw(ByVal objGraphics As Graphics, ByVal zoom As Single, _
    ByVal leftOffset As Integer, ByVal topOffset As Integer)
        Dim objStringFormat As StringFormat = CType(StringFormat.GenericDefault.Clone(), StringFormat)
        objStringFormat.FormatFlags = StringFormatFlags.NoClip
        objStringFormat.Alignment = StringAlignment.Near
        objStringFormat.LineAlignment = StringAlignment.Near
        objGraphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
        objGraphics.SmoothingMode = Drawing.Drawing2D.SmoothingMode.HighQuality
        If Not Me.Header Is Nothing Then
            Me.Header.Draw(objGraphics, zoom, leftOffset, topOffset, objStringFormat)
        End If
        For Each objCell As CallPageCell In Me.Cells
            objCell.Draw(objGraphics, zoom, leftOffset, topOffset, objStringFormat)
        Next
        If Not Me.Footer Is Nothing Then
            Me.Footer.Draw(objGraphics, zoom, leftOffset, topOffset, objStringFormat)
        End If
        objStringFormat.Dispose()
    End Sub

#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Me._cells.Dispose()
            End If
        End If
        Me.disposedValue = True
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class

''' <summary>
''' The pages of a call sheet.
''' </summary>
Public Class CallPageCollection
    Inherits System.Collections.ObjectModel.Collection(Of CallPage)
    Implements IDisposable

    ''' <summary>
    ''' Columns of cells across a page.
    ''' </summary>
    Public Const PageColumns As Integer = 3
    ''' <summary>
    ''' The gap between two columns, as between the cards of a card sheet.
    ''' </summary>
    Private Const ColumnPadding As Integer = 25
    ''' <summary>
    ''' The space above and below the text or picture of a cell.
    ''' </summary>
    Private Const CellPadding As Integer = 4

    Public Overloads Sub Add(ByVal item As CallPage)
        If item Is Nothing Then
            Throw New ArgumentNullException("item")
        End If
        MyBase.Add(item)
        item.Index = Me.Count - 1
    End Sub

    ''' <summary>
    ''' A picture game is one whose items have pictures and no clues: its call sheet shows the
    ''' pictures.
    ''' </summary>
    Public Shared Function IsPictureGame(ByVal gameData As GameDataCollection) As Boolean
        If gameData.Count = 0 Then Return False
        For Each item As GameDataItem In gameData
            If item.Picture Is Nothing Then Return False
            If item.Clue IsNot Nothing AndAlso item.Clue.Trim() <> String.Empty Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Replaces the pages with one cell for each item, in the items' order: the clue in a text
    ''' cell, or the picture in a picture cell for a picture game. The cells are stacked down the
    ''' first column of the page, then the next, and a new page begins when the last column is
    ''' full. There is always at least one page.
    ''' </summary>
    Public Sub LayOut(ByVal gameData As GameDataCollection, ByVal properties As CallSheetProperties, _
    ByVal innerPageDimensions As PageDimensions)
        For Each oldPage As CallPage In Me
            oldPage.Dispose()
        Next
        Me.Clear()

        Dim pictureGame As Boolean = IsPictureGame(gameData)
        ' Padding is added before dividing, so the last column ends at the right edge of the inner
        ' page, as in CardPage.BuildPage.
        Dim columnWidth As Integer = CInt((innerPageDimensions.Width + ColumnPadding) / PageColumns)
        Dim cellWidth As Integer = columnWidth - ColumnPadding

        Dim page As CallPage = AddPage(innerPageDimensions, properties)
        Dim column As Integer = 0
        Dim top As Integer = page.CellsTop
        For Each item As GameDataItem In gameData
            Dim cell As CallPageCell
            If pictureGame Then
                cell = New CallPageImageCell(CellPadding, CellPadding, cellWidth, item.Picture, properties)
            Else
                Dim clue As String = item.Clue
                If clue Is Nothing Then clue = String.Empty
                cell = New CallPageTextCell(CellPadding, CellPadding, cellWidth, clue, properties)
            End If

            ' A cell that does not fit below the last one starts the next column, or the next
            ' page after the last column. A column always takes its first cell, even one taller
            ' than the page.
            If top > page.CellsTop AndAlso top + cell.Height > page.CellsTop + page.CellsHeight Then
                column += 1
                If column = PageColumns Then
                    page = AddPage(innerPageDimensions, properties)
                    column = 0
                End If
                top = page.CellsTop
            End If

            cell.Left = innerPageDimensions.Left + column * columnWidth
            cell.Top = top
            page.Cells.Add(cell)
            top += cell.Height
        Next
    End Sub

    Private Function AddPage(ByVal innerPageDimensions As PageDimensions, ByVal properties As CallSheetProperties) As CallPage
        Dim page As New CallPage(innerPageDimensions, properties.HeaderProperties, properties.FooterProperties, Me.Count + 1)
        Me.Add(page)
        Return page
    End Function

#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Dim objCallPage As CallPage
                For Each objCallPage In Me
                    If objCallPage IsNot Nothing Then objCallPage.Dispose()
                Next
                Me.Clear()
            End If
        End If
        Me.disposedValue = True
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
