' Holds the dividend settings for the advanced division game: range bounds, distribution, decimal
' places and a rounding flag. AdvancedDivisionGame reads these values in GenerateData and asks
' this class to add its rows to the property grid under a named subcategory. It also has the class
' write and read them as an XML group named Dividend. The validator bounds on the range properties
' are repeated as text in the grid hints, so the two must change together.
Imports VisualHint.SmartPropertyGrid
Imports System.Globalization
Imports System.Xml
Imports System.Xml.Xpath

Public Class DividendProperties
    Implements ICloneable

#Region " Clone "
    ''' <summary>
    ''' MemberwiseClone copies every field. All of them are Long, enum, Boolean or String values, so
    ''' the copy can be edited without affecting the original.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim divProperty As DividendProperties = MyBase.MemberwiseClone()
        Return divProperty
    End Function
#End Region

#Region " Properties "
    ''' <summary>
    ''' Defaults of 100 to 999 give three-digit dividends. The setters accept any Long, and the
    ''' thirteen-digit bound is enforced only by the grid validator attribute.
    ''' </summary>
    Dim _rangeHigh As Long = 999
    <PropertyValidator(GetType(PropertyValidatorMinMax), -9999999999999, 9999999999999)> _
    <System.ComponentModel.Browsable(True)> _
    Public Property RangeHigh() As Long
        Get
            Return Me._rangeHigh
        End Get
        Set(ByVal value As Long)
            Me._rangeHigh = value
        End Set
    End Property

    Dim _rangeLow As Long = 100
    <PropertyValidator(GetType(PropertyValidatorMinMax), -9999999999999, 9999999999999)> _
    <System.ComponentModel.Browsable(True)> _
    Public Property RangeLow() As Long
        Get
            Return Me._rangeLow
        End Get
        Set(ByVal value As Long)
            Me._rangeLow = value
        End Set
    End Property

    ''' <summary>
    ''' The two displayed labels become the radio buttons built in GetProperties.
    ''' </summary>
    Dim _distribution As Enumerations.DistributionEnumeration = Enumerations.DistributionEnumeration.Normal
    <System.ComponentModel.Browsable(True)> _
    <PropertyValueDisplayedAs(New String() {"Normal", "Balanced"})> _
    Public Property Distribution() As Enumerations.DistributionEnumeration
        Get
            Return Me._distribution
        End Get
        Set(ByVal value As Enumerations.DistributionEnumeration)
            Me._distribution = value
        End Set
    End Property

    ''' <summary>
    ''' Initialised from the integer 0, which VB converts to the string "0". AdvancedDivisionGame
    ''' passes this string to GetDecimalPlaces to build the per-item decimal places.
    ''' </summary>
    Dim _decimals As String = 0 'needs to be String, NOT Integer, because PropertyEditor directs the data of this property to be collected in the gui
    <System.ComponentModel.TypeConverter(GetType(TypeConverters.ConverterGeneric))> _
    <System.ComponentModel.Editor(GetType(PropertyEditors.EditorDecimals), GetType(System.Drawing.Design.UITypeEditor))> _
    <System.ComponentModel.Browsable(True)> _
    Public Property Decimals() As String
        Get
            Return Me._decimals
        End Get
        Set(ByVal value As String)
            Me._decimals = value
        End Set
    End Property

    ''' <summary>
    ''' When set, FormatNumbers replaces each dividend with RoundToHighestValue of its generated
    ''' value before display and division.
    ''' </summary>
    Dim _round As Boolean
    <System.ComponentModel.Browsable(True)> _
    <PropertyValueDisplayedAs(New String() {"", ""})> _
    Public Property Round() As Boolean
        Get
            Return Me._round
        End Get
        Set(ByVal value As Boolean)
            Me._round = value
        End Set
    End Property

#End Region

