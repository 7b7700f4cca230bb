Imports System.Xml
Imports System.Xml.XPath

''' <summary>
''' The card sheets of a game: the options grid beside the pages drawn from the data view's active
''' items.
''' </summary>
Public Class UCardSheetView
    Inherits USheetView

#Region "Members"

    Private _cardSheetProperties As New CardSheetProperties
    Private _pages As New CardPageCollection
    ''' <summary>
    ''' The seed of the items' places on the cards. A Generate option draws a new one; a Refresh
    ''' option makes the pages again from the same seed, so the cards keep their items.
    ''' </summary>
    Private _placementSeed As Integer = Environment.TickCount

    ''' <summary>
    ''' The card sheet options of this game.
    ''' </summary>
    Public ReadOnly Property CardSheetProperties() As CardSheetProperties
        Get
            Return _cardSheetProperties
        End Get
    End Property

    ''' <summary>
    ''' The card sheets as last made, one page a sheet. The printing draws page i with
    ''' Pages(i).Draw(graphics, 1, leftOffset, topOffset, True).
    ''' </summary>
    Public ReadOnly Property Pages() As CardPageCollection
        Get
            Return _pages
        End Get
    End Property

#End Region

    Public Sub New(ByVal dataView As UDataView)
        MyBase.New(dataView, "CardSheet", "Card sheet", "Card Sheets")
        InitializeOptions()
    End Sub

#Region "Settings"

    Protected Overrides Property MustRedraw() As Boolean
        Get
            Return DataView.CardSheetMustRedraw
        End Get
        Set(ByVal Value As Boolean)
            DataView.CardSheetMustRedraw = Value
        End Set
    End Property

    Protected Overrides Property SaveOptionsSetting() As Boolean
        Get
            Return FormWorkspace.AppSettings.CardSheetSaveOptions
        End Get
        Set(ByVal Value As Boolean)
            FormWorkspace.AppSettings.CardSheetSaveOptions = Value
        End Set
    End Property

    Protected Overrides Property OptionsWidthSetting() As Integer
        Get
            Return FormWorkspace.AppSettings.CardSheetOptionsWidth
        End Get
        Set(ByVal Value As Integer)
            FormWorkspace.AppSettings.CardSheetOptionsWidth = Value
        End Set
    End Property

    Protected Overrides ReadOnly Property OptionsExpansionSetting() As OptionsExpansion
        Get
            Return FormWorkspace.AppSettings.CardSheetOptionsExpansion
        End Get
    End Property

    Protected Overrides Property ZoomSetting() As Integer
        Get
            Return FormWorkspace.AppSettings.ZoomCardSheet
        End Get
        Set(ByVal Value As Integer)
            FormWorkspace.AppSettings.ZoomCardSheet = Value
        End Set
    End Property

#End Region

#Region "Options"

    Protected Overrides ReadOnly Property PageSettings() As MyPageSettings
        Get
            Return _cardSheetProperties.PageSettings
        End Get
    End Property

    Protected Overrides Sub GetSheetProperties(ByVal propGrid As MyPropertyGridCollection)
        _cardSheetProperties.GetProperties(propGrid)
    End Sub

    Protected Overrides Function WriteSheetProperties(ByVal writer As XmlTextWriter) As XmlTextWriter
        Return _cardSheetProperties.WriteProperties(writer)
    End Function

    Protected Overrides Sub ReadSheetProperties(ByVal iterator As XPathNodeIterator)
        _cardSheetProperties.ReadProperties(iterator)
    End Sub

#End Region

#Region "Pages"

    ''' <summary>
    ''' Makes the pages again from the active items and the options, with the items placed by
    ''' the current seed, or by a new one when newPlacement is True.
    ''' </summary>
    Protected Overrides Sub LayOutPages(ByVal activeItems As GameDataCollection, ByVal newPlacement As Boolean)
        If newPlacement Then _placementSeed = Environment.TickCount
        Dim oldPages As CardPageCollection = _pages
        _pages = BuildCardPages(_cardSheetProperties, activeItems, _
            DataView.CanPrintForLimited, New Random(_placementSeed))
        oldPages.Dispose()
    End Sub

    Protected Overrides ReadOnly Property PageCount() As Integer
        Get
            Return _pages.Count
        End Get
    End Property

    ''' <summary>
    ''' CardPage.Draw clears the whole clip region to white, so the view clips to the page.
    ''' </summary>
    Protected Overrides Sub DrawPage(ByVal pageIndex As Integer, ByVal objGraphics As Graphics, _
    ByVal zoom As Single, ByVal leftOffset As Integer, ByVal topOffset As Integer, _
    ByVal drawToPrinter As Boolean)
        _pages(pageIndex).Draw(objGraphics, zoom, leftOffset, topOffset, drawToPrinter)
    End Sub

    ''' <summary>
    ''' Makes the card sheets that properties ask for and fills every card from items, taking
    ''' the places from random. Each card may print in the Limited edition when the game may.
    ''' </summary>
    Public Shared Function BuildCardPages(ByVal properties As CardSheetProperties, _
    ByVal items As GameDataCollection, ByVal canPrintForLimited As Boolean, _
    ByVal random As Random) As CardPageCollection
        Dim pages As New CardPageCollection
        Dim inner As PageDimensions = GetInnerPageDimensions(properties.PageSettings)
        Dim cardColumns As Integer
        Dim cardRows As Integer
        ' The grid shows, and the file keeps, only the card size group of the edition.
        If GlobalVariables.MyGlobalVariables.Limited = True Then
            cardColumns = properties.CardSizeLimited.Columns
            cardRows = properties.CardSizeLimited.Rows
        Else
            cardColumns = properties.CardSize.Columns
            cardRows = properties.CardSize.Rows
        End If
        Dim layout As CardLayoutProperties = properties.CardSheetLayout.CardLayout
        Dim cardNumbering As Integer = 0
        For sheet As Integer = 1 To properties.CardSheetLayout.CardSheets
            ' CardPage takes the page rows before the page columns but the card columns before
            ' the card rows.
            Dim page As New CardPage(inner, layout.SheetRows, layout.SheetColumns, _
                cardColumns, cardRows, properties.CardItems, properties.CardGrid, _
                properties.HeaderProperties, properties.FooterProperties, sheet, _
                properties.CardHeader, cardNumbering, properties.ColumnHeaders.Visible)
            For Each table As CardTable In page.CardTables
                FillCard(table, items, properties, random)
                table.CanPrintForLimited = canPrintForLimited
            Next
            pages.Add(page)
        Next
        Return pages
    End Function

    ''' <summary>
    ''' Puts items at random into the cells of one card, none twice. An item whose
    ''' SelectedColumn is a number n goes only into card column n, and takes its place there
    ''' before the "Any" items, which then fill the cells that are left; cells stay empty only
    ''' when no item is left that may go there. The column header box, when shown, takes the
    ''' first row, and the free cell, when shown, the middle cell of the item rows.
    ''' </summary>
    Private Shared Sub FillCard(ByVal table As CardTable, ByVal items As GameDataCollection, _
    ByVal properties As CardSheetProperties, ByVal random As Random)
        Dim headerRows As Integer = If(properties.ColumnHeaders.Visible, 1, 0)
        Dim headerText As String = properties.ColumnHeaders.Text
        If headerText Is Nothing Then headerText = String.Empty
        Dim freeColumn As Integer = table.Columns.Count \ 2
        ' The cells of each column that take an item, top to bottom.
        Dim openCells As New List(Of List(Of CardTableCell))

        For Each column As CardTableColumn In table.Columns
            Dim freeRow As Integer = headerRows + (column.Cells.Count - headerRows) \ 2
            Dim columnCells As New List(Of CardTableCell)
            For Each cell As CardTableCell In column.Cells
                cell.VisibleElement = properties.CardItems.VisibleElements
                If cell.RowIndex < headerRows Then
                    ' A header shows its text in any visible element.
                    cell.VisibleElement = Enumerations.VisibleElementEnumeration.Answers
                    If column.Index < headerText.Length Then
                        cell.Answer = headerText.Substring(column.Index, 1)
                    End If
                ElseIf properties.FreeCell.Visible AndAlso column.Index = freeColumn _
                AndAlso cell.RowIndex = freeRow Then
                    cell.FreeCell = True
                    cell.FreeCellText = properties.FreeCell.Text
                Else
                    columnCells.Add(cell)
                End If
            Next
            openCells.Add(columnCells)
        Next

        ' The items in random order, each used once.
        Dim shuffled As New List(Of GameDataItem)(items)
        For index As Integer = shuffled.Count - 1 To 1 Step -1
            Dim other As Integer = random.Next(index + 1)
            Dim item As GameDataItem = shuffled(index)
            shuffled(index) = shuffled(other)
            shuffled(other) = item
        Next
        Dim anyItems As New List(Of GameDataItem)
        For Each item As GameDataItem In shuffled
            Dim selectedColumn As Integer
            If Not Integer.TryParse(item.SelectedColumn, selectedColumn) Then
                anyItems.Add(item)
            ElseIf selectedColumn >= 1 AndAlso selectedColumn <= openCells.Count _
            AndAlso openCells(selectedColumn - 1).Count > 0 Then
                PutItem(openCells(selectedColumn - 1)(0), item)
                openCells(selectedColumn - 1).RemoveAt(0)
            End If
        Next
        Dim nextAny As Integer
        For Each columnCells As List(Of CardTableCell) In openCells
            For Each cell As CardTableCell In columnCells
                If nextAny < anyItems.Count Then
                    PutItem(cell, anyItems(nextAny))
                    nextAny += 1
                End If
            Next
        Next
    End Sub

    Private Shared Sub PutItem(ByVal cell As CardTableCell, ByVal item As GameDataItem)
        cell.Answer = item.Answer
        cell.Clue = item.Clue
        cell.Tag = item.Tag
        cell.AddPicture(item.Picture)
    End Sub

#End Region

    ''' <summary>
    ''' The options are saved first, by USheetView, and then disposed.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
        If disposing Then
            _pages.Dispose()
            _cardSheetProperties.Dispose()
        End If
    End Sub

End Class
