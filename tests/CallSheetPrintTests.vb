Imports System.Drawing.Printing
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath

''' <summary>
''' Tests of the call sheet (its layout, options and view) and of the print documents of both
''' sheet views and the print dialog's copy of the printer settings.
''' </summary>
Public Class CallSheetPrintTests
    Inherits TestEnvironment

    ''' <summary>A data view of the game, as the program makes it.</summary>
    Private Shared Function NewDataView(ByVal gameName As String, ByVal gameType As String) As UDataView
        Dim dataView As New UDataView(gameName, gameType, 25)
        dataView.ShowData()
        Return dataView
    End Function

    Private Shared Function CellTexts(ByVal pages As CallPageCollection) As List(Of String)
        Dim texts As New List(Of String)
        For Each page As CallPage In pages
            For Each cell As CallPageCell In page.Cells
                texts.Add(cell.Text)
            Next
        Next
        Return texts
    End Function

    Private Shared Function MakeItems(ByVal count As Integer, ByVal withClues As Boolean) As GameDataCollection
        Dim items As New GameDataCollection
        For i As Integer = 1 To count
            Dim item As New GameDataItem
            item.Answer = "Answer " & i
            If withClues Then item.Clue = "Clue " & i & " is a clue long enough to wrap onto a second line of its cell"
            item.Picture = New Bitmap(40, 30)
            items.Add(item)
        Next
        Return items
    End Function

    ''' <summary>
    ''' A math game's call sheet holds every active item's clue once, in grid order, and a clue
    ''' changed in the data view's grid shows on the call sheet when it is shown again.
    ''' </summary>
    <Fact>
    Public Sub MathGameCallSheetListsEveryActiveClueOnce()
        Using dataView As UDataView = NewDataView("Basic Addition", "math"), view As New UCallSheetView(dataView)
            view.RefreshView()

            Dim clues As New List(Of String)
            Using active As GameDataCollection = dataView.AcquireActiveGameData()
                For Each item As GameDataItem In active
                    clues.Add(item.Clue)
                Next
            End Using
            Assert.Equal(25, clues.Count)
            Assert.Equal(clues, CellTexts(view.Pages))
            Assert.False(dataView.CallSheetMustRedraw)

            Dim grid As DataGridView = CType(dataView.Controls.Find("DataGridView1", True)(0), DataGridView)
            grid.Rows(0).Cells(4).Value = "Changed clue"
            Assert.True(dataView.CallSheetMustRedraw)
            view.RefreshView()
            Assert.Equal("Changed clue", view.Pages(0).Cells(0).Text)
            Assert.Equal(25, CellTexts(view.Pages).Count)
        End Using
    End Sub

    ''' <summary>
    ''' Cells go down the first column, then the next ones, and onto a new page when the last
    ''' column is full; none leaves the area between the header and the footer, and the order is
    ''' the items' order.
    ''' </summary>
    <Fact>
    Public Sub LayOutFillsColumnsThenPages()
        Using properties As New CallSheetProperties, items As GameDataCollection = MakeItems(150, True), pages As New CallPageCollection
            properties.HeaderProperties.Visible = True
            properties.HeaderProperties.Text = "Call Sheet"
            Dim inner As New PageDimensions(50, 50, 750, 1000)
            pages.LayOut(items, properties, inner)

            Assert.True(pages.Count > 1)
            Dim texts As New List(Of String)
            For Each item As GameDataItem In items
                texts.Add(item.Clue)
            Next
            Assert.Equal(texts, CellTexts(pages))

            For Each page As CallPage In pages
                Assert.True(page.CellsTop > inner.Top)
                Dim columnLefts As New List(Of Integer)
                Dim previous As CallPageCell = Nothing
                For Each cell As CallPageCell In page.Cells
                    Assert.True(cell.Top >= page.CellsTop AndAlso cell.Top + cell.Height <= page.CellsTop + page.CellsHeight)
                    If previous Is Nothing OrElse cell.Left <> previous.Left Then
                        Assert.Equal(page.CellsTop, cell.Top)
                        columnLefts.Add(cell.Left)
                    Else
                        Assert.Equal(previous.Top + previous.Height, cell.Top)
                    End If
                    previous = cell
                Next
                If page.Index < pages.Count - 1 Then
                    Assert.Equal(New List(Of Integer) From {50, 308, 566}, columnLefts)
                End If
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Items with pictures and no clues make square picture cells; one clue makes it a text game.
    ''' </summary>
    <Fact>
    Public Sub PictureGameGetsPictureCells()
        Using properties As New CallSheetProperties, items As GameDataCollection = MakeItems(12, False), pages As New CallPageCollection
            Dim inner As New PageDimensions(50, 50, 750, 1000)
            pages.LayOut(items, properties, inner)
            Dim count As Integer
            For Each page As CallPage In pages
                For Each cell As CallPageCell In page.Cells
                    Dim imageCell As CallPageImageCell = Assert.IsType(Of CallPageImageCell)(cell)
                    Assert.NotNull(imageCell.Picture)
                    Assert.Equal(cell.Width, cell.Height)
                    count += 1
                Next
            Next
            Assert.Equal(12, count)

            items(5).Clue = "A clue"
            pages.LayOut(items, properties, inner)
            Assert.IsType(Of CallPageTextCell)(pages(0).Cells(0))
            Assert.Equal("A clue", pages(0).Cells(5).Text)
        End Using
    End Sub

    ''' <summary>
    ''' The options come back from a saved game, and from callsheetoptions.xml in the application
    ''' data folder when a view closes with CallSheetSaveOptions set.
    ''' </summary>
    <Fact>
    Public Sub OptionsRoundTripThroughGameAndOptionsFile()
        Using dataView As UDataView = NewDataView("Antonyms", "vocab")
            Dim view As New UCallSheetView(dataView)
            view.CallSheetProperties.CallFont = New Font(FontFamily.GenericSerif, 20, FontStyle.Bold)
            view.CallSheetProperties.ForeColor = Color.Red
            view.CallSheetProperties.LineColor = Color.Blue
            view.CallSheetProperties.FooterProperties.Visible = True

            Dim text As New StringWriter
            Dim writer As New XmlTextWriter(text)
            writer.WriteStartElement("Game")
            view.WriteProperties(writer)
            writer.WriteEndElement()
            writer.Flush()

            Dim xmlDoc As New XmlDocument
            xmlDoc.LoadXml(text.ToString())
            Dim iterator As XPathNodeIterator = xmlDoc.CreateNavigator().SelectChildren(XPathNodeType.Element)
            iterator.MoveNext()
            Using openedView As New UCallSheetView(dataView)
                openedView.ReadProperties(iterator)
                AssertOptions(openedView.CallSheetProperties)
            End Using

            Workspace.AppSettings.CallSheetSaveOptions = True
            view.Dispose()
            Using newView As New UCallSheetView(dataView)
                AssertOptions(newView.CallSheetProperties)
            End Using
        End Using
    End Sub

    Private Shared Sub AssertOptions(ByVal properties As CallSheetProperties)
        Assert.Equal(20.0F, properties.CallFont.Size)
        Assert.Equal(FontStyle.Bold, properties.CallFont.Style)
        Assert.Equal(Color.Red.ToArgb(), properties.ForeColor.ToArgb())
        Assert.Equal(Color.Blue.ToArgb(), properties.LineColor.ToArgb())
        Assert.True(properties.FooterProperties.Visible)
    End Sub

    ''' <summary>
    ''' Choosing 100% in a sheet view's tool strip draws its pages wider than at 70% and writes the
    ''' view's zoom setting.
    ''' </summary>
    <Fact>
    Public Sub ZoomChoiceRedrawsThePagesAndWritesTheSetting()
        Using dataView As UDataView = NewDataView("Antonyms", "vocab"), cardView As New UCardSheetView(dataView), callView As New UCallSheetView(dataView)
            For Each view As USheetView In New USheetView() {cardView, callView}
                view.RefreshView()
                ' The pages panel holds the pages, and the options panel the tool strip.
                Dim children As Control() = view.Controls.OfType(Of Panel)().SelectMany(Function(p) p.Controls.Cast(Of Control)()).ToArray()
                Dim pages As PictureBox = children.OfType(Of PictureBox)().Single()
                Dim zoom As ToolStripComboBox = children.OfType(Of ToolStrip)().Single().Items.OfType(Of ToolStripComboBox)().Single()
                zoom.SelectedItem = "70%"
                Dim width As Integer = pages.Width
                zoom.SelectedItem = "100%"
                Assert.True(pages.Width > width)
            Next
            Assert.Equal(100, Workspace.AppSettings.ZoomCardSheet)
            Assert.Equal(100, Workspace.AppSettings.ZoomCallSheet)
        End Using
    End Sub

    ''' <summary>
    ''' Mono's page settings and print controllers need an installed printer, such as the PDF
    ''' printer that the README adds.
    ''' </summary>
    Private Shared Sub RequirePrinter()
        Assert.True(PrinterSettings.InstalledPrinters.Count > 0, "No printer is installed: add the PDF printer as the README says.")
    End Sub

    Private Shared Function PrintToPreview(ByVal document As PrintDocument) As PreviewPageInfo()
        Dim controller As New PreviewPrintController
        document.PrintController = controller
        document.Print()
        Return controller.GetPreviewPageInfo()
    End Function

    ''' <summary>
    ''' The card sheet document prints one page a sheet; the call sheet document prints the call
    ''' sheet's pages.
    ''' </summary>
    <Fact>
    Public Sub PrintDocumentsPrintEveryPage()
        RequirePrinter()
        Using mayNotPrint As UDataView = NewDataView("Synonyms", "vocab"), _
            cardView As New UCardSheetView(mayNotPrint), callView As New UCallSheetView(mayNotPrint)
            cardView.CardSheetProperties.CardSheetLayout.CardSheets = 2
            Assert.Equal(2, PrintToPreview(cardView.CreatePrintDocument()).Length)

            callView.CallSheetProperties.CallFont = New Font(FontFamily.GenericSansSerif, 99)
            mayNotPrint.CallSheetMustRedraw = True
            Dim callPages() As PreviewPageInfo = PrintToPreview(callView.CreatePrintDocument())
            Assert.True(callView.Pages.Count > 1)
            Assert.Equal(callView.Pages.Count, callPages.Length)
        End Using
    End Sub

    ''' <summary>
    ''' The print dialog works on its own copy of each document's printer settings, so a change
    ''' made in the dialog reaches a document only through the printer changed events. Where the
    ''' printer's properties dialog cannot be shown, Properties... says so and the dialog stays.
    ''' </summary>
    <Fact>
    Public Sub PrintDialogCopiesThePrinterSettings()
        RequirePrinter()
        Using cardDocument As New PrintDocument, callDocument As New PrintDocument, dialog As New FormPrintDialog
            cardDocument.DefaultPageSettings.Landscape = True
            dialog.PrepareDialog(cardDocument, callDocument)

            Assert.NotSame(cardDocument.PrinterSettings, dialog.MyCardSheetPrinterSettings)
            Assert.True(dialog.MyCardSheetPrinterSettings.DefaultPageSettings.Landscape)
            dialog.MyCallSheetPrinterSettings.DefaultPageSettings.Landscape = True
            dialog.MyCallSheetPrinterSettings.Copies = 3
            Assert.False(callDocument.PrinterSettings.DefaultPageSettings.Landscape)
            Assert.Equal(1, CInt(callDocument.PrinterSettings.Copies))

            dialog.Show()
            RunWithDialogs(AddressOf dialog.ButtonCardSheetPrinterProperties.PerformClick, Sub(message) message.Close())
            Assert.True(dialog.Visible)
        End Using
    End Sub

End Class
