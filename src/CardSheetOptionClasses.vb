Imports System.Xml
Imports VisualHint.SmartPropertyGrid

''' <summary>
''' The number of cells across and down one card. Shown in the full edition.
''' </summary>
Public Class CardSizeProperties
    Implements IDisposable

    ''' <summary>
    ''' The card defaults to five columns, which with the five default rows makes a 25-cell card.
    ''' The setter below stores any value it is given, so the 1 to 7 range comes only from the
    ''' validator attribute and not from this class.
    ''' </summary>
    Private _columns As Integer = 5
    ''' <summary>
    ''' Items limited to a card column (1 to 7) find their column up to 7.
    ''' </summary>
    <PropertyValidator(GetType(PropertyValidatorMinMax), 1, 7)> _
    <ComponentModel.Browsable(True)> _
    Public Property Columns() As Integer
        Get
            Return _columns
        End Get
        Set(ByVal Value As Integer)
            _columns = Value
        End Set
    End Property

    ''' <summary>
    ''' Five rows by default, matching the five columns and the five characters of the default
    ''' column header text "BINGO".
    ''' </summary>
    Private _rows As Integer = 5
    ''' <summary>
    ''' Same 1 to 7 range as Columns. ReadProperties in this class applies no clamp of its own after
    ''' reading.
    ''' </summary>
    <PropertyValidator(GetType(PropertyValidatorMinMax), 1, 7)> _
    <ComponentModel.Browsable(True)> _
    Public Property Rows() As Integer
        Get
            Return _rows
        End Get
        Set(ByVal Value As Integer)
            _rows = Value
        End Set
    End Property

    ''' <summary>
    ''' Appends a "Card Size" root category with an up-down row for each dimension, each bound to
    ''' this instance by member name.
    ''' </summary>
    Public Sub GetProperties(ByVal propGrid As PropertyGrid, _
    ByVal parentCategory As PropertyEnumerator)
        If propGrid Is Nothing Then
            ' Failing here gives an ArgumentNullException naming propGrid, rather than a
            ' NullReferenceException from the first grid call.
            Throw New ArgumentNullException("propGrid")
        End If
        Dim propCategory As PropertyEnumerator = Nothing
        Dim propItem As PropertyEnumerator = Nothing
        propCategory = propGrid.AppendRootCategory(1, "Card Size")
        propCategory.Property.Tag = _
            Enumerations.PropertyTagEnumeration.Category
        ' The grid reaches the value through the member name string "Columns", so renaming the
        ' property means changing this string too.
        propItem = propGrid.AppendProperty(propCategory, 4, _
            "Columns", Me, "Columns", "")
        propItem.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
        ' Both size rows are tagged Generate, the tag CallSheetProperties gives its font row,
        ' because a new column or row count changes the layout of the cards and not only how they
        ' are drawn.
        propItem.Property.Tag = _
            Enumerations.PropertyTagEnumeration.Generate
        ' This text quotes the validator's range, so the two must be changed together.
        propItem.Property.Comment = "Sets the number of columns " & _
            "of cells on each bingo card. Range 1 to 7."
        propItem = propGrid.AppendProperty(propCategory, 4, _
            "Rows", Me, "Rows", "")
        propItem.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
        propItem.Property.Tag = _
            Enumerations.PropertyTagEnumeration.Generate
        propItem.Property.Comment = "Sets the number of rows " & _
            "of cells on each bingo card. Range 1 to 7."
    End Sub

    ''' <summary>
    ''' The defaults come from the field initializers: a 5 by 5 card.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Writes the size under the name "CardSize", which ReadProperties also passes. When writer is
    ''' Nothing, nothing is written and Nothing comes back.
    ''' </summary>
    Public Function WriteProperties(ByVal writer As XmlTextWriter) _
    As XmlTextWriter
        If Not writer Is Nothing Then
            writer = XmlUtilities.WriteProperties(writer, Me, "CardSize")
        End If
        Return writer
    End Function

    Public Function ReadProperties(ByVal iterator As XPath.XPathNodeIterator) _
    As Boolean
        ' Reads the values saved under "CardSize". The method returns True whenever it returns.
        XmlUtilities.ReadProperties(iterator, Me, "CardSize")
        Return True
    End Function

#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        ' The flag is set on every call, so a second Dispose does nothing. This class holds
        ' nothing to release.
        Me.disposedValue = True
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class

''' <summary>
''' The card size of the Limited edition, whose games hold at most 25 items: up to 5 cells
''' across and down.
''' </summary>
Public Class CardSizePropertiesLimited
    Implements IDisposable

    ''' <summary>
    ''' The defaults sit at the top of the Limited range, 5 by 5, which gives 25 cells, the most
    ''' items a Limited game holds.
    ''' </summary>
    Private _columns As Integer = 5
    ''' <summary>
    ''' This validator range of 1 to 5 matches the clamp that ReadProperties applies to loaded
    ''' values.
    ''' </summary>
    <PropertyValidator(GetType(PropertyValidatorMinMax), 1, 5)> _
    <ComponentModel.Browsable(True)> _
    Public Property Columns() As Integer
        Get
            Return _columns
        End Get
        Set(ByVal Value As Integer)
            _columns = Value
        End Set
    End Property

    Private _rows As Integer = 5
    <PropertyValidator(GetType(PropertyValidatorMinMax), 1, 5)> _
    <ComponentModel.Browsable(True)> _
    Public Property Rows() As Integer
        Get
            Return _rows
        End Get
        Set(ByVal Value As Integer)
            _rows = Value
        End Set
    End Property

    ''' <summary>
    ''' Builds the same "Card Size" rows as CardSizeProperties, with comments that name the Limited
    ''' range. The category title is the same in both editions.
    ''' </summary>
    Public Sub GetProperties(ByVal propGrid As PropertyGrid, _
    ByVal parentCategory As PropertyEnumerator)
        If propGrid Is Nothing Then
            Throw New ArgumentNullException("propGrid")
        End If
        Dim propCategory As PropertyEnumerator = Nothing
        Dim propItem As PropertyEnumerator = Nothing
        propCategory = propGrid.AppendRootCategory(1, "Card Size")
        propCategory.Property.Tag = _
            Enumerations.PropertyTagEnumeration.Category
        propItem = propGrid.AppendProperty(propCategory, 4, _
            "Columns", Me, "Columns", "")
        propItem.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
        propItem.Property.Tag = _
            Enumerations.PropertyTagEnumeration.Generate
        propItem.Property.Comment = "Sets the number of columns " & _
            "of cells on each bingo card. Range 1 to 5 in the Limited edition."
        propItem = propGrid.AppendProperty(propCategory, 4, _
            "Rows", Me, "Rows", "")
        propItem.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
        propItem.Property.Tag = _
            Enumerations.PropertyTagEnumeration.Generate
        propItem.Property.Comment = "Sets the number of rows " & _
            "of cells on each bingo card. Range 1 to 5 in the Limited edition."
    End Sub

    Public Sub New()
    End Sub

    Public Function WriteProperties(ByVal writer As XmlTextWriter) _
    As XmlTextWriter
        If Not writer Is Nothing Then
            ' "CardSizeLimited" differs from the full edition's "CardSize", so each class writes
            ' and reads its own element.
            writer = XmlUtilities.WriteProperties(writer, Me, "CardSizeLimited")
        End If
        Return writer
    End Function

    Public Function ReadProperties(ByVal iterator As XPath.XPathNodeIterator) _
    As Boolean
        XmlUtilities.ReadProperties(iterator, Me, "CardSizeLimited")
        ' The Limited edition's card size stays within the grid's 1 to 5 whatever a file says.
        _columns = System.Math.Min(System.Math.Max(_columns, 1), 5)
        ' The clamp writes the fields directly, so it does not go through the setters. For
        ' example, 0 rows from a file become Min(Max(0, 1), 5) = 1, and 7 columns become
        ' Min(Max(7, 1), 5) = 5.
        _rows = System.Math.Min(System.Math.Max(_rows, 1), 5)
        Return True
    End Function

#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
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

''' <summary>
''' The free cell in the middle of each card: a cell that holds no item and shows Text instead.
''' </summary>
Public Class FreeCellProperties
    Implements IDisposable

    ''' <summary>
    ''' Visible starts True, so a new card has a free cell by default.
    ''' </summary>
    Private _visible As Boolean = True
    <PropertyValueDisplayedAs(New String() {"", ""})> _
    <ComponentModel.Browsable(True)> _
    Public Property Visible() As Boolean
        Get
            Return _visible
        End Get
        Set(ByVal Value As Boolean)
            _visible = Value
        End Set
    End Property

    ''' <summary>
    ''' The default text drawn in the free cell.
    ''' </summary>
    Private _text As String = "Free"
    <ComponentModel.Browsable(True)> _
    Public Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal Value As String)
            _text = Value
        End Set
    End Property

    ''' <summary>
    ''' Appends a "Free Cell" root category with a checkbox row for Visible and a text row for Text.
    ''' </summary>
    Public Sub GetProperties(ByVal propGrid As PropertyGrid, _
    ByVal parentCategory As PropertyEnumerator)
        If propGrid Is Nothing Then
            Throw New ArgumentNullException("propGrid")
        End If
        Dim propCategory As PropertyEnumerator = Nothing
        Dim propItem As PropertyEnumerator = Nothing
        propCategory = propGrid.AppendRootCategory(1, "Free Cell")
        propCategory.Property.Tag = _
            Enumerations.PropertyTagEnumeration.Category
        propItem = propGrid.AppendProperty(propCategory, 2, _
            "Visible", Me, "Visible", "")
        propItem.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        ' The checkbox look pairs with the checkbox feel set above: the feel edits the value and
        ' the look shows it.
        propItem.Property.Value.Look = New PropertyCheckboxLook
        ' Visible is tagged Generate while Text below is tagged Refresh. Whether the middle cell
        ' holds an item changes which items a card can hold, while the text only changes what is
        ' drawn.
        propItem.Property.Tag = _
            Enumerations.PropertyTagEnumeration.Generate
        propItem.Property.Comment = "Determines whether the middle " & _
            "cell of each card is a free cell."
        propItem = propGrid.AppendProperty(propCategory, 1, _
            "Text", Me, "Text", "")
        propItem.Property.Tag = _
            Enumerations.PropertyTagEnumeration.Refresh
        propItem.Property.Comment = "Sets the text shown in the free cell."
    End Sub

    Public Sub New()
    End Sub

    Public Function WriteProperties(ByVal writer As XmlTextWriter) _
    As XmlTextWriter
        If Not writer Is Nothing Then
            ' ReadProperties reads from the same name, "FreeCell", so the two must stay the same.
            writer = XmlUtilities.WriteProperties(writer, Me, "FreeCell")
        End If
        Return writer
    End Function

    Public Function ReadProperties(ByVal iterator As XPath.XPathNodeIterator) _
    As Boolean
        XmlUtilities.ReadProperties(iterator, Me, "FreeCell")
        Return True
    End Function

#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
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

''' <summary>
''' The column header box, an extra top row across each card holding one character of Text
''' above each card column: "BINGO" puts B over the first column and O over the fifth.
''' </summary>
Public Class CardColumnHeaderProperties
    Implements IDisposable

    ''' <summary>
    ''' The header row is shown by default.
    ''' </summary>
    Private _visible As Boolean = True
    <PropertyValueDisplayedAs(New String() {"", ""})> _
    <ComponentModel.Browsable(True)> _
    Public Property Visible() As Boolean
        Get
            Return _visible
        End Get
        Set(ByVal Value As Boolean)
            _visible = Value
        End Set
    End Property

    ''' <summary>
    ''' Five characters, one for each column of the default five-column card.
    ''' </summary>
    Private _text As String = "BINGO"
    <ComponentModel.Browsable(True)> _
    Public Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal Value As String)
            _text = Value
        End Set
    End Property

    ''' <summary>
    ''' Appends a "Column Headers" root category. Unlike the free cell's rows, both rows here are
    ''' tagged Refresh, because the header row holds text and no items.
    ''' </summary>
    Public Sub GetProperties(ByVal propGrid As PropertyGrid, _
    ByVal parentCategory As PropertyEnumerator)
        If propGrid Is Nothing Then
            Throw New ArgumentNullException("propGrid")
        End If
        Dim propCategory As PropertyEnumerator = Nothing
        Dim propItem As PropertyEnumerator = Nothing
        propCategory = propGrid.AppendRootCategory(1, "Column Headers")
        propCategory.Property.Tag = _
            Enumerations.PropertyTagEnumeration.Category
        propItem = propGrid.AppendProperty(propCategory, 2, _
            "Visible", Me, "Visible", "")
        propItem.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        propItem.Property.Value.Look = New PropertyCheckboxLook
        propItem.Property.Tag = _
            Enumerations.PropertyTagEnumeration.Refresh
        propItem.Property.Comment = "Determines whether a row of " & _
            "column headers is shown at the top of each card."
        propItem = propGrid.AppendProperty(propCategory, 1, _
            "Text", Me, "Text", "")
        propItem.Property.Tag = _
            Enumerations.PropertyTagEnumeration.Refresh
        propItem.Property.Comment = "Sets the column headers, one " & _
            "character for each card column, for example BINGO."
    End Sub

    Public Sub New()
    End Sub

    Public Function WriteProperties(ByVal writer As XmlTextWriter) _
    As XmlTextWriter
        If Not writer Is Nothing Then
            ' Saved under "ColumnHeaders", the same name ReadProperties reads.
            writer = XmlUtilities.WriteProperties(writer, Me, "ColumnHeaders")
        End If
        Return writer
    End Function

    Public Function ReadProperties(ByVal iterator As XPath.XPathNodeIterator) _
    As Boolean
        XmlUtilities.ReadProperties(iterator, Me, "ColumnHeaders")
        Return True
    End Function

#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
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

''' <summary>
''' A line style of the card grid: its width in page units and its colour.
''' </summary>
Public Class CardLineProperties
    Implements IDisposable

    ''' <summary>
    ''' The constructor overwrites this value, setting the width each instance starts with.
    ''' </summary>
    Private _lineWidth As Integer = 1
    ''' <summary>
    ''' The setter stores any value. The 1 to 10 range lives on the validator and in the grid
    ''' comment text below.
    ''' </summary>
    <PropertyValidator(GetType(PropertyValidatorMinMax), 1, 10)> _
    <ComponentModel.Browsable(True)> _
    Public Property LineWidth() As Integer
        Get
            Return _lineWidth
        End Get
        Set(ByVal Value As Integer)
            _lineWidth = Value
        End Set
    End Property

    ''' <summary>
    ''' The lines are black unless the user picks another colour.
    ''' </summary>
    Private _color As Color = Color.Black
    <ComponentModel.Browsable(True)> _
    <ForceEditor()> _
    <ComponentModel.Editor( _
    GetType(PropertyEditors.EditorColorPicker), _
    GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property Color() As Color
        Get
            Return _color
        End Get
        Set(ByVal Value As Color)
            _color = Value
        End Set
    End Property

    ''' <summary>
    ''' Appended as a subcategory named categoryName under the parent category.
    ''' </summary>
    Public Sub GetProperties(ByVal propGrid As PropertyGrid, _
    ByVal parentCategory As PropertyEnumerator, ByVal categoryName As String)
        If propGrid Is Nothing Then
            Throw New ArgumentNullException("propGrid")
        End If
        Dim propCategory As PropertyEnumerator = Nothing
        Dim propItem As PropertyEnumerator = Nothing
        ' Unlike the other option classes, this one nests under the caller's category.
        ' CardGridProperties passes its "Card Grid" category with the names "Border" and "Lines".
        propCategory = propGrid.AppendSubCategory(parentCategory, 1, categoryName)
        propCategory.Property.Tag = _
            Enumerations.PropertyTagEnumeration.Category
        propItem = propGrid.AppendProperty(propCategory, 4, _
            "Width", Me, "LineWidth", "")
        propItem.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
        ' Width and colour are both Refresh rows, unlike the Generate rows of the card size.
        propItem.Property.Tag = _
            Enumerations.PropertyTagEnumeration.Refresh
        propItem.Property.Comment = "Sets the width of the lines. Range 1 to 10."
        propItem = propGrid.AppendProperty(propCategory, 1, _
            "Color", Me, "Color", "")
        propItem.Property.Tag = _
            Enumerations.PropertyTagEnumeration.Refresh
        propItem.Property.Comment = "Specifies the color of the lines. " & _
            "Press the ellipsis button to display the color selection dialog."
    End Sub

    ''' <summary>
    ''' Sets the width through the property, which lets CardGridProperties give its border a width
    ''' of 2 and its lines a width of 1.
    ''' </summary>
    Public Sub New(ByVal lineWidth As Integer)
        Me.LineWidth = lineWidth
    End Sub

    Public Function WriteProperties(ByVal writer As XmlTextWriter, _
    ByVal name As String) As XmlTextWriter
        If Not writer Is Nothing Then
            ' The element name comes from the caller, which must pass the same name to
            ' ReadProperties. CardGridProperties uses "CardBorder" and "CardLines" for both.
            writer = XmlUtilities.WriteProperties(writer, Me, name)
        End If
        Return writer
    End Function

    Public Function ReadProperties(ByVal iterator As XPath.XPathNodeIterator, _
    ByVal name As String) As Boolean
        XmlUtilities.ReadProperties(iterator, Me, name)
        Return True
    End Function

#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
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

''' <summary>
''' The lines and background of the card grid, which CardTable copies when a card is made.
''' </summary>
Public Class CardGridProperties
    Implements IDisposable

    ''' <summary>
    ''' The border around the grid starts two units wide, twice the width of the inner lines.
    ''' </summary>
    Private _cardBorder As New CardLineProperties(2)
    ''' <summary>
    ''' The line around the grid.
    ''' </summary>
    Public Property CardBorder() As CardLineProperties
        Get
            Return _cardBorder
        End Get
        Set(ByVal Value As CardLineProperties)
            _cardBorder = Value
        End Set
    End Property

    ''' <summary>
    ''' The inner lines are one unit wide by default.
    ''' </summary>
    Private _cardLines As New CardLineProperties(1)
    ''' <summary>
    ''' The lines between the rows and columns of the grid.
    ''' </summary>
    Public Property CardLines() As CardLineProperties
        Get
            Return _cardLines
        End Get
        Set(ByVal Value As CardLineProperties)
            _cardLines = Value
        End Set
    End Property

    ''' <summary>
    ''' White fill behind the grid cells.
    ''' </summary>
    Private _backgroundColor As Color = Color.White
    <ComponentModel.Browsable(True)> _
    <ForceEditor()> _
    <ComponentModel.Editor( _
    GetType(PropertyEditors.EditorColorPicker), _
    GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property BackgroundColor() As Color
        Get
            Return _backgroundColor
        End Get
        Set(ByVal Value As Color)
            _backgroundColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Appends a "Card Grid" root category holding the background row, then the Border and Lines
    ''' subcategories under it, in that order.
    ''' </summary>
    Public Sub GetProperties(ByVal propGrid As PropertyGrid, _
    ByVal parentCategory As PropertyEnumerator)
        If propGrid Is Nothing Then
            Throw New ArgumentNullException("propGrid")
        End If
        Dim propCategory As PropertyEnumerator = Nothing
        Dim propItem As PropertyEnumerator = Nothing
        propCategory = propGrid.AppendRootCategory(1, "Card Grid")
        propCategory.Property.Tag = _
            Enumerations.PropertyTagEnumeration.Category
        propItem = propGrid.AppendProperty(propCategory, 1, _
            "Background Color", Me, "BackgroundColor", "")
        propItem.Property.Tag = _
            Enumerations.PropertyTagEnumeration.Refresh
        propItem.Property.Comment = "Specifies the color that fills " & _
            "the card grid. Press the ellipsis button to display the color " & _
            "selection dialog."
        ' Passing propCategory makes Border and Lines appear inside Card Grid.
        Me.CardBorder.GetProperties(propGrid, propCategory, "Border")
        Me.CardLines.GetProperties(propGrid, propCategory, "Lines")
    End Sub

    Public Sub New()
    End Sub

    Public Function WriteProperties(ByVal writer As XmlTextWriter) _
    As XmlTextWriter
        If Not writer Is Nothing Then
            ' The name and namespace must match those selected in ReadProperties.
            writer.WriteStartElement( _
            "CardGrid", "http://www.bingocards.example")
            ' The grid's own values go inside the open CardGrid element, before the two line
            ' elements.
            writer = XmlUtilities.WriteProperties(writer, Me, String.Empty)
            writer = Me.CardBorder.WriteProperties(writer, "CardBorder")
            writer = Me.CardLines.WriteProperties(writer, "CardLines")
            ' Closing the element after both lines keeps CardBorder and CardLines as children of
            ' CardGrid, which is where ReadProperties looks for them.
            writer.WriteEndElement()
        End If
        Return writer
    End Function

    Public Function ReadProperties(ByVal iterator As XPath.XPathNodeIterator) _
    As Boolean
        ' First reads the grid's own values, then looks for the CardGrid element to reach its two
        ' line children.
        XmlUtilities.ReadProperties(iterator, Me, "CardGrid")
        Dim iterChildSelect As XPath.XPathNodeIterator = _
        iterator.Current.SelectChildren( _
        "CardGrid", "http://www.bingocards.example")
        ' When no CardGrid element is found, the border and lines keep their current values and
        ' the method still returns True.
        If iterChildSelect.MoveNext() Then
            ' The clone starts on the CardGrid element that MoveNext reached, and both line reads
            ' are given that clone.
            Dim iterChild As XPath.XPathNodeIterator = iterChildSelect.Clone
            Me.CardBorder.ReadProperties(iterChild, "CardBorder")
            Me.CardLines.ReadProperties(iterChild, "CardLines")
        End If
        Return True
    End Function

#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' The two line objects belong to this instance. The checks skip either one that a
                ' caller has set to Nothing.
                If Not Me._cardBorder Is Nothing Then Me._cardBorder.Dispose()
                If Not Me._cardLines Is Nothing Then Me._cardLines.Dispose()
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
