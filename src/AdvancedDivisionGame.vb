' Builds sets of division questions for the game. The property grid edits the question count,
' answer rounding, currency flag and the nested dividend and divisor options, and the same values
' are saved to and loaded from XML. AcquireData calls GenerateData, which creates one two-number
' group per question and fills it with random dividend and divisor values, retrying duplicates. It
' then formats the numbers and computes the rounded quotient. Each group becomes a GameDataItem
' whose clue shows the dividend, division sign, divisor and equals sign, and whose answer is the
' formatted quotient. Options are written and read in the order game, divisor, dividend.
Imports System.Windows.Forms
Imports VisualHint.SmartPropertyGrid
Imports System.Xml
Imports System.Xml.Xpath

Public Class AdvancedDivisionGame
    Inherits Game

#Region " Properties "

    ''' <summary>
    ''' The setter stores any value. The 10 to 100 bound comes only from the grid validator
    ''' attribute, and GenerateData creates exactly this many groups.
    ''' </summary>
    Dim _numberOfQuestions As Integer = 50
    <System.ComponentModel.Browsable(True)> _
    <PropertyValidator(GetType(PropertyValidatorMinMax), 10, 100)> _
    Public Property NumberOfQuestions() As Integer
        Get
            Return Me._numberOfQuestions
        End Get
        Set(ByVal value As Integer)
            Me._numberOfQuestions = value
        End Set
    End Property

    ''' <summary>
    ''' CalculateSolution turns this into a count of places by adding one to the enum's underlying
    ''' value.
    ''' </summary>
    Dim _roundAnswers As Enumerations.DecimalRoundingEnumeration = Enumerations.DecimalRoundingEnumeration.RoundTo3
    <System.ComponentModel.Browsable(True)> _
    <PropertyValueDisplayedAs(New String() {"1 Decimal", "2 Decimals", "3 Decimals", "4 Decimals", "5 Decimals", "6 Decimals"})> _
    Public Property RoundAnswers() As Enumerations.DecimalRoundingEnumeration
        Get
            Return Me._roundAnswers
        End Get
        Set(ByVal value As Enumerations.DecimalRoundingEnumeration)
            Me._roundAnswers = value
        End Set
    End Property

    ''' <summary>
    ''' Affects only the dividend and the solution. GenerateData always sets the divisor to
    ''' non-currency, and FormatNumbers forces two decimal places on every currency number.
    ''' </summary>
    Dim _currency As Boolean
    <System.ComponentModel.Browsable(True)> _
    <PropertyValueDisplayedAs(New String() {"", ""})> _
    Public Property Currency() As Boolean
        Get
            Return Me._currency
        End Get
        Set(ByVal value As Boolean)
            Me._currency = value
        End Set
    End Property

    ''' <summary>
    ''' The nested option objects are read through these properties by GetProperties, GenerateData
    ''' and the XML methods, so assigning a new object replaces the whole option set.
    ''' </summary>
    Dim _dividend As DividendProperties = New DividendProperties
    Public Property Dividend() As DividendProperties
        Get
            Return Me._dividend
        End Get
        Set(ByVal value As DividendProperties)
            Me._dividend = value
        End Set
    End Property

    Dim _divisor As DivisorProperties = New DivisorProperties
    Public Property Divisor() As DivisorProperties
        Get
            Return Me._divisor
        End Get
        Set(ByVal value As DivisorProperties)
            Me._divisor = value
        End Set
    End Property

    ''' <summary>
    ''' Builds one root category with the game-level rows, then lets the divisor and dividend
    ''' objects append their own subcategories under it. Currency is passed to the dividend when the
    ''' grid is built. Its Decimals row is therefore disabled only if Currency was already True at
    ''' that moment.
    ''' </summary>
    Public Overrides Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid)
        If propGrid Is Nothing Then
            Throw New ArgumentNullException("propGrid")
        End If
        Dim root As PropertyEnumerator = Nothing
        Dim prop As PropertyEnumerator = Nothing

        root = propGrid.AppendRootCategory(1, "Advanced Division Options")
        root.Property.Tag = Enumerations.PropertyTagEnumeration.Category

        prop = propGrid.AppendProperty(root, 4, "Number of Items", Me, "NumberOfQuestions", "")
        prop.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
        prop.Property.Tag = Enumerations.PropertyTagEnumeration.Generate
        prop.Property.Comment = "Sets the number of generated items for the data set. Range 10 to 100."

        prop = propGrid.AppendProperty(root, Enumerations.PropertyIdEnumeration.Currency, "Currency", Me, "Currency", "")
        prop.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        prop.Property.Value.Look = New PropertyCheckboxLook()
        prop.Property.Tag = Enumerations.PropertyTagEnumeration.Generate
        prop.Property.Comment = "Determines whether questions are formatted as currency."

        prop = propGrid.AppendProperty(root, 1, "Round Answers", Me, "RoundAnswers", "")
        prop.Property.Feel = propGrid.GetRegisteredFeel("list")
        prop.Property.Tag = Enumerations.PropertyTagEnumeration.Generate
        prop.Property.Comment = "Determines how many decimal places the answers are rounded to."

        ' The divisor subcategory is appended before the dividend one, which fixes their order in
        ' the grid.
        Me.Divisor.GetProperties(propGrid, root, "Divisor")
        Me.Dividend.GetProperties(propGrid, root, "Dividend", Me.Currency)
    End Sub
