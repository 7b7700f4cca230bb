Imports System.ComponentModel
Imports System.Globalization
Imports System.Reflection
Imports System.Xml
Imports System.Xml.XPath

''' <summary>
''' Writes and reads the properties of an object as XML elements. Only properties marked
''' Browsable(True) are written, each as an element named after the property whose text is the
''' value in invariant form. Elements are found by local name, so the namespaces of the callers'
''' elements do not matter.
''' </summary>
Module XmlUtilities

    ''' <summary>
    ''' With an element name, the properties are written inside a new element of that name;
    ''' with an empty name, straight into the element the caller has open.
    ''' </summary>
    Public Function WriteProperties(ByVal writer As XmlTextWriter, ByVal obj As Object, ByVal elementName As String) As XmlTextWriter
        If writer Is Nothing OrElse obj Is Nothing Then Return writer

        If elementName <> String.Empty Then writer.WriteStartElement(elementName)
        For Each info As PropertyInfo In GetPersistedProperties(obj)
            Dim value As Object = info.GetValue(obj, Nothing)
            If value IsNot Nothing Then
                writer.WriteElementString(info.Name, ValueToText(value))
            End If
        Next
        If elementName <> String.Empty Then writer.WriteEndElement()

        Return writer
    End Function

    ''' <summary>
    ''' Reads the child element elementName of the iterator's current element (with an empty
    ''' name, the current element itself) and sets each persisted property from the child of the
    ''' same name. What is missing or cannot be read leaves the property as it is. The iterator is
    ''' not moved.
    ''' </summary>
    Public Sub ReadProperties(ByVal iterator As XPathNodeIterator, ByVal obj As Object, ByVal elementName As String)
        If iterator Is Nothing OrElse iterator.Current Is Nothing OrElse obj Is Nothing Then Exit Sub

        Dim element As XPathNavigator = iterator.Current.Clone()
        If elementName <> String.Empty Then element = FindChild(element, elementName)
        If element Is Nothing Then Exit Sub

        For Each info As PropertyInfo In GetPersistedProperties(obj)
            Dim child As XPathNavigator = FindChild(element, info.Name)
            If child IsNot Nothing Then
                Try
                    info.SetValue(obj, TextToValue(child.Value, info.PropertyType), Nothing)
                Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is NotSupportedException _
                    OrElse TypeOf ex Is ArgumentException OrElse TypeOf ex Is OverflowException _
                    OrElse TypeOf ex Is TargetInvocationException
                    ' An unreadable value keeps the property's current value.
                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the ApplicationInfo element that FileUtilities.GetFileVersionInfo reads back.
    ''' </summary>
    Public Function WriteApplicationInfo(ByVal writer As XmlTextWriter) As XmlTextWriter
        If writer Is Nothing Then Return writer

        Dim version As Version = My.Application.Info.Version
        writer.WriteStartElement("ApplicationInfo", "http://www.zallalor.com")
        writer.WriteElementString("Application", My.Application.Info.ProductName)
        writer.WriteElementString("VersionMajor", version.Major.ToString(CultureInfo.InvariantCulture))
        writer.WriteElementString("VersionMinor", version.Minor.ToString(CultureInfo.InvariantCulture))
        writer.WriteElementString("VersionBuild", version.Build.ToString(CultureInfo.InvariantCulture))
        writer.WriteElementString("VersionRevision", version.Revision.ToString(CultureInfo.InvariantCulture))
        writer.WriteElementString("Version", version.ToString())
        writer.WriteEndElement()

        Return writer
    End Function

    Private Function GetPersistedProperties(ByVal obj As Object) As List(Of PropertyInfo)
        Dim persisted As New List(Of PropertyInfo)
        For Each info As PropertyInfo In obj.GetType().GetProperties(BindingFlags.Public Or BindingFlags.Instance)
            Dim browsable As BrowsableAttribute = CType(Attribute.GetCustomAttribute(info, GetType(BrowsableAttribute)), BrowsableAttribute)
            If browsable IsNot Nothing AndAlso browsable.Browsable AndAlso info.CanRead AndAlso info.CanWrite _
                AndAlso info.GetIndexParameters().Length = 0 Then
                persisted.Add(info)
            End If
        Next
        Return persisted
    End Function

    Private Function FindChild(ByVal parent As XPathNavigator, ByVal localName As String) As XPathNavigator
        Dim children As XPathNodeIterator = parent.SelectChildren(XPathNodeType.Element)
        While children.MoveNext()
            If children.Current.LocalName = localName Then Return children.Current.Clone()
        End While
        Return Nothing
    End Function

    Private Function ValueToText(ByVal value As Object) As String
        Dim converter As TypeConverter = TypeDescriptor.GetConverter(value)
        If TypeOf value Is Image Then
            Return Convert.ToBase64String(CType(converter.ConvertTo(value, GetType(Byte())), Byte()))
        End If
        Return converter.ConvertToInvariantString(value)
    End Function

    Private Function TextToValue(ByVal text As String, ByVal valueType As Type) As Object
        Dim converter As TypeConverter = TypeDescriptor.GetConverter(valueType)
        If GetType(Image).IsAssignableFrom(valueType) Then
            Return converter.ConvertFrom(Convert.FromBase64String(text))
        End If
        Return converter.ConvertFromInvariantString(text)
    End Function

End Module
