Imports System.Xml
Imports System.Xml.XPath
Imports System.IO
Imports System.Text
Imports ZallaLor.RalraBex.XmlUtilities

''' <summary>
''' Owns its nested settings objects: they are created with the instance, can be swapped through the
''' setters, and are filled or saved in place by ReadProperties and WriteProperties.
''' </summary>
Public Class ApplicationSettings
    Implements IDisposable

#Region "Member Variables"

    ''' <summary>
    ''' The placements start as fresh objects carrying their own field defaults, so ReadProperties
    ''' can fill them in place without checking for Nothing first.
    ''' </summary>
    Private _appWindowLocationSize As New WindowLocationSize
    ''' <summary>
    ''' The picture editor and help window share the EditorLocationSize defaults but are separate
    ''' instances, saved under different prefixes.
    ''' </summary>
    Private _pictureEditorLocationSize As New EditorLocationSize
    Private _helpWindowLocationSize As New EditorLocationSize
    Private _spellCheckerLocation As New WindowLocation
    Private _searchDialog As New SearchDialogSettings

    ''' <summary>
    ''' These start as empty strings rather than Nothing, so callers can compare them with
    ''' String.Empty directly.
    ''' </summary>
    Private _appScreen As String = String.Empty
    Private _quickAccessLayout As String = String.Empty
    Private _interfaceStyle As String = "Office 2010 Blue"

    ''' <summary>
    ''' Pane widths used until a saved file supplies other values; the setters store any Integer
    ''' without a range check.
    ''' </summary>
    Private _leftDesignPaneWidth As Integer = 160
    Private _rightDesignPaneWidth As Integer = 250
    Private _rightDocumentPaneWidth As Integer = 200
    Private _rightAnswerSheetPaneWidth As Integer = 200

    ''' <summary>
    ''' The dictionary is held by its display name, and automatic spell checking is on by default.
    ''' </summary>
    Private _spellingDictionaryName As String = "English (U.S.)"
    Private _autoSpellCheck As Boolean = True
    Private _saveReminder As Integer = 2

    ''' <summary>
    ''' The three fonts have no initializer; the constructor assigns them, so they are set on any
    ''' instance built through New.
    ''' </summary>
    Private _defaultControlFont As Font
    Private _defaultTextFont As Font
    Private _defaultDataGridFont As Font

    ''' <summary>
    ''' Dispose(Boolean) disposes whichever instances these fields hold at that moment.
    ''' </summary>
    Private _cardSheetOptionsExpansion As New OptionsExpansion
    Private _callSheetOptionsExpansion As New OptionsExpansion

    Private _dataOptionsWidth As Integer = 260
    Private _cardSheetOptionsWidth As Integer = 260
    Private _callSheetOptionsWidth As Integer = 260
    Private _generatorsListWidth As Integer = 200

    ''' <summary>
    ''' Saved and read under the prefix "DesignItemsFolders", not under its property name.
    ''' </summary>
    Private _activityFolders As New TreeViewFolders
    Private _testsFolder As String = String.Empty
    Private _clipartFolder As String = String.Empty
    Private _exportFolder As String = String.Empty

    ''' <summary>
    ''' Defaults to the 26 lowercase Latin letters in alphabetical order.
    ''' </summary>
    Private _langScript As String = "abcdefghijklmnopqrstuvwxyz"
    ''' <summary>
    ''' Has no initializer, so Operators returns Nothing until a caller assigns one; neither
    ''' WriteProperties nor ReadProperties touches it.
    ''' </summary>
    Private _operators As Operators

    ''' <summary>
    ''' Exposed read-only, so this one instance lasts for the object's life: ReadProperties fills it
    ''' and Dispose releases it.
    ''' </summary>
    Private _recentDocuments As New RecentDocumentCollection

    Private _zoomCardSheet As Integer = 70
    Private _zoomCallSheet As Integer = 70

    ''' <summary>
    ''' Both default to 0 because they have no initializer.
    ''' </summary>
    Private _importDelimiter As Integer
    Private _importPattern As Integer

    Private _dataViewSaveOptions As Boolean = True
    Private _cardSheetSaveOptions As Boolean = True
    Private _callSheetSaveOptions As Boolean = True

    Private _defaultImageImportSize As Integer = 150
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Builds the default fonts at sizes 9, 10 and 10 through the font helpers; a later
    ''' ReadProperties may overwrite them with values from the file.
    ''' </summary>
    Public Sub New()
        Me.DefaultControlFont = GetFullStyleSansSerifControlFont(9)
        Me.DefaultDataGridFont = GetFullStyleSansSerifControlFont(10)
        Me.DefaultTextFont = GetFullStyleSansSerifFont(10)
    End Sub
#End Region

#Region "Public Properties"

    ''' <summary>
    ''' The setter replaces the whole object; WriteProperties and ReadProperties then use whichever
    ''' instance is current.
    ''' </summary>
    Public Property AppWindowLocationSize() As WindowLocationSize
        Get
            Return _appWindowLocationSize
        End Get
        Set(ByVal Value As WindowLocationSize)
            _appWindowLocationSize = Value
        End Set
    End Property

    Public Property PictureEditorLocationSize() As EditorLocationSize
        Get
            Return _pictureEditorLocationSize
        End Get
        Set(ByVal Value As EditorLocationSize)
            _pictureEditorLocationSize = Value
        End Set
    End Property

    Public Property HelpWindowLocationSize() As EditorLocationSize
        Get
            Return _helpWindowLocationSize
        End Get
        Set(ByVal Value As EditorLocationSize)
            _helpWindowLocationSize = Value
        End Set
    End Property

    Public Property SpellCheckerLocation() As WindowLocation
        Get
            Return _spellCheckerLocation
        End Get
        Set(ByVal Value As WindowLocation)
            _spellCheckerLocation = Value
        End Set
    End Property

    Public Property SearchDialog() As SearchDialogSettings
        Get
            Return _searchDialog
        End Get
        Set(ByVal Value As SearchDialogSettings)
            _searchDialog = Value
        End Set
    End Property

    ''' <summary>
    ''' Scalar settings carry Browsable(True); the nested objects above lack it and are saved and
    ''' read by their own calls in WriteProperties and ReadProperties.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    Public Property AppScreen() As String
        Get
            Return _appScreen
        End Get
        Set(ByVal Value As String)
            _appScreen = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property QuickAccessLayout() As String
        Get
            Return _quickAccessLayout
        End Get
        Set(ByVal Value As String)
            _quickAccessLayout = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property InterfaceStyle() As String
        Get
            Return _interfaceStyle
        End Get
        Set(ByVal Value As String)
            _interfaceStyle = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property LeftDesignPaneWidth() As Integer
        Get
            Return _leftDesignPaneWidth
        End Get
        Set(ByVal Value As Integer)
            _leftDesignPaneWidth = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property RightDesignPaneWidth() As Integer
        Get
            Return _rightDesignPaneWidth
        End Get
        Set(ByVal Value As Integer)
            _rightDesignPaneWidth = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property RightDocumentPaneWidth() As Integer
        Get
            Return _rightDocumentPaneWidth
        End Get
        Set(ByVal Value As Integer)
            _rightDocumentPaneWidth = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property RightAnswerSheetPaneWidth() As Integer
        Get
            Return _rightAnswerSheetPaneWidth
        End Get
        Set(ByVal Value As Integer)
            _rightAnswerSheetPaneWidth = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property SpellingDictionaryName() As String
        Get
            Return _spellingDictionaryName
        End Get
        Set(ByVal Value As String)
            _spellingDictionaryName = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property AutoSpellCheck() As Boolean
        Get
            Return _autoSpellCheck
        End Get
        Set(ByVal Value As Boolean)
            _autoSpellCheck = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property SaveReminder() As Integer
        Get
            Return _saveReminder
        End Get
        Set(ByVal Value As Integer)
            _saveReminder = Value
        End Set
    End Property

    ''' <summary>
    ''' A replacement Font is stored as given; the previous Font is left to the caller.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    Public Property DefaultControlFont() As Font
        Get
            Return _defaultControlFont
        End Get
        Set(ByVal Value As Font)
            _defaultControlFont = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property DefaultTextFont() As Font
        Get
            Return _defaultTextFont
        End Get
        Set(ByVal Value As Font)
            _defaultTextFont = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property DefaultDataGridFont() As Font
        Get
            Return _defaultDataGridFont
        End Get
        Set(ByVal Value As Font)
            _defaultDataGridFont = Value
        End Set
    End Property

    Public Property CardSheetOptionsExpansion() As OptionsExpansion
        Get
            Return _cardSheetOptionsExpansion
        End Get
        Set(ByVal Value As OptionsExpansion)
            _cardSheetOptionsExpansion = Value
        End Set
    End Property

    Public Property CallSheetOptionsExpansion() As OptionsExpansion
        Get
            Return _callSheetOptionsExpansion
        End Get
        Set(ByVal Value As OptionsExpansion)
            _callSheetOptionsExpansion = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property DataOptionsWidth() As Integer
        Get
            Return _dataOptionsWidth
        End Get
        Set(ByVal Value As Integer)
            _dataOptionsWidth = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property CardSheetOptionsWidth() As Integer
        Get
            Return _cardSheetOptionsWidth
        End Get
        Set(ByVal Value As Integer)
            _cardSheetOptionsWidth = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property CallSheetOptionsWidth() As Integer
        Get
            Return _callSheetOptionsWidth
        End Get
        Set(ByVal Value As Integer)
            _callSheetOptionsWidth = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property GeneratorsListWidth() As Integer
        Get
            Return _generatorsListWidth
        End Get
        Set(ByVal Value As Integer)
            _generatorsListWidth = Value
        End Set
    End Property

    Public Property ActivityFolders() As TreeViewFolders
        Get
            Return _activityFolders
        End Get
        Set(ByVal Value As TreeViewFolders)
            _activityFolders = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property TestsFolder() As String
        Get
            Return _testsFolder
        End Get
        Set(ByVal Value As String)
            _testsFolder = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property ClipartFolder() As String
        Get
            Return _clipartFolder
        End Get
        Set(ByVal Value As String)
            _clipartFolder = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property ExportFolder() As String
        Get
            Return _exportFolder
        End Get
        Set(ByVal Value As String)
            _exportFolder = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property LangScript() As String
        Get
            Return _langScript
        End Get
        Set(ByVal Value As String)
            _langScript = Value
        End Set
    End Property

    Public Property Operators() As Operators
        Get
            Return _operators
        End Get
        Set(ByVal Value As Operators)
            _operators = Value
        End Set
    End Property

    ''' <summary>
    ''' No setter, so callers change the collection's contents rather than swap it.
    ''' </summary>
    Public ReadOnly Property RecentDocuments() As RecentDocumentCollection
        Get
            Return _recentDocuments
        End Get
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property ZoomCardSheet() As Integer
        Get
            Return _zoomCardSheet
        End Get
        Set(ByVal Value As Integer)
            _zoomCardSheet = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property ZoomCallSheet() As Integer
        Get
            Return _zoomCallSheet
        End Get
        Set(ByVal Value As Integer)
            _zoomCallSheet = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property ImportDelimiter() As Integer
        Get
            Return _importDelimiter
        End Get
        Set(ByVal Value As Integer)
            _importDelimiter = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property ImportPattern() As Integer
        Get
            Return _importPattern
        End Get
        Set(ByVal Value As Integer)
            _importPattern = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property DataViewSaveOptions() As Boolean
        Get
            Return _dataViewSaveOptions
        End Get
        Set(ByVal Value As Boolean)
            _dataViewSaveOptions = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property CardSheetSaveOptions() As Boolean
        Get
            Return _cardSheetSaveOptions
        End Get
        Set(ByVal Value As Boolean)
            _cardSheetSaveOptions = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property CallSheetSaveOptions() As Boolean
        Get
            Return _callSheetSaveOptions
        End Get
        Set(ByVal Value As Boolean)
            _callSheetSaveOptions = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property DefaultImageImportSize() As Integer
        Get
            Return _defaultImageImportSize
        End Get
        Set(ByVal Value As Integer)
            _defaultImageImportSize = Value
        End Set
    End Property

    ''' <summary>
    ''' Saves every section to appsettings.xml. It returns silently, writing nothing, when no data
    ''' path is available, the stream cannot be opened, or the XmlTextWriter cannot be built; in
    ''' that last case it closes the stream first so the handle is not held.
    ''' </summary>
    Public Sub WriteProperties()

        ' An empty path means no usable data folder, so nothing is saved; otherwise the file name
        ' is appended with a backslash separator.
        Dim path As String = AcquireApplicationDataPath()
        If path = String.Empty Then Exit Sub
        path &= "\appsettings.xml"

        Dim stream As FileStream = OpenFileStreamWrite(path, String.Empty)
        ' A Nothing stream is treated as a failed open.
        If stream Is Nothing Then Exit Sub

        Dim writer As XmlTextWriter = Nothing
        ' The file is written in UTF-16 via Encoding.Unicode; either caught exception closes the
        ' open stream before leaving.
        Try : writer = New XmlTextWriter(stream, Encoding.Unicode)
        Catch argNullEx As ArgumentNullException : stream.Close() : Exit Sub
        Catch argExc As ArgumentException : stream.Close() : Exit Sub
        End Try

        ' Four-space indentation puts each element on its own line, which makes the file readable
        ' by hand.
        writer.Formatting = Formatting.Indented
        writer.Indentation = 4

        ' The three comments come before the root element, at document level, so they never appear
        ' among the root's children that ReadProperties selects.
        writer.WriteStartDocument()
        writer.WriteComment("Company Website: http://www.company.example")
        writer.WriteComment("Company E-mail: support@company.example")
        writer.WriteComment("Modifying this generated file will probably render it invalid.")
        ' The root name and namespace must match the SelectChildren call in ReadProperties, or the
        ' reader finds no settings at all.
        writer.WriteStartElement("ApplicationSettings", "http://www.zallalor.com")

        ' The writer is reassigned from each call's return value; the nested classes hand back the
        ' same writer they receive.
        writer = WriteApplicationInfo(writer)

        ' Writes this object's own simple properties under "Settings"; ReadProperties reads them
        ' back with the same prefix.
        writer = XmlUtilities.WriteProperties(writer, Me, "Settings")

        ' Each nested object writes a section named by its prefix; these prefixes and this order
        ' are mirrored in ReadProperties.
        writer = AppWindowLocationSize.WriteProperties(writer, "AppWindowLocationSize")
        writer = PictureEditorLocationSize.WriteProperties(writer, "PictureEditorLocationSize")
        writer = HelpWindowLocationSize.WriteProperties(writer, "HelpWindowLocationSize")
        writer = SpellCheckerLocation.WriteProperties(writer, "SpellCheckerLocation")

        writer = SearchDialog.WriteProperties(writer, "SearchDialog")

        writer = CardSheetOptionsExpansion.WriteProperties(writer, "CardSheetOptionsExpansion")
        writer = CallSheetOptionsExpansion.WriteProperties(writer, "CallSheetOptionsExpansion")

        ' The prefix differs from the property name; ReadProperties passes the same
        ' "DesignItemsFolders" string.
        writer = ActivityFolders.WriteProperties(writer, "DesignItemsFolders")
        ' No prefix is passed, so RecentDocuments chooses its own section name.
        writer = RecentDocuments.WriteProperties(writer)

        ' Closes the root element opened above before ending the document.
        writer.WriteEndElement()
        writer.WriteEndDocument()

        ' Flushing before Close pushes buffered output to the stream, which is then closed as
        ' well.
        writer.Flush()
        writer.Close()
        stream.Close()

    End Sub

    ''' <summary>
    ''' Loads settings from appsettings.xml into this instance and its nested objects. It returns
    ''' early on no data path, no file, an unopenable stream or malformed XML, and in each case
    ''' every value stays as it was.
    ''' </summary>
    Public Sub ReadProperties()

        Dim path As String = AcquireApplicationDataPath()
        If path = String.Empty Then Exit Sub
        path &= "\appsettings.xml"
        ' On first run there is no file yet, so the defaults are kept.
        If Not File.Exists(path) Then Exit Sub

        Dim stream As FileStream = OpenFileStreamReadOnly(path, True)
        ' A Nothing stream is treated as a failed open.
        If stream Is Nothing Then Exit Sub

        Dim myDoc As New XmlDocument
        ' The whole document is parsed before any value is applied, so a malformed file raises
        ' XmlException here and nothing is changed; the stream is closed before leaving.
        Try : myDoc.Load(stream)
        Catch exmXML As XmlException : stream.Close() : Exit Sub
        End Try
        Dim nav As XPathNavigator = myDoc.CreateNavigator
        If nav Is Nothing Then Exit Sub

        ' Selects element children of the document node with the root name and namespace used by
        ' WriteProperties; the leading comments are not elements and are skipped.
        Dim iterator As XPathNodeIterator = nav.SelectChildren("ApplicationSettings", "http://www.zallalor.com")
        ' MoveNext moves the iterator onto the root element, the context that every following
        ' ReadProperties call reads from.
        iterator.MoveNext()

        ' Reads back the simple properties written under "Settings".
        XmlUtilities.ReadProperties(iterator, Me, "Settings")

        ' Same sections, prefixes and order as in WriteProperties.
        AppWindowLocationSize.ReadProperties(iterator, "AppWindowLocationSize")
        PictureEditorLocationSize.ReadProperties(iterator, "PictureEditorLocationSize")
        HelpWindowLocationSize.ReadProperties(iterator, "HelpWindowLocationSize")
        SpellCheckerLocation.ReadProperties(iterator, "SpellCheckerLocation")

        SearchDialog.ReadProperties(iterator, "SearchDialog")

        CardSheetOptionsExpansion.ReadProperties(iterator, "CardSheetOptionsExpansion")
        CallSheetOptionsExpansion.ReadProperties(iterator, "CallSheetOptionsExpansion")

        ActivityFolders.ReadProperties(iterator, "DesignItemsFolders")
        RecentDocuments.ReadProperties(iterator)

        ' The stream stays open until every section has been read, then is closed.
        stream.Close()

    End Sub

#End Region

#Region "IDisposable Support"
    ''' <summary>
    ''' Set by the first Dispose call so later calls release nothing again.
    ''' </summary>
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            ' Child objects are disposed only on the Dispose() path; each field is checked for
            ' Nothing first, since the expansion setters accept any value.
            If disposing Then
                If Not (Me._cardSheetOptionsExpansion Is Nothing) Then Me._cardSheetOptionsExpansion.Dispose()
                If Not (Me._callSheetOptionsExpansion Is Nothing) Then Me._callSheetOptionsExpansion.Dispose()
                If Not (Me._recentDocuments Is Nothing) Then Me._recentDocuments.Dispose()
            End If
        End If
        ' Set whether or not disposing was True, so a second call does nothing.
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        ' Tells the runtime that no finalizer needs to run for this instance.
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class