#Region " SmartPropertyGrid "
    ''' <summary>
    ''' Appends one subcategory under the given category, holding range high, range low,
    ''' distribution, decimals and round rows. All the rows are bound to this instance by property
    ''' name. isCurrency is checked only here, while the grid is being built.
    ''' </summary>
    Public Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid, ByVal categoryEnum As VisualHint.SmartPropertyGrid.PropertyEnumerator, ByVal subcategoryName As String, ByVal isCurrency As Boolean)
        If propGrid Is Nothing Then
            Throw New ArgumentNullException("propGrid")
        End If
        Dim subcategoryEnum As PropertyEnumerator = Nothing
        Dim prop As PropertyEnumerator = Nothing
        Dim hoverMessage As String

        subcategoryEnum = propGrid.AppendSubCategory(categoryEnum, 1, subcategoryName)
        ' Formats the validator bounds with the current culture's N0 pattern. In an English
        ' culture this reads -9,999,999,999,999 to 9,999,999,999,999.
        hoverMessage = (-9999999999999).ToString("N0", CultureInfo.CurrentCulture) & " to " & (9999999999999).ToString("N0", CultureInfo.CurrentCulture)

        prop = propGrid.AppendProperty(subcategoryEnum, 1, "Range High", Me, "RangeHigh", "")
        prop.Property.Comment = "Sets the high end of the value range. Valid values: " & hoverMessage
        prop.Property.Tag = Enumerations.PropertyTagEnumeration.Generate

        prop = propGrid.AppendProperty(subcategoryEnum, 1, "Range Low", Me, "RangeLow", "")
        prop.Property.Comment = "Sets the low end of the value range. Valid values: " & hoverMessage
        prop.Property.Tag = Enumerations.PropertyTagEnumeration.Generate

        prop = propGrid.AppendProperty(subcategoryEnum, 3, "Distribution", Me, "Distribution", "")
        prop.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
        prop.Property.Value.Look = New PropertyRadioButtonLook()
        ' Sets the row height to the number of displayed values, so both radio buttons (Normal and
        ' Balanced) are visible at once.
        prop.Property.HeightMultiplier = prop.Property.Value.GetDisplayedValues.Length()
        prop.Property.Comment = "Determines whether numbers have a normal or balanced distribution of values across the selected range."
        prop.Property.Tag = Enumerations.PropertyTagEnumeration.Generate

        ' Disabled for currency because FormatNumbers forces currency numbers to two places,
        ' whatever Decimals holds.
        prop = propGrid.AppendProperty(subcategoryEnum, Enumerations.PropertyDataTypeEnumeration.EDecimalBox, "Decimals", Me, "Decimals", "")
        prop.Property.Tag = Enumerations.PropertyTagEnumeration.Generate
        prop.Property.Comment = "Sets the number of decimal places in each number."
        If isCurrency = True Then
            propGrid.EnableProperty(prop, False)
        End If

        prop = propGrid.AppendProperty(subcategoryEnum, 2, "Round", Me, "Round", "")
        prop.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        prop.Property.Value.Look = New PropertyCheckboxLook()
        prop.Property.Comment = "Determines whether numbers are rounded down to highest value. Example: 289 becomes 200."
        prop.Property.Tag = Enumerations.PropertyTagEnumeration.Generate

    End Sub
#End Region

#Region " Xml Functions "
    ''' <summary>
    ''' Writes all the properties under the Dividend name. When writer is Nothing, it is returned
    ''' unchanged.
    ''' </summary>
    Public Function WriteProperties(ByVal writer As XmlTextWriter) As XmlTextWriter
        If Not writer Is Nothing Then
            writer = XmlUtilities.WriteProperties(writer, Me, "Dividend")
        End If
        Return writer
    End Function

    ''' <summary>
    ''' Reads the values stored under the Dividend name from the given iterator. It always returns
    ''' True, so the result carries no success information.
    ''' </summary>
    Public Function ReadProperties(ByVal iterator As XPathNodeIterator) As Boolean
        XmlUtilities.ReadProperties(iterator, Me, "Dividend")
        Return True
    End Function
#End Region

End Class
