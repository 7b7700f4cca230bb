' Builds and draws printable sheets of cards, and holds the settings that shape them. A CardPage
' takes the inner page area, puts a header at its top and a footer at its bottom, and splits the
' space between them into CardPageColumn strips. Each strip holds CardPageCell rectangles, and
' each cell gets one CardTable, with card numbers assigned along the way. Draw then paints the
' header, the tables and the footer onto a Graphics. CardSheetProperties gathers the nested
' settings objects, fills a property grid with their categories, and writes or reads them as
' nested XML elements, using the global Limited flag to choose between two card size objects in
' all three of these paths.
Imports System.Xml
Imports VisualHint.SmartPropertyGrid
''' <summary>
''' A rectangle on the page, in the units of the page dimensions given to CardPage, plus its column
''' and row position in the page grid.
''' </summary>
Public Class CardPageCell
    Implements IDisposable

    Private _text As String
    Public Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal Value As String)
            _text = Value
        End Set
    End Property

    Private _width As Integer
    Public Property Width() As Integer
        Get
            Return _width
        End Get
        Set(ByVal Value As Integer)
            _width = Value
        End Set
    End Property

    Private _height As Integer
    Public Property Height() As Integer
        Get
            Return _height
        End Get
        Set(ByVal Value As Integer)
            _height = Value
        End Set
    End Property

    Private _top As Integer
    Public Property Top() As Integer
        Get
            Return _top
        End Get
        Set(ByVal Value As Integer)
            _top = Value
        End Set
    End Property

    Private _left As Integer
    Public Property Left() As Integer
        Get
            Return _left
        End Get
        Set(ByVal Value As Integer)
            _left = Value
        End Set
    End Property

    ''' <summary>
    ''' Row and column positions are 0-based: CardPageColumn numbers rows from 0 and passes its own
    ''' Index as the column for every cell it makes.
    ''' </summary>
    Private _rowIndex As Integer
    Public Property RowIndex() As Integer
        Get
            Return _rowIndex
        End Get
        Set(ByVal Value As Integer)
            _rowIndex = Value
        End Set
    End Property

    Private _columnIndex As Integer
    Public Property ColumnIndex() As Integer
        Get
            Return _columnIndex
        End Get
        Set(ByVal Value As Integer)
            _columnIndex = Value
        End Set
    End Property

    ''' <summary>
    ''' Stores the values exactly as given, with no checks, so zero or negative sizes pass straight
    ''' through to the card tables built on the cell.
    ''' </summary>
    Public Sub New(ByVal left As Integer, ByVal top As Integer, _
    ByVal width As Integer, ByVal height As Integer, _
    ByVal columnIndex As Integer, ByVal rowIndex As Integer)
        Me.Left = left
        Me.Top = top
        Me.Width = width
        Me.Height = height
        Me.ColumnIndex = columnIndex
        Me.RowIndex = rowIndex
    End Sub

#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The cell holds nothing to release, so disposing only sets the flag, and repeated calls
        ' do nothing further.
        If Not Me.disposedValue Then
            If disposing Then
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
''' Owns its cells: disposing the collection disposes every non-null cell and then empties the list.
''' </summary>
Public Class CardPageCellCollection
    Inherits System.Collections.ObjectModel.Collection(Of CardPageCell)
    Implements IDisposable


#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Dim objCell As CardPageCell
                For Each objCell In Me
                    ' Entries that are Nothing are skipped, because Collection(Of T) accepts null
                    ' items.
                    If objCell IsNot Nothing Then objCell.Dispose()
                Next
                ' Clearing after the loop rather than inside it keeps the For Each enumerator
                ' valid, since changing the list during enumeration throws.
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
''' One vertical strip of the page grid: its cells share the column's Left and Width and are stacked
''' downward with equal heights.
''' </summary>
Public Class CardPageColumn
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

    Private _width As Integer
    Public Property Width() As Integer
        Get
            Return _width
        End Get
        Set(ByVal Value As Integer)
            _width = Value
        End Set
    End Property

    Private _left As Integer
    Public Property Left() As Integer
        Get
            Return _left
        End Get
        Set(ByVal Value As Integer)
            _left = Value
        End Set
    End Property

    ''' <summary>
    ''' Created together with the column, so Cells is never Nothing; only the constructor fills it.
    ''' </summary>
    Private _cells As New CardPageCellCollection
    Public ReadOnly Property Cells() As CardPageCellCollection
        Get
            Return _cells
        End Get
    End Property

    ''' <summary>
    ''' Builds numberOfRows cells starting at top, each rowHeight tall. For example, top 100,
    ''' rowHeight 308 and three rows give cells whose tops are 100, 408 and 716. A numberOfRows of
    ''' zero or less leaves Cells empty, because the loop's upper bound is then below 0.
    ''' </summary>
    Public Sub New(ByVal index As Integer, ByVal width As Integer, _
    ByVal left As Integer, ByVal top As Integer, _
    ByVal numberOfRows As Integer, ByVal rowHeight As Integer)
        Me.Index = index
        Me.Width = width
        Me.Left = left
        Dim objColumnCell As CardPageCell
        Dim intTop As Integer = top
        Dim intRow As Integer
        For intRow = 0 To numberOfRows - 1
            ' Uses Me.Index, which is set just above, so every cell in this column reports the
            ' same ColumnIndex.
            objColumnCell = New CardPageCell(left, intTop, _
            width, rowHeight, Me.Index, intRow)
            Me.Cells.Add(objColumnCell)
            ' Cells touch edge to edge here; the visible gap between cards comes only from
            ' BuildCardTables shrinking each table.
            intTop = intTop + rowHeight
        Next
    End Sub

#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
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
''' Follows the same ownership rule as the cell collection: disposing it disposes each non-null
''' column and then clears the list.
''' </summary>
Public Class PageColumnCollection
    Inherits System.Collections.ObjectModel.Collection(Of CardPageColumn)
    Implements IDisposable


