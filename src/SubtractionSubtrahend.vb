' Holds two option groups for subtraction activities: the subtrahend's value range and
' distribution, and whether differences are limited and between which values. Each class adds its
' rows to a category supplied by the caller, as a subcategory named by the caller. Each persists
' through XmlUtilities under a fixed name, "Subtrahend" or "LimitDifferences", that its read and
' write methods share. Clone makes a MemberwiseClone copy, and since every field is a value type,
' the copy shares no state with the original.
Imports Microsoft.VisualBasic
Imports System
Imports System.Xml
Imports VisualHint.SmartPropertyGrid
Imports System.ComponentModel
Imports System.Globalization

Public Class BasicSubtractionSubtrahend
    Implements ICloneable

    'Private Variables
    Private _rangeHigh As Integer = 9
    ''' <summary>
    ''' The defaults give a range of 1 to 9, inside the validator bounds of 0 to 9999.
    ''' </summary>
    Private _rangeLow As Integer = 1
    Private _distribution As Enumerations.DistributionEnumeration = Enumerations.DistributionEnumeration.Normal

    'Constructors
    Public Sub New()
    End Sub

    'Public Functions
    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' All three fields are Integer or enumeration values, so the member-wise copy can be
        ' changed without affecting the source.
        Dim c As BasicSubtractionSubtrahend = DirectCast(Me.MemberwiseClone(), BasicSubtractionSubtrahend)
        Return c
    End Function

    'Public Properties
    <PropertyValidator(GetType(PropertyValidatorMinMax), 0, 9999), Browsable(True)> Public Property RangeHigh() As Integer
        Get
            Return _rangeHigh
        End Get
        Set(ByVal Value As Integer)
            ' The 0 to 9999 bounds are applied by the grid's validator. Neither setter checks
            ' RangeLow against RangeHigh.
            _rangeHigh = Value
        End Set
    End Property

    <PropertyValidator(GetType(PropertyValidatorMinMax), 0, 9999), Browsable(True)> Public Property RangeLow() As Integer
        Get
            Return _rangeLow
        End Get
        Set(ByVal Value As Integer)
            _rangeLow = Value
        End Set
    End Property

    <Browsable(True), PropertyValueDisplayedAs("Normal", "Balanced")> Public Property Distribution() As Enumerations.DistributionEnumeration
        Get
            Return _distribution
        End Get
        Set(ByVal Value As Enumerations.DistributionEnumeration)
            _distribution = Value
        End Set
    End Property

    'Public Subroutines
    Public Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid, ByVal categoryEnum As VisualHint.SmartPropertyGrid.PropertyEnumerator, ByVal subcategoryName As String)
        ' Only the grid is checked. categoryEnum goes straight to AppendSubCategory, so the caller
        ' must supply a valid category.
        If (propGrid Is Nothing) Then
            Throw New ArgumentNullException("propGrid")
        End If
        Dim subcategoryEnum As PropertyEnumerator = Nothing
        Dim propertyEnum As PropertyEnumerator = Nothing
        ' The caller names the subcategory, so the same class can appear under different headings
        ' in one grid.
        subcategoryEnum = propGrid.AppendSubCategory(categoryEnum, 1, subcategoryName)
        ' The 0 to 9,999 text mirrors the validator bounds on both range properties and must
        ' change with them.
        Dim displayMinimum As String = 0.ToString("N0", CultureInfo.CurrentCulture)
        Dim displayMaximum As String = 9999.ToString("N0", CultureInfo.CurrentCulture)
        Dim displayString As String = displayMinimum & " to " & displayMaximum

        propertyEnum = propGrid.AppendProperty(subcategoryEnum, 1, "Range High", Me, "RangeHigh", "")
        propertyEnum.Property.Comment = "Sets the high end of the value range. Valid values: " & displayString
        propertyEnum.Property.Tag = Enumerations.PropertyTagEnumeration.Generate
        propertyEnum = propGrid.AppendProperty(subcategoryEnum, 1, "Range Low", Me, "RangeLow", "")
        propertyEnum.Property.Comment = "Sets the low end of the value range. Valid values: " & displayString

        ' This tag still applies to the Range Low row, because propertyEnum is reassigned only on
        ' the next line.
        propertyEnum.Property.Tag = Enumerations.PropertyTagEnumeration.Generate
        propertyEnum = propGrid.AppendProperty(subcategoryEnum, 3, "Distribution", Me, "Distribution", "")
        propertyEnum.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
        propertyEnum.Property.Value.Look = New PropertyRadioButtonLook()
        ' Two display values give a radio group two lines tall.
        propertyEnum.Property.HeightMultiplier = propertyEnum.Property.Value.GetDisplayedValues.Length
        propertyEnum.Property.Comment = "Determines whether numbers have a normal or balanced distribution of values across the selected range."
        propertyEnum.Property.Tag = Enumerations.PropertyTagEnumeration.Generate
    End Sub

    Public Function WriteProperties(ByVal writer As System.Xml.XmlTextWriter) As XmlTextWriter
        If (Not writer Is Nothing) Then
            ' No enclosing element is opened here; the caller's writer position decides where
            ' these values land. The name passed must match the one ReadProperties uses.
            writer = XmlUtilities.WriteProperties(writer, Me, "Subtrahend")
        End If
        Return writer
    End Function

    Public Function ReadProperties(ByVal iterator As XPath.XPathNodeIterator) As Boolean
        ' The result is True whatever the iterator held, so callers cannot use it to detect
        ' missing settings.
        XmlUtilities.ReadProperties(iterator, Me, "Subtrahend")
        Return True
    End Function
End Class

Public Class LimitDifferencesProperties
    Implements ICloneable

    'Private variables
    Private _limit As Boolean
    ''' <summary>
    ''' _limit has no initializer and so starts False, which leaves limiting off until the box is
    ''' checked. The default bounds are 1 and 9.
    ''' </summary>
    Private _minimumDifference As Integer = 1
    Private _maximumDifference As Integer = 9

    'Constructors
    Public Sub New()
    End Sub

    'Public Functions
    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' All fields are Boolean or Integer, so the copy is fully independent of the original.
        Dim c As LimitDifferencesProperties = DirectCast(Me.MemberwiseClone(), LimitDifferencesProperties)
        Return c
    End Function

    'Public Properties
    <Browsable(True), _
        PropertyValueDisplayedAs("", "")> Public Property Limit() As Boolean
        Get
            Return _limit
        End Get
        Set(ByVal Value As Boolean)
            _limit = Value
        End Set
    End Property

    ''' <summary>
    ''' The grid applies the 0 to 9999 bounds. Nothing here keeps MinimumDifference at or below
    ''' MaximumDifference.
    ''' </summary>
    <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 0, 9999)> Public Property MinimumDifference() As Integer
        Get
            Return _minimumDifference
        End Get
        Set(ByVal Value As Integer)
            _minimumDifference = Value
        End Set
    End Property

    <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 0, 9999)> Public Property MaximumDifference() As Integer
        Get
            Return _maximumDifference
        End Get
        Set(ByVal Value As Integer)
            _maximumDifference = Value
        End Set
    End Property

    'Public Subroutines
    Public Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid, ByVal categoryEnum As VisualHint.SmartPropertyGrid.PropertyEnumerator, ByVal subcategoryName As String)
        If (propGrid Is Nothing) Then
            Throw New ArgumentNullException("propGrid")
        End If
        Dim subcategoryEnum As PropertyEnumerator = Nothing
        Dim propertyEnum As PropertyEnumerator = Nothing

        subcategoryEnum = propGrid.AppendSubCategory(categoryEnum, 1, subcategoryName)
        ' The checkbox feel and look together make the Boolean toggle with a single click.
        propertyEnum = propGrid.AppendProperty(subcategoryEnum, 2, "Apply Limits", Me, "Limit", "")
        propertyEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        propertyEnum.Property.Value.Look = New PropertyCheckboxLook()
        propertyEnum.Property.Tag = Enumerations.PropertyTagEnumeration.Generate
        propertyEnum.Property.Comment = "Specifies whether differences are limited based on the selected minimum and maximum. If the settings for the minuend and subtrahend do not allow for the limited differences the setting for the subtrahend will be overridden to ensure the limited differences."

        ' The minimum and maximum rows use the grid's default feel, unlike the checkbox above.
        propertyEnum = propGrid.AppendProperty(subcategoryEnum, 1, "Minimum Difference", Me, "MinimumDifference", "")
        propertyEnum.Property.Comment = "Limits differences to the selected minimum. If the settings for the minuend and subtrahend do not allow for the limited differences the setting for the subtrahend will be overridden to ensure the limited differences."
        propertyEnum.Property.Tag = Enumerations.PropertyTagEnumeration.Generate

        propertyEnum = propGrid.AppendProperty(subcategoryEnum, 1, "Maximum Difference", Me, "MaximumDifference", "")
        propertyEnum.Property.Comment = "Limits differences to the selected maximum. If the settings for the minuend and subtrahend do not allow for the limited differences the setting for the subtrahend will be overridden to ensure the limited differences."
        propertyEnum.Property.Tag = Enumerations.PropertyTagEnumeration.Generate
    End Sub

    Public Function WriteProperties(ByVal writer As System.Xml.XmlTextWriter) As XmlTextWriter
        If (Not writer Is Nothing) Then
            ' The name must match the one in ReadProperties so the settings can be loaded back.
            writer = XmlUtilities.WriteProperties(writer, Me, "LimitDifferences")
        End If
        Return writer
    End Function

    Public Function ReadProperties(ByVal iterator As XPath.XPathNodeIterator) As Boolean
        ' Always returns True, whether or not a matching element was found.
        XmlUtilities.ReadProperties(iterator, Me, "LimitDifferences")
        Return True
    End Function
End Class
