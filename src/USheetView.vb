Imports System.Drawing.Printing
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Imports ZallaLor.RalraBex.EventArguments

''' <summary>
''' What the card sheet and call sheet views share: the options grid beside the pages drawn from
''' the data view's active items, the options file and the options in the saved game, and the
''' printing of the pages. A view gives its options object, its pages and its settings through
''' the MustOverride members, and calls InitializeOptions at the end of its constructor.
''' </summary>
Public MustInherit Class USheetView
    Inherits UserControl

#Region "Members"

    ''' <summary>
    ''' The space around and between the pages on the screen, in pixels.
    ''' </summary>
    Private Const PageGap As Integer = 20

    ''' <summary>
    ''' The page is drawn at this many picture pixels a page unit (1/100 inch), 300 a inch.
    ''' </summary>
    Private Const PrintScale As Integer = 3

    Private _dataView As UDataView
    Private _elementName As String
    Private _sheetName As String
    Private _documentName As String
    Private _isLoading As Boolean = True

    Private _panelOptions As New Panel
    Private WithEvents _splitterOptions As New Splitter
    Private _toolStripOptions As New ToolStrip
    Private WithEvents _toolStripButtonCollapseAll As New ToolStripButton("Collapse All")
    Private WithEvents _toolStripButtonExpandAll As New ToolStripButton("Expand All")
    Private WithEvents _toolStripComboBoxZoom As New ToolStripComboBox
    Private WithEvents _checkBoxSaveOptions As New CheckBox
    Private WithEvents _propertyGrid As New MyPropertyGridCollection
    Private WithEvents _panelPages As New Panel
    Private WithEvents _pictureBoxPages As New PictureBox

    Protected ReadOnly Property DataView() As UDataView
        Get
            Return _dataView
        End Get
    End Property

#End Region

#Region "What a view gives"

    ''' <summary>
    ''' The data view's flag that the pages must be made again.
    ''' </summary>
    Protected MustOverride Property MustRedraw() As Boolean

    Protected MustOverride Property SaveOptionsSetting() As Boolean

    Protected MustOverride Property OptionsWidthSetting() As Integer

    Protected MustOverride ReadOnly Property OptionsExpansionSetting() As OptionsExpansion

    ''' <summary>
    ''' The zoom of the pages on the screen, an integer percentage.
    ''' </summary>
    Protected MustOverride Property ZoomSetting() As Integer

    Protected MustOverride ReadOnly Property PageSettings() As MyPageSettings

    Protected MustOverride Sub GetSheetProperties(ByVal propGrid As MyPropertyGridCollection)

    Protected MustOverride Function WriteSheetProperties(ByVal writer As XmlTextWriter) As XmlTextWriter

    Protected MustOverride Sub ReadSheetProperties(ByVal iterator As XPathNodeIterator)

    ''' <summary>
    ''' Makes the pages again from activeItems and the options. newPlacement is True when the data
    ''' changed or a Generate option changed, and False when a Refresh option changed.
    ''' </summary>
    Protected MustOverride Sub LayOutPages(ByVal activeItems As GameDataCollection, ByVal newPlacement As Boolean)

    Protected MustOverride ReadOnly Property PageCount() As Integer

    ''' <summary>
    ''' Draws page pageIndex; page positions are unzoomed, and the offsets are taken off them
    ''' after the zoom.
    ''' </summary>
    Protected MustOverride Sub DrawPage(ByVal pageIndex As Integer, ByVal objGraphics As Graphics, _
    ByVal zoom As Single, ByVal leftOffset As Integer, ByVal topOffset As Integer, _
    ByVal drawToPrinter As Boolean)

