Imports System.Drawing.Printing
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Imports ZallaLor.RalraBex.EventArguments

''' <summary>
''' The card sheets of a game: the options grid beside the pages drawn from the data view's active
''' items.
''' </summary>
Public Class UCardSheetView
    Inherits UserControl

#Region "Members"

    ''' <summary>
    ''' The space around and between the pages on the screen, in pixels.
    ''' </summary>
    Private Const PageGap As Integer = 20

    Private _dataView As UDataView
    Private _cardSheetProperties As New CardSheetProperties
    Private _pages As New CardPageCollection
    ''' <summary>
    ''' The seed of the items' places on the cards. A Generate option draws a new one; a Refresh
    ''' option makes the pages again from the same seed, so the cards keep their items.
    ''' </summary>
    Private _placementSeed As Integer = Environment.TickCount
    Private _isLoading As Boolean = True

    Private _panelOptions As New Panel
    Private WithEvents _splitterOptions As New Splitter
    Private _toolStripOptions As New ToolStrip
    Private WithEvents _toolStripButtonCollapseAll As New ToolStripButton("Collapse All")
    Private WithEvents _toolStripButtonExpandAll As New ToolStripButton("Expand All")
    Private WithEvents _checkBoxSaveOptions As New CheckBox
    Private WithEvents _propertyGrid As New MyPropertyGridCollection
    Private _panelPages As New Panel
    Private WithEvents _pictureBoxPages As New PictureBox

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
        MyBase.New()
        _dataView = dataView
        Me.Dock = DockStyle.Fill

        LoadOptions()

        _toolStripOptions.GripStyle = ToolStripGripStyle.Hidden
        _toolStripOptions.Items.Add(_toolStripButtonCollapseAll)
        _toolStripOptions.Items.Add(_toolStripButtonExpandAll)
        _checkBoxSaveOptions.Text = "Save options on close"
        _checkBoxSaveOptions.AutoSize = True
        _checkBoxSaveOptions.Dock = DockStyle.Bottom
        _checkBoxSaveOptions.Checked = FormWorkspace.AppSettings.CardSheetSaveOptions
        _propertyGrid.Setup()
        _panelOptions.Dock = DockStyle.Left
        _panelOptions.Width = FormWorkspace.AppSettings.CardSheetOptionsWidth
        _panelOptions.Controls.Add(_propertyGrid)
        _panelOptions.Controls.Add(_checkBoxSaveOptions)
        _panelOptions.Controls.Add(_toolStripOptions)
        _splitterOptions.Dock = DockStyle.Left

        _panelPages.Dock = DockStyle.Fill
        _panelPages.AutoScroll = True
        _panelPages.BackColor = SystemColors.AppWorkspace
        _pictureBoxPages.Location = New Point(0, 0)
        _panelPages.Controls.Add(_pictureBoxPages)

        Me.Controls.Add(_panelPages)
        Me.Controls.Add(_splitterOptions)
        Me.Controls.Add(_panelOptions)

        LoadPropertyGrid()
        _isLoading = False
    End Sub

#Region "Pages"

    ''' <summary>
    ''' Called when the view is shown: makes new cards when the data view says its data changed,
    ''' and draws the pages at the card sheet zoom.
    ''' </summary>
    Public Sub RefreshView()
        If _dataView.CardSheetMustRedraw Then
            _placementSeed = Environment.TickCount
            BuildPages()
        Else
            ShowPages()
        End If
    End Sub

    ''' <summary>
    ''' Makes the pages again from the active items and the options, with the items placed by
    ''' the current seed.
    ''' </summary>
    Private Sub BuildPages()
        Dim oldPages As CardPageCollection = _pages
        Using activeItems As GameDataCollection = _dataView.AcquireActiveGameData()
            _pages = BuildCardPages(_cardSheetProperties, activeItems, _
                _dataView.CanPrintForLimited, New Random(_placementSeed))
        End Using
        oldPages.Dispose()
        _dataView.CardSheetMustRedraw = False
        ShowPages()
    End Sub

    Private Sub ShowPages()
        Dim zoom As Single = GetZoom()
        Dim paper As Size = GetPaperSize(_cardSheetProperties.PageSettings)
        _pictureBoxPages.Size = New Size(CInt(paper.Width * zoom) + 2 * PageGap, _
            _pages.Count * (CInt(paper.Height * zoom) + PageGap) + PageGap)
        _pictureBoxPages.Invalidate()
    End Sub

    Private Function GetZoom() As Single
        Return CSng(FormWorkspace.AppSettings.ZoomCardSheet / 100)
    End Function

    ''' <summary>
    ''' The paper in page units (1/100 inch), turned for landscape.
    ''' </summary>
    Public Shared Function GetPaperSize(ByVal settings As MyPageSettings) As Size
        If settings.Landscape Then
            Return New Size(settings.PaperHeight, settings.PaperWidth)
        End If
        Return New Size(settings.PaperWidth, settings.PaperHeight)
    End Function

    ''' <summary>
    ''' The paper less its margins.
    ''' </summary>
    Public Shared Function GetInnerPageDimensions(ByVal settings As MyPageSettings) As PageDimensions
        Dim paper As Size = GetPaperSize(settings)
        Return New PageDimensions(settings.MarginLeft, settings.MarginTop, _
            paper.Width - settings.MarginLeft - settings.MarginRight, _
            paper.Height - settings.MarginTop - settings.MarginBottom)
    End Function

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

    Private Sub PictureBoxPages_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles _pictureBoxPages.Paint
        Dim zoom As Single = GetZoom()
        Dim paper As Size = GetPaperSize(_cardSheetProperties.PageSettings)
        Dim pageWidth As Integer = CInt(paper.Width * zoom)
        Dim pageHeight As Integer = CInt(paper.Height * zoom)

        For Each page As CardPage In _pages
            Dim pageRectangle As New Rectangle(PageGap, PageGap + page.Index * (pageHeight + PageGap), pageWidth, pageHeight)
            If pageRectangle.IntersectsWith(e.ClipRectangle) Then
                ' CardPage.Draw clears the whole clip region to white, so the clip is the page.
                e.Graphics.SetClip(pageRectangle)
                ' Page positions are unzoomed, so the page's place on the screen is passed as
                ' negative offsets.
                page.Draw(e.Graphics, zoom, -pageRectangle.Left, -pageRectangle.Top, False)
                e.Graphics.ResetClip()
                e.Graphics.DrawRectangle(Pens.Gray, pageRectangle)
            End If
        Next
    End Sub

#End Region

#Region "Options"

    Private Sub LoadPropertyGrid()
        _propertyGrid.Clear()
        _cardSheetProperties.GetProperties(_propertyGrid)
        _propertyGrid.RestoreOptionsExpansion(FormWorkspace.AppSettings.CardSheetOptionsExpansion)
    End Sub

    Private Sub PropertyGrid_OnGenerate(ByVal sender As Object, ByVal e As MyEventArgs) Handles _propertyGrid.OnGenerate
        _placementSeed = Environment.TickCount
        BuildPages()
    End Sub

    ''' <summary>
    ''' The cards copy fonts, colours and texts when they are made, so the pages are made again,
    ''' with the items in the same places.
    ''' </summary>
    Private Sub PropertyGrid_OnRefresh(ByVal sender As Object, ByVal e As MyEventArgs) Handles _propertyGrid.OnRefresh
        BuildPages()
    End Sub

    Private Sub ToolStripButtonCollapseAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _toolStripButtonCollapseAll.Click
        _propertyGrid.ExpandAllProperties(False)
    End Sub

    Private Sub ToolStripButtonExpandAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _toolStripButtonExpandAll.Click
        _propertyGrid.ExpandAllProperties(True)
    End Sub

    Private Sub CheckBoxSaveOptions_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _checkBoxSaveOptions.CheckedChanged
        FormWorkspace.AppSettings.CardSheetSaveOptions = _checkBoxSaveOptions.Checked
    End Sub

    'Saves the options pane width
    Private Sub SplitterOptions_SplitterMoved(ByVal sender As Object, ByVal e As SplitterEventArgs) Handles _splitterOptions.SplitterMoved
        If Not _isLoading Then
            FormWorkspace.AppSettings.CardSheetOptionsWidth = _panelOptions.Width
        End If
    End Sub

    Private Shared Function GetOptionsFilePath() As String
        Return FileUtilities.AcquireApplicationDataPath() & "\cardsheetoptions.xml"
    End Function

    ''' <summary>
    ''' Writes the options to cardsheetoptions.xml in the application data folder, which a new
    ''' card sheet view reads.
    ''' </summary>
    Public Sub SaveOptions()
        Dim writer As XmlTextWriter
        Try
            writer = New XmlTextWriter(GetOptionsFilePath(), System.Text.Encoding.Unicode)
        Catch exception As System.ArgumentException
            Call Utilities.ShowWarningMessage("Card sheet options could not be saved. Reason: " & exception.Message)
            Exit Sub
        Catch exception As System.UnauthorizedAccessException
            Call Utilities.ShowWarningMessage("Card sheet options could not be saved. Reason: " & exception.Message)
            Exit Sub
        Catch exception As IOException
            Call Utilities.ShowWarningMessage("Card sheet options could not be saved. Reason: " & exception.Message)
            Exit Sub
        End Try

        writer.Formatting = Formatting.Indented
        writer.Indentation = 4
        writer.WriteStartDocument()
        writer.WriteComment(My.Resources.TextCompanyWebsite)
        writer.WriteComment(My.Resources.TextCompanyEmail)
        writer.WriteComment(My.Resources.MessageXMLWarning)
        writer.WriteStartElement("CardSheet", "http://www.zallalor.com")
        XmlUtilities.WriteApplicationInfo(writer)
        writer = _cardSheetProperties.WriteProperties(writer)
        writer.WriteEndDocument()
        writer.Flush()
        writer.Close()
    End Sub

    ''' <summary>
    ''' Reads cardsheetoptions.xml when it exists; otherwise the options keep their defaults.
    ''' </summary>
    Private Sub LoadOptions()
        Dim filePath As String = GetOptionsFilePath()
        If Not File.Exists(filePath) Then Exit Sub

        Dim stream As FileStream = Nothing
        Try
            stream = FileUtilities.OpenFileStreamReadOnly(filePath, False)
            If stream Is Nothing Then Exit Sub

            Dim xmlDoc As New XmlDocument
            xmlDoc.XmlResolver = Nothing
            Try
                xmlDoc.Load(stream)
            Catch exception As XmlException
                ' A malformed options file is ignored and the defaults stay.
                Exit Sub
            End Try
            Dim iterator As XPathNodeIterator = xmlDoc.CreateNavigator.SelectDescendants("CardSheet", "http://www.zallalor.com", True)
            If iterator.MoveNext() Then
                _cardSheetProperties.ReadProperties(iterator)
            End If
        Finally
            If Not stream Is Nothing Then
                stream.Close()
            End If
        End Try
    End Sub