#Region "Child Classes"

''' <summary>
''' Main window placement: size, position, window state and one splitter distance. The defaults
''' describe a 780 by 580 window at (100, 100) that opens maximized, with the splitter at 450.
''' </summary>
Public Class WindowLocationSize

    Private _width As Integer = 780
    Private _height As Integer = 580
    Private _left As Integer = 100
    Private _top As Integer = 100
    ''' <summary>
    ''' Holds FormWindowState as its Integer value, with Maximized as the default.
    ''' </summary>
    Private _windowState As Integer = FormWindowState.Maximized
    Private _splitterDistance As Integer = 450

    <System.ComponentModel.Browsable(True)> _
    Public Property Width() As Integer
        Get
            Return _width
        End Get
        Set(ByVal Value As Integer)
            _width = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property Height() As Integer
        Get
            Return _height
        End Get
        Set(ByVal Value As Integer)
            _height = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property Left() As Integer
        Get
            Return _left
        End Get
        Set(ByVal Value As Integer)
            _left = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property Top() As Integer
        Get
            Return _top
        End Get
        Set(ByVal Value As Integer)
            _top = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property WindowState() As Integer
        Get
            Return _windowState
        End Get
        Set(ByVal Value As Integer)
            _windowState = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property SplitterDistance() As Integer
        Get
            Return _splitterDistance
        End Get
        Set(ByVal Value As Integer)
            _splitterDistance = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the writer so ApplicationSettings can chain calls; with a Nothing writer it writes
    ''' nothing and returns Nothing.
    ''' </summary>
    Public Function WriteProperties(ByVal writer As XmlTextWriter, ByVal prefix As String) As XmlTextWriter
        If Not (writer Is Nothing) Then writer = XmlUtilities.WriteProperties(writer, Me, prefix)
        Return writer
    End Function
    ''' <summary>
    ''' Reads the section written under the same prefix; a Nothing iterator leaves every value
    ''' unchanged.
    ''' </summary>
    Public Sub ReadProperties(ByVal iterator As XPathNodeIterator, ByVal prefix As String)
        If Not (iterator Is Nothing) Then XmlUtilities.ReadProperties(iterator, Me, prefix)
    End Sub

End Class

''' <summary>
''' Same shape as WindowLocationSize but with editor defaults: 750 by 500 at (100, 100), maximized,
''' splitter at 250.
''' </summary>
Public Class EditorLocationSize

    Private _width As Integer = 750
    Private _height As Integer = 500
    Private _left As Integer = 100
    Private _top As Integer = 100
    Private _windowState As Integer = FormWindowState.Maximized
    Private _splitterDistance As Integer = 250

    <System.ComponentModel.Browsable(True)> _
    Public Property Width() As Integer
        Get
            Return _width
        End Get
        Set(ByVal Value As Integer)
            _width = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property Height() As Integer
        Get
            Return _height
        End Get
        Set(ByVal Value As Integer)
            _height = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property Left() As Integer
        Get
            Return _left
        End Get
        Set(ByVal Value As Integer)
            _left = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
     Public Property Top() As Integer
        Get
            Return _top
        End Get
        Set(ByVal Value As Integer)
            _top = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property WindowState() As Integer
        Get
            Return _windowState
        End Get
        Set(ByVal Value As Integer)
            _windowState = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property SplitterDistance() As Integer
        Get
            Return _splitterDistance
        End Get
        Set(ByVal Value As Integer)
            _splitterDistance = Value
        End Set
    End Property
    ''' <summary>
    ''' A Nothing writer is skipped and handed straight back, matching the other nested classes.
    ''' </summary>
    Public Function WriteProperties(ByVal writer As XmlTextWriter, ByVal prefix As String) As XmlTextWriter
        If Not (writer Is Nothing) Then writer = XmlUtilities.WriteProperties(writer, Me, prefix)
        Return writer
    End Function
    Public Sub ReadProperties(ByVal iterator As XPathNodeIterator, ByVal prefix As String)
        If Not (iterator Is Nothing) Then XmlUtilities.ReadProperties(iterator, Me, prefix)
    End Sub