#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Dim objColumn As CardPageColumn
                For Each objColumn In Me
                    If objColumn IsNot Nothing Then objColumn.Dispose()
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
''' One printed sheet, made of a header, a footer, a grid of columns and cells, and one CardTable
''' per cell. The constructor does all the layout; Draw afterwards only paints what was built.
''' </summary>
Public Class CardPage
    Implements IDisposable

    Private _intIndex As Integer
    Public Property Index() As Integer
        Get
            Return _intIndex
        End Get
        Set(ByVal Value As Integer)
            _intIndex = Value
        End Set
    End Property

    ''' <summary>
    ''' Tables are appended in the order BuildCardTables visits the cells, so a table's position in
    ''' this list equals the index it was constructed with.
    ''' </summary>
    Private _cardTables As New CardTableCollection
    Public ReadOnly Property CardTables() As CardTableCollection
        Get
            Return _cardTables
        End Get
    End Property

    ''' <summary>
    ''' Filled by BuildPage and then read by BuildCardTables, so it has to be populated first.
    ''' </summary>
    Private _columns As New PageColumnCollection
    Public ReadOnly Property Columns() As PageColumnCollection
        Get
            Return _columns
        End Get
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

    ''' <summary>
    ''' cardNumbering is passed ByRef. It comes in as the last number used and leaves as the number
    ''' of this page's last card, so a caller building pages one after another can pass the same
    ''' variable each time and keep the numbering running across sheets.
    ''' </summary>
    Public Sub New(ByVal innerPageDimensions As PageDimensions, _
    ByVal pageRows As Integer, ByVal pageCols As Integer, _
    ByVal cardColumns As Integer, ByVal cardRows As Integer, _
    ByVal itemProperties As CardItemProperties, _
    ByVal gridProperties As CardGridProperties, _
    ByVal headerProperties As PageHeaderProperties, _
    ByVal footerProperties As PageFooterProperties, _
    ByVal pageNumber As Integer, _
    ByVal cardHeader As CardHeaderProperties, _
    ByRef cardNumbering As Integer, _
    ByVal columnHeaderBoxVisible As Boolean)
        ' The header is built first because its Height is only known after construction, and that
        ' height decides where the card area begins.
        Me.Header = New PageHeader(innerPageDimensions.Left, _
        innerPageDimensions.Top, innerPageDimensions.Width, _
        headerProperties, pageNumber)
        Dim intHeaderHeight As Integer = Me.Header.Height

        ' The footer is anchored at the bottom edge of the inner area, and its Height is then
        ' subtracted from the space left for the cards.
        Dim intFooterTop As Integer = innerPageDimensions.Top + _
        innerPageDimensions.Height
        Me.Footer = New PageFooter(innerPageDimensions.Left, _
        intFooterTop, innerPageDimensions.Width, footerProperties, _
        pageNumber)
        Dim intFooterHeight As Integer = Me.Footer.Height

        Dim intTop As Integer = innerPageDimensions.Top + intHeaderHeight
        Dim intLeft As Integer = innerPageDimensions.Left
        Dim intWidth As Integer = innerPageDimensions.Width
        ' The card area is whatever remains between header and footer. For example, an inner
        ' height of 1000 with a header of 80 and a footer of 60 leaves 860, starting 80 below the
        ' inner top.
        Dim intHeight As Integer = (innerPageDimensions.Height - _
            intHeaderHeight - intFooterHeight)
        ' This is the same 25 units that BuildCardTables trims from each cell. Keeping the two
        ' values equal is what makes the last card in a row or column end at the card area's far
        ' edge.
        Dim intPadding As Integer = 25

        ' Order matters: BuildCardTables walks Me.Columns, so calling it before BuildPage would
        ' create no tables at all.
        Me.BuildPage(pageCols, pageRows, intTop, intLeft, _
        intHeight, intWidth, intPadding)

        Me.BuildCardTables(cardColumns, cardRows, itemProperties, _
        gridProperties, cardHeader, cardNumbering, columnHeaderBoxVisible)
    End Sub

    ''' <summary>
    ''' Divides the card area into equal columns and rows. The padding is added to the span before
    ''' dividing, so that once each card later loses the same padding, gaps appear only between
    ''' cards. For example, width 700 with padding 25 and 3 columns gives a column width of 242 (725
    ''' / 3 = 241.67). The third card then ends 2 × 242 + 242 − 25 = 701 units past the left edge,
    ''' which is about the full 700.
    ''' </summary>
    Private Sub BuildPage(ByVal numberOfColumns As Integer, _
    ByVal numberOfRows As Integer, ByVal top As Integer, _
    ByVal left As Integer, ByVal height As Integer, ByVal width As Integer, _
    ByVal padding As Integer)
        Dim objPageColumn As CardPageColumn
        Dim intLeft As Integer = left
        ' The / operator divides as Double, and CInt rounds half to even, so 2.5 becomes 2. A zero
        ' count gives an infinite quotient, which CInt rejects with an OverflowException.
        Dim intColWidth As Integer = CInt((width + padding) / numberOfColumns)
        Dim intRowHeight As Integer = CInt((height + padding) / numberOfRows)
        Dim intColumn As Integer
        For intColumn = 0 To numberOfColumns - 1
            objPageColumn = New CardPageColumn(intColumn, _
            intColWidth, intLeft, top, numberOfRows, intRowHeight)
            Me.Columns.Add(objPageColumn)
            ' Columns are placed left to right with no gap between them; the spacing between cards
            ' comes from the padding alone.
            intLeft = intLeft + intColWidth
        Next
    End Sub

    ''' <summary>
    ''' Creates one CardTable in every cell of every column. Each table is 25 units smaller than its
    ''' cell in both height and width so that neighbouring cards stay apart, and each gets the next
    ''' card number.
    ''' </summary>
    Private Sub BuildCardTables(ByVal cardColumns As Integer, _
    ByVal cardRows As Integer, ByVal itemProperties As CardItemProperties, _
    ByVal gridProperties As CardGridProperties, _
    ByVal headerProperties As CardHeaderProperties, _
    ByRef cardNumbering As Integer, _
    ByVal columnHeaderBoxVisible As Boolean)
        Dim objColumnCell As CardPageCell
        Dim objCardTable As CardTable
        Dim intColumns As Integer = cardColumns
        Dim intRows As Integer
        ' A visible column header box adds one table row, so a 5 by 5 card with the box shown is
        ' built as 5 columns by 6 rows.
        If columnHeaderBoxVisible Then
            intRows = cardRows + 1
        Else
            intRows = cardRows
        End If
        Dim intPadding As Integer = 25
        ' Sheet numbering restarts from 0 on every page, so the first card here is number 1. Any
        ' other numbering mode continues from the value the caller passed in.
        If headerProperties.Numbering = _
        Enumerations.NumberingEnumeration.Sheet Then
            cardNumbering = 0
        End If
        Dim objColumn As CardPageColumn
        ' Visits cells column by column, top to bottom within each column. On a page of 2 columns
        ' by 3 rows with numbering starting at 0, the left column gets cards 1 to 3 and the right
        ' column gets cards 4 to 6.
        For Each objColumn In Me.Columns
            For Each objColumnCell In objColumn.Cells
                cardNumbering = cardNumbering + 1
                ' CardTables.Count, taken before the Add, gives each table its 0-based position in
                ' the list.
                objCardTable = New CardTable(Me.CardTables.Count, intColumns, intRows, _
                objColumnCell.Top, _
                objColumnCell.Left, _
                objColumnCell.Height - intPadding, _
                objColumnCell.Width - intPadding, itemProperties, _
                gridProperties, headerProperties, cardNumbering, _
                columnHeaderBoxVisible)
                Me.CardTables.Add(objCardTable)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Paints the page onto the given Graphics. It clears the surface to white and prepares one
    ''' shared StringFormat, then draws the header, every card table and the footer in that order,
    ''' so later parts paint over earlier ones wherever they overlap. The zoom and both offsets are
    ''' passed unchanged to every part.
    ''' </summary>
    Public Sub Draw(ByVal objGraphics As Graphics, ByVal zoom As Single, _
    ByVal leftOffset As Integer, ByVal topOffset As Integer, _
    ByVal drawToPrinter As Boolean)
        Dim blnDrawCardBorder As Boolean
        ' GenericDefault below is GDI+'s shared format, which is not the page's to dispose.
        Dim objStringFormat As StringFormat
        ' Clearing first ensures that nothing drawn on this Graphics before the call stays visible
        ' beneath the page.
        objGraphics.Clear(Color.White)
        If drawToPrinter Then
            ' NoClip lets text run past its layout rectangle instead of being cut off. Printer and
            ' screen output end up with the same text and smoothing settings.
            objStringFormat = StringFormat.GenericDefault
            objStringFormat.FormatFlags = StringFormatFlags.NoClip
            objGraphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            objGraphics.SmoothingMode = _
            Drawing.Drawing2D.SmoothingMode.HighQuality
        Else
            objStringFormat = StringFormat.GenericDefault
            objStringFormat.FormatFlags = StringFormatFlags.NoClip
            objGraphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            objGraphics.SmoothingMode = _
            Drawing.Drawing2D.SmoothingMode.HighQuality
        End If
        ' Near alignment on both axes puts text at the start of its line and at the top of its
        ' layout rectangle.
        objStringFormat.Alignment = StringAlignment.Near
        objStringFormat.LineAlignment = StringAlignment.Near
        If Not Me.Header Is Nothing Then
            Me.Header.Draw(objGraphics, zoom, leftOffset, _
            topOffset, objStringFormat)
        End If
        ' The border flag becomes True whenever the page has any tables. With no tables the loop
        ' below draws nothing, so every table that is drawn receives True.
        If Me.CardTables.Count > 0 Then
            blnDrawCardBorder = True
        End If
        Dim objCardTable As CardTable
        For Each objCardTable In Me.CardTables
            objCardTable.Draw(objGraphics, zoom, leftOffset, _
            topOffset, objStringFormat, drawToPrinter, blnDrawCardBorder)
        Next
        If Not Me.Footer Is Nothing Then
            Me.Footer.Draw(objGraphics, zoom, leftOffset, _
            topOffset, objStringFormat)
        End If
    End Sub

#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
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
''' Keeps pages in the order they were added, and Add below records each page's position in its
''' Index.
''' </summary>
Public Class CardPageCollection
    Inherits System.Collections.ObjectModel.Collection(Of CardPage)
    Implements IDisposable

    ''' <summary>
    ''' Rejects Nothing before adding, so that Index can safely be set on the item afterwards. Index
    ''' is assigned only here; removing or inserting pages leaves the other pages' Index values
    ''' unchanged.
    ''' </summary>
    Public Overloads Sub Add(ByVal item As CardPage)
        If item Is Nothing Then
            Throw New ArgumentNullException("item")
        End If
        MyBase.Add(item)
        ' Count after the add, minus one, is the new item's 0-based position; for example, the
        ' third page added gets Index 2.
        item.Index = Me.Count - 1
    End Sub

#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Dim objCardPage As CardPage
                ' Disposes each non-null page and then clears the list, leaving the collection
                ' empty.
                For Each objCardPage In Me
                    If objCardPage IsNot Nothing Then objCardPage.Dispose()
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
''' Root of the card sheet settings. Each category lives in its own settings object, and this class
''' decides the order in which those objects appear in the property grid and in the saved XML, and
''' disposes them along with itself.
''' </summary>
Public Class CardSheetProperties
    Implements IDisposable

    ''' <summary>
    ''' Defaults to 70; zoom is not one of the items that GetProperties adds to the grid.
    ''' </summary>
    Private _zoom As Integer = 70
    Public Property Zoom() As Integer
        Get
            Return _zoom
        End Get
        Set(ByVal Value As Integer)
            _zoom = Value
        End Set
    End Property

    Private _pageSettings As New MyPageSettings
    Public Property PageSettings() As MyPageSettings
        Get
            Return _pageSettings
        End Get
        Set(ByVal Value As MyPageSettings)
            _pageSettings = Value
        End Set
    End Property

    Private _headerProperties As New PageHeaderProperties
    Public Property HeaderProperties() As PageHeaderProperties
        Get
            Return _headerProperties
        End Get
        Set(ByVal Value As PageHeaderProperties)
            _headerProperties = Value
        End Set
    End Property

    Private _footerProperties As New PageFooterProperties
    Public Property FooterProperties() As PageFooterProperties
        Get
            Return _footerProperties
        End Get
        Set(ByVal Value As PageFooterProperties)
            _footerProperties = Value
        End Set
    End Property

    Private _cardSheetLayout As New CardSheetLayoutProperties
    Public Property CardSheetLayout() As CardSheetLayoutProperties
        Get
            Return _cardSheetLayout
        End Get
        Set(ByVal Value As CardSheetLayoutProperties)
            _cardSheetLayout = Value
        End Set
    End Property

    Private _cardSize As New CardSizeProperties
    Public Property CardSize() As CardSizeProperties
        Get
            Return _cardSize
        End Get
        Set(ByVal Value As CardSizeProperties)
            _cardSize = Value
        End Set
    End Property

    Private _cardSizeLimited As New CardSizePropertiesLimited
    Public Property CardSizeLimited() As CardSizePropertiesLimited
        Get
            Return _cardSizeLimited
        End Get
        Set(ByVal Value As CardSizePropertiesLimited)
            _cardSizeLimited = Value
        End Set
    End Property

    Private _cardItems As New CardItemProperties
    Public Property CardItems() As CardItemProperties
        Get
            Return _cardItems
        End Get
        Set(ByVal Value As CardItemProperties)
            _cardItems = Value
        End Set
    End Property

    Private _freeCell As New FreeCellProperties
    Public Property FreeCell() As FreeCellProperties
        Get
            Return _freeCell
        End Get
        Set(ByVal Value As FreeCellProperties)
            _freeCell = Value
        End Set
    End Property

    Private _columnHeaders As New CardColumnHeaderProperties
    Public Property ColumnHeaders() As CardColumnHeaderProperties
        Get
            Return _columnHeaders
        End Get
        Set(ByVal Value As CardColumnHeaderProperties)
            _columnHeaders = Value
        End Set
    End Property

    Private _cardHeader As New CardHeaderProperties
    Public Property CardHeader() As CardHeaderProperties
        Get
            Return _cardHeader
        End Get
        Set(ByVal Value As CardHeaderProperties)
            _cardHeader = Value
        End Set
    End Property

    Private _cardGrid As New CardGridProperties
    Public Property CardGrid() As CardGridProperties
        Get
            Return _cardGrid
        End Get
        Set(ByVal Value As CardGridProperties)
            _cardGrid = Value
        End Set
    End Property

    ''' <summary>
    ''' Fills the grid one category at a time, and the order of these calls decides the order in
    ''' which the categories are appended.
    ''' </summary>
    Public Sub GetProperties(ByVal propGrid As PropertyGrid)
        If propGrid Is Nothing Then
            Throw New ArgumentNullException("propGrid")
        End If
        ' Nothing is passed as the parent. The categories shown here add themselves at the root,
        ' and CardSheetLayout hands its own category to CardLayout instead.
        Dim propParentCategory As PropertyEnumerator = Nothing
        Me.CardSheetLayout.GetProperties(propGrid, propParentCategory)
        ' Only one of the two card size objects is shown, chosen by the global Limited flag. The
        ' same flag also picks which object is written and read below.
        If GlobalVariables.MyGlobalVariables.Limited = True Then
            Me.CardSizeLimited.GetProperties(propGrid, propParentCategory)
        Else
            Me.CardSize.GetProperties(propGrid, propParentCategory)
        End If
        Me.CardItems.GetProperties(propGrid, propParentCategory)
        Me.FreeCell.GetProperties(propGrid, propParentCategory)
        Me.ColumnHeaders.GetProperties(propGrid, propParentCategory)
        Me.CardGrid.GetProperties(propGrid, propParentCategory)
        Me.CardHeader.GetProperties(propGrid, propParentCategory)
    End Sub

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Writes one CardSheetOptions element holding this object's own values, followed by one
    ''' section per settings object, and returns the writer so calls can be chained. If the writer
    ''' is Nothing, nothing is written and Nothing is returned.
    ''' </summary>
    Public Function WriteProperties(ByVal writer As XmlTextWriter) _
    As XmlTextWriter
        If Not writer Is Nothing Then
            writer.WriteStartElement( _
            "CardSheetOptions", "http://www.bingocards.example")
            ' Reassigning the returned writer after every step keeps all later sections on
            ' whatever writer each helper hands back.
            writer = XmlUtilities.WriteProperties(writer, Me, String.Empty)
            writer = Me.CardSheetLayout.WriteProperties(writer)
            writer = Me.CardItems.WriteProperties(writer)
            writer = Me.FreeCell.WriteProperties(writer)
            ' Only the size object chosen by Limited is saved, so a file holds just one of the two
            ' size sections.
            If GlobalVariables.MyGlobalVariables.Limited = True Then
                writer = Me.CardSizeLimited.WriteProperties(writer)
            Else
                writer = Me.CardSize.WriteProperties(writer)
            End If
            writer = Me.ColumnHeaders.WriteProperties(writer)
            writer = Me.CardHeader.WriteProperties(writer)
            writer = Me.CardGrid.WriteProperties(writer)
            ' The header and footer settings take their element names as arguments, unlike the
            ' other sections.
            writer = Me.HeaderProperties.WriteProperties(writer, "HeaderProperties")
            writer = Me.FooterProperties.WriteProperties(writer, "FooterProperties")
            writer = Me.PageSettings.WriteProperties(writer)
            ' Closed only after all the sections, so every section is nested inside
            ' CardSheetOptions.
            writer.WriteEndElement()
        End If
        Return writer
    End Function

    ''' <summary>
    ''' Reverses WriteProperties. It first reads this object's own values, then has each settings
    ''' object read from the CardSheetOptions child of the current node. It returns True
    ''' unconditionally.
    ''' </summary>
    Public Function ReadProperties(ByVal iterator As XPath.XPathNodeIterator) _
    As Boolean
        XmlUtilities.ReadProperties(iterator, Me, "CardSheetOptions")
        ' Selecting with the same local name and namespace the writer used finds the element that
        ' WriteProperties produced.
        Dim iterChildSelect As XPath.XPathNodeIterator = _
        iterator.Current.SelectChildren( _
        "CardSheetOptions", "http://www.bingocards.example")
        ' MoveNext places the iterator on the first matching element before it is cloned.
        iterChildSelect.MoveNext()
        ' The clone, positioned on CardSheetOptions, is the starting point handed to every section
        ' below.
        Dim iterChild As XPath.XPathNodeIterator = iterChildSelect.Clone
        Me.CardSheetLayout.ReadProperties(iterChild)
        Me.CardItems.ReadProperties(iterChild)
        Me.FreeCell.ReadProperties(iterChild)
        ' Follows the same Limited choice as WriteProperties, so the size section that was saved
        ' is the one read back.
        If GlobalVariables.MyGlobalVariables.Limited = True Then
            Me.CardSizeLimited.ReadProperties(iterChild)
        Else
            Me.CardSize.ReadProperties(iterChild)
        End If
        Me.ColumnHeaders.ReadProperties(iterChild)
        Me.CardGrid.ReadProperties(iterChild)
        Me.CardHeader.ReadProperties(iterChild)
        Me.HeaderProperties.ReadProperties(iterChild, "HeaderProperties")
        Me.FooterProperties.ReadProperties(iterChild, "FooterProperties")
        Me.PageSettings.ReadProperties(iterChild)
        Return True
    End Function

