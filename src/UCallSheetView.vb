Imports System.Xml
Imports System.Xml.XPath

''' <summary>
''' The call sheet of a game: the options grid beside the pages drawn from the data view's active
''' items.
''' </summary>
Public Class UCallSheetView
    Inherits USheetView

#Region "Members"

    Private _callSheetProperties As New CallSheetProperties
    Private _pages As New CallPageCollection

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
        MyBase.New(dataView, "CallSheet", "Call sheet", "Call Sheet")
        InitializeOptions()
    End Sub

#Region "Settings"

    Protected Overrides Property MustRedraw() As Boolean
        Get
            Return DataView.CallSheetMustRedraw
        End Get
        Set(ByVal Value As Boolean)
            DataView.CallSheetMustRedraw = Value
        End Set
    End Property

    Protected Overrides Property SaveOptionsSetting() As Boolean
        Get
            Return FormWorkspace.AppSettings.CallSheetSaveOptions
        End Get
        Set(ByVal Value As Boolean)
            FormWorkspace.AppSettings.CallSheetSaveOptions = Value
        End Set
    End Property

    Protected Overrides Property OptionsWidthSetting() As Integer
        Get
            Return FormWorkspace.AppSettings.CallSheetOptionsWidth
        End Get
        Set(ByVal Value As Integer)
            FormWorkspace.AppSettings.CallSheetOptionsWidth = Value
        End Set
    End Property

    Protected Overrides ReadOnly Property OptionsExpansionSetting() As OptionsExpansion
        Get
            Return FormWorkspace.AppSettings.CallSheetOptionsExpansion
        End Get
    End Property

    Protected Overrides Property ZoomSetting() As Integer
        Get
            Return FormWorkspace.AppSettings.ZoomCallSheet
        End Get
        Set(ByVal Value As Integer)
            FormWorkspace.AppSettings.ZoomCallSheet = Value
        End Set
    End Property

#End Region

#Region "Options"

    Protected Overrides ReadOnly Property PageSettings() As MyPageSettings
        Get
            Return _callSheetProperties.PageSettings
        End Get
    End Property

    Protected Overrides Sub GetSheetProperties(ByVal propGrid As MyPropertyGridCollection)
        _callSheetProperties.GetProperties(propGrid)
    End Sub

    Protected Overrides Function WriteSheetProperties(ByVal writer As XmlTextWriter) As XmlTextWriter
        Return _callSheetProperties.WriteProperties(writer)
    End Function

    Protected Overrides Sub ReadSheetProperties(ByVal iterator As XPathNodeIterator)
        _callSheetProperties.ReadProperties(iterator)
    End Sub

#End Region

#Region "Pages"

    ''' <summary>
    ''' Lays the active items out on pages again; a call sheet has no places to keep.
    ''' </summary>
    Protected Overrides Sub LayOutPages(ByVal activeItems As GameDataCollection, ByVal newPlacement As Boolean)
        _pages.LayOut(activeItems, _callSheetProperties, GetInnerPageDimensions(_callSheetProperties.PageSettings))
    End Sub

    Protected Overrides ReadOnly Property PageCount() As Integer
        Get
            Return _pages.Count
        End Get
    End Property

    ''' <summary>
    ''' The view and the printing paint the paper before this.
    ''' </summary>
    Protected Overrides Sub DrawPage(ByVal pageIndex As Integer, ByVal objGraphics As Graphics, _
    ByVal zoom As Single, ByVal leftOffset As Integer, ByVal topOffset As Integer, _
    ByVal drawToPrinter As Boolean)
        _pages(pageIndex).Draw(objGraphics, zoom, leftOffset, topOffset)
    End Sub

#End Region

    ''' <summary>
    ''' The options are saved first, by USheetView, and then disposed.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
        If disposing Then
            _pages.Dispose()
            _callSheetProperties.Dispose()
        End If
    End Sub

End Class
