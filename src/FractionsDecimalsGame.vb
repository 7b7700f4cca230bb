Imports System.ComponentModel
Imports System.Globalization
Imports System.Xml
Imports System.Xml.XPath
Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.RalraBex.Enumerations

''' <summary>
''' Fractions and decimals bingo game. Each item pairs a proper fraction in lowest terms with its
''' decimal, rounded to RoundAnswers places: the Task "To Decimal" has the fraction as the
''' clue and the decimal as the answer, "To Fraction" the reverse. A fraction is
''' written in the markup that Utilities.GetLabelsFromText draws, "&lt;f&gt;3/4&lt;/f&gt;"
''' (numerator, "/", denominator between &lt;f&gt; and &lt;/f&gt;).
''' </summary>
Public Class FractionsDecimalsGame
    Inherits Game

#Region "Private Members"

    ''' <summary>
    ''' Default sits inside the 10 to 100 range the grid validator allows, but the setter itself
    ''' accepts any value, and AcquireData generates exactly this many items.
    ''' </summary>
    Private _numberOfQuestions As Integer = 50
    ''' <summary>
    ''' Compared as text in AcquireData, where only "To Fraction" swaps clue and answer; any other
    ''' string behaves like "To Decimal".
    ''' </summary>
    Private _task As String = "To Decimal"
    ''' <summary>
    ''' The setters don't check that the low denominator is at most the high one; GenerateData
    ''' raises both to at least 2 before drawing.
    ''' </summary>
    Private _denominatorHigh As Integer = 20
    Private _denominatorLow As Integer = 2
    ''' <summary>
    ''' Stored as an enum index; the decimal places are the index plus one.
    ''' </summary>
    Private _roundAnswers As DecimalRoundingEnumeration = DecimalRoundingEnumeration.RoundTo2

#End Region

