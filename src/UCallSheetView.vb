Imports System.Drawing.Printing
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Imports ZallaLor.RalraBex.EventArguments

''' <summary>
''' The call sheet of a game: the options grid beside the pages drawn from the data view's active
''' items.
''' </summary>
Public Class UCallSheetView
    Inherits UserControl

#Region "Members"

    ''' <summary>
    ''' The space around and between the pages on the screen, in pixels.
    ''' </summary>
    Private Const PageGap As Integer = 20

    Private _dataView As UDataView
    Private _callSheetProperties As New CallSheetProperties
    Private _pages As New CallPageCollection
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
    ''' The call sheet options of this game.
    ''' </summary>
    Public ReadOnly Property CallSheetProperties() As CallSheetProperties
        Get
            Return _callSheetProperties
        End Get
    End Property

    ''' <summary>
    ''' The pages as last laid out.
    ''' </summary>
    Public ReadOnly Property Pages() As CallPageCollection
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
        _checkBoxSaveOptions.Checked = FormWorkspace.AppSettings.CallSheetSaveOptions
        _propertyGrid.Setup()
        _panelOptions.Dock = DockStyle.Left
        _panelOptions.Width = FormWorkspace.AppSettings.CallSheetOptionsWidth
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
    ''' Called when the view is shown: lays the pages out again when the data view says its data
    ''' changed, and draws them at the call sheet zoom.
    ''' </summary>
    Public Sub RefreshView()
        If _dataView.CallSheetMustRedraw Then
            BuildPages()
        Else
            ShowPages()
        End If
    End Sub

    ''' <summary>
    ''' Lays the active items out on pages again and draws them.
    ''' </summary>
    Private Sub BuildPages()
        Using activeItems As GameDataCollection = _dataView.AcquireActiveGameData()
            _pages.LayOut(activeItems, _callSheetProperties, _
                UCardSheetView.GetInnerPageDimensions(_callSheetProperties.PageSettings))
        End Using
        _dataView.CallSheetMustRedraw = False
        ShowPages()
    End Sub

    Private Sub ShowPages()
        Dim zoom As Single = GetZoom()
        Dim paper As Size = GetPaperSize()
        _pictureBoxPages.Size = New Size(CInt(paper.Width * zoom) + 2 * PageGap, _
            _pages.Count * (CInt(paper.Height * zoom) + PageGap) + PageGap)
        _pictureBoxPages.Invalidate()
    End Sub

    Private Function GetZoom() As Single
        Return CSng(FormWorkspace.AppSettings.ZoomCallSheet / 100)
    End Function

    Private Function GetPaperSize() As Size
        Return UCardSheetView.GetPaperSize(_callSheetProperties.PageSettings)
    End Function

    Private Sub PictureBoxPages_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles _pictureBoxPages.Paint
        Dim zoom As Single = GetZoom()
        Dim paper As Size = GetPaperSize()
        Dim pageWidth As Integer = CInt(paper.Width * zoom)
        Dim pageHeight As Integer = CInt(paper.Height * zoom)

        For Each page As CallPage In _pages
            Dim pageRectangle As New Rectangle(PageGap, PageGap + page.Index * (pageHeight + PageGap), pageWidth, pageHeight)
            If pageRectangle.IntersectsWith(e.ClipRectangle) Then
                e.Graphics.FillRectangle(Brushes.White, pageRectangle)
                e.Graphics.DrawRectangle(Pens.Gray, pageRectangle)
                e.Graphics.SetClip(pageRectangle)
                ' Page positions are unzoomed, so the page's place on the screen is passed as
                ' negative offsets.
                page.Draw(e.Graphics, zoom, -pageRectangle.Left, -pageRectangle.Top)
                e.Graphics.ResetClip()
            End If
        Next
    End Sub

#End Region

