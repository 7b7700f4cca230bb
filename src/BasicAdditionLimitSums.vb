' Holds the sum-limit settings for addition: an on/off switch plus minimum and maximum sums,
' defaulting to off, 1 and 20. AdditionGame checks Limit to choose between free and limited
' generation and clamps addend ranges to MaximumSum. When no drawn pair fits, it falls back to
' splitting a random sum from this window. Like the addend classes, it appends a grid sub-category
' and persists itself under its own element, LimitSums.
Imports System.Xml
Imports System.Xml.XPath
Imports System.ComponentModel
Imports VisualHint.SmartPropertyGrid

Public Class BasicAdditionLimitSums : Implements ICloneable

    ''' <summary>
    ''' Shallow copy; all three backing fields are value types, so the clone's settings are
    ''' independent of the original.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim cloneCopy As BasicAdditionLimitSums = Me.MemberwiseClone
        Return cloneCopy
    End Function

    ' Private declarations.
    Private _limit As Boolean
    ''' <summary>
    ''' Defaults give a 1 to 20 sum window. AdditionGame passes the minimum through CheckMinValue
    ''' together with the maximum before using either.
    ''' </summary>
    Private _sumMinimum As Integer = 1
    Private _sumMaximum As Integer = 20


    'Add(1)
    <Browsable(True)> _
    <PropertyValueDisplayedAs(New String() {"", ""})> _
    Public Property Limit() As Boolean
        Get
            Return _limit
        End Get
        Set(ByVal value As Boolean)
            _limit = value
        End Set
    End Property

    'Add(2)
    <Browsable(True)> _
    <PropertyValidator(GetType(PropertyValidatorMinMax), 0, 9999)> _
    Public Property MinimumSum() As Integer
        Get
            Return _sumMinimum
        End Get
        Set(ByVal value As Integer)
            _sumMinimum = value
        End Set
    End Property

    'Add(3)
    <Browsable(True)> _
    <PropertyValidator(GetType(PropertyValidatorMinMax), 0, 9999)> _
    Public Property MaximumSum() As Integer
        Get
            Return _sumMaximum
        End Get
        Set(ByVal value As Integer)
            _sumMaximum = value
        End Set
    End Property

    Public Sub GetProperties(ByVal propGrid As PropertyGrid, ByVal categoryEnum As PropertyEnumerator, ByVal subcategoryName As String)
        If propGrid Is Nothing Then Throw New System.ArgumentNullException("propGrid")

        Dim subcategoryEnum As PropertyEnumerator = Nothing
        Dim pe As PropertyEnumerator = Nothing

        ' Add Subcategory Level 1.
        subcategoryEnum = propGrid.AppendSubCategory(categoryEnum, 1, subcategoryName)

        ' Limit appears as a checkbox row. Its comment warns that limits may override addend
        ' settings, which happens when AdditionGame's fallback split ignores the addend ranges.
        pe = propGrid.AppendProperty(subcategoryEnum, 2, "Apply Limits", Me, "Limit", "")
        pe.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        pe.Property.Value.Look = New PropertyCheckboxLook
        pe.Property.Tag = Enumerations.PropertyTagEnumeration.Generate
        pe.Property.Comment = "Specifies whether sums are limited based on the selected minimum and maximum. May override settings for addends."


        pe = propGrid.AppendProperty(subcategoryEnum, 1, "Minimum Sum", Me, "MinimumSum", "")
        pe.Property.Comment = "Limits sums to the selected minimum. May override settings for addends."
        pe.Property.Tag = Enumerations.PropertyTagEnumeration.Generate

        pe = propGrid.AppendProperty(subcategoryEnum, 1, "Maximum Sum", Me, "MaximumSum", "")
        pe.Property.Comment = "Limits sums to the selected maximum. May override settings for addends."
        pe.Property.Tag = Enumerations.PropertyTagEnumeration.Generate

    End Sub


    ''' <summary>
    ''' Writes under LimitSums, the name ReadProperties looks up; a null writer is handed back
    ''' unchanged.
    ''' </summary>
    Public Function WriteProperties(ByVal writer As System.Xml.XmlTextWriter) As XmlTextWriter
        If writer IsNot Nothing Then
            writer = XmlUtilities.WriteProperties(writer, Me, "LimitSums")
        End If
        Return writer

    End Function

    ''' <summary>
    ''' Returns True in every case.
    ''' </summary>
    Public Function ReadProperties(ByVal iterator As XPathNodeIterator) As Boolean
        XmlUtilities.ReadProperties(iterator, Me, "LimitSums")
        Return True

    End Function

End Class