#End Region

    ''' <summary>
    ''' Field initialisers run right after MyBase.New, so the defaults are already in place here: 50
    ''' questions, dividend 100 to 999 and divisor 10 to 99.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        HasOptions = True
        OptionsFileName = "advancedDivision"
    End Sub

#Region " Data Functions "
    ''' <summary>
    ''' Generates a fresh set on every call and turns each group into a GameDataItem. Only the first
    ''' activeItems items are marked Active. For example, with 50 questions and activeItems 20,
    ''' items 0 to 19 are active and items 20 to 49 keep their default. A value of 0 or less
    ''' activates none.
    ''' </summary>
    Public Overrides Function AcquireData(ByVal activeItems As Integer) As GameDataCollection
        Dim numbers As Math.NumberSet
        numbers = Me.GenerateData(Me.NumberOfQuestions)

        Dim gameData As New GameDataCollection
        Dim gameDataItem As GameDataItem

        ' The division symbol comes from resources and is padded with a space on each side.
        Dim seperator As String = " " & My.Resources.SymbolDivision & " "
        Dim equalsSign As String = " ="

        For i As Integer = 0 To numbers.Groups.Count - 1
            gameDataItem = New GameDataItem()
            If i < activeItems Then
                gameDataItem.Active = True
            End If
            ' Numbers(0) is the dividend and Numbers(1) the divisor, matching the order in which
            ' GenerateData adds them.
            gameDataItem.Answer = numbers.Groups(i).Solution.FormattedValue
            gameDataItem.Clue = numbers.Groups(i).Numbers(0).FormattedValue & _
                                seperator & _
                                numbers.Groups(i).Numbers(1).FormattedValue & _
                                equalsSign
            gameData.Add(gameDataItem)
        Next

        Return gameData
    End Function
#End Region

#Region " Math Functions "
    ''' <summary>
    ''' First creates empty groups, then fills each group's pair of numbers from the dividend and
    ''' divisor options, retrying while CheckForDuplicates reports a match. Each settled group is
    ''' formatted and solved. HasDuplicates records whether any group kept a duplicate.
    ''' </summary>
    Private Function GenerateData(ByVal numberOfItems As Integer) As Math.NumberSet
        Dim numberSet As Math.NumberSet = New Math.NumberSet

        Dim groupsCount As Integer = 0
        ' Creates numberOfItems groups up front, so zero or a negative count leaves the set empty.
        ' A fresh Number is assigned before the second Add, so each group holds two distinct
        ' objects.
        While groupsCount <= numberOfItems - 1
            Dim newGroup As New Math.NumberGroup
            Dim number As New Math.Number
            newGroup.Numbers.Add(number)
            number = New Math.Number
            newGroup.Numbers.Add(number)
            numberSet.Groups.Add(newGroup)
            groupsCount += 1
        End While

        Dim ranges As MyCollections.TCollection(Of Math.DigitRange)
        Dim divisorRanges As MyCollections.TCollection(Of Math.DigitRange)
        Dim dividendDistribution As Enumerations.DistributionEnumeration
        Dim divisorDistribution As Enumerations.DistributionEnumeration

        Dim dividendRangeLow As Long = Me.Dividend.RangeLow
        Dim divisorRangeLow As Long = Me.Divisor.RangeLow
        Dim dividendRangeHigh As Long = Me.Dividend.RangeHigh
        Dim divisorRangeHigh As Long = Me.Divisor.RangeHigh
        dividendDistribution = Me.Dividend.Distribution
        divisorDistribution = Me.Divisor.Distribution

        Dim duplicationCounter As Integer = 0

        ' Each low bound is passed through CheckMinValue with its high bound before the ranges are
        ' built. SetRanges and every GetRandomLong call then use the adjusted low value.
        dividendRangeLow = Math.NumberSet.CheckMinValue(dividendRangeLow, dividendRangeHigh)
        divisorRangeLow = Math.NumberSet.CheckMinValue(divisorRangeLow, divisorRangeHigh)

        ranges = Math.Utilities.SetRanges(dividendRangeLow, dividendRangeHigh)
        divisorRanges = Math.Utilities.SetRanges(divisorRangeLow, divisorRangeHigh)

        'Get the decimal places to use for each pair of numbers
        Dim dividendDecimals() As Integer = Math.Utilities.GetDecimalPlaces(Me.Dividend.Decimals, 100)
        ' Both arrays are built once for the whole run. Each attempt indexes them with the value
        ' returned by GetDecimalCounter.
        Dim divisorDecimals() As Integer = Math.Utilities.GetDecimalPlaces(Me.Divisor.Decimals, 100)

        ' Holds the index of the group being filled, starting at VB's default of 0. It is passed
        ' to CheckForDuplicates together with the group.
        Dim counter As Integer
        Dim numberGroup As Math.NumberGroup
        Dim dividendNumber As Math.Number
        Dim divisorNumber As Math.Number
        For Each numberGroup In numberSet.Groups
            dividendNumber = numberGroup.Numbers(0)
            divisorNumber = numberGroup.Numbers(1)
            Dim retries As Integer = 0
            ' Each attempt redraws both values. A duplicate at retries 0 to 999 just counts up. A
            ' duplicate at retries 1000 increments duplicationCounter, and retries then becomes
            ' 1001 and ends the loop. After 1001 duplicate attempts the last drawn pair is kept as
            ' it is.
            Do
                dividendNumber.GeneratedValue = Math.Utilities.GetRandomLong(dividendRangeLow, dividendRangeHigh, dividendDistribution, ranges)
                divisorNumber.GeneratedValue = Math.Utilities.GetRandomLong(divisorRangeLow, divisorRangeHigh, divisorDistribution, divisorRanges)

                dividendNumber.DecimalPlaces = dividendDecimals(Math.Utilities.GetDecimalCounter())
                divisorNumber.DecimalPlaces = divisorDecimals(Math.Utilities.GetDecimalCounter())

                dividendNumber.Rounded = Me.Dividend.Round
                divisorNumber.Rounded = Me.Divisor.Round

                ' The divisor is never currency, so currency formatting reaches only the dividend
                ' and the solution.
                dividendNumber.Currency = Me.Currency
                divisorNumber.Currency = False

                If numberSet.CheckForDuplicates(counter, numberGroup) = False Then
                    Exit Do
                Else
                    If retries = 1000 Then
                        duplicationCounter += 1
                    End If
                    retries += 1
                End If
            Loop Until retries > 1000

            ' Runs only once the retry loop has settled, so formatting and the quotient use the
            ' final pair.
            Me.FormatNumbers(numberGroup)
            Me.CalculateSolution(numberGroup)
            counter += 1
        Next

        ' Set to True when at least one group used up all its retries and was still a duplicate.
        If duplicationCounter > 0 Then
            Me.HasDuplicates = True
        Else
            Me.HasDuplicates = False
        End If

        Return numberSet
    End Function

    ''' <summary>
    ''' Prepares both numbers of a group for display. Currency numbers get two places, Rounded
    ''' numbers are replaced by RoundToHighestValue of the generated value, and every number is
    ''' padded to its decimal places.
    ''' </summary>
    Private Sub FormatNumbers(ByVal numberGroup As Math.NumberGroup)
        Dim number As Math.Number
        For Each number In numberGroup.Numbers
            If number.Currency = True Then
                ' Currency overrides the per-item decimal places chosen in GenerateData.
                number.DecimalPlaces = 2
            End If
            If number.Rounded = True Then
                number.ModifiedValue = Math.Utilities.RoundToHighestValue(number.GeneratedValue)
            Else
                number.ModifiedValue = number.GeneratedValue
            End If
            ' Pads to the set number of places. The solution, by contrast, is formatted without
            ' padding.
            number.DecimalPadding = True
            number.SetDecimalFormatting()
        Next
    End Sub

    ''' <summary>
    ''' Divides the dividend by the divisor as decimals and rounds to the number of places chosen by
    ''' RoundAnswers. For example, an underlying enum value of 2 gives 2 + 1 = 3 places, so 10 / 3
    ''' becomes 3.333.
    ''' </summary>
    Private Sub CalculateSolution(ByVal numberGroup As Math.NumberGroup)
        Dim decimals As Integer = CInt(Me.RoundAnswers) + 1
        ' A zero divisor gives a solution of 0 instead of dividing, so a divisor range that
        ' includes zero does not throw here.
        If numberGroup.Numbers(1).DecimalValue = 0 Then
            numberGroup.Solution.DecimalValue = 0
        Else
            numberGroup.Solution.DecimalValue = numberGroup.Numbers(0).DecimalValue / numberGroup.Numbers(1).DecimalValue
            ' With AwayFromZero, a midpoint such as 1.25 rounded to 1 place gives 1.3 rather than
            ' the banker's result of 1.2.
            numberGroup.Solution.DecimalValue = Decimal.Round(numberGroup.Solution.DecimalValue, decimals, MidpointRounding.AwayFromZero)
        End If
        numberGroup.Solution.DecimalPlaces = decimals
        numberGroup.Solution.DecimalPadding = False
        numberGroup.Solution.Currency = Me.Currency
        numberGroup.Solution.SetFormatting()
    End Sub
