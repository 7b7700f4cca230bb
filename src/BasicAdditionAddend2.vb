' Holds the range and distribution settings for the second addend and can copy itself. It mirrors
' the first-addend class step for step but is stored under an Addend2 element. The grid rows,
' range text and XML handling are duplicated, so a change meant for both addends has to be made in
' both classes.
Imports System.Xml
Imports System.Xml.XPath
Imports System.ComponentModel
Imports VisualHint.SmartPropertyGrid

Public Class BasicAdditionAddend2 : Implements ICloneable

    ''' <summary>
    ''' MemberwiseClone makes a shallow copy. Every property here is a Long or an enum value, so the
    ''' copy's settings change independently of the original.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim cloneCopy As BasicAdditionAddend2 = Me.MemberwiseClone
        Return cloneCopy
    End Function


    'Add(1)
    <PropertyValidator(GetType(PropertyValidatorMinMax), 0L, 9999L)> _
    <Browsable(True)> _
    Public Property RangeHigh() As Long = 9

    'Add(2)
    <Browsable(True)> _
    <PropertyValidator(GetType(PropertyValidatorMinMax), 0L, 9999L)> _
    Public Property RangeLow() As Long = 1

    'Add(3)
    <Browsable(True)> _
    <PropertyValueDisplayedAs(New String() {"Normal", "Balanced"})> _
    Public Property Distribution() As Enumerations.DistributionEnumeration = Enumerations.DistributionEnumeration.Normal


    ''' <summary>
    ''' Appends a sub-category with the caller's name under the game's category and binds three rows
    ''' to this object's properties by name. Throws when no grid is given.
    ''' </summary>
    Public Sub GetProperties(ByVal propGrid As PropertyGrid, ByVal categoryEnum As PropertyEnumerator, ByVal subcategoryName As String)
        If propGrid Is Nothing Then Throw New System.ArgumentNullException("propGrid")

        Dim subcategoryEnum As PropertyEnumerator = Nothing
        Dim pe As PropertyEnumerator = Nothing
        Dim rangeText As String

        'Set range message.
        rangeText = 0.ToString("N0", Globalization.CultureInfo.CurrentCulture) + " to " + 9999.ToString("N0", Globalization.CultureInfo.CurrentCulture)

        ' Add Subcategory Level 1.
        subcategoryEnum = propGrid.AppendSubCategory(categoryEnum, 1, subcategoryName)


        'Add General Options.
        pe = propGrid.AppendProperty(subcategoryEnum, 1, "Range High", Me, "RangeHigh", "")
        ' The range text restates the 0 to 9999 validator limits in the current culture's format,
        ' so it must follow any change to those attributes.
        pe.Property.Comment = "Sets the high end of the value range. Valid values: " + rangeText
        pe.Property.Tag = Enumerations.PropertyTagEnumeration.Generate

        pe = propGrid.AppendProperty(subcategoryEnum, 1, "Range Low", Me, "RangeLow", "")
        pe.Property.Comment = "Sets the low end of the value range. Valid values: " + rangeText
        pe.Property.Tag = Enumerations.PropertyTagEnumeration.Generate

        pe = propGrid.AppendProperty(subcategoryEnum, 3, "Distribution", Me, "Distribution", "")
        pe.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
        pe.Property.Value.Look = New PropertyRadioButtonLook
        ' Row height scales with the number of displayed distribution choices, two here.
        pe.Property.HeightMultiplier = pe.Property.Value.GetDisplayedValues.Length
        pe.Property.Comment = "Determines whether numbers have a normal or balanced distribution of values across the selected range."
        pe.Property.Tag = Enumerations.PropertyTagEnumeration.Generate

    End Sub


    ''' <summary>
    ''' The Addend2 element name written here is the one ReadProperties looks up; a null writer is
    ''' passed back without writing.
    ''' </summary>
    Public Function WriteProperties(ByVal writer As System.Xml.XmlTextWriter) As XmlTextWriter
        If writer IsNot Nothing Then
            writer = XmlUtilities.WriteProperties(writer, Me, "Addend2")
        End If
        Return writer

    End Function

    ''' <summary>
    ''' Returns True whatever the read finds.
    ''' </summary>
    Public Function ReadProperties(ByVal iterator As XPathNodeIterator) As Boolean
        XmlUtilities.ReadProperties(iterator, Me, "Addend2")
        Return True

    End Function


End Class