#End Region

    ''' <summary>
    ''' elementName names the options in the saved game and in the options file, which is
    ''' elementName in lower case followed by "options.xml"; sheetName begins the warning when that
    ''' file cannot be written, and documentName names the print job. Of the view's members, only
    ''' the settings are used here: its options and pages are made after this.
    ''' </summary>
    Protected Sub New(ByVal dataView As UDataView, ByVal elementName As String, _
    ByVal sheetName As String, ByVal documentName As String)
        MyBase.New()
        _dataView = dataView
        _elementName = elementName
        _sheetName = sheetName
        _documentName = documentName
        Me.Dock = DockStyle.Fill

        _toolStripOptions.GripStyle = ToolStripGripStyle.Hidden
        _toolStripOptions.Items.Add(_toolStripButtonCollapseAll)
        _toolStripOptions.Items.Add(_toolStripButtonExpandAll)
        _toolStripComboBoxZoom.DropDownStyle = ComboBoxStyle.DropDownList
        _toolStripComboBoxZoom.Width = 60
        _toolStripComboBoxZoom.Items.AddRange(New Object() {"50%", "70%", "100%", "150%"})
        _toolStripComboBoxZoom.SelectedItem = ZoomSetting & "%"
        _toolStripOptions.Items.Add(_toolStripComboBoxZoom)
        _checkBoxSaveOptions.Text = "Save options on close"
        _checkBoxSaveOptions.AutoSize = True
        _checkBoxSaveOptions.Dock = DockStyle.Bottom
        _checkBoxSaveOptions.Checked = SaveOptionsSetting
        _propertyGrid.Setup()
        _panelOptions.Dock = DockStyle.Left
        _panelOptions.Width = OptionsWidthSetting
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
    End Sub

    ''' <summary>
    ''' Reads the options file and fills the grid. A view calls this at the end of its
    ''' constructor, since its options object is made only after this class's constructor.
    ''' </summary>
    Protected Sub InitializeOptions()
        LoadOptions()
        LoadPropertyGrid()
        _isLoading = False
    End Sub

