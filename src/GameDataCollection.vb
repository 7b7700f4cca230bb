Imports System.Collections.ObjectModel
Imports System.Xml
Imports System.Xml.XPath

''' <summary>
''' The items of a game, in grid order. Saved as a GameData element holding one GameDataItem
''' element per item.
''' </summary>
Public Class GameDataCollection
    Inherits Collection(Of GameDataItem)
    Implements IDisposable

    ''' <summary>
    ''' Returns a Nothing writer unchanged; otherwise writes one GameData element around the items
    ''' in collection order and hands back the writer for further writing.
    ''' </summary>
    Public Function WriteProperties(ByVal writer As XmlTextWriter) As XmlTextWriter
        If writer Is Nothing Then Return writer

        writer.WriteStartElement("GameData")
        For Each item As GameDataItem In Me
            ' Each item goes through XmlUtilities under the element name GameDataItem, and the
            ' writer it returns is used for the next item.
            writer = XmlUtilities.WriteProperties(writer, item, "GameDataItem")
        Next
        writer.WriteEndElement()
        Return writer
    End Function

    ''' <summary>
    ''' Appends the items of the GameData child of the iterator's current element.
    ''' </summary>
    Public Function ReadProperties(ByVal iterator As XPathNodeIterator) As Boolean
        If iterator Is Nothing OrElse iterator.Current Is Nothing Then Return False

        Dim dataIterator As XPathNodeIterator = iterator.Current.SelectChildren("GameData", iterator.Current.NamespaceURI)
        ' Only the first GameData child is read; with none, nothing is added and the result is
        ' False.
        If Not dataIterator.MoveNext() Then Return False

        Dim itemIterator As XPathNodeIterator = dataIterator.Current.SelectChildren("GameDataItem", dataIterator.Current.NamespaceURI)
        ' Items are appended after any already present, since the collection is not cleared first;
        ' zero GameDataItem elements still returns True.
        While itemIterator.MoveNext()
            Dim item As New GameDataItem
            XmlUtilities.ReadProperties(itemIterator, item, String.Empty)
            Me.Add(item)
        End While
        Return True
    End Function

#Region "IDisposable Support"

    Private disposedValue As Boolean ' To detect redundant calls

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                For Each item As GameDataItem In Me
                    ' Each non-Nothing picture is disposed before the items are removed.
                    If item.Picture IsNot Nothing Then item.Picture.Dispose()
                Next
                Me.Clear()
            End If
        End If
        ' Set even when disposing is False, so a later Dispose() does nothing.
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
