' Stores the range and distribution used to draw the first number of each multiplication question,
' and exposes them through a property grid and XML under the name "Multiplicand".
' MultiplicationGame reads RangeLow, RangeHigh and Distribution in GenerateData, lets this object
' add its own rows in GetProperties, and nests its XML inside the game's options element.
Option Explicit On

Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.XPath
Imports ZallaLor.RalraBex.Enumerations
Imports VisualHint.SmartPropertyGrid
Imports BzSoft.Instrumentation

Public Class BasicMultiplicationMultiplicand
    Implements ICloneable

#Region "Private Members"
    ''' <summary>
    ''' Unless changed, numbers are drawn from 1 to 9 with Normal distribution.
    ''' </summary>
    Private _rangeHigh As Long = 9 'setting default
    Private _rangeLow As Long = 1
    Private _distribution As DistributionEnumeration = DistributionEnumeration.Normal
#End Region

#Region "Public Access"

    ''' <summary>
    ''' The three fields are Long and enum values, so the clone can be edited without touching this
    ''' instance.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim newObj As BasicMultiplicationMultiplicand = MemberwiseClone()
        Return newObj
    End Function

    ''' <summary>
    ''' The validator applies only to grid input, restricting it to 0 through 999; the setter stores
    ''' any value.
    ''' </summary>
    <PropertyValidator(GetType(PropertyValidatorMinMax), 0L, 999L), Browsable(True)> _
    Public Property RangeHigh() As Long
        Get
            Return _rangeHigh
        End Get
        Set(ByVal Value As Long)
            _rangeHigh = Value
        End Set
    End Property

    <PropertyValidator(GetType(PropertyValidatorMinMax), 0L, 999L), Browsable(True)> _
    Public Property RangeLow() As Long
        Get
            Return _rangeLow
        End Get
        Set(ByVal Value As Long)
            _rangeLow = Value
        End Set
    End Property

    ''' <summary>
    ''' In the grid the enum values appear as "Normal" and "Balanced".
    ''' </summary>
    <PropertyValueDisplayedAs("Normal", "Balanced"), Browsable(True)> _
    Public Property Distribution() As DistributionEnumeration
        Get
            Return _distribution
        End Get
        Set(ByVal Value As DistributionEnumeration)
            _distribution = Value
        End Set
    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Appends a subcategory under the caller's category and binds three rows to this instance, so
    ''' grid edits change the values GenerateData later reads; propGrid must not be Nothing.
    ''' </summary>
    Public Sub GetProperties(ByVal propGrid As PropertyGrid, _
                             ByVal categoryEnum As PropertyEnumerator, _
                             ByVal subcategoryName As String)

        If propGrid Is Nothing Then
            Throw New ArgumentNullException("propGrid")
        End If

        Dim subcategoryEnum As PropertyEnumerator = Nothing
        Dim propEnum As PropertyEnumerator = Nothing

        subcategoryEnum = propGrid.AppendSubCategory(categoryEnum, 1, subcategoryName)

        ' Current-culture "N0" text for the valid range, e.g. "0 to 999", used in both range help
        ' strings.
        Dim rangeString As String = 0.ToString("N0", System.Globalization.CultureInfo.CurrentCulture) & " to " & 999.ToString("N0", System.Globalization.CultureInfo.CurrentCulture)

        propEnum = propGrid.AppendProperty(subcategoryEnum, 1, "Range High", Me, "RangeHigh", "")
        propEnum.Property.Comment = "Sets the high end of the value range. Valid values: " & rangeString
        propEnum.Property.Tag = PropertyTagEnumeration.Generate

        propEnum = propGrid.AppendProperty(subcategoryEnum, 1, "Range Low", Me, "RangeLow", "")
        propEnum.Property.Comment = "Sets the low end of the value range. Valid values: " & rangeString
        propEnum.Property.Tag = PropertyTagEnumeration.Generate

        propEnum = propGrid.AppendProperty(subcategoryEnum, 3, "Distribution", Me, "Distribution", "")
        propEnum.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
        propEnum.Property.Value.Look = New PropertyRadioButtonLook
        ' Sized to the count of displayed values, two, so each radio option sits on its own line.
        propEnum.Property.HeightMultiplier = propEnum.Property.Value.GetDisplayedValues.Length
        propEnum.Property.Comment = "Determines whether numbers have a normal or balanced distribution of values across the selected range."
        propEnum.Property.Tag = PropertyTagEnumeration.Generate

    End Sub

    ''' <summary>
    ''' MultiplicationGame chains this inside its options element; a Nothing writer is simply
    ''' returned.
    ''' </summary>
    Public Function WriteProperties(ByVal writer As XmlTextWriter) As XmlTextWriter
        If Not writer Is Nothing Then
            writer = XmlUtilities.WriteProperties(writer, Me, "Multiplicand")
        End If
        Return writer
    End Function

    ''' <summary>
    ''' The True result does not depend on the iterator contents.
    ''' </summary>
    Public Function ReadProperties(ByVal iterator As XPathNodeIterator) As Boolean
        XmlUtilities.ReadProperties(iterator, Me, "Multiplicand")
        Return True
    End Function

#End Region

End Class
