' Holds the call sheet options and moves them between three places: a property grid, an XML file
' and the page layout that reads the font and colours. GetProperties binds grid rows to
' EditCallFont, ForeColor and LineColor by member name, so those names must stay in step with the
' strings passed there. WriteProperties and ReadProperties handle this object's own properties in
' one CallSheetOptions element, with the header, footer and page settings nested inside it in that
' order. The instance owns its font and its header and footer objects, and releases them in
' Dispose.
Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.XPath
Imports ZallaLor.RalraBex.PropertyEditors
Imports ZallaLor.RalraBex.Enumerations
Imports VisualHint.SmartPropertyGrid

''' <summary>
''' Stores the call sheet options: the font and colour of the call text and the colour of the
''' cell lines, with the page header, footer and page settings of the call sheet pages.
''' </summary>
Public Class CallSheetProperties
    Implements IDisposable

#Region "Instance Variables"
    ''' <summary>
    ''' Kept in step with _callFont by the CallFont setter; the constructor fills it, so it is empty
    ''' only until construction ends.
    ''' </summary>
    Private _editCallFont As String = String.Empty
    ''' <summary>
    ''' Owned by this instance and disposed in Dispose(Boolean).
    ''' </summary>
    Private _callFont As Font
    Private _foreColor As Color = Color.Black
    Private _lineColor As Color = Color.Black

    ''' <summary>
    ''' Created with the instance, so writing and reading can call into the three nested settings
    ''' objects without building them first.
    ''' </summary>
    Private _pageSettings As New MyPageSettings
    Private _headerProperties As New PageHeaderProperties
    Private _footerProperties As New PageFooterProperties
#End Region

#Region "Public Properties"

#Region "Display Font"
    ''' <summary>
    ''' Text shown in the grid's Font row. The CallFont setter rewrites it.
    ''' </summary>
    Public Property EditCallFont() As String
        Get
            Return _editCallFont
        End Get
        Set(ByVal value As String)
            _editCallFont = value
        End Set
    End Property

    <Browsable(True)> _
    Public Property CallFont() As Font
        Get
            Return _callFont
        End Get
        Set(ByVal value As Font)
            _callFont = value

            If Not _callFont Is Nothing Then
                ' A 12-point regular Arial font gives "Arial, 12, Regular".
                EditCallFont = _callFont.Name & ", " & CStr(_callFont.Size) & ", " & _callFont.Style.ToString()
            Else
                ' Clearing the font also clears the grid text, so the Font row never shows a font
                ' that is no longer set.
                EditCallFont = String.Empty
            End If
        End Set
    End Property
