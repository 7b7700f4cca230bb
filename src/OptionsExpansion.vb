Imports System.Xml
Imports System.Xml.XPath

''' <summary>
''' Whether each category of an options grid is expanded, keyed by the category's path: the names
''' of its parent categories and its own, joined by "/" (for example "Basic Addition Options/Addend 1").
''' A category not held here is expanded. One object per options grid: each game's, the card
''' sheet's and the call sheet's.
''' </summary>
Public Class OptionsExpansion
    Implements IDisposable

    Private _categories As New Dictionary(Of String, Boolean)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' True when the category at categoryPath is expanded, or when its state was never kept.
    ''' </summary>
    Public Property Expanded(ByVal categoryPath As String) As Boolean
        Get
            Dim value As Boolean
            If _categories.TryGetValue(categoryPath, value) Then Return value
            Return True
        End Get
        Set(ByVal value As Boolean)
            _categories(categoryPath) = value
        End Set
    End Property

    ''' <summary>
    ''' Writes one element named elementName holding a Category element (Name and Expanded
    ''' attributes) for each kept category. Given Nothing, it writes nothing and returns Nothing.
    ''' </summary>
    Public Function WriteProperties(ByVal writer As XmlTextWriter, ByVal elementName As String) As XmlTextWriter
        If writer Is Nothing Then Return writer
        writer.WriteStartElement(elementName)
        For Each pair As KeyValuePair(Of String, Boolean) In _categories
            writer.WriteStartElement("Category")
            writer.WriteAttributeString("Name", pair.Key)
            writer.WriteAttributeString("Expanded", XmlConvert.ToString(pair.Value))
            writer.WriteEndElement()
        Next
        writer.WriteEndElement()
        Return writer
    End Function

    ''' <summary>
    ''' Reads the child element named elementName (in any namespace) of the iterator's current
    ''' element, as WriteProperties wrote it. The iterator is not moved; categories the file does
    ''' not name keep their state.
    ''' </summary>
    Public Sub ReadProperties(ByVal iterator As XPathNodeIterator, ByVal elementName As String)
        If iterator Is Nothing OrElse iterator.Current Is Nothing Then Exit Sub
        Dim sections As XPathNodeIterator = iterator.Current.SelectChildren(XPathNodeType.Element)
        While sections.MoveNext()
            If sections.Current.LocalName <> elementName Then Continue While
            Dim categories As XPathNodeIterator = sections.Current.SelectChildren(XPathNodeType.Element)
            While categories.MoveNext()
                Dim expanded As Boolean
                If categories.Current.LocalName = "Category" AndAlso _
                    Boolean.TryParse(categories.Current.GetAttribute("Expanded", String.Empty), expanded) Then
                    Me.Expanded(categories.Current.GetAttribute("Name", String.Empty)) = expanded
                End If
            End While
        End While
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                _categories.Clear()
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
