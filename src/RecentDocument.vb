Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath

''' <summary>
''' A game file the user opened or saved lately.
''' </summary>
Public Class RecentDocument

    Private _filePath As String = String.Empty

    <System.ComponentModel.Browsable(True)> _
    Public Property FilePath() As String
        Get
            Return _filePath
        End Get
        Set(ByVal value As String)
            _filePath = value
        End Set
    End Property

    ''' <summary>
    ''' The file's name without its folder, as the start page lists it.
    ''' </summary>
    Public ReadOnly Property FileName() As String
        Get
            Return Path.GetFileName(_filePath.Replace("\"c, Path.DirectorySeparatorChar))
        End Get
    End Property

End Class

''' <summary>
''' The recent games, the latest first. Saved in the application settings as a RecentDocuments
''' element.
''' </summary>
Public Class RecentDocumentCollection
    Inherits Collection(Of RecentDocument)
    Implements IDisposable

    Public Function WriteProperties(ByVal writer As XmlTextWriter) As XmlTextWriter
        If writer Is Nothing Then Return writer

        writer.WriteStartElement("RecentDocuments")
        For Each recentDoc As RecentDocument In Me
            writer = XmlUtilities.WriteProperties(writer, recentDoc, "RecentDocument")
        Next
        writer.WriteEndElement()
        Return writer
    End Function

    Public Sub ReadProperties(ByVal iterator As XPathNodeIterator)
        If iterator Is Nothing OrElse iterator.Current Is Nothing Then Exit Sub

        Dim listIterator As XPathNodeIterator = iterator.Current.SelectChildren("RecentDocuments", iterator.Current.NamespaceURI)
        If Not listIterator.MoveNext() Then Exit Sub

        Me.Clear()
        Dim docIterator As XPathNodeIterator = listIterator.Current.SelectChildren("RecentDocument", listIterator.Current.NamespaceURI)
        While docIterator.MoveNext()
            Dim recentDoc As New RecentDocument
            XmlUtilities.ReadProperties(docIterator, recentDoc, String.Empty)
            Me.Add(recentDoc)
        End While
    End Sub

#Region "IDisposable Support"

    Private disposedValue As Boolean ' To detect redundant calls

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Me.Clear()
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class

''' <summary>
''' Keeps the recent games of the application settings up to date.
''' </summary>
Module RecentDocumentUtilities

    ''' <summary>
    ''' The start page lists at most this many games.
    ''' </summary>
    Private Const MaximumRecentDocuments As Integer = 10

    ''' <summary>
    ''' Puts the file first in the list, once, dropping the oldest entry past the maximum.
    ''' </summary>
    Public Sub AddToRecentDocuments(ByVal filePath As String)
        RemoveFromRecentDocuments(filePath)

        Dim recentDoc As New RecentDocument
        recentDoc.FilePath = filePath
        FormWorkspace.AppSettings.RecentDocuments.Insert(0, recentDoc)

        Do While FormWorkspace.AppSettings.RecentDocuments.Count > MaximumRecentDocuments
            FormWorkspace.AppSettings.RecentDocuments.RemoveAt(MaximumRecentDocuments)
        Loop
    End Sub

    Public Sub RemoveFromRecentDocuments(ByVal filePath As String)
        Dim recentDocs As RecentDocumentCollection = FormWorkspace.AppSettings.RecentDocuments
        For index As Integer = recentDocs.Count - 1 To 0 Step -1
            If String.Compare(recentDocs(index).FilePath, filePath, StringComparison.OrdinalIgnoreCase) = 0 Then
                recentDocs.RemoveAt(index)
            End If
        Next
    End Sub

End Module
