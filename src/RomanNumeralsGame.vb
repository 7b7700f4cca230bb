Imports System.ComponentModel
Imports System.Globalization
Imports System.Xml
Imports System.Xml.XPath
Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.RalraBex.Enumerations

''' <summary>
''' Roman numeral bingo game. Each item has a number as its clue and the number's Roman numeral
''' as its answer, such as "14" and "XIV". The numbers are drawn from a range, 1 to 100 by
''' default; Roman numerals go up to 3999.
''' </summary>
Public Class RomanNumeralsGame
    Inherits Game

#Region "Private Members"

    Private _numberOfQuestions As Integer = 50
    Private _rangeHigh As Integer = 100
    Private _rangeLow As Integer = 1
    Private _distribution As DistributionEnumeration = DistributionEnumeration.Normal

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' The validator bounds only what the options grid accepts. The setter stores any value, and
    ''' AcquireData makes exactly this many items.
    ''' </summary>
    <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 10, 100)> _
    Public Property NumberOfQuestions() As Integer
        Get
            Return _numberOfQuestions
        End Get
        Set(ByVal value As Integer)
            _numberOfQuestions = value
        End Set
    End Property

    ''' <summary>
    ''' 3999 is the largest number GetRomanNumeral writes in standard form. GenerateData clamps the
    ''' range again, so a value stored outside 1 to 3999 still yields numbers inside it.
    ''' </summary>
    <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 1, 3999)> _
    Public Property RangeHigh() As Integer
        Get
            Return _rangeHigh
        End Get
        Set(ByVal value As Integer)
            _rangeHigh = value
        End Set
    End Property

    <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 1, 3999)> _
    Public Property RangeLow() As Integer
        Get
            Return _rangeLow
        End Get
        Set(ByVal value As Integer)
            _rangeLow = value
        End Set
    End Property

    ''' <summary>
    ''' The two labels name the enumeration's values in the grid, where they show as radio buttons.
    ''' </summary>
    <Browsable(True), PropertyValueDisplayedAs("Normal", "Balanced")> _
    Public Property Distribution() As DistributionEnumeration
        Get
            Return _distribution
        End Get
        Set(ByVal value As DistributionEnumeration)
            _distribution = value
        End Set
    End Property

#End Region