#End Region

#Region "Xml Read Writing"

    ''' <summary>
    ''' Writes the card sheet options into the saved game.
    ''' </summary>
    Public Function WriteProperties(ByVal writer As XmlTextWriter) As XmlTextWriter
        If writer IsNot Nothing Then
            writer.WriteStartElement("CardSheet", "http://www.zallalor.com")
            writer = _cardSheetProperties.WriteProperties(writer)
            writer.WriteEndElement()
        End If
        Return writer
    End Function

    ''' <summary>
    ''' Reads the options that WriteProperties wrote; iterator's current element holds the
    ''' CardSheet element. The cards are made again from them when the view is next shown.
    ''' </summary>
    Public Function ReadProperties(ByVal iterator As XPathNodeIterator) As Boolean
        Dim classIterator As XPathNodeIterator = iterator.Current.SelectChildren("CardSheet", "http://www.zallalor.com")
        If classIterator.MoveNext() Then
            _cardSheetProperties.ReadProperties(classIterator.Clone)
            LoadPropertyGrid()
            _dataView.CardSheetMustRedraw = True
        End If
        Return True
    End Function

#End Region

#Region "Printing"

    ''' <summary>
    ''' A document that prints the pages at full size, one page a sheet.
    ''' </summary>
    Public Function CreatePrintDocument() As PrintDocument
        RefreshView()
        Dim settings As MyPageSettings = _cardSheetProperties.PageSettings
        Dim document As New PrintDocument
        document.DocumentName = "Card Sheets"
        document.DefaultPageSettings.Landscape = settings.Landscape
        document.DefaultPageSettings.PaperSize = New PaperSize(If(settings.PaperName = String.Empty, "Custom", settings.PaperName), settings.PaperWidth, settings.PaperHeight)
        document.DefaultPageSettings.Margins = New Margins(settings.MarginLeft, settings.MarginRight, settings.MarginTop, settings.MarginBottom)

        Dim pageIndex As Integer
        AddHandler document.BeginPrint, Sub(sender As Object, e As PrintEventArgs) pageIndex = 0
        AddHandler document.PrintPage, _
            Sub(sender As Object, e As PrintPageEventArgs)
                PrintUtilities.PrintPageImage(e, GetPaperSize(settings), Sub(g As Graphics) _pages(pageIndex).Draw(g, 1, 0, 0, True))
                pageIndex += 1
                e.HasMorePages = pageIndex < _pages.Count
            End Sub
        Return document
    End Function

#End Region

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If FormWorkspace.AppSettings.CardSheetSaveOptions Then SaveOptions()
            _propertyGrid.SaveOptionsExpansion(FormWorkspace.AppSettings.CardSheetOptionsExpansion)
            _pages.Dispose()
            _cardSheetProperties.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