End Class

''' <summary>
''' Position only, with no size, used for the spell checker window; both coordinates default to 100.
''' </summary>
Public Class WindowLocation

    Private _left As Integer = 100
    Private _top As Integer = 100

    <System.ComponentModel.Browsable(True)> _
     Public Property Left() As Integer
        Get
            Return _left
        End Get
        Set(ByVal Value As Integer)
            _left = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property Top() As Integer
        Get
            Return _top
        End Get
        Set(ByVal Value As Integer)
            _top = Value
        End Set
    End Property

    ''' <summary>
    ''' Writes Left and Top under the given prefix unless the writer is Nothing.
    ''' </summary>
    Public Function WriteProperties(ByVal writer As XmlTextWriter, ByVal prefix As String) As XmlTextWriter
        If Not (writer Is Nothing) Then writer = XmlUtilities.WriteProperties(writer, Me, prefix)
        Return writer
    End Function
    Public Sub ReadProperties(ByVal iterator As XPathNodeIterator, ByVal prefix As String)
        If Not (iterator Is Nothing) Then XmlUtilities.ReadProperties(iterator, Me, prefix)
    End Sub

End Class

''' <summary>
''' Search dialog position plus its search options. MatchCase and MatchWord default to False, and
''' LookWhereIndex defaults to 3, stored as a plain Integer with no range check.
''' </summary>
Public Class SearchDialogSettings

    Private _left As Integer = 100
    Private _top As Integer = 100

    Private _matchCase As Boolean
    Private _matchWord As Boolean
    Private _lookWhereIndex As Integer = 3

    <System.ComponentModel.Browsable(True)> _
     Public Property Left() As Integer
        Get
            Return _left
        End Get
        Set(ByVal Value As Integer)
            _left = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property Top() As Integer
        Get
            Return _top
        End Get
        Set(ByVal Value As Integer)
            _top = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
     Public Property MatchCase() As Boolean
        Get
            Return _matchCase
        End Get
        Set(ByVal Value As Boolean)
            _matchCase = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
     Public Property MatchWord() As Boolean
        Get
            Return _matchWord
        End Get
        Set(ByVal Value As Boolean)
            _matchWord = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
     Public Property LookWhereIndex() As Integer
        Get
            Return _lookWhereIndex
        End Get
        Set(ByVal Value As Integer)
            _lookWhereIndex = Value
        End Set
    End Property

    Public Function WriteProperties(ByVal writer As XmlTextWriter, ByVal prefix As String) As XmlTextWriter
        If Not (writer Is Nothing) Then writer = XmlUtilities.WriteProperties(writer, Me, prefix)
        Return writer
    End Function
    Public Sub ReadProperties(ByVal iterator As XPathNodeIterator, ByVal prefix As String)
        If Not (iterator Is Nothing) Then XmlUtilities.ReadProperties(iterator, Me, prefix)
    End Sub