#Region "Methods"

    Public Overrides Sub GetProperties(ByVal propGrid As PropertyGrid)
        If propGrid Is Nothing Then
            Throw New ArgumentNullException("propGrid")
        End If

        Dim categoryEnum As PropertyEnumerator = Nothing
        Dim propertyEnum As PropertyEnumerator = Nothing

        categoryEnum = propGrid.AppendRootCategory(1, "Roman Numerals Options")
        categoryEnum.Property.Tag = PropertyTagEnumeration.Category

        propertyEnum = propGrid.AppendProperty(categoryEnum, 4, "Number of Items", Me, "NumberOfQuestions", "")
        propertyEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
        propertyEnum.Property.Tag = PropertyTagEnumeration.Generate
        propertyEnum.Property.Comment = "Sets the number of generated items for the data set. Range 10 to 100."

        ' The limits are formatted with the user's culture to match the clues, for example "1 to
        ' 3,999" under en-US.
        Dim displayString As String = 1.ToString("N0", CultureInfo.CurrentCulture) & " to " & 3999.ToString("N0", CultureInfo.CurrentCulture)

        propertyEnum = propGrid.AppendProperty(categoryEnum, 1, "Range High", Me, "RangeHigh", "")
        propertyEnum.Property.Comment = "Sets the high end of the value range. Valid values: " & displayString
        propertyEnum.Property.Tag = PropertyTagEnumeration.Generate

        propertyEnum = propGrid.AppendProperty(categoryEnum, 1, "Range Low", Me, "RangeLow", "")
        propertyEnum.Property.Comment = "Sets the low end of the value range. Valid values: " & displayString
        propertyEnum.Property.Tag = PropertyTagEnumeration.Generate

        propertyEnum = propGrid.AppendProperty(categoryEnum, 3, "Distribution", Me, "Distribution", "")
        propertyEnum.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
        propertyEnum.Property.Value.Look = New PropertyRadioButtonLook()
        ' Each displayed value takes one row of height, so the two distribution choices get two
        ' rows.
        propertyEnum.Property.HeightMultiplier = propertyEnum.Property.Value.GetDisplayedValues.Length
        propertyEnum.Property.Comment = "Determines whether numbers have a normal or balanced distribution of values across the selected range."
        propertyEnum.Property.Tag = PropertyTagEnumeration.Generate
    End Sub

    Public Sub New()
        MyBase.New()
        Me.HasOptions = True
        Me.OptionsFileName = "romannumerals"
    End Sub

    ''' <summary>
    ''' Generates NumberOfQuestions items; the first activeItems of them are active.
    ''' </summary>
    Public Overrides Function AcquireData(ByVal activeItems As Integer) As GameDataCollection
        ' GenerateData adds one value per item even when it cannot avoid a repeat, so the list
        ' always has NumberOfQuestions entries. An activeItems of zero or less activates none, and
        ' one at or above the count activates all.
        Dim values As List(Of Long) = Me.GenerateData(Me.NumberOfQuestions)
        Dim gameData As New GameDataCollection
        For i As Integer = 0 To values.Count - 1
            Dim item As New GameDataItem
            If i < activeItems Then item.Active = True
            ' The clue uses group separators for the current culture, so 1994 reads "1,994" under
            ' en-US while the answer is MCMXCIV.
            item.Clue = values(i).ToString("N0", CultureInfo.CurrentCulture)
            ' GenerateData keeps values within 1 to 3999, so the conversion to Integer cannot
            ' overflow here.
            item.Answer = GetRomanNumeral(CInt(values(i)))
            gameData.Add(item)
        Next
        Return gameData
    End Function

    ''' <summary>
    ''' Writes a number from 1 to 3999 as a Roman numeral: 4 gives IV, 1994 gives MCMXCIV.
    ''' </summary>
    Public Shared Function GetRomanNumeral(ByVal value As Integer) As String
        ' The pairs run from largest to smallest and include the subtractive forms, so a greedy
        ' pass is enough. For 49, XL takes 40, then IX takes 9, giving XLIX.
        Dim values As Integer() = {1000, 900, 500, 400, 100, 90, 50, 40, 10, 9, 5, 4, 1}
        Dim numerals As String() = {"M", "CM", "D", "CD", "C", "XC", "L", "XL", "X", "IX", "V", "IV", "I"}
        Dim result As New System.Text.StringBuilder
        For i As Integer = 0 To values.Length - 1
            ' Zero or a negative value appends nothing and returns an empty string. A value above
            ' 3999 gives more than three M's, for example MMMM for 4000.
            Do While value >= values(i)
                result.Append(numerals(i))
                value -= values(i)
            Loop
        Next
        Return result.ToString()
    End Function

    ''' <summary>
    ''' Draws numberOfItems values from the range. Each value is redrawn up to 1000 times while
    ''' it repeats an earlier one; a repeat left after that is kept and sets HasDuplicates.
    ''' </summary>
    Private Function GenerateData(ByVal numberOfItems As Integer) As List(Of Long)
        Dim values As New List(Of Long)
        ' Roman numerals have no zero and end at 3999.
        Dim high As Long = System.Math.Min(System.Math.Max(Me.RangeHigh, 1), 3999)
        Dim low As Long = System.Math.Min(System.Math.Max(Me.RangeLow, 1), 3999)
        low = Math.NumberSet.CheckMinValue(low, high)
        Dim ranges As MyCollections.TCollection(Of Math.DigitRange) = Math.Utilities.SetRanges(low, high)
        Dim duplicates As Integer

        For i As Integer = 0 To numberOfItems - 1
            Dim value As Long
            ' The loop draws up to 1001 times. A repeat is counted only when the final draw also
            ' repeats. For example, a range of 1 to 5 with 50 items must leave at least 45
            ' repeats.
            For attempt As Integer = 0 To 1000
                value = Math.Utilities.GetRandomLong(low, high, Me.Distribution, ranges)
                ' Contains scans the list, so the cost grows with the square of the item count.
                ' This is acceptable at a limit of 100 items.
                If Not values.Contains(value) Then Exit For
                If attempt = 1000 Then duplicates += 1
            Next
            values.Add(value)
        Next

        ' This flag is recomputed on every call, so a later run without repeats clears it.
        Me.HasDuplicates = duplicates > 0
        Return values
    End Function

    ''' <summary>
    ''' Writes the options inside a RomanNumeralsOptions element, which ReadProperties looks up.
    ''' </summary>
    Public Overrides Function WriteProperties(ByVal writer As XmlTextWriter) As XmlTextWriter
        If writer IsNot Nothing Then
            ' The element name must match the one ReadProperties passes to XmlUtilities, or saved
            ' options are not found when they are read back.
            writer.WriteStartElement("RomanNumeralsOptions", "http://www.zallalor.com")
            ' The empty name writes the properties directly inside the options element, with no
            ' further wrapper element.
            writer = XmlUtilities.WriteProperties(writer, Me, String.Empty)
            writer.WriteEndElement()
        End If
        Return writer
    End Function

    Public Overrides Sub ReadProperties(ByVal iterator As XPathNodeIterator)
        ' This reads the values back into the same public properties that WriteProperties saved.
        XmlUtilities.ReadProperties(iterator, Me, "RomanNumeralsOptions")
    End Sub

#End Region

End Class