#Region "Pages"

    ''' <summary>
    ''' Called when the view is shown: makes the pages again, with new card places, when the data
    ''' view says its data changed, and draws them at the view's zoom.
    ''' </summary>
    Public Sub RefreshView()
        If MustRedraw Then
            BuildPages(True)
        Else
            ShowPages()
        End If
    End Sub

    Private Sub BuildPages(ByVal newPlacement As Boolean)
        Using activeItems As GameDataCollection = _dataView.AcquireActiveGameData()
            LayOutPages(activeItems, newPlacement)
        End Using
        MustRedraw = False
        ShowPages()
    End Sub

    Private Sub ShowPages()
        Dim zoom As Single = GetZoom()
        Dim paper As Size = GetPaperSize(PageSettings)
        _pictureBoxPages.Size = New Size(CInt(paper.Width * zoom) + 2 * PageGap, _
            PageCount * (CInt(paper.Height * zoom) + PageGap) + PageGap)
        _pictureBoxPages.Invalidate()
    End Sub

    Private Sub ToolStripComboBoxZoom_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _toolStripComboBoxZoom.SelectedIndexChanged
        If Not _isLoading Then
            ZoomSetting = CInt(Val(_toolStripComboBoxZoom.SelectedItem))
            ShowPages()
        End If
    End Sub

    ''' <summary>
    ''' A click on the pages gives them the focus, so the mouse wheel scrolls them.
    ''' </summary>
    Private Sub PanelPages_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles _panelPages.MouseDown, _pictureBoxPages.MouseDown
        _panelPages.Focus()
    End Sub

    Private Function GetZoom() As Single
        Return CSng(ZoomSetting / 100)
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

    Private Sub PictureBoxPages_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles _pictureBoxPages.Paint
        Dim zoom As Single = GetZoom()
        Dim paper As Size = GetPaperSize(PageSettings)
        Dim pageWidth As Integer = CInt(paper.Width * zoom)
        Dim pageHeight As Integer = CInt(paper.Height * zoom)

        For pageIndex As Integer = 0 To PageCount - 1
            Dim pageRectangle As New Rectangle(PageGap, PageGap + pageIndex * (pageHeight + PageGap), pageWidth, pageHeight)
            If pageRectangle.IntersectsWith(e.ClipRectangle) Then
                e.Graphics.SetClip(pageRectangle)
                e.Graphics.FillRectangle(Brushes.White, pageRectangle)
                ' Page positions are unzoomed, so the page's place on the screen is passed as
                ' negative offsets.
                DrawPage(pageIndex, e.Graphics, zoom, -pageRectangle.Left, -pageRectangle.Top, False)
                e.Graphics.ResetClip()
                e.Graphics.DrawRectangle(Pens.Gray, pageRectangle)
            End If
        Next
    End Sub

#End Region

#Region "Options"

    Private Sub LoadPropertyGrid()
        _propertyGrid.Clear()
        GetSheetProperties(_propertyGrid)
        _propertyGrid.RestoreOptionsExpansion(OptionsExpansionSetting)
    End Sub

    Private Sub PropertyGrid_OnGenerate(ByVal sender As Object, ByVal e As MyEventArgs) Handles _propertyGrid.OnGenerate
        BuildPages(True)
    End Sub

    ''' <summary>
    ''' The pages copy fonts, colours and texts when they are made, so they are made again, with
    ''' the items in the same places.
    ''' </summary>
    Private Sub PropertyGrid_OnRefresh(ByVal sender As Object, ByVal e As MyEventArgs) Handles _propertyGrid.OnRefresh
        BuildPages(False)
    End Sub

    Private Sub ToolStripButtonCollapseAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _toolStripButtonCollapseAll.Click
        _propertyGrid.ExpandAllProperties(False)
    End Sub

    Private Sub ToolStripButtonExpandAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _toolStripButtonExpandAll.Click
        _propertyGrid.ExpandAllProperties(True)
    End Sub

    Private Sub CheckBoxSaveOptions_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _checkBoxSaveOptions.CheckedChanged
        SaveOptionsSetting = _checkBoxSaveOptions.Checked
    End Sub

    'Saves the options pane width
    Private Sub SplitterOptions_SplitterMoved(ByVal sender As Object, ByVal e As SplitterEventArgs) Handles _splitterOptions.SplitterMoved
        If Not _isLoading Then
            OptionsWidthSetting = _panelOptions.Width
        End If
    End Sub

    Private Function GetOptionsFilePath() As String
        Return FileUtilities.AcquireApplicationDataPath() & "\" & _elementName.ToLowerInvariant() & "options.xml"
    End Function

    ''' <summary>
    ''' Writes the options to the options file in the application data folder, which a new view
    ''' reads.
    ''' </summary>
    Public Sub SaveOptions()
        Dim writer As XmlTextWriter
        Try
            writer = New XmlTextWriter(GetOptionsFilePath(), System.Text.Encoding.Unicode)
        Catch exception As System.ArgumentException
            Call Utilities.ShowWarningMessage(_sheetName & " options could not be saved. Reason: " & exception.Message)
            Exit Sub
        Catch exception As System.UnauthorizedAccessException
            Call Utilities.ShowWarningMessage(_sheetName & " options could not be saved. Reason: " & exception.Message)
            Exit Sub
        Catch exception As IOException
            Call Utilities.ShowWarningMessage(_sheetName & " options could not be saved. Reason: " & exception.Message)
            Exit Sub
        End Try

        writer.Formatting = Formatting.Indented
        writer.Indentation = 4
        writer.WriteStartDocument()
        writer.WriteComment(My.Resources.TextCompanyWebsite)
        writer.WriteComment(My.Resources.TextCompanyEmail)
        writer.WriteComment(My.Resources.MessageXMLWarning)
        writer.WriteStartElement(_elementName, "http://www.zallalor.com")
        XmlUtilities.WriteApplicationInfo(writer)
        writer = WriteSheetProperties(writer)
        writer.WriteEndDocument()
        writer.Flush()
        writer.Close()
    End Sub

    ''' <summary>
    ''' Reads the options file when it exists; otherwise the options keep their defaults.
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
            Dim iterator As XPathNodeIterator = xmlDoc.CreateNavigator.SelectDescendants(_elementName, "http://www.zallalor.com", True)
            If iterator.MoveNext() Then
                ReadSheetProperties(iterator)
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
    ''' Writes the options into the saved game.
    ''' </summary>
    Public Function WriteProperties(ByVal writer As XmlTextWriter) As XmlTextWriter
        If writer IsNot Nothing Then
            writer.WriteStartElement(_elementName, "http://www.zallalor.com")
            writer = WriteSheetProperties(writer)
            writer.WriteEndElement()
        End If
        Return writer
    End Function

    ''' <summary>
    ''' Reads the options that WriteProperties wrote; iterator's current element holds the
    ''' view's element. The pages are made again from them when the view is next shown.
    ''' </summary>
    Public Function ReadProperties(ByVal iterator As XPathNodeIterator) As Boolean
        Dim classIterator As XPathNodeIterator = iterator.Current.SelectChildren(_elementName, "http://www.zallalor.com")
        If classIterator.MoveNext() Then
            ReadSheetProperties(classIterator.Clone)
            LoadPropertyGrid()
            MustRedraw = True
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
        Dim settings As MyPageSettings = PageSettings
        Dim document As New PrintDocument
        document.DocumentName = _documentName
        document.DefaultPageSettings.Landscape = settings.Landscape
        document.DefaultPageSettings.PaperSize = New PaperSize(If(settings.PaperName = String.Empty, "Custom", settings.PaperName), settings.PaperWidth, settings.PaperHeight)
        document.DefaultPageSettings.Margins = New Margins(settings.MarginLeft, settings.MarginRight, settings.MarginTop, settings.MarginBottom)

        Dim pageIndex As Integer
        AddHandler document.BeginPrint, Sub(sender As Object, e As PrintEventArgs) pageIndex = 0
        AddHandler document.PrintPage, _
            Sub(sender As Object, e As PrintPageEventArgs)
                PrintPageImage(e, GetPaperSize(settings), Sub(g As Graphics) DrawPage(pageIndex, g, 1, 0, 0, True))
                pageIndex += 1
                e.HasMorePages = pageIndex < PageCount
            End Sub
        Return document
    End Function

    ''' <summary>
    ''' Prints a page the size of paper (page units) that drawPage draws at zoom 1 and no offsets.
    ''' The page is drawn into a picture, as the views draw it on the screen, and the picture onto
    ''' the printer: Mono's printer graphics place text in points instead of page units, while
    ''' they place pictures right.
    ''' </summary>
    Private Shared Sub PrintPageImage(ByVal e As PrintPageEventArgs, ByVal paper As Size, ByVal drawPage As Action(Of Graphics))
        Using pageImage As New Bitmap(paper.Width * PrintScale, paper.Height * PrintScale)
            Using pageGraphics As Graphics = Graphics.FromImage(pageImage)
                pageGraphics.Clear(Color.White)
                pageGraphics.ScaleTransform(PrintScale, PrintScale)
                drawPage(pageGraphics)
            End Using
            ' The printer's origin is its printable area, so the hard margins are taken off.
            e.Graphics.DrawImage(pageImage, New Rectangle(-CInt(e.PageSettings.HardMarginX), -CInt(e.PageSettings.HardMarginY), paper.Width, paper.Height))
        End Using
    End Sub

#End Region

    ''' <summary>
    ''' Saves the options when asked and the grid's expansion. A view disposes its pages and
    ''' options after this, as they are written here.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If SaveOptionsSetting Then SaveOptions()
            _propertyGrid.SaveOptionsExpansion(OptionsExpansionSetting)
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