#Region "Public Properties"

    <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 10, 100)> _
    Public Property NumberOfQuestions() As Integer
        Get
            Return _numberOfQuestions
        End Get
        Set(ByVal value As Integer)
            _numberOfQuestions = value
        End Set
    End Property

    <Browsable(True), PropertyValueDisplayedAs("To Decimal", "To Fraction")> _
    Public Property Task() As String
        Get
            Return _task
        End Get
        Set(ByVal value As String)
            _task = value
        End Set
    End Property

    <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 2, 100)> _
    Public Property DenominatorHigh() As Integer
        Get
            Return _denominatorHigh
        End Get
        Set(ByVal value As Integer)
            _denominatorHigh = value
        End Set
    End Property

    <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 2, 100)> _
    Public Property DenominatorLow() As Integer
        Get
            Return _denominatorLow
        End Get
        Set(ByVal value As Integer)
            _denominatorLow = value
        End Set
    End Property

    <Browsable(True), PropertyValueDisplayedAs(New String() {"1 Decimal", "2 Decimals", "3 Decimals", "4 Decimals", "5 Decimals", "6 Decimals"})> _
    Public Property RoundAnswers() As DecimalRoundingEnumeration
        Get
            Return _roundAnswers
        End Get
        Set(ByVal value As DecimalRoundingEnumeration)
            _roundAnswers = value
        End Set
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Builds one root category and appends each option bound by name to this instance's property,
    ''' so edits in the grid go back through the setters; every option row is tagged Generate, the
    ''' category row Category.
    ''' </summary>
    Public Overrides Sub GetProperties(ByVal propGrid As PropertyGrid)
        If propGrid Is Nothing Then
            Throw New ArgumentNullException("propGrid")
        End If

        Dim categoryEnum As PropertyEnumerator = Nothing
        Dim propertyEnum As PropertyEnumerator = Nothing

        categoryEnum = propGrid.AppendRootCategory(1, "Fractions and Decimals Options")
        categoryEnum.Property.Tag = PropertyTagEnumeration.Category

        propertyEnum = propGrid.AppendProperty(categoryEnum, 4, "Number of Items", Me, "NumberOfQuestions", "")
        propertyEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
        propertyEnum.Property.Tag = PropertyTagEnumeration.Generate
        propertyEnum.Property.Comment = "Sets the number of generated items for the data set. Range 10 to 100."

        propertyEnum = propGrid.AppendProperty(categoryEnum, 3, "Task", Me, "Task", "")
        propertyEnum.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
        propertyEnum.Property.Value.Look = New PropertyRadioButtonLook
        ' The row height is set to the number of displayed values, two for Task, so each radio
        ' button gets its own line.
        propertyEnum.Property.HeightMultiplier = propertyEnum.Property.Value.GetDisplayedValues.Length
        propertyEnum.Property.Tag = PropertyTagEnumeration.Generate
        propertyEnum.Property.Comment = "Sets whether the clue is the fraction and the answer the decimal, or the reverse."

        propertyEnum = propGrid.AppendProperty(categoryEnum, 1, "Denominator High", Me, "DenominatorHigh", "")
        propertyEnum.Property.Comment = "Sets the largest denominator of the fractions. Valid values: 2 to 100"
        propertyEnum.Property.Tag = PropertyTagEnumeration.Generate

        propertyEnum = propGrid.AppendProperty(categoryEnum, 1, "Denominator Low", Me, "DenominatorLow", "")
        propertyEnum.Property.Comment = "Sets the smallest denominator of the fractions. Valid values: 2 to 100"
        propertyEnum.Property.Tag = PropertyTagEnumeration.Generate

        propertyEnum = propGrid.AppendProperty(categoryEnum, 1, "Round Decimals", Me, "RoundAnswers", "")
        propertyEnum.Property.Feel = propGrid.GetRegisteredFeel("list")
        propertyEnum.Property.Tag = PropertyTagEnumeration.Generate
        propertyEnum.Property.Comment = "Determines how many decimal places the decimals are rounded to."
    End Sub

    Public Sub New()
        MyBase.New()
        Me.HasOptions = True
        Me.OptionsFileName = "fractionsdecimals"
    End Sub

    ''' <summary>
    ''' Generates NumberOfQuestions items; the first activeItems of them are active.
    ''' </summary>
    Public Overrides Function AcquireData(ByVal activeItems As Integer) As GameDataCollection
        ' Each fraction is a two-element array, numerator at index 0 and denominator at index 1,
        ' in the order GenerateData drew them.
        Dim fractions As List(Of Integer()) = Me.GenerateData(Me.NumberOfQuestions)
        Dim gameData As New GameDataCollection
        For i As Integer = 0 To fractions.Count - 1
            Dim item As New GameDataItem
            ' With activeItems of 20 and 50 items, items 0 to 19 are active; zero or less leaves
            ' none active, and a value above the count makes all of them active.
            If i < activeItems Then item.Active = True
            Dim fractionText As String = "<f>" & fractions(i)(0).ToString(CultureInfo.CurrentCulture) & "/" & _
                fractions(i)(1).ToString(CultureInfo.CurrentCulture) & "</f>"
            Dim decimalText As String = Me.GetDecimalText(fractions(i)(0), fractions(i)(1))
            ' The same fraction text and decimal text are built either way; only which one becomes
            ' the clue changes.
            If Me.Task = "To Fraction" Then
                item.Clue = decimalText
                item.Answer = fractionText
            Else
                item.Clue = fractionText
                item.Answer = decimalText
            End If
            gameData.Add(item)
        Next
        Return gameData
    End Function

    ''' <summary>
    ''' The decimal of numerator / denominator, rounded half away from zero to RoundAnswers + 1
    ''' places, without trailing zeros: 1/3 gives 0.33 and 1/2 gives 0.5 at two places.
    ''' </summary>
    Private Function GetDecimalText(ByVal numerator As Integer, ByVal denominator As Integer) As String
        Dim value As New Math.Number
        ' The enum index plus one gives the number of places, so the first entry, "1 Decimal",
        ' rounds to one place.
        value.DecimalPlaces = CInt(Me.RoundAnswers) + 1
        ' Rounded here before formatting, so the Number only displays the value; AwayFromZero
        ' makes 1/8 at two places 0.13, where the default banker's rounding would give 0.12.
        value.DecimalValue = Decimal.Round(CDec(numerator) / CDec(denominator), value.DecimalPlaces, MidpointRounding.AwayFromZero)
        value.DecimalPadding = False
        value.SetFormatting()
        Return value.FormattedValue
    End Function

    ''' <summary>
    ''' Draws numberOfItems fractions {numerator, denominator} in lowest terms, with the
    ''' denominator in the range and the numerator from 1 to the denominator - 1. A fraction is
    ''' redrawn up to 1000 times while its rounded decimal repeats an earlier one; a repeat left
    ''' after that is kept and sets HasDuplicates.
    ''' </summary>
    Private Function GenerateData(ByVal numberOfItems As Integer) As List(Of Integer())
        Dim fractions As New List(Of Integer())
        ' Kept in step with fractions and holds the rounded decimal text, so repeats are judged on
        ' what the player sees, not on the exact value: with denominators up to 100, 1/3 and
        ' 33/100 both show 0.33 at two places.
        Dim decimals As New List(Of String)
        ' The setters accept any value, so the high denominator is raised to at least 2, which
        ' keeps the numerator range 1 to denominator - 1 non-empty.
        Dim high As Long = System.Math.Max(Me.DenominatorHigh, 2)
        Dim low As Long = Math.NumberSet.CheckMinValue(System.Math.Max(Me.DenominatorLow, 2), high)
        Dim duplicates As Integer

        For i As Integer = 0 To numberOfItems - 1
            Dim fraction As Integer() = Nothing
            Dim decimalText As String = String.Empty
            ' Up to 1001 attempts, numbered 0 to 1000; the loop leaves on the first decimal not
            ' seen before, otherwise the draw from the last attempt is kept.
            For attempt As Integer = 0 To 1000
                ' The denominator is drawn between low and high with the Normal distribution
                ' option.
                Dim denominator As Integer = CInt(Math.Utilities.GetRandomLong(low, high, DistributionEnumeration.Normal, Nothing))
                Dim numerator As Integer
                ' The numerator is redrawn until it shares no factor with the denominator; 6 over
                ' 8 has common divisor 2 and is redrawn, which keeps every fraction in lowest
                ' terms.
                Do
                    numerator = Math.Utilities.GetRandomInteger(1, denominator)
                Loop Until GetGreatestCommonDivisor(numerator, denominator) = 1
                fraction = New Integer() {numerator, denominator}
                decimalText = Me.GetDecimalText(numerator, denominator)
                If Not decimals.Contains(decimalText) Then Exit For
                ' A repeat is counted only when the final attempt also matched; that fraction is
                ' still added below.
                If attempt = 1000 Then duplicates += 1
            Next
            fractions.Add(fraction)
            decimals.Add(decimalText)
        Next

        ' Assigned on every call, so a run without repeats clears a flag left by an earlier run.
        Me.HasDuplicates = duplicates > 0
        Return fractions
    End Function

    ''' <summary>
    ''' Euclid's algorithm by remainders: for 6 and 8 the pairs go (6,8), (8,6), (6,2), (2,0),
    ''' returning 2.
    ''' </summary>
    Private Shared Function GetGreatestCommonDivisor(ByVal first As Integer, ByVal second As Integer) As Integer
        Do While second <> 0
            Dim remainder As Integer = first Mod second
            first = second
            second = remainder
        Loop
        Return first
    End Function

    ''' <summary>
    ''' Writes the options inside a FractionsDecimalsOptions element, which ReadProperties looks
    ''' up.
    ''' </summary>
    Public Overrides Function WriteProperties(ByVal writer As XmlTextWriter) As XmlTextWriter
        ' A Nothing writer is handed back unchanged and nothing is written.
        If writer IsNot Nothing Then
            writer.WriteStartElement("FractionsDecimalsOptions", "http://www.zallalor.com")
            ' This instance's properties are written inside the element opened above, and the end
            ' element follows so they stay nested under it.
            writer = XmlUtilities.WriteProperties(writer, Me, String.Empty)
            writer.WriteEndElement()
        End If
        Return writer
    End Function

    Public Overrides Sub ReadProperties(ByVal iterator As XPathNodeIterator)
        ' The element name passed here matches the one WriteProperties opens, so options written
        ' there are read back from the same element.
        XmlUtilities.ReadProperties(iterator, Me, "FractionsDecimalsOptions")
    End Sub

#End Region

End Class