#End Region

#Region " Xml Functions "
    ''' <summary>
    ''' Wraps the game's own properties and then the divisor and dividend groups in one options
    ''' element. When writer is Nothing, it writes nothing and returns Nothing.
    ''' </summary>
    Public Overrides Function WriteProperties(ByVal writer As XmlTextWriter) As XmlTextWriter
        If Not writer Is Nothing Then
            writer.WriteStartElement("AdvancedDivisionOptions", "http://www.zallalor.com")

            writer = XmlUtilities.WriteProperties(writer, Me, String.Empty)

            writer = Me.Divisor.WriteProperties(writer)
            writer = Me.Dividend.WriteProperties(writer)

            writer.WriteEndElement()
        End If
        Return writer
    End Function
    ''' <summary>
    ''' Reads the game's own properties first, then hands the nested options element to the divisor
    ''' and dividend readers in the same order they were written.
    ''' </summary>
    Public Overrides Sub ReadProperties(ByVal iterator As System.Xml.XPath.XPathNodeIterator)
        XmlUtilities.ReadProperties(iterator, Me, "AdvancedDivisionOptions")

        ' Moves to the first matching options element. The same positioned iterator, cloned once,
        ' is passed to both nested readers.
        Dim optionsIterator As XPathNodeIterator = iterator.Current.SelectChildren("AdvancedDivisionOptions", "http://www.zallalor.com")
        optionsIterator.MoveNext()
        Dim subIterator As XPathNodeIterator = optionsIterator.Clone()

        Divisor.ReadProperties(subIterator)
        Dividend.ReadProperties(subIterator)
    End Sub
#End Region
End Class
