Imports System.IO
Imports System.Linq
Imports System.Xml
Imports System.Xml.XPath
Imports ZallaLor.RalraBex.Enumerations

''' <summary>
''' The card sheets: items placed on the cards, the free cell, column headers, numbering, the
''' options saved and read back, and the Limited banner on printed cards.
''' </summary>
Public Class CardSheetTests

    ''' <summary>
    ''' 15 items for each of card columns 1 to 5, as ClassicBingoGame makes them, and 5 "Any"
    ''' items.
    ''' </summary>
    Private Shared Function ClassicItems() As GameDataCollection
        Dim items As New GameDataCollection
        For number As Integer = 1 To 80
            Dim item As New GameDataItem
            item.Answer = CStr(number)
            item.Clue = "clue " & number
            ' The column is worked out from the number: 16 gives (16 - 1) \ 15 + 1 = 2, 75 gives
            ' 74 \ 15 + 1 = 5, and 76 to 80 get "Any".
            item.SelectedColumn = If(number <= 75, CStr((number - 1) \ 15 + 1), "Any")
            items.Add(item)
        Next
        Return items
    End Function

    ''' <summary>
    ''' Flattens the table column by column. It keeps the header cells of row 0 and the free cell,
    ''' so callers filter by RowIndex and FreeCell themselves.
    ''' </summary>
    Private Shared Function ItemCells(ByVal table As CardTable) As List(Of CardTableCell)
        Dim cells As New List(Of CardTableCell)
        For Each column As CardTableColumn In table.Columns
            For Each cell As CardTableCell In column.Cells
                cells.Add(cell)
            Next
        Next
        Return cells
    End Function

    <Fact>
    Public Sub CardsHoldActiveItemsOncePerCardAndNumberedItemsInTheirColumn()
        Dim properties As New CardSheetProperties
        properties.CardSheetLayout.CardSheets = 3
        properties.CardItems.VisibleElements = VisibleElementEnumeration.Clues
        Dim items As GameDataCollection = ClassicItems()
        ' A seeded Random makes the cards the same on every run. True is the canPrintForLimited
        ' argument, so no banner question arises here.
        Dim pages As CardPageCollection = UCardSheetView.BuildCardPages(properties, items, True, New Random(7))

        ' Three sheets give three pages, one page for each sheet.
        Assert.Equal(3, pages.Count)
        Dim cardTexts As New List(Of String)
        For Each page As CardPage In pages
            For Each table As CardTable In page.CardTables
                Dim answers As New List(Of String)
                For Each cell As CardTableCell In ItemCells(table)
                    If cell.RowIndex = 0 Then
                        ' The column header box: one letter of BINGO over each column.
                        Assert.Equal("BINGO".Substring(cell.ColumnIndex, 1), cell.Answer)
                        Assert.Equal(VisibleElementEnumeration.Answers, cell.VisibleElement)
                    ElseIf Not cell.FreeCell Then
                        ' First throws when no item has the cell's answer, so a cell holding text
                        ' that is not an item's answer fails the test here.
                        Dim item As GameDataItem = items.First(Function(i) i.Answer = cell.Answer)
                        Assert.Equal("clue " & cell.Answer, cell.Clue)
                        If item.SelectedColumn <> "Any" Then
                            ' SelectedColumn counts from 1 and ColumnIndex from 0. For example,
                            ' item 20 has column "2" and must sit at ColumnIndex 1; "Any" items
                            ' may sit in any column.
                            Assert.Equal(CInt(item.SelectedColumn), cell.ColumnIndex + 1)
                        End If
                        Assert.Equal(VisibleElementEnumeration.Clues, cell.VisibleElement)
                        answers.Add(cell.Answer)
                    End If
                Next
                ' 5 by 5 less the free cell, every item once.
                Assert.Equal(24, answers.Count)
                ' Checking the distinct count against 24 proves that no item appears twice on one
                ' card.
                Assert.Equal(24, answers.Distinct.Count)
                ' The joined answers serve as the card's signature, so two cards compare equal
                ' only if they hold the same items in the same places.
                cardTexts.Add(String.Join(",", answers))
            Next
        Next
        ' The cards are drawn at random, not all alike.
        Assert.True(cardTexts.Distinct.Count > 1)
    End Sub

    <Fact>
    Public Sub ItemsOfAColumnKeepTheirPlaceAndAnyItemsFillTheRest()
        Dim properties As New CardSheetProperties
        properties.CardSheetLayout.CardSheets = 2
        ' One item for the third column and 23 for any column fill the 24 cells of each card.
        Dim items As New GameDataCollection
        For number As Integer = 1 To 24
            Dim item As New GameDataItem
            item.Answer = CStr(number)
            item.SelectedColumn = If(number = 1, "3", "Any")
            items.Add(item)
        Next
        Dim pages As CardPageCollection = UCardSheetView.BuildCardPages(properties, items, True, New Random(3))

        For Each page As CardPage In pages
            For Each table As CardTable In page.CardTables
                ' Row 0 holds the column letters and the free cell has no answer, so both are left
                ' out before the answers are counted.
                Dim filled As List(Of CardTableCell) = ItemCells(table).Where(Function(c) c.RowIndex > 0 AndAlso Not c.FreeCell).ToList
                Assert.Equal(24, filled.Select(Function(c) c.Answer).Distinct.Count)
                ' An empty answer would mean a cell was left unfilled even though there were
                ' enough items.
                Assert.DoesNotContain(String.Empty, filled.Select(Function(c) c.Answer))
                ' Column "3" counts from 1, so item "1" must be at ColumnIndex 2 on every card.
                Assert.Equal(2, filled.First(Function(c) c.Answer = "1").ColumnIndex)
            Next
        Next
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub FreeCellTakesTheMiddleCellWhenShown(ByVal visible As Boolean)
        Dim properties As New CardSheetProperties
        properties.CardSheetLayout.CardSheets = 1
        ' The same build runs with the free cell both shown and hidden, so that both branches
        ' below are checked.
        properties.FreeCell.Visible = visible
        properties.FreeCell.Text = "Star"
        Dim pages As CardPageCollection = UCardSheetView.BuildCardPages(properties, ClassicItems(), True, New Random(1))

        For Each table As CardTable In pages(0).CardTables
            Dim freeCells As List(Of CardTableCell) = ItemCells(table).Where(Function(c) c.FreeCell).ToList
            If visible Then
                ' Row 0 is the column header box, so the middle of the five item rows is row 3.
                Assert.Equal(1, freeCells.Count)
                Assert.Equal(2, freeCells(0).ColumnIndex)
                Assert.Equal(3, freeCells(0).RowIndex)
                Assert.Equal("Star", freeCells(0).FreeCellText)
                ' The free cell carries its own FreeCellText and an empty Answer, so it is never
                ' counted as an item.
                Assert.Equal(String.Empty, freeCells(0).Answer)
            Else
                Assert.Empty(freeCells)
                ' With no free cell, all 25 cells of rows 1 to 5 hold an answer.
                Assert.Equal(25, ItemCells(table).Where(Function(c) c.RowIndex > 0 AndAlso c.Answer <> String.Empty).Count)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Two sheets produce six cards, three to a sheet under the default layout. Sheet numbering
    ''' restarts at 1 on each sheet, Continuous keeps counting, and None leaves every number empty.
    ''' </summary>
    <Theory>
    <InlineData(NumberingEnumeration.Sheet, "1,2,3,1,2,3")>
    <InlineData(NumberingEnumeration.Continuous, "1,2,3,4,5,6")>
    <InlineData(NumberingEnumeration.None, ",,,,,")>
    Public Sub CardsAreNumberedAsSet(ByVal numbering As NumberingEnumeration, ByVal expected As String)
        Dim properties As New CardSheetProperties
        properties.CardSheetLayout.CardSheets = 2
        properties.CardHeader.Numbering = numbering
        ' ClassicItems gives 80 items, more than enough to fill every card.
        Dim pages As CardPageCollection = UCardSheetView.BuildCardPages(properties, ClassicItems(), True, New Random(1))

        Dim numbers As New List(Of String)
        For Each page As CardPage In pages
            For Each table As CardTable In page.CardTables
                numbers.Add(table.Header.CardNumber)
            Next
        Next
        Assert.Equal(expected, String.Join(",", numbers))
    End Sub

    <Fact>
    Public Sub OptionsComeBackFromTheirXml()
        ' Every group of options is set away from its defaults, so a value that failed to be
        ' written or read would show up below.
        Dim saved As New CardSheetProperties
        saved.CardSheetLayout.CardSheets = 4
        saved.CardSheetLayout.CardLayout.SheetColumns = 2
        saved.CardItems.VisibleElements = VisibleElementEnumeration.Pictures
        saved.CardItems.ItemColor = Color.Red
        saved.CardItems.ItemFont = New Font(FontFamily.GenericSerif, 20, FontStyle.Bold)
        saved.CardSizeLimited.Columns = 3
        saved.FreeCell.Visible = False
        saved.FreeCell.Text = "Star"
        saved.ColumnHeaders.Text = "ABC"
        saved.CardGrid.CardBorder.LineWidth = 4
        saved.CardGrid.CardLines.Color = Color.Blue
        saved.CardGrid.BackgroundColor = Color.LightYellow
        saved.CardHeader.Numbering = NumberingEnumeration.Continuous
        saved.HeaderProperties.Visible = True
        saved.HeaderProperties.Text = "Spelling"

        ' The view keeps the options inside a CardSheet element, in its file and in the game file.
        Dim text As New StringWriter
        Dim writer As New XmlTextWriter(text)
        ' The element name and namespace must match the ones SelectDescendants looks for below, or
        ' the iterator finds nothing.
        writer.WriteStartElement("CardSheet", "http://www.zallalor.com")
        saved.WriteProperties(writer)
        writer.WriteEndElement()
        writer.Flush()

        ' The last argument, matchSelf = True, lets the root CardSheet element match itself.
        ' MoveNext then positions the iterator on that element before ReadProperties reads under
        ' it.
        Dim iterator As XPathNodeIterator = New XPathDocument(New StringReader(text.ToString)).CreateNavigator.SelectDescendants("CardSheet", "http://www.zallalor.com", True)
        Assert.True(iterator.MoveNext())
        Dim read As New CardSheetProperties
        read.ReadProperties(iterator)

        Assert.Equal(4, read.CardSheetLayout.CardSheets)
        Assert.Equal(2, read.CardSheetLayout.CardLayout.SheetColumns)
        Assert.Equal(VisibleElementEnumeration.Pictures, read.CardItems.VisibleElements)
        Assert.Equal(Color.Red.ToArgb, read.CardItems.ItemColor.ToArgb)
        Assert.Equal(20.0F, read.CardItems.ItemFont.Size)
        Assert.Equal(3, read.CardSizeLimited.Columns)
        Assert.False(read.FreeCell.Visible)
        Assert.Equal("Star", read.FreeCell.Text)
        Assert.Equal("ABC", read.ColumnHeaders.Text)
        Assert.Equal(4, read.CardGrid.CardBorder.LineWidth)
        ' CardLines.LineWidth was never set. It comes back as 1 while the border width 4 and the
        ' line colour come back as saved.
        Assert.Equal(1, read.CardGrid.CardLines.LineWidth)
        Assert.Equal(Color.Blue.ToArgb, read.CardGrid.CardLines.Color.ToArgb)
        Assert.Equal(Color.LightYellow.ToArgb, read.CardGrid.BackgroundColor.ToArgb)
        Assert.Equal(NumberingEnumeration.Continuous, read.CardHeader.Numbering)
        Assert.True(read.HeaderProperties.Visible)
        Assert.Equal("Spelling", read.HeaderProperties.Text)
    End Sub

    ''' <summary>
    ''' The Limited edition's card size read from a file stays within the grid's 1 to 5.
    ''' </summary>
    <Theory>
    <InlineData(7, 7, 5, 5)>
    <InlineData(4, 3, 4, 3)>
    Public Sub LimitedCardSizeFromAFileStaysWithinFive(ByVal columns As Integer, ByVal rows As Integer, ByVal cardColumns As Integer, ByVal cardRows As Integer)
        ' The XML holds only the Limited card size, so every other option is read with its default
        ' value.
        Dim xml As String = "<CardSheet xmlns=""http://www.zallalor.com""><CardSizeLimited><Columns>" & columns &
            "</Columns><Rows>" & rows & "</Rows></CardSizeLimited></CardSheet>"
        Dim iterator As XPathNodeIterator = New XPathDocument(New StringReader(xml)).CreateNavigator.SelectDescendants("CardSheet", "http://www.zallalor.com", True)
        Assert.True(iterator.MoveNext())
        Dim properties As New CardSheetProperties
        properties.ReadProperties(iterator)

        ' The first InlineData asks for 7 by 7 and gets 5 by 5. The second asks for 4 by 3, which
        ' is within range and is kept as it is.
        Dim table As CardTable = UCardSheetView.BuildCardPages(properties, ClassicItems(), True, New Random(1))(0).CardTables(0)
        Assert.Equal(cardColumns, table.Columns.Count)
        ' The column headers take a row above the card's rows.
        Assert.Equal(cardRows + 1, table.Rows.Count)
    End Sub

    ''' <summary>
    ''' A cell finishes drawing when its auto-sized text, or the AM/PM of its clock, is too wide
    ''' for it even at the smallest font size.
    ''' </summary>
    <Fact>
    Public Sub CellsTooSmallForTheirTextStillDraw()
        ' A run of 300 "w" characters is far wider than the cell at any font size, so sizing the
        ' text to fit can never succeed.
        Dim longText As New CardTableCell(0, 0, 60, 40, 0, 1, New CardItemProperties) With {.Answer = New String("w"c, 300), .VisibleElement = VisibleElementEnumeration.Answers}
        Dim clock As New CardTableCell(0, 0, 16, 16, 0, 1, New CardItemProperties) With {.Tag = "<clock>3|15|1|1</clock>", .VisibleElement = VisibleElementEnumeration.Answers}
        For Each cell As CardTableCell In {longText, clock}
            Using page As New Bitmap(100, 100), g As Graphics = Graphics.FromImage(page), format As New StringFormat
                ' Draw runs on a worker thread. Wait returns False after 10 seconds, so a draw
                ' that never ends fails the test instead of hanging the whole run.
                Assert.True(Threading.Tasks.Task.Run(Sub() cell.Draw(g, 1, 0, 0, format)).Wait(10000))
            End Using
        Next
    End Sub

    ''' <summary>
    ''' Counts the banner's lime green in a page drawn at full size.
    ''' </summary>
    Private Shared Function BannerPixels(ByVal canPrintForLimited As Boolean, ByVal drawToPrinter As Boolean) As Integer
        Dim properties As New CardSheetProperties
        properties.CardSheetLayout.CardSheets = 1
        ' canPrintForLimited is passed through to BuildCardPages. drawToPrinter goes to Draw,
        ' which makes the choice between printer and screen drawing.
        Dim pages As CardPageCollection = UCardSheetView.BuildCardPages(properties, ClassicItems(), canPrintForLimited, New Random(1))
        Dim count As Integer
        ' The 850 by 1100 bitmap is the page drawn at full size. A new bitmap and Graphics are
        ' made for each call, so earlier drawings never count.
        Using page As New Bitmap(850, 1100), g As Graphics = Graphics.FromImage(page)
            pages(0).Draw(g, 1, 0, 0, drawToPrinter)
            ' Every third pixel is sampled in each direction: 284 columns times 367 rows give
            ' 104,228 samples.
            For x As Integer = 0 To page.Width - 1 Step 3
                For y As Integer = 0 To page.Height - 1 Step 3
                    Dim pixel As Color = page.GetPixel(x, y)
                    ' The test counts a pixel when green is strong and red and blue are low. Lime
                    ' green (50, 205, 50) passes this test, while black, white and grey fail it.
                    If pixel.G > 150 AndAlso pixel.R < 120 AndAlso pixel.B < 120 Then count += 1
                Next
            Next
        End Using
        Return count
    End Function

    <Fact>
    Public Sub PrintedCardsOfAGameThatMayNotPrintCarryTheLimitedBanner()
        ' With printing not allowed and drawing for the printer, more than 100 sampled pixels must
        ' match the banner's colour.
        Assert.True(BannerPixels(False, True) > 100)
        Assert.Equal(0, BannerPixels(True, True))
        ' The screen shows the cards without the banner.
        Assert.Equal(0, BannerPixels(False, False))
        ' Limited is shared global state. With it off, even a game that may not print gets no
        ' banner.
        GlobalVariables.MyGlobalVariables.Limited = False
        Try
            Assert.Equal(0, BannerPixels(False, True))
        Finally
            GlobalVariables.MyGlobalVariables.Limited = True
        End Try
    End Sub

End Class
