Imports System.Xml
Imports System.Xml.XPath
Imports ZallaLor.RalraBex.EventArguments

''' <summary>
''' One open game: its data view, card sheet view and call sheet view, of which one is shown at a
''' time.
''' </summary>
Public Class UGameDoc
    Inherits UserControl

#Region "Members"

    ''' <summary>
    ''' Each document gets the next number, so IDs are unique while the program runs.
    ''' </summary>
    Private Shared _lastID As Long

    Private _id As Long
    Private _index As Integer
    Private _gameName As String = String.Empty
    Private _gameType As String = String.Empty
    Private _filePath As String = String.Empty
    Private _viewIndex As Integer
    Private _modified As Boolean

    Private WithEvents _toolStripViews As New ToolStrip
    Private _panelViews As New Panel
    Private _dataView As UDataView
    Private _cardSheetView As UCardSheetView
    Private _callSheetView As UCallSheetView

    Public Event ViewChanged As EventHandler(Of ViewChangedEventArgs)

    Public ReadOnly Property ID() As Long
        Get
            Return _id
        End Get
    End Property

    Public Property Index() As Integer
        Get
            Return _index
        End Get
        Set(ByVal value As Integer)
            _index = value
        End Set
    End Property

    Public Property GameName() As String
        Get
            Return _gameName
        End Get
        Set(ByVal value As String)
            _gameName = value
        End Set
    End Property

    ''' <summary>
    ''' "classic", "vocab" or "math".
    ''' </summary>
    Public Property GameType() As String
        Get
            Return _gameType
        End Get
        Set(ByVal value As String)
            _gameType = value
        End Set
    End Property

    ''' <summary>
    ''' The file the game was last saved to or opened from; empty for a new game.
    ''' </summary>
    Public Property FilePath() As String
        Get
            Return _filePath
        End Get
        Set(ByVal value As String)
            _filePath = value
        End Set
    End Property

    ''' <summary>
    ''' 0 the data view, 1 the card sheet view, 2 the call sheet view.
    ''' </summary>
    Public ReadOnly Property ViewIndex() As Integer
        Get
            Return _viewIndex
        End Get
    End Property

    ''' <summary>
    ''' True once the items change after the game was made, opened or saved.
    ''' </summary>
    Public Property Modified() As Boolean
        Get
            Return _modified
        End Get
        Set(ByVal value As Boolean)
            _modified = value
        End Set
    End Property

    Public ReadOnly Property DataView() As UDataView
        Get
            Return _dataView
        End Get
    End Property

    Public ReadOnly Property CardSheetView() As UCardSheetView
        Get
            Return _cardSheetView
        End Get
    End Property

    Public ReadOnly Property CallSheetView() As UCallSheetView
        Get
            Return _callSheetView
        End Get
    End Property

#End Region

    Public Sub New(ByVal gameName As String, ByVal gameType As String, ByVal activeItems As Integer)
        MyBase.New()
        _lastID += 1
        _id = _lastID
        Me.GameName = gameName
        Me.GameType = gameType
        Me.Dock = DockStyle.Fill

        _dataView = New UDataView(gameName, gameType, activeItems)
        AddHandler _dataView.DataChangedEvent, AddressOf DataView_DataChanged
        _cardSheetView = New UCardSheetView(_dataView)
        _callSheetView = New UCallSheetView(_dataView)

        _toolStripViews.GripStyle = ToolStripGripStyle.Hidden
        _toolStripViews.Items.Add("Data")
        _toolStripViews.Items.Add("Card Sheets")
        _toolStripViews.Items.Add("Call Sheet")
        _panelViews.Dock = DockStyle.Fill
        Me.Controls.Add(_panelViews)
        Me.Controls.Add(_toolStripViews)

        ShowView(0)
    End Sub

    ''' <summary>
    ''' Shows the view of the index and tells the listeners.
    ''' </summary>
    Public Sub ShowView(ByVal viewIndex As Integer)
        Dim views() As Control = {_dataView, _cardSheetView, _callSheetView}

        For index As Integer = 0 To views.Length - 1
            CType(_toolStripViews.Items(index), ToolStripButton).Checked = (index = viewIndex)
        Next

        ' Leaving the data view commits its edits, so the sheets are made from what is shown.
        If viewIndex <> 0 AndAlso _viewIndex = 0 Then CommitDataView()
        _viewIndex = viewIndex
        _panelViews.Controls.Clear()
        _panelViews.Controls.Add(views(viewIndex))
        If viewIndex = 1 Then _cardSheetView.RefreshView()
        If viewIndex = 2 Then _callSheetView.RefreshView()

        RaiseEvent ViewChanged(Me, New ViewChangedEventArgs(viewIndex))
    End Sub

    ''' <summary>
    ''' Commits the data view's edits into its items, as leaving the data view does. Mono's grid
    ''' reports the edited cell as changed on every commit, so only a cell the user changed marks
    ''' the game as changed and the sheets as to be made again.
    ''' </summary>
    Public Sub CommitDataView()
        Dim grid As DataGridView = _dataView.DataGridView1
        ' Mono keeps the editing control once the edit is over, even with no current cell.
        Dim edited As Boolean = grid.IsCurrentCellDirty OrElse _
            (grid.IsCurrentCellInEditMode AndAlso grid.EditingControl.Text <> CStr(grid.CurrentCell.Value))
        Dim modified As Boolean = Me.Modified
        Dim cardSheetMustRedraw As Boolean = _dataView.CardSheetMustRedraw
        Dim callSheetMustRedraw As Boolean = _dataView.CallSheetMustRedraw
        _dataView.UpdateGameData()
        If Not edited Then
            Me.Modified = modified
            _dataView.CardSheetMustRedraw = cardSheetMustRedraw
            _dataView.CallSheetMustRedraw = callSheetMustRedraw
        End If
    End Sub

    Private Sub DataView_DataChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Modified = True
    End Sub

    ''' <summary>
    ''' Writes the game into the saved game's root element: the game's name and kind, the items,
    ''' the generator's options when it has any, and the card and call sheet options.
    ''' </summary>
    Public Function WriteProperties(ByVal writer As XmlTextWriter) As XmlTextWriter
        If writer IsNot Nothing Then
            writer.WriteStartElement("Game", "http://www.zallalor.com")
            writer.WriteElementString("GameName", GameName)
            writer.WriteElementString("GameType", GameType)
            writer.WriteEndElement()

            writer = _dataView.WriteProperties(writer)
            If _dataView.GameGenerator IsNot Nothing AndAlso _dataView.GameGenerator.HasOptions Then
                writer.WriteStartElement("DataOptions", "http://www.zallalor.com")
                writer = _dataView.GameGenerator.WriteProperties(writer)
                writer.WriteEndElement()
            End If
            writer = _cardSheetView.WriteProperties(writer)
            writer = _callSheetView.WriteProperties(writer)
        End If
        Return writer
    End Function

    ''' <summary>
    ''' Reads what WriteProperties wrote; iterator's current element is the saved game's root.
    ''' The saved items replace those the game was made with.
    ''' </summary>
    Public Function ReadProperties(ByVal iterator As XPathNodeIterator) As Boolean
        If _dataView.GameGenerator IsNot Nothing AndAlso _dataView.GameGenerator.HasOptions Then
            Dim optionsIterator As XPathNodeIterator = iterator.Current.SelectChildren("DataOptions", "http://www.zallalor.com")
            If optionsIterator.MoveNext() Then
                _dataView.GameGenerator.ReadProperties(optionsIterator)
                _dataView.MyPropertyGrid.LoadProperties(_dataView.GameGenerator)
            End If
        End If

        _dataView.GameData = New GameDataCollection
        _dataView.ReadProperties(iterator)
        _cardSheetView.ReadProperties(iterator)
        _callSheetView.ReadProperties(iterator)
        Modified = False
        Return True
    End Function

    Private Sub ToolStripViews_ItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles _toolStripViews.ItemClicked
        ShowView(_toolStripViews.Items.IndexOf(e.ClickedItem))
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            _dataView.Dispose()
            _cardSheetView.Dispose()
            _callSheetView.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