#Region "Options"

    Private Sub LoadPropertyGrid()
        _propertyGrid.Clear()
        _callSheetProperties.GetProperties(_propertyGrid)
        _propertyGrid.RestoreOptionsExpansion(FormWorkspace.AppSettings.CallSheetOptionsExpansion)
    End Sub

    Private Sub PropertyGrid_OnGenerate(ByVal sender As Object, ByVal e As MyEventArgs) Handles _propertyGrid.OnGenerate
        BuildPages()
    End Sub

    ''' <summary>
    ''' The cells copy the colours when they are made, so the pages are made again.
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
        FormWorkspace.AppSettings.CallSheetSaveOptions = _checkBoxSaveOptions.Checked
    End Sub

    'Saves the options pane width
    Private Sub SplitterOptions_SplitterMoved(ByVal sender As Object, ByVal e As SplitterEventArgs) Handles _splitterOptions.SplitterMoved
        If Not _isLoading Then
            FormWorkspace.AppSettings.CallSheetOptionsWidth = _panelOptions.Width
        End If
    End Sub

    Private Shared Function GetOptionsFilePath() As String
        Return FileUtilities.AcquireApplicationDataPath() & "\callsheetoptions.xml"
    End Function

    ''' <summary>
    ''' Writes the options to callsheetoptions.xml in the application data folder, which a new
    ''' call sheet reads.
    ''' </summary>
    Public Sub SaveOptions()
        Dim writer As XmlTextWriter
        Try
            writer = New XmlTextWriter(GetOptionsFilePath(), System.Text.Encoding.Unicode)
        Catch exception As System.ArgumentException
            Call Utilities.ShowWarningMessage("Call sheet options could not be saved. Reason: " & exception.Message)
            Exit Sub
        Catch exception As System.UnauthorizedAccessException
            Call Utilities.ShowWarningMessage("Call sheet options could not be saved. Reason: " & exception.Message)
            Exit Sub
        Catch exception As IOException
            Call Utilities.ShowWarningMessage("Call sheet options could not be saved. Reason: " & exception.Message)
            Exit Sub
        End Try

        writer.Formatting = Formatting.Indented
        writer.Indentation = 4
        writer.WriteStartDocument()
        writer.WriteComment(My.Resources.TextCompanyWebsite)
        writer.WriteComment(My.Resources.TextCompanyEmail)
        writer.WriteComment(My.Resources.MessageXMLWarning)
        writer.WriteStartElement("CallSheet", "http://www.zallalor.com")
        XmlUtilities.WriteApplicationInfo(writer)
        writer = _callSheetProperties.WriteProperties(writer)
        writer.WriteEndDocument()
        writer.Flush()
        writer.Close()
    End Sub

    ''' <summary>
    ''' Reads callsheetoptions.xml when it exists; otherwise the options keep their defaults.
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
            Dim iterator As XPathNodeIterator = xmlDoc.CreateNavigator.SelectDescendants("CallSheet", "http://www.zallalor.com", True)
            If iterator.MoveNext() Then
                _callSheetProperties.ReadProperties(iterator)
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
    ''' Writes the call sheet options into the saved game.
    ''' </summary>
    Public Function WriteProperties(ByVal writer As XmlTextWriter) As XmlTextWriter
        If writer IsNot Nothing Then
            writer.WriteStartElement("CallSheet", "http://www.zallalor.com")
            writer = _callSheetProperties.WriteProperties(writer)
            writer.WriteEndElement()
        End If
        Return writer
    End Function

    ''' <summary>
    ''' Reads the options that WriteProperties wrote; iterator's current element holds the
    ''' CallSheet element.
    ''' </summary>
    Public Function ReadProperties(ByVal iterator As XPathNodeIterator) As Boolean
        Dim classIterator As XPathNodeIterator = iterator.Current.SelectChildren("CallSheet", "http://www.zallalor.com")
        If classIterator.MoveNext() Then
            _callSheetProperties.ReadProperties(classIterator.Clone)
            LoadPropertyGrid()
            _dataView.CallSheetMustRedraw = True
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
        Dim settings As MyPageSettings = _callSheetProperties.PageSettings
        Dim document As New PrintDocument
        document.DocumentName = "Call Sheet"
        document.DefaultPageSettings.Landscape = settings.Landscape
        document.DefaultPageSettings.PaperSize = New PaperSize(If(settings.PaperName = String.Empty, "Custom", settings.PaperName), settings.PaperWidth, settings.PaperHeight)
        document.DefaultPageSettings.Margins = New Margins(settings.MarginLeft, settings.MarginRight, settings.MarginTop, settings.MarginBottom)

        Dim pageIndex As Integer
        AddHandler document.BeginPrint, Sub(sender As Object, e As PrintEventArgs) pageIndex = 0
        AddHandler document.PrintPage, _
            Sub(sender As Object, e As PrintPageEventArgs)
                PrintUtilities.PrintPageImage(e, GetPaperSize(), Sub(g As Graphics) _pages(pageIndex).Draw(g, 1, 0, 0))
                pageIndex += 1
                e.HasMorePages = pageIndex < _pages.Count
            End Sub
        Return document
    End Function

#End Region

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If FormWorkspace.AppSettings.CallSheetSaveOptions Then SaveOptions()
            _propertyGrid.SaveOptionsExpansion(FormWorkspace.AppSettings.CallSheetOptionsExpansion)
            _pages.Dispose()
            _callSheetProperties.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