End Class

''' <summary>
''' Nine expanded or collapsed flags, one per folder position, all True by default so every folder
''' starts expanded.
''' </summary>
Public Class TreeViewFolders

    Private _folder1IsExpanded As Boolean = True
    Private _folder2IsExpanded As Boolean = True
    Private _folder3IsExpanded As Boolean = True
    Private _folder4IsExpanded As Boolean = True
    Private _folder5IsExpanded As Boolean = True
    Private _folder6IsExpanded As Boolean = True
    Private _folder7IsExpanded As Boolean = True
    Private _folder8IsExpanded As Boolean = True
    Private _folder9IsExpanded As Boolean = True

    <System.ComponentModel.Browsable(True)> _
     Public Property Folder1IsExpanded() As Boolean
        Get
            Return _folder1IsExpanded
        End Get
        Set(ByVal Value As Boolean)
            _folder1IsExpanded = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
     Public Property Folder2IsExpanded() As Boolean
        Get
            Return _folder2IsExpanded
        End Get
        Set(ByVal Value As Boolean)
            _folder2IsExpanded = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
     Public Property Folder3IsExpanded() As Boolean
        Get
            Return _folder3IsExpanded
        End Get
        Set(ByVal Value As Boolean)
            _folder3IsExpanded = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
     Public Property Folder4IsExpanded() As Boolean
        Get
            Return _folder4IsExpanded
        End Get
        Set(ByVal Value As Boolean)
            _folder4IsExpanded = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
     Public Property Folder5IsExpanded() As Boolean
        Get
            Return _folder5IsExpanded
        End Get
        Set(ByVal Value As Boolean)
            _folder5IsExpanded = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
     Public Property Folder6IsExpanded() As Boolean
        Get
            Return _folder6IsExpanded
        End Get
        Set(ByVal Value As Boolean)
            _folder6IsExpanded = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
     Public Property Folder7IsExpanded() As Boolean
        Get
            Return _folder7IsExpanded
        End Get
        Set(ByVal Value As Boolean)
            _folder7IsExpanded = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
     Public Property Folder8IsExpanded() As Boolean
        Get
            Return _folder8IsExpanded
        End Get
        Set(ByVal Value As Boolean)
            _folder8IsExpanded = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
     Public Property Folder9IsExpanded() As Boolean
        Get
            Return _folder9IsExpanded
        End Get
        Set(ByVal Value As Boolean)
            _folder9IsExpanded = Value
        End Set
    End Property

    ''' <summary>
    ''' Writes all nine flags under the given prefix; a Nothing writer is returned unchanged.
    ''' </summary>
    Public Function WriteProperties(ByVal writer As XmlTextWriter, ByVal prefix As String) As XmlTextWriter
        If Not (writer Is Nothing) Then writer = XmlUtilities.WriteProperties(writer, Me, prefix)
        Return writer
    End Function
    Public Sub ReadProperties(ByVal iterator As XPathNodeIterator, ByVal prefix As String)
        If Not (iterator Is Nothing) Then XmlUtilities.ReadProperties(iterator, Me, prefix)
    End Sub

End Class

''' <summary>
''' Pairs a font with a color. The font has no default and stays Nothing until set; the color
''' defaults to black.
''' </summary>
Public Class DefaultFont

    Private _font As Font
    Private _color As Color = Color.Black

    <System.ComponentModel.Browsable(True)> _
    Public Property Font() As Font
        Get
            Return _font
        End Get
        Set(ByVal Value As Font)
            _font = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
     Public Property Color() As Color
        Get
            Return _color
        End Get
        Set(ByVal Value As Color)
            _color = Value
        End Set
    End Property
    Public Function WriteProperties(ByVal writer As XmlTextWriter, ByVal prefix As String) As XmlTextWriter
        If Not (writer Is Nothing) Then writer = XmlUtilities.WriteProperties(writer, Me, prefix)
        Return writer
    End Function
    Public Sub ReadProperties(ByVal iterator As XPathNodeIterator, ByVal prefix As String)
        If Not (iterator Is Nothing) Then XmlUtilities.ReadProperties(iterator, Me, prefix)
    End Sub

End Class

''' <summary>
''' Four strings, one per arithmetic operation, each empty by default; unlike the other settings
''' classes here it has no save or load methods of its own.
''' </summary>
Public Class Operators

    Private _strAddition As String = String.Empty
    Private _strSubtraction As String = String.Empty
    Private _strMultiplication As String = String.Empty
    Private _strDivision As String = String.Empty

    Public Property Addition() As String
        Get
            Return _strAddition
        End Get
        Set(ByVal Value As String)
            _strAddition = Value
        End Set
    End Property

    Public Property Subtraction() As String
        Get
            Return _strSubtraction
        End Get
        Set(ByVal Value As String)
            _strSubtraction = Value
        End Set
    End Property

    Public Property Multiplication() As String
        Get
            Return _strMultiplication
        End Get
        Set(ByVal Value As String)
            _strMultiplication = Value
        End Set
    End Property

    Public Property Division() As String
        Get
            Return _strDivision
        End Get
        Set(ByVal Value As String)
            _strDivision = Value
        End Set
    End Property
End Class

''' <summary>
''' Page setup values: paper name, size and source, duplex and landscape flags, and four margins.
''' The paper defaults to 850 by 1100, and every margin defaults to 50.
''' </summary>
Public Class MyPageSettings

    ''' <summary>
    ''' Starts False and changes only through the HasValues setter.
    ''' </summary>
    Private _hasValues As Boolean

    Private _paperName As String = String.Empty
    Private _paperWidth As Integer = 850
    Private _paperHeight As Integer = 1100
    Private _paperSource As String = String.Empty
    Private _isDuplex As Boolean
    Private _landscape As Boolean
    Private _marginLeft As Integer = 50
    Private _marginTop As Integer = 50
    Private _marginBottom As Integer = 50
    Private _marginRight As Integer = 50

    <System.ComponentModel.Browsable(True)> _
    Public Property HasValues() As Boolean
        Get
            Return _hasValues
        End Get
        Set(ByVal Value As Boolean)
            _hasValues = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
     Public Property PaperName() As String
        Get
            Return _paperName
        End Get
        Set(ByVal Value As String)
            _paperName = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
     Public Property PaperWidth() As Integer
        Get
            Return _paperWidth
        End Get
        Set(ByVal Value As Integer)
            _paperWidth = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
     Public Property PaperHeight() As Integer
        Get
            Return _paperHeight
        End Get
        Set(ByVal Value As Integer)
            _paperHeight = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
     Public Property PaperSource() As String
        Get
            Return _paperSource
        End Get
        Set(ByVal Value As String)
            _paperSource = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
      Public Property IsDuplex() As Boolean
        Get
            Return _isDuplex
        End Get
        Set(ByVal value As Boolean)
            _isDuplex = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
       Public Property Landscape() As Boolean
        Get
            Return _landscape
        End Get
        Set(ByVal Value As Boolean)
            _landscape = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
      Public Property MarginLeft() As Integer
        Get
            Return _marginLeft
        End Get
        Set(ByVal value As Integer)
            _marginLeft = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
       Public Property MarginTop() As Integer
        Get
            Return _marginTop
        End Get
        Set(ByVal Value As Integer)
            _marginTop = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
     Public Property MarginBottom() As Integer
        Get
            Return _marginBottom
        End Get
        Set(ByVal Value As Integer)
            _marginBottom = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
       Public Property MarginRight() As Integer
        Get
            Return _marginRight
        End Get
        Set(ByVal Value As Integer)
            _marginRight = Value
        End Set
    End Property
    ''' <summary>
    ''' Uses the fixed prefix "PageSettings" instead of taking one, so every instance writes under
    ''' the same prefix; a Nothing writer is returned untouched.
    ''' </summary>
    Public Function WriteProperties(ByVal writer As XmlTextWriter) As XmlTextWriter
        If Not (writer Is Nothing) Then writer = XmlUtilities.WriteProperties(writer, Me, "PageSettings")
        Return writer
    End Function
    ''' <summary>
    ''' Reads the "PageSettings" section into this instance and returns True in every case.
    ''' </summary>
    Public Function ReadProperties(ByVal iterator As XPathNodeIterator) As Boolean
        XmlUtilities.ReadProperties(iterator, Me, "PageSettings")
        Return True
    End Function
End Class

''' <summary>
''' A DotNetBar SuperTooltip whose defaults are set once, in the constructor, for the tooltips it
''' shows.
''' </summary>
Public Class MySuperTooltip
    Inherits DevComponents.DotNetBar.SuperTooltip

    Public Sub New()
        MyBase.New()
        ' Initialize default tooltip settings and apply to all tooltips...
        DefaultTooltipSettings.Color = DevComponents.DotNetBar.eTooltipColor.Yellow
        ' The footer markup holds a link whose href is "Header", and the footer image comes from
        ' the project resources.
        DefaultTooltipSettings.FooterText = "<a href=""Header"">Click here </a>for more help."
        DefaultTooltipSettings.FooterImage = My.Resources.Help_3

        ' Turns off placing the tooltip below its control and the position check, and sets the
        ' hide delay to 500.
        Me.PositionBelowControl = False
        Me.CheckTooltipPosition = False
        DelayTooltipHideDuration = 500

    End Sub
End Class

#End Region
