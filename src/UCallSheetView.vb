Imports System.Drawing.Printing
Imports System.Xml
Imports System.Xml.XPath

''' <summary>
''' The call sheet of a game: the options grid beside the pages drawn from the data view's active
''' items.
''' </summary>
Public Class UCallSheetView
    Inherits UserControl

    Private _dataView As UDataView

    Public Sub New(ByVal dataView As UDataView)
        MyBase.New()
        _dataView = dataView
        Me.Dock = DockStyle.Fill
    End Sub

    ''' <summary>
    ''' Called when the view is shown: rebuilds the pages when the data view says its data changed.
    ''' </summary>
    Public Sub RefreshView()
    End Sub

    Public Function WriteProperties(ByVal writer As XmlTextWriter) As XmlTextWriter
        Return writer
    End Function

    Public Function ReadProperties(ByVal iterator As XPathNodeIterator) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' A document that prints the pages at full size, one page a sheet.
    ''' </summary>
    Public Function CreatePrintDocument() As PrintDocument
        Return New PrintDocument
    End Function

End Class
