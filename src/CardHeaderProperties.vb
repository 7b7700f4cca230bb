' Holds the settings for the header on each card (visibility, text, numbering mode, font and
' color), shows them in a property grid and saves and loads them as XML. GetProperties builds a
' "Card Header" category whose rows bind by property name to this instance, so grid edits run the
' setters below. The font reaches the grid as text in EditCardHeaderFont, which the HeaderFont
' setter rebuilds on each assignment. The object owns its header font and releases it in Dispose.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Xml
Imports System.Xml.XPath
Imports ZallaLor.RalraBex.PropertyEditors
Imports ZallaLor.RalraBex.Enumerations
Imports VisualHint.SmartPropertyGrid

''' <summary>
''' Stores information about the card header
''' </summary>
Public Class CardHeaderProperties
    Implements IDisposable

#Region "Instance Variables"
    Private _visible As Boolean = True
    Private _text As String = String.Empty
    Private _numbering As NumberingEnumeration = NumberingEnumeration.Sheet

    Private _editCardHeaderFont As String = String.Empty
    Private _headerFont As Font
    Private _headerColor As Color = Color.Black
#End Region

#Region "Public Properties"
    <VisualHint.SmartPropertyGrid.PropertyValueDisplayedAs("", "")> _
    <Browsable(True)> _
    Public Property Visible() As Boolean
        Get
            Return _visible
        End Get
        Set(ByVal value As Boolean)
            _visible = value
        End Set
    End Property

    <Browsable(True)> _
    Public Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal value As String)
            _text = value
        End Set
    End Property

    <VisualHint.SmartPropertyGrid.PropertyValueDisplayedAs("None", "Sheet", "Continuous")> _
    <Browsable(True)> _
    Public Property Numbering() As NumberingEnumeration
        Get
            Return _numbering
        End Get
        Set(ByVal value As NumberingEnumeration)
            _numbering = value
        End Set
    End Property

#Region "Display Font"
    ''' <summary>
    ''' Text shown in the grid's Font row. Setting it only stores the string and leaves HeaderFont
    ''' unchanged, so a new font must be assigned through HeaderFont.
    ''' </summary>
    Public Property EditCardHeaderFont() As String
        Get
            Return _editCardHeaderFont
        End Get
        Set(ByVal value As String)
            _editCardHeaderFont = value
        End Set
    End Property

    <Browsable(True)> _
    Public Property HeaderFont() As Font
        Get
            Return _headerFont
        End Get
        Set(ByVal value As Font)
            ' The stored font becomes owned by this object, since Dispose releases whatever font
            ' is held here.
            _headerFont = value

            ' Keeps the display text in step with the font: a 10-point bold Arial gives "Arial,
            ' 10, Bold", and a combined style is written by the enum as "Bold, Italic". A Nothing
            ' font clears the text.
            If Not _headerFont Is Nothing Then
                EditCardHeaderFont = _headerFont.Name & ", " & CStr(_headerFont.Size) & ", " & _headerFont.Style.ToString()
            Else
                EditCardHeaderFont = String.Empty
            End If
        End Set
    End Property
#End Region

    <VisualHint.SmartPropertyGrid.ForceEditor()> _
    <Browsable(True)> _
    <Editor(GetType(EditorColorPicker), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property HeaderColor() As Color
        Get
            Return _headerColor
        End Get
        Set(ByVal value As Color)
            _headerColor = value
        End Set
    End Property
#End Region

#Region "GetProperties"
    Public Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid, ByVal parentCategory As VisualHint.SmartPropertyGrid.PropertyEnumerator)
        If propGrid Is Nothing Then
            Throw New ArgumentNullException("propGrid")
        End If

        'cardHeader
        Dim newRoot As PropertyEnumerator = Nothing
        Dim newProperty As PropertyEnumerator = Nothing
        ' Each row below binds by property name to this instance. The category row is tagged
        ' Category, and the value rows carry Refresh, except Numbering, which carries Generate.
        newRoot = propGrid.AppendRootCategory(1, "Card Header")
        newRoot.Property.Tag = PropertyTagEnumeration.Category

        'cardHeaderVisible
        newProperty = propGrid.AppendProperty(newRoot, 2, "Visible", Me, "Visible", "")
        newProperty.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        newProperty.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyCheckboxLook
        newProperty.Property.Tag = PropertyTagEnumeration.Refresh
        newProperty.Property.Comment = _
            "Determines whether a header is displayed on each card."

        'cardHeaderText
        newProperty = propGrid.AppendProperty(newRoot, 1, "Text", Me, "Text", "")
        newProperty.Property.Tag = PropertyTagEnumeration.Refresh
        newProperty.Property.Comment = _
            "Sets the text for the card header."

        'cardHeaderNumbering
        newProperty = propGrid.AppendProperty(newRoot, 3, "Numbering", Me, "Numbering", "")
        newProperty.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
        newProperty.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyRadioButtonLook
        ' One row height for each displayed value, so every radio option gets its own line.
        newProperty.Property.HeightMultiplier = newProperty.Property.Value.GetDisplayedValues.Length
        newProperty.Property.Tag = PropertyTagEnumeration.Generate
        newProperty.Property.Comment = _
            "Specifies how the bingo cards are numbered."

        'cardHeaderFont
        newProperty = propGrid.AppendProperty(newRoot, PropertyIdEnumeration.Font, "Font", Me, "EditCardHeaderFont", "")
        ' This row binds to the EditCardHeaderFont string, not to HeaderFont, and uses the
        ' registered edit-button feel.
        newProperty.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
        newProperty.Property.Tag = PropertyTagEnumeration.Refresh
        newProperty.Property.Comment = "The font used to display the header text. " & _
            "Press the ellipsis button to display the font selection dialog. Maximum font size is 99 points."

        'cardHeaderColor
        newProperty = propGrid.AppendProperty(newRoot, 1, "Color", Me, "HeaderColor", "")
        newProperty.Property.Tag = PropertyTagEnumeration.Refresh
        newProperty.Property.Comment = "Specifies the color used to display the header text. " & _
            "Press the ellipsis button to display the color selection dialog."

    End Sub
#End Region

#Region "New"
    Public Sub New()

        ' Goes through the HeaderFont setter rather than the field, so EditCardHeaderFont is
        ' filled from the start as well.
        HeaderFont = FontUtilities.GetFullStyleSansSerifFont(10)

    End Sub
#End Region

#Region "SaveProperties"
    Public Function WriteProperties(ByVal writer As XmlTextWriter) As XmlTextWriter
        ' A Nothing writer is handed back unchanged. The "CardHeader" name must match the one
        ' ReadProperties uses.
        If Not writer Is Nothing Then
            writer = XmlUtilities.WriteProperties(writer, Me, "CardHeader")
        End If

        Return writer
    End Function
#End Region

#Region "ReadProperties"
    Public Function ReadProperties(ByVal iterator As XPathNodeIterator) As Boolean
        ' Returns True whatever the iterator held, so the result does not show whether any value
        ' was read.
        XmlUtilities.ReadProperties(iterator, Me, "CardHeader")
        Return True
    End Function
#End Region

#Region "IDisposable Support"
    Private disposedValue As Boolean
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' The font is released only on an explicit Dispose and only once. disposedValue is
                ' set even when disposing is False.
                If Not Me._headerFont Is Nothing Then
                    Me._headerFont.Dispose()
                End If
            End If
        End If

        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
#End Region

End Class