#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Disposes each nested settings object held in a field, skipping any that was set to
        ' Nothing through its property setter.
        If Not Me.disposedValue Then
            If disposing Then
                ' dispose objects here
                If Not Me._cardSheetLayout Is Nothing Then Me._cardSheetLayout.Dispose()
                If Not Me._cardItems Is Nothing Then Me._cardItems.Dispose()
                If Not Me._freeCell Is Nothing Then Me._freeCell.Dispose()
                If Not Me._cardSize Is Nothing Then Me._cardSize.Dispose()
                If Not Me._cardSizeLimited Is Nothing Then Me._cardSizeLimited.Dispose()
                If Not Me._columnHeaders Is Nothing Then Me._columnHeaders.Dispose()
                If Not Me._cardGrid Is Nothing Then Me._cardGrid.Dispose()
                If Not Me._cardHeader Is Nothing Then Me._cardHeader.Dispose()
                If Not Me._headerProperties Is Nothing Then Me._headerProperties.Dispose()
                If Not Me._footerProperties Is Nothing Then Me._footerProperties.Dispose()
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
''' Settings for how many sheets to produce and, through CardLayout, how many cards each sheet
''' holds.
''' </summary>
Public Class CardSheetLayoutProperties
    Implements IDisposable

    ''' <summary>
    ''' Defaults to 10 sheets; the validator attribute limits grid edits to the range 1 through
    ''' 1000.
    ''' </summary>
    Private _cardSheets As Integer = 10
    <PropertyValidator(GetType(PropertyValidatorMinMax), 1, 1000)> _
    <ComponentModel.Browsable(True)> _
    Public Property CardSheets() As Integer
        Get
            Return _cardSheets
        End Get
        Set(ByVal Value As Integer)
            _cardSheets = Value
        End Set
    End Property

    Private _cardLayout As New CardLayoutProperties
    Public Property CardLayout() As CardLayoutProperties
        Get
            Return _cardLayout
        End Get
        Set(ByVal Value As CardLayoutProperties)
            _cardLayout = Value
        End Set
    End Property

    Public Sub GetProperties(ByVal propGrid As PropertyGrid, _
    ByVal parentCategory As PropertyEnumerator)
        If propGrid Is Nothing Then
            Throw New ArgumentNullException("propGrid")
        End If
        Dim propCategory As PropertyEnumerator = Nothing
        Dim propItem As PropertyEnumerator = Nothing
        ' Appended at the root. The category returned here becomes the parent to which CardLayout
        ' attaches its Layout sub-category.
        propCategory = propGrid.AppendRootCategory( _
            1, "Card Sheets")
        propCategory.Property.Tag = _
            Enumerations.PropertyTagEnumeration.Category
        propItem = propGrid.AppendProperty(propCategory, _
            Enumerations.PropertyIdEnumeration.CardSheets, _
            "Number of Card Sheets", Me, "CardSheets", "")
        ' The up-down feel, together with the min/max validator, lets the user step or type a
        ' value within the 1 to 1000 range.
        propItem.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
        ' Tagged Generate, like the card layout counts, whereas the font, auto size and colour
        ' items of CardItemProperties are tagged Refresh.
        propItem.Property.Tag = _
            Enumerations.PropertyTagEnumeration.Generate
        propItem.Property.Comment = "Sets the number of card " & _
            "sheets. Use the up and down buttons or type a " & _
            "number to set the desired value. Range 1 to 1000. "
        ' Runs after the sheet count item, so the Layout sub-category sits under Card Sheets,
        ' after that item.
        Me.CardLayout.GetProperties(propGrid, propCategory)
    End Sub

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Opens a CardSheetLayout element, writes this object's own values, then lets CardLayout add
    ''' its values inside the same element before closing it.
    ''' </summary>
    Public Function WriteProperties(ByVal writer As XmlTextWriter) _
    As XmlTextWriter
        If Not writer Is Nothing Then
            writer.WriteStartElement( _
            "CardSheetLayout", "http://www.bingocards.example")
            writer = XmlUtilities.WriteProperties(writer, Me, String.Empty)
            writer = Me.CardLayout.WriteProperties(writer)
            writer.WriteEndElement()
        End If
        Return writer
    End Function

    Public Function ReadProperties(ByVal iterator As XPath.XPathNodeIterator) _
    As Boolean
        ' Reads this object's own values, then finds its CardSheetLayout child under the current
        ' node and passes a clone positioned there to CardLayout, mirroring WriteProperties.
        XmlUtilities.ReadProperties(iterator, Me, "CardSheetLayout")
        Dim iterChildSelect As XPath.XPathNodeIterator = _
        iterator.Current.SelectChildren( _
        "CardSheetLayout", "http://www.bingocards.example")
        iterChildSelect.MoveNext()
        Dim iterChild As XPath.XPathNodeIterator = iterChildSelect.Clone
        Me.CardLayout.ReadProperties(iterChild)
        Return True
    End Function

#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' dispose objects here
                If Not Me._cardLayout Is Nothing Then Me._cardLayout.Dispose()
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
''' Settings for the items printed in card cells: which element is shown, the font, auto sizing and
''' the colour. The ItemFont setter keeps ItemFont and EditItemFont in step.
''' </summary>
Public Class CardItemProperties
    Implements IDisposable

    Private _visibleElements As Enumerations.VisibleElementEnumeration _
        = Enumerations.VisibleElementEnumeration.Answers
    ''' <summary>
    ''' The three display strings label the enumeration's values in the radio button list.
    ''' </summary>
    <PropertyValueDisplayedAs(New String() _
     {"Answers", _
      "Pictures", _
      "Clues"})> _
    <System.ComponentModel.Browsable(True)> _
    Public Property VisibleElements() _
    As Enumerations.VisibleElementEnumeration
        Get
            Return _visibleElements
        End Get
        Set(ByVal Value As Enumerations.VisibleElementEnumeration)
            _visibleElements = Value
        End Set
    End Property

    ''' <summary>
    ''' Text form of ItemFont, which the grid edits through an edit-button item. Only the ItemFont
    ''' setter writes this value, and setting it directly does not change ItemFont.
    ''' </summary>
    Private _editItemFont As String = String.Empty
    Public Property EditItemFont() As String
        Get
            Return _editItemFont
        End Get
        Set(ByVal Value As String)
            _editItemFont = Value
        End Set
    End Property

    Private _itemFont As Font
    <System.ComponentModel.Browsable(True)> _
    Public Property ItemFont() As Font
        Get
            Return _itemFont
        End Get
        Set(ByVal Value As Font)
            ' Every assignment rebuilds EditItemFont as the name, size and style joined by a comma
            ' and a space. A 14-point font with both Bold and Italic gives its name followed by ",
            ' 14, Bold, Italic", because the flags enumeration's ToString itself lists the styles
            ' with commas. Assigning Nothing empties the text.
            _itemFont = Value
            If Not _itemFont Is Nothing Then
                Me.EditItemFont = _itemFont.Name & ", " & _
                _itemFont.Size & ", " & _itemFont.Style.ToString
            Else
                Me.EditItemFont = String.Empty
            End If
        End Set
    End Property

    ''' <summary>
    ''' Two empty display strings leave the checkbox with no text beside it in either state.
    ''' </summary>
    Private _autoSize As Boolean = True
    <PropertyValueDisplayedAs(New String() {"", ""})> _
    <System.ComponentModel.Browsable(True)> _
    Public Property AutoSize() As Boolean
        Get
            Return _autoSize
        End Get
        Set(ByVal Value As Boolean)
            _autoSize = Value
        End Set
    End Property

    ''' <summary>
    ''' The Editor attribute names the colour picker as this property's editor, and ForceEditor asks
    ''' the grid to use it; GetProperties sets no feel for this item.
    ''' </summary>
    Private _itemColor As Color = Color.Black
    <System.ComponentModel.Browsable(True)> _
    <ForceEditor()> _
    <System.ComponentModel.Editor( _
    GetType(PropertyEditors.EditorColorPicker), _
    GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property ItemColor() As Color
        Get
            Return _itemColor
        End Get
        Set(ByVal Value As Color)
            _itemColor = Value
        End Set
    End Property

    Public Sub GetProperties(ByVal propGrid As PropertyGrid, _
    ByVal parentCategory As PropertyEnumerator)
        If propGrid Is Nothing Then
            Throw New ArgumentNullException("propGrid")
        End If
        Dim propCategory As PropertyEnumerator = Nothing
        Dim propItem As PropertyEnumerator = Nothing
        ' Another root category, appended after Card Sheets when CardSheetProperties.GetProperties
        ' calls it.
        propCategory = propGrid.AppendRootCategory( _
        1, "Card Items")
        propCategory.Property.Tag = _
        Enumerations.PropertyTagEnumeration.Category
        propItem = propGrid.AppendProperty(propCategory, _
        3, _
        "Visible Elements", Me, "VisibleElements", "")
        propItem.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
        propItem.Property.Value.Look = New PropertyRadioButtonLook
        ' The row is made as tall as the number of displayed values, so each of the three radio
        ' buttons gets its own line.
        propItem.Property.HeightMultiplier = _
        propItem.Property.Value.GetDisplayedValues.Length
        propItem.Property.Tag = _
        Enumerations.PropertyTagEnumeration.Generate
        propItem.Property.Comment = "Specifies the data " & _
        "element that appears on the bingo cards."
        ' The font is exposed through its EditItemFont text with an edit button, rather than as
        ' the Font object itself.
        propItem = propGrid.AppendProperty(propCategory, _
        Enumerations.PropertyIdEnumeration.Font, "Font", _
        Me, "EditItemFont", "")
        propItem.Property.Feel = _
        propGrid.GetRegisteredFeel("editbutton")
        propItem.Property.Tag = _
        Enumerations.PropertyTagEnumeration.Refresh
        propItem.Property.Comment = "The font used to display the card " & _
        "items. Press the ellipsis button to display the font selection " & _
        "dialog. Maximum font size is 99 points."
        propItem = propGrid.AppendProperty(propCategory, _
        2, "Auto Size", _
        Me, "AutoSize", "")
        propItem.Property.Feel = _
        propGrid.GetRegisteredFeel("checkbox")
        propItem.Property.Value.Look = _
        New PropertyCheckboxLook
        propItem.Property.Tag = _
        Enumerations.PropertyTagEnumeration.Refresh
        propItem.Property.Comment = "Determines whether the size " & _
        "of the text is automatically adjusted to fit the cell without wrapping."
        propItem = propGrid.AppendProperty(propCategory, _
        1, "Color", _
        Me, "ItemColor", "")
        propItem.Property.Tag = _
        Enumerations.PropertyTagEnumeration.Refresh
        propItem.Property.Comment = "Specifies the color used to display " & _
        "the card items. Press the ellipsis button to display the color " & _
        "selection dialog."
    End Sub

    ''' <summary>
    ''' Assigns through the ItemFont setter, so EditItemFont holds the default 14-point font's text
    ''' from the start.
    ''' </summary>
    Public Sub New()
        Me.ItemFont = FontUtilities.GetFullStyleSansSerifFont(14.0F)
    End Sub

    ''' <summary>
    ''' Writes one CardItems element holding this object's own values; unlike the layout classes, it
    ''' has no nested sections.
    ''' </summary>
    Public Function WriteProperties(ByVal writer As XmlTextWriter) _
    As XmlTextWriter
        If Not writer Is Nothing Then
            writer.WriteStartElement( _
            "CardItems", "http://www.bingocards.example")
            writer = XmlUtilities.WriteProperties(writer, Me, String.Empty)
            writer.WriteEndElement()
        End If
        Return writer
    End Function

    ''' <summary>
    ''' Reads its values from the CardItems element through XmlUtilities, and returns True
    ''' unconditionally.
    ''' </summary>
    Public Function ReadProperties(ByVal iterator As XPath.XPathNodeIterator) _
    As Boolean
        XmlUtilities.ReadProperties(iterator, Me, "CardItems")
        Return True
    End Function

#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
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
''' Cards per sheet, given as columns and rows. It is shown as a Layout sub-category under Card
''' Sheets and saved inside the CardSheetLayout element.
''' </summary>
Public Class CardLayoutProperties
    Implements IDisposable

    ''' <summary>
    ''' Defaults to 1 column by 3 rows, which is 3 cards per sheet. Both validators limit grid edits
    ''' to 1 through 5, so the grid allows at most 25 cards per sheet.
    ''' </summary>
    Private _sheetColumns As Integer = 1
    <PropertyValidator(GetType(PropertyValidatorMinMax), 1, 5)> _
    <ComponentModel.Browsable(True)> _
    Public Property SheetColumns() As Integer
        Get
            Return _sheetColumns
        End Get
        Set(ByVal Value As Integer)
            _sheetColumns = Value
        End Set
    End Property

    Private _sheetRows As Integer = 3
    <PropertyValidator(GetType(PropertyValidatorMinMax), 1, 5)> _
    <ComponentModel.Browsable(True)> _
    Public Property SheetRows() As Integer
        Get
            Return _sheetRows
        End Get
        Set(ByVal Value As Integer)
            _sheetRows = Value
        End Set
    End Property

    Public Sub GetProperties(ByVal propGrid As PropertyGrid, _
    ByVal parentCategory As PropertyEnumerator)
        If propGrid Is Nothing Then
            Throw New ArgumentNullException("propGrid")
        End If
        Dim propCategory As PropertyEnumerator = Nothing
        Dim propItem As PropertyEnumerator = Nothing
        ' Added as a sub-category under the parent passed in, which CardSheetLayoutProperties
        ' supplies as its Card Sheets category.
        propCategory = propGrid.AppendSubCategory( _
        parentCategory, 1, "Layout")
        propCategory.Property.Tag = _
        Enumerations.PropertyTagEnumeration.Category
        propItem = propGrid.AppendProperty( _
        propCategory, 4, _
        "Columns of Cards Per Sheet", Me, "SheetColumns", "")
        propItem.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
        propItem.Property.Tag = _
        Enumerations.PropertyTagEnumeration.Generate
        propItem.Property.Comment = "Sets the number of " & _
            "columns of bingo cards on each card sheet. Use the " & _
            "up and down buttons or type a number to set " & _
            "the desired value. Range 1 to 5."
        propItem = propGrid.AppendProperty( _
        propCategory, 4, _
        "Rows of Cards Per Sheet", Me, "SheetRows", "")
        propItem.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
        propItem.Property.Tag = _
        Enumerations.PropertyTagEnumeration.Generate
        propItem.Property.Comment = "Sets the number of " & _
            "rows of bingo cards on each card sheet. Use the up " & _
            "and down buttons or type a number " & _
            "to set the desired value. Range 1 to 5."
    End Sub

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Opens no element of its own. XmlUtilities is given the name CardLayout, and its output lands
    ''' inside whatever element the caller has open, which is CardSheetLayout.
    ''' </summary>
    Public Function WriteProperties(ByVal writer As XmlTextWriter) _
    As XmlTextWriter
        If Not writer Is Nothing Then
            writer = XmlUtilities.WriteProperties(writer, Me, "CardLayout")
        End If
        Return writer
    End Function

    ''' <summary>
    ''' Reads under the name CardLayout from the iterator that the caller positioned on
    ''' CardSheetLayout, and returns True unconditionally.
    ''' </summary>
    Public Function ReadProperties(ByVal iterator As XPath.XPathNodeIterator) _
    As Boolean
        XmlUtilities.ReadProperties(iterator, Me, "CardLayout")
        Return True
    End Function

#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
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
