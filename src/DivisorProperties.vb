' Holds the divisor settings for the advanced division game: range bounds, distribution, decimal
' places and a rounding flag. AdvancedDivisionGame reads them when it generates each question's
' second number and adds their grid rows under a subcategory it names. It saves and restores them
' as an XML group named Divisor. The divisor is never formatted as currency, so its decimal places
' are never overridden and its Decimals row is never disabled.
Imports VisualHint.SmartPropertyGrid
Imports System.Globalization
Imports System.Xml
Imports System.Xml.Xpath

Public Class DivisorProperties
    Implements ICloneable

#Region " Clone "
    ''' <summary>
    ''' MemberwiseClone copies every field. These are all Long, enum, Boolean or String values, so
    ''' the copy is independent of the original.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim divProperty As DivisorProperties = MyBase.MemberwiseClone()
        Return divProperty
    End Function
#End Region

#Region " Properties "

    ''' <summary>
    ''' Defaults of 10 to 99 give two-digit divisors. Any Long is accepted in code, and the plus or
    ''' minus 99999 bound is applied only by the grid validator attribute.
    ''' </summary>
    Dim _rangeHigh As Long = 99
    <PropertyValidator(GetType(PropertyValidatorMinMax), -99999L, 99999L)> _
    <System.ComponentModel.Browsable(True)> _
    Public Property RangeHigh() As Long
        Get
            Return Me._rangeHigh
        End Get
        Set(ByVal value As Long)
            Me._rangeHigh = value
        End Set
    End Property

    Dim _rangeLow As Long = 10
    <PropertyValidator(GetType(PropertyValidatorMinMax), -99999L, 99999L)> _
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
    ''' The displayed labels supply the two radio-button choices built in GetProperties.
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
    ''' Set from the integer 0, which VB stores as the string "0". GenerateData turns this string
    ''' into the array of per-item decimal places for divisors.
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
    ''' When True, FormatNumbers uses RoundToHighestValue of each divisor's generated value as the
    ''' displayed and divided value.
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
    ''' Adds a subcategory under the given category with range, distribution, decimals and round
    ''' rows, each bound to this instance by property name. Unlike the dividend version, it takes no
    ''' currency flag.
    ''' </summary>
    Public Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid, ByVal categoryEnum As VisualHint.SmartPropertyGrid.PropertyEnumerator, ByVal subcategoryName As String)
        If propGrid Is Nothing Then
            Throw New ArgumentNullException("propGrid")
        End If
        Dim subcategoryEnum As PropertyEnumerator = Nothing
        Dim prop As PropertyEnumerator = Nothing
        Dim hoverMessage As String

        subcategoryEnum = propGrid.AppendSubCategory(categoryEnum, 1, subcategoryName)
        ' Shows the same plus or minus 99999 bounds as the validator attributes, in the current
        ' culture's N0 format, for example -99,999 to 99,999.
        hoverMessage = (-99999).ToString("N0", CultureInfo.CurrentCulture) & " to " & (99999).ToString("N0", CultureInfo.CurrentCulture)

        prop = propGrid.AppendProperty(subcategoryEnum, 1, "Range High", Me, "RangeHigh", "")
        prop.Property.Comment = "Sets the high end of the value range. Valid values: " & hoverMessage
        prop.Property.Tag = Enumerations.PropertyTagEnumeration.Generate

        prop = propGrid.AppendProperty(subcategoryEnum, 1, "Range Low", Me, "RangeLow", "")
        prop.Property.Comment = "Sets the low end of the value range. Valid values: " & hoverMessage
        prop.Property.Tag = Enumerations.PropertyTagEnumeration.Generate

        prop = propGrid.AppendProperty(subcategoryEnum, 3, "Distribution", Me, "Distribution", "")
        prop.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
        prop.Property.Value.Look = New PropertyRadioButtonLook()
        ' Makes the row as tall as the number of displayed values, one line per radio button.
        prop.Property.HeightMultiplier = prop.Property.Value.GetDisplayedValues.Length()
        prop.Property.Comment = "Determines whether numbers have a normal or balanced distribution of values across the selected range."
        prop.Property.Tag = Enumerations.PropertyTagEnumeration.Generate

        prop = propGrid.AppendProperty(subcategoryEnum, 1, "Decimals", Me, "Decimals", "")
        prop.Property.Tag = Enumerations.PropertyTagEnumeration.Generate
        prop.Property.Comment = "Sets the number of decimal places in each number."

        prop = propGrid.AppendProperty(subcategoryEnum, 2, "Round", Me, "Round", "")
        prop.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        prop.Property.Value.Look = New PropertyCheckboxLook()
        prop.Property.Comment = "Determines whether numbers are rounded down to highest value. Example: 289 becomes 200."
        prop.Property.Tag = Enumerations.PropertyTagEnumeration.Generate

    End Sub
#End Region

#Region " Xml Functions "
    ''' <summary>
    ''' Writes every property under the Divisor name. A Nothing writer is passed straight back.
    ''' </summary>
    Public Function WriteProperties(ByVal writer As XmlTextWriter) As XmlTextWriter
        If Not writer Is Nothing Then
            writer = XmlUtilities.WriteProperties(writer, Me, "Divisor")
        End If

        Return writer
    End Function
    ''' <summary>
    ''' Reads values from the group named Divisor through the iterator. It always returns True.
    ''' </summary>
    Public Function ReadProperties(ByVal iterator As XPathNodeIterator) As Boolean
        XmlUtilities.ReadProperties(iterator, Me, "Divisor")
        Return True
    End Function
#End Region
End Class