#End Region

    <VisualHint.SmartPropertyGrid.ForceEditor()> _
    <Browsable(True)> _
    <Editor(GetType(EditorColorPicker), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property ForeColor() As Color
        Get
            Return _foreColor
        End Get
        Set(ByVal value As Color)
            _foreColor = value
        End Set
    End Property

    <VisualHint.SmartPropertyGrid.ForceEditor()> _
    <Browsable(True)> _
    <Editor(GetType(EditorColorPicker), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property LineColor() As Color
        Get
            Return _lineColor
        End Get
        Set(ByVal value As Color)
            _lineColor = value
        End Set
    End Property

    Public Property PageSettings() As MyPageSettings
        Get
            Return _pageSettings
        End Get
        Set(ByVal Value As MyPageSettings)
            _pageSettings = Value
        End Set
    End Property

    Public Property HeaderProperties() As PageHeaderProperties
        Get
            Return _headerProperties
        End Get
        Set(ByVal Value As PageHeaderProperties)
            _headerProperties = Value
        End Set
    End Property

    Public Property FooterProperties() As PageFooterProperties
        Get
            Return _footerProperties
        End Get
        Set(ByVal Value As PageFooterProperties)
            _footerProperties = Value
        End Set
    End Property
#End Region

#Region "GetProperties"
    ''' <summary>
    ''' Adds a "Call Sheet" root category with the font and colour rows, bound to this instance by
    ''' member name.
    ''' </summary>
    Public Sub GetProperties(ByVal propGrid As PropertyGrid)
        If propGrid Is Nothing Then
            Throw New ArgumentNullException("propGrid")
        End If

        Dim newRoot As PropertyEnumerator = Nothing
        Dim newProperty As PropertyEnumerator = Nothing
        ' Every row below hangs off this root; the Category tag marks it apart from the editable
        ' rows.
        newRoot = propGrid.AppendRootCategory(1, "Call Sheet")
        newRoot.Property.Tag = PropertyTagEnumeration.Category

        'callFont
        newProperty = propGrid.AppendProperty(newRoot, PropertyIdEnumeration.Font, "Font", Me, "EditCallFont", "")
        newProperty.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
        ' The cell heights are measured with the font, so a new font lays the pages out again.
        newProperty.Property.Tag = PropertyTagEnumeration.Generate
        newProperty.Property.Comment = "The font used to display the call sheet items. " & _
            "Press the ellipsis button to display the font selection dialog. Maximum font size is 99 points."

        'foreColor
        newProperty = propGrid.AppendProperty(newRoot, 1, "Text Color", Me, "ForeColor", "")
        ' The colour rows carry the Refresh tag rather than the Generate tag that the font row
        ' uses.
        newProperty.Property.Tag = PropertyTagEnumeration.Refresh
        newProperty.Property.Comment = "Specifies the color used to display the call sheet items. " & _
            "Press the ellipsis button to display the color selection dialog."

        'lineColor
        newProperty = propGrid.AppendProperty(newRoot, 1, "Line Color", Me, "LineColor", "")
        newProperty.Property.Tag = PropertyTagEnumeration.Refresh
        newProperty.Property.Comment = "Specifies the color of the lines around the call sheet items. " & _
            "Press the ellipsis button to display the color selection dialog."
    End Sub
#End Region

#Region "New"
    Public Sub New()
        ' The font is set through the property rather than the field, so EditCallFont holds "name,
        ' size, style" text from the start.
        CallFont = FontUtilities.GetFullStyleSansSerifFont(12)
    End Sub
#End Region

#Region "SaveProperties"
    Public Function WriteProperties(ByVal writer As XmlTextWriter) As XmlTextWriter
        ' A Nothing writer writes nothing and is returned as Nothing.
        If Not writer Is Nothing Then
            writer.WriteStartElement("CallSheetOptions", "http://www.bingocards.example")
            ' This object's own properties are written first, and the nested settings go inside
            ' the same element before it is closed.
            writer = XmlUtilities.WriteProperties(writer, Me, String.Empty)
            writer = Me.HeaderProperties.WriteProperties(writer, "HeaderProperties")
            writer = Me.FooterProperties.WriteProperties(writer, "FooterProperties")
            writer = Me.PageSettings.WriteProperties(writer)
            writer.WriteEndElement()
        End If
        Return writer
    End Function
#End Region

#Region "ReadProperties"
    ''' <summary>
    ''' The iterator's current element is the parent of the CallSheetOptions element.
    ''' </summary>
    Public Function ReadProperties(ByVal iterator As XPathNodeIterator) As Boolean
        ' This object's own properties are read by the element name first, and then the
        ' CallSheetOptions child is selected for the nested settings.
        XmlUtilities.ReadProperties(iterator, Me, "CallSheetOptions")
        Dim iterChildSelect As XPathNodeIterator = _
            iterator.Current.SelectChildren("CallSheetOptions", "http://www.bingocards.example")
        iterChildSelect.MoveNext()
        ' Clone gives the nested readers a separate iterator that starts at the selected element.
        Dim iterChild As XPathNodeIterator = iterChildSelect.Clone
        Me.HeaderProperties.ReadProperties(iterChild, "HeaderProperties")
        Me.FooterProperties.ReadProperties(iterChild, "FooterProperties")
        Me.PageSettings.ReadProperties(iterChild)
        ' Whenever the method returns, it returns True.
        Return True
    End Function
#End Region

#Region "IDisposable Support"
    Private disposedValue As Boolean
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' The flag makes a second Dispose call do nothing, so the font and the header and footer
        ' objects are disposed at most once.
        If Not Me.disposedValue Then
            If disposing Then
                ' Cells made from these options share CallFont, so dispose them first.
                If Not Me._callFont Is Nothing Then Me._callFont.Dispose()
                If Not Me._headerProperties Is Nothing Then Me._headerProperties.Dispose()
                If Not Me._footerProperties Is Nothing Then Me._footerProperties.Dispose()
            End If
        End If
        Me.disposedValue = True
    End Sub

    ''' <summary>
    ''' Dispose(True) releases the owned objects, and SuppressFinalize then tells the runtime not to
    ''' finalize this instance.
    ''' </summary>
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
