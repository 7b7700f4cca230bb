Imports System.Globalization
Imports System.Linq
Imports System.Text.RegularExpressions
Imports System.Threading
Imports ZallaLor.RalraBex.Enumerations
Imports ZallaLor.RalraBex.MyCollections
Imports ZallaLor.RalraBex.Math

''' <summary>
''' Tests of the math games, reached through their AcquireData as the data view reaches them, and
''' of the Math namespace they rest on. Texts are read in the en-US culture.
''' </summary>
Public Class MathTests
    Implements IDisposable

    Private ReadOnly _culture As CultureInfo = Thread.CurrentThread.CurrentCulture
    ''' <summary>
    ''' Shared so that both the thread culture and every explicit Parse and ToString call use the
    ''' same en-US rules, with "," for groups, "." for decimals and "$" for currency.
    ''' </summary>
    Private Shared ReadOnly EnUs As New CultureInfo("en-US")

    ''' <summary>
    ''' xUnit builds a new instance for each test and disposes it afterwards, so every test runs in
    ''' en-US and the earlier culture is restored after each one.
    ''' </summary>
    Public Sub New()
        Thread.CurrentThread.CurrentCulture = EnUs
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Thread.CurrentThread.CurrentCulture = _culture
    End Sub

#Region "Helpers"

    ''' <summary>
    ''' Splits a clue such as "12 - 5 =" or "$1.20 × 3 =" into its two operands.
    ''' </summary>
    Private Shared Function Operands(ByVal clue As String) As Decimal()
        ' TrimEnd drops the trailing "=" and spaces before splitting on single spaces, so "12 - 5
        ' =" gives {"12", "-", "5"} and the operands sit at indexes 0 and 2; an operand that
        ' contains a space would shift these indexes.
        Dim parts As String() = clue.TrimEnd("="c, " "c).Split(" "c)
        Return New Decimal() {Parse(parts(0)), Parse(parts(2))}
    End Function

    Private Shared Function Parse(ByVal text As String) As Decimal
        ' NumberStyles.Currency accepts a leading "$", a sign, group separators and a decimal
        ' point, so "$1,234.50" parses to 1234.50 and "-$1.20" to -1.20.
        Return Decimal.Parse(text, NumberStyles.Currency, EnUs)
    End Function

    ''' <summary>
    ''' Checks the item count and the active flags, and returns the items.
    ''' </summary>
    Private Shared Function Acquire(ByVal game As Game, ByVal count As Integer) As GameDataCollection
        ' Items whose index is below the argument passed to AcquireData must be active and all
        ' later ones inactive; with 50 items, indexes 0 to 24 are active and 25 to 49 are not. The
        ' count check also pins the default number of items, which is 50 for the games that leave
        ' NumberOfQuestions unset.
        Dim data As GameDataCollection = game.AcquireData(25)
        Assert.Equal(count, data.Count)
        For i As Integer = 0 To data.Count - 1
            Assert.Equal(i < 25, data(i).Active)
        Next
        Return data
    End Function

#End Region

#Region "Basic games"

    ''' <summary>
    ''' Sums are right and each addend stays in its own range; with limits on, the sums stay in
    ''' the limits and addend 2 keeps its own Balanced distribution.
    ''' </summary>
    <Fact>
    Public Sub AdditionGameAddsWithinRangesAndLimits()
        Dim game As New AdditionGame With {.NumberOfQuestions = 100}
        game.Addend1.RangeLow = 20 : game.Addend1.RangeHigh = 30
        game.Addend2.RangeLow = 1 : game.Addend2.RangeHigh = 5
        For Each item As GameDataItem In Acquire(game, 100)
            Dim values As Decimal() = Operands(item.Clue)
            Assert.InRange(values(0), 20D, 30D)
            Assert.InRange(values(1), 1D, 5D)
            Assert.Equal(values(0) + values(1), Parse(item.Answer))
        Next

        ' Addends of 1 to 999 give sums from 2 to 1998, which lie wholly inside the 2 to 2000
        ' limit, so this part checks that limits don't break drawing rather than that they reject
        ' values.
        game.Addend1.RangeLow = 1 : game.Addend1.RangeHigh = 999
        game.Addend2.RangeLow = 1 : game.Addend2.RangeHigh = 999
        game.Addend2.Distribution = DistributionEnumeration.Balanced
        game.LimitSums.Limit = True
        game.LimitSums.MinimumSum = 2 : game.LimitSums.MaximumSum = 2000
        ' Drawn evenly over 1 to 999, about 99 in 999 addends fall below 100, roughly 10 of 100
        ' items; the threshold of 35 lies well above that and below the roughly 67 that Balanced
        ' gives.
        Dim small As Integer
        For Each item As GameDataItem In Acquire(game, 100)
            Dim values As Decimal() = Operands(item.Clue)
            Assert.Equal(values(0) + values(1), Parse(item.Answer))
            Assert.InRange(Parse(item.Answer), 2D, 2000D)
            If values(1) < 100 Then small += 1
        Next
        ' Balanced gives two of three addends below 100; Normal only one in ten.
        Assert.True(small > 35, "addend 2 below 100: " & small)
    End Sub

    ''' <summary>
    ''' Differences are never negative, and with limits on they stay in the limits while the
    ''' subtrahend stays in its range.
    ''' </summary>
    <Fact>
    Public Sub SubtractionGameSubtractsWithinLimits()
        ' Left at its defaults, the game must still never produce a minuend smaller than its
        ' subtrahend.
        Dim game As New SubtractionGame
        For Each item As GameDataItem In Acquire(game, 50)
            Dim values As Decimal() = Operands(item.Clue)
            Assert.Equal(values(0) - values(1), Parse(item.Answer))
            Assert.True(Parse(item.Answer) >= 0, item.Clue)
        Next

        ' A subtrahend of 5 to 9 and a difference of 0 to 9 leave minuends only from 5 to 18, a
        ' tight case that is repeated over five passes to catch rare draws.
        game.Subtrahend.RangeLow = 5 : game.Subtrahend.RangeHigh = 9
        game.LimitDifferences.Limit = True
        game.LimitDifferences.MinimumDifference = 0 : game.LimitDifferences.MaximumDifference = 9
        For pass As Integer = 1 To 5
            For Each item As GameDataItem In Acquire(game, 50)
                Dim values As Decimal() = Operands(item.Clue)
                Assert.InRange(values(1), 5D, 9D)
                Assert.InRange(Parse(item.Answer), 0D, 9D)
                Assert.Equal(values(0) - values(1), Parse(item.Answer))
            Next
        Next
    End Sub

    ''' <summary>
    ''' Only the multiplicand is pinned to 11 to 12; the multiplier keeps its defaults and is
    ''' checked only through the product.
    ''' </summary>
    <Fact>
    Public Sub MultiplicationGameMultiplies()
        Dim game As New MultiplicationGame
        game.Multiplicand.RangeLow = 11 : game.Multiplicand.RangeHigh = 12
        For Each item As GameDataItem In Acquire(game, 50)
            Dim values As Decimal() = Operands(item.Clue)
            Assert.InRange(values(0), 11D, 12D)
            ' ChrW(215) is the multiplication sign; the spaces around it are required because
            ' Operands splits on single spaces.
            Assert.Contains(" " & ChrW(215) & " ", item.Clue)
            Assert.Equal(values(0) * values(1), Parse(item.Answer))
        Next
    End Sub

    ''' <summary>
    ''' Exactness is checked as dividend = divisor × answer, which holds only when the quotient
    ''' leaves no remainder.
    ''' </summary>
    <Fact>
    Public Sub DivisionGameDividesExactly()
        Dim game As New DivisionGame
        For Each item As GameDataItem In Acquire(game, 50)
            Dim values As Decimal() = Operands(item.Clue)
            Assert.Contains(" " & ChrW(247) & " ", item.Clue)
            Assert.Equal(values(0), values(1) * Parse(item.Answer))
        Next
    End Sub

    ''' <summary>
    ''' Every operation of All_Operations appears; each answer is right, subtraction is never
    ''' negative and division is exact.
    ''' </summary>
    <Fact>
    Public Sub QuickFactsGameGivesRightFacts()
        Dim game As New QuickFactsGame With {.Operation = QuickFactsOperationEnumerations.All_Operations, .NumberOfQuestions = 100}
        Dim seen As New HashSet(Of String)
        For Each item As GameDataItem In Acquire(game, 100)
            ' The clue is split here instead of through Operands because the operator at index 1
            ' picks the check, and CInt is enough since Quick Facts uses whole numbers.
            Dim parts As String() = item.Clue.Split(" "c)
            Dim a As Integer = CInt(parts(0)), b As Integer = CInt(parts(2)), answer As Integer = CInt(item.Answer)
            seen.Add(parts(1))
            Select Case parts(1)
                Case "+" : Assert.Equal(a + b, answer)
                Case "-" : Assert.Equal(a - b, answer) : Assert.True(answer >= 0)
                Case ChrW(215) : Assert.Equal(a * b, answer)
                Case ChrW(247) : Assert.Equal(a, b * answer)
            End Select
        Next
        ' Over 100 items, exactly four distinct operator tokens must have been collected, one for
        ' each operation.
        Assert.Equal(4, seen.Count)
    End Sub

#End Region

#Region "Advanced games"

    ''' <summary>
    ''' Addends take the decimal places of the Decimals text ("0|1|2") and the sum is exact; with
    ''' Round, addend 1 keeps only its highest digit.
    ''' </summary>
    <Fact>
    Public Sub AdvancedAdditionGameAddsDecimals()
        ' The Decimals text is a "|"-separated list of decimal-place counts, and each item takes
        ' one of them.
        Dim game As New AdvancedAdditionGame With {.Decimals = "0|1|2"}
        game.Addend1.Round = True
        game.Addend1.RangeLow = 100 : game.Addend1.RangeHigh = 999
        Dim places As New HashSet(Of Integer)
        For Each item As GameDataItem In Acquire(game, 50)
            Dim values As Decimal() = Operands(item.Clue)
            places.Add(Math.Utilities.GetNumberOfDecimalPlaces(values(1)))
            ' After removing the point and trimming zeros from both ends, a rounded addend must
            ' leave one digit from 1 to 9; "400" gives "4" and "4.00" gives "400" and then "4".
            Assert.Matches("^[1-9]$", item.Clue.Split(" "c)(0).Replace(".", "").Trim("0"c))
            Assert.Equal(values(0) + values(1), Parse(item.Answer))
        Next
        Assert.Equal(3, places.Count)
    End Sub

    ''' <summary>
    ''' Without negative differences no answer is below zero, even with many decimal-place
    ''' choices or a rounded minuend; ranges beyond the Integer limit are drawn.
    ''' </summary>
    <Fact>
    Public Sub AdvancedSubtractionGameKeepsDifferencesPositive()
        Dim game As New AdvancedSubtractionGame With {.Decimals = "0|1|2|3|4", .NumberOfQuestions = 100}
        For pass As Integer = 1 To 10
            ' Round is off on odd passes and on on even ones, so each setting gets five passes of
            ' 100 items.
            game.Minuend.Round = (pass Mod 2 = 0)
            For Each item As GameDataItem In Acquire(game, 100)
                Dim values As Decimal() = Operands(item.Clue)
                Assert.Equal(values(0) - values(1), Parse(item.Answer))
                Assert.True(Parse(item.Answer) >= 0, item.Clue & " " & item.Answer)
            Next
        Next

        game.Decimals = "0" : game.Minuend.Round = False
        ' These bounds are above Integer.MaxValue, 2,147,483,647, hence the Long literals; only
        ' the minuend is checked against them.
        game.Minuend.RangeLow = 5000000000L : game.Minuend.RangeHigh = 6000000000L
        For Each item As GameDataItem In Acquire(game, 100)
            Assert.InRange(Operands(item.Clue)(0), 5000000000D, 6000000000D)
        Next
    End Sub

    ''' <summary>
    ''' The product is exact; with Currency the multiplicand and the answer are money, rounded to
    ''' cents, and the multiplier is not.
    ''' </summary>
    <Fact>
    Public Sub AdvancedMultiplicationGameMultipliesMoney()
        ' One place times two places gives up to three places, for example 1.5 × 0.25 = 0.375, and
        ' the answer must equal the exact product.
        Dim game As New AdvancedMultiplicationGame
        game.Multiplicand.Decimals = "1" : game.Multiplier.Decimals = "2"
        For Each item As GameDataItem In Acquire(game, 50)
            Dim values As Decimal() = Operands(item.Clue)
            Assert.Equal(values(0) * values(1), Parse(item.Answer))
        Next

        game.Currency = True
        For Each item As GameDataItem In Acquire(game, 50)
            Dim values As Decimal() = Operands(item.Clue)
            Assert.StartsWith("$", item.Clue)
            Assert.DoesNotContain("$", item.Clue.Substring(1))
            ' The product is rounded half away from zero and formatted with N2; for example 2.35 ×
            ' 1.5 = 3.525 becomes "$3.53", and group separators appear from 1,000 up.
            Assert.Equal("$" & Decimal.Round(values(0) * values(1), 2, MidpointRounding.AwayFromZero).ToString("N2", EnUs), item.Answer)
        Next
    End Sub

    <Fact>
    Public Sub AdvancedDivisionGameRoundsQuotients()
        Dim game As New AdvancedDivisionGame With {.RoundAnswers = DecimalRoundingEnumeration.RoundTo2}
        For Each item As GameDataItem In Acquire(game, 50)
            Dim values As Decimal() = Operands(item.Clue)
            ' RoundTo2 rounds half away from zero: 10 / 3 gives 3.33 and 1 / 8 = 0.125 gives 0.13.
            Assert.Equal(Decimal.Round(values(0) / values(1), 2, MidpointRounding.AwayFromZero), Parse(item.Answer))
        Next
    End Sub

#End Region

#Region "Number games"

    ''' <summary>
    ''' Each part of the expanded form is one non-zero digit at its place, and the parts add up
    ''' to the clue.
    ''' </summary>
    <Fact>
    Public Sub ExpandedNotationGameExpandsNumbers()
        Dim game As New ExpandedNotationGame With {.Task = "Expanded", .DecimalPlaces = "0|2", .RangeLow = 10, .RangeHigh = 99999}
        For Each item As GameDataItem In Acquire(game, 50)
            Dim sum As Decimal = 0
            ' Parts are joined by " + " with the spaces, so splitting on that whole string keeps
            ' the commas inside a part like "1,000" intact.
            For Each part As String In item.Answer.Split(New String() {" + "}, StringSplitOptions.None)
                ' A part is either a non-zero digit followed only by zeros and commas, such as
                ' "30" or "1,000", or "0." followed by zeros and one non-zero digit, such as
                ' "0.05".
                Assert.Matches("^[1-9][0,]*$|^0\.0*[1-9]$", part)
                sum += Parse(part)
            Next
            Assert.Equal(Parse(item.Clue), sum)
            ' The lower bound checked is 0.1, not the RangeLow of 10, because decimal places can
            ' make the clue smaller than the range's whole numbers.
            Assert.InRange(Parse(item.Clue), 0.1D, 99999D)
        Next
    End Sub

    ''' <summary>
    ''' The three tasks: words, expanded form and place values.
    ''' </summary>
    <Fact>
    Public Sub ExpandedNotationValueSetWritesTheThreeTasks()
        ' Each row holds the task, the number in invariant text, the expected NumberSolution and
        ' the expected ExpandedSolution.
        Dim expected As String()() = {
            New String() {"Words", "1234.05", "1,234.05", "one thousand two hundred thirty-four and five hundredths"},
            New String() {"Words", "0.4", "0.4", "four tenths"},
            New String() {"Words", "2000000013", "2,000,000,013", "two billion thirteen"},
            New String() {"Expanded", "1030.25", "1,030.25", "1,000 + 30 + 0.2 + 0.05"},
            New String() {"Place Value", "1210.5", "1,210.5", "1 thousand + 2 hundreds + 1 ten + 5 tenths"}}
        For Each row As String() In expected
            ' Invariant parsing keeps the input independent of the thread culture; Task and Number
            ' are both set before CalculateSolution fills the two solution texts.
            Dim valueSet As New ExpandedNotationValueSet With {.Task = row(0), .Number = Decimal.Parse(row(1), CultureInfo.InvariantCulture)}
            valueSet.CalculateSolution()
            Assert.Equal(row(2), valueSet.NumberSolution)
            Assert.Equal(row(3), valueSet.ExpandedSolution)
        Next
    End Sub

    <Fact>
    Public Sub RomanNumeralsGameWritesNumerals()
        Dim game As New RomanNumeralsGame With {.NumberOfQuestions = 10}
        Dim expected As New Dictionary(Of Integer, String) From {
            {4, "IV"}, {9, "IX"}, {14, "XIV"}, {40, "XL"}, {90, "XC"}, {400, "CD"}, {944, "CMXLIV"}, {1994, "MCMXCIV"}, {3999, "MMMCMXCIX"}}
        For Each pair As KeyValuePair(Of Integer, String) In expected
            game.RangeLow = pair.Key : game.RangeHigh = pair.Key
            Dim item As GameDataItem = Acquire(game, 10)(0)
            ' The clue is the number in N0 format, so 1994 is shown as "1,994".
            Assert.Equal(pair.Key.ToString("N0", EnUs), item.Clue)
            Assert.Equal(pair.Value, item.Answer)
        Next
        Assert.True(game.HasDuplicates)

        ' With 100 questions over the 100 numbers from 1 to 100, 100 distinct answers mean each
        ' number appears exactly once.
        game.RangeLow = 1 : game.RangeHigh = 100 : game.NumberOfQuestions = 100
        Dim answers As New HashSet(Of String)
        For Each item As GameDataItem In Acquire(game, 100)
            answers.Add(item.Answer)
        Next
        Assert.Equal(100, answers.Count)
        Assert.False(game.HasDuplicates)
    End Sub

    ''' <summary>
    ''' Fractions in lowest terms within the denominator range, written as &lt;f&gt;n/d&lt;/f&gt;, with
    ''' their rounded decimals; the reverse task swaps clue and answer.
    ''' </summary>
    <Fact>
    Public Sub FractionsDecimalsGamePairsFractionsAndDecimals()
        ' Denominators run from 3 to 16, and decimals are rounded to three places.
        Dim game As New FractionsDecimalsGame With {.DenominatorLow = 3, .DenominatorHigh = 16, .RoundAnswers = DecimalRoundingEnumeration.RoundTo3}
        For Each task As String In New String() {"To Decimal", "To Fraction"}
            game.Task = task
            For Each item As GameDataItem In Acquire(game, 50)
                Dim fraction As String = If(task = "To Decimal", item.Clue, item.Answer)
                ' The pattern must match the whole text, so it allows no sign, whole-number part
                ' or spaces inside the tag.
                Dim match As Match = Regex.Match(fraction, "^<f>(\d+)/(\d+)</f>$")
                Assert.True(match.Success, fraction)
                Dim n As Integer = CInt(match.Groups(1).Value), d As Integer = CInt(match.Groups(2).Value)
                Assert.InRange(d, 3, 16)
                Assert.InRange(n, 1, d - 1)
                ' Since n < d, any common divisor is at most n, so trying k from 2 to n proves
                ' lowest terms; 6/8 fails at k = 2.
                For k As Integer = 2 To n
                    Assert.False(n Mod k = 0 AndAlso d Mod k = 0, fraction)
                Next
                Dim decimalText As String = If(task = "To Decimal", item.Answer, item.Clue)
                ' 2/3 gives 0.667, and 1/16 = 0.0625 rounds away from zero to 0.063.
                Assert.Equal(Decimal.Round(CDec(n) / d, 3, MidpointRounding.AwayFromZero), Parse(decimalText))
            Next
        Next
    End Sub

    ''' <summary>
    ''' Times within the hours, minutes a multiple of the interval, and a clock tag in the form
    ''' CardTableCell.DrawClock reads that shows the same time.
    ''' </summary>
    <Fact>
    Public Sub TellingTimeGameTagsClocks()
        ' Hours 13 to 16 with a 15-minute interval give 4 × 4 = 16 possible times.
        Dim game As New TellingTimeGame With {.RangeLow = 13, .RangeHigh = 16, .MinuteInterval = 15, .ShowAmPm = True, .ClockStyle = ClockStyleEnumeration.Roman}
        Dim data As GameDataCollection = Acquire(game, 50)
        ' All the hours are afternoon hours, so no answer may carry "AM".
        Assert.False(String.Join(" ", data.Select(Function(item) item.Answer)).Contains("AM"))
        For Each item As GameDataItem In data
            Dim match As Match = Regex.Match(item.Tag, "^<clock>(\d+)\|(\d+)\|4\|1</clock>$")
            Assert.True(match.Success, item.Tag)
            Dim hour As Integer = CInt(match.Groups(1).Value), minutes As Integer = CInt(match.Groups(2).Value)
            Assert.InRange(hour, 13, 16)
            Assert.Equal(0, minutes Mod 15)
            ' The tag hour is on the 24-hour clock and the answer on the 12-hour clock: hour 14
            ' with 30 minutes gives "2:30 PM".
            Assert.Equal((hour - 12) & ":" & minutes.ToString("00") & " PM", item.Answer)
            Assert.Equal(item.Answer, item.Clue)
        Next
        ' Four hours at four quarters give only 16 different times.
        Assert.True(game.HasDuplicates)

        game.ShowAmPm = False : game.RangeLow = 0 : game.RangeHigh = 23 : game.MinuteInterval = 1
        For Each item As GameDataItem In Acquire(game, 50)
            ' Without AM/PM, hours 0 to 23 show as 1 to 12 with no leading zero, so the pattern
            ' rejects hour 0 and minutes always have two digits.
            Assert.Matches("^(1[0-2]|[1-9]):[0-5]\d$", item.Answer)
            Assert.EndsWith("|4|0</clock>", item.Tag)
        Next
        ' There are 24 × 60 = 1440 possible times, and the test expects 50 of them with no
        ' repeats.
        Assert.False(game.HasDuplicates)
    End Sub

#End Region

#Region "Math namespace"

    ''' <summary>
    ''' Both bounds are included and honoured, also where the digit ranges passed are wider or
    ''' the bounds come high first; Balanced spreads values evenly over the digit-count bands.
    ''' </summary>
    <Fact>
    Public Sub GetRandomLongHonoursBoundsAndBalancesBands()
        ' SetRanges cuts 1 to 1000 into four digit-count bands, and the third band is exactly 100
        ' to 999.
        Dim wide As TCollection(Of DigitRange) = Math.Utilities.SetRanges(1, 1000)
        Assert.Equal(4, wide.Count)
        Assert.Equal(100L, wide(2).RangeLow)
        Assert.Equal(999L, wide(2).RangeHigh)
        Dim seen As New HashSet(Of Long)
        For i As Integer = 1 To 300
            seen.Add(Math.Utilities.GetRandomLong(5, 7, DistributionEnumeration.Balanced, wide))
            seen.Add(Math.Utilities.GetRandomLong(12, 10, DistributionEnumeration.Normal, wide))
        Next
        ' After 600 draws the set must be exactly these six values, proving that both bounds are
        ' reached and nothing outside them is drawn.
        Assert.Equal(New Long() {5, 6, 7, 10, 11, 12}, seen.OrderBy(Function(v) v).ToArray())

        Dim ranges As TCollection(Of DigitRange) = Math.Utilities.SetRanges(1, 9999)
        For Each distribution As DistributionEnumeration In New DistributionEnumeration() {DistributionEnumeration.Normal, DistributionEnumeration.Balanced}
            ' The array is indexed by digit count from 1 to 4; index 0 is never used for these
            ' positive values.
            Dim bands(4) As Integer
            For i As Integer = 1 To 4000
                bands(Math.Utilities.GetRandomLong(1, 9999, distribution, ranges).ToString(CultureInfo.InvariantCulture).Length) += 1
            Next
            If distribution = DistributionEnumeration.Normal Then
                ' Drawn evenly, 9000 of the 9999 values have four digits, about 3600 of 4000
                ' draws, so 3400 leaves room for chance.
                Assert.True(bands(4) > 3400, "Normal four-digit: " & bands(4))
            Else
                For digits As Integer = 1 To 4
                    ' Balanced should put about 1000 draws in each of the four bands, and 800 to
                    ' 1200 allows for chance.
                    Assert.InRange(bands(digits), 800, 1200)
                Next
            End If
        Next

        Dim negative As TCollection(Of DigitRange) = Math.Utilities.SetRanges(-50, 5)
        ' The flattened bounds show three bands, -50 to -10, -9 to -1 and 0 to 5, so negative
        ' values are banded by digit count as well.
        Assert.Equal(New Long() {-50, -10, -9, -1, 0, 5}, negative.SelectMany(Function(r) New Long() {r.RangeLow, r.RangeHigh}).ToArray())
    End Sub

    ''' <summary>
    ''' A group is a duplicate only of an earlier group with the same values shown the same way.
    ''' </summary>
    <Fact>
    Public Sub CheckForDuplicatesComparesEarlierGroups()
        Dim numberSet As New NumberSet
        ' The groups at indexes 0 to 3 hold (3,5), (3,6), (3,5) and (289,1).
        For Each values As Long() In New Long()() {New Long() {3, 5}, New Long() {3, 6}, New Long() {3, 5}, New Long() {289, 1}}
            Dim group As New NumberGroup
            group.Numbers.Add(New Number With {.GeneratedValue = values(0)})
            group.Numbers.Add(New Number With {.GeneratedValue = values(1)})
            numberSet.Groups.Add(group)
        Next
        ' Index 0 leaves no earlier group, so group 2 is not a duplicate even though group 0 has
        ' the same values; only groups before the index are compared.
        Assert.False(numberSet.CheckForDuplicates(0, numberSet.Groups(2)))
        Assert.False(numberSet.CheckForDuplicates(1, numberSet.Groups(1)))
        ' At index 2, group 2 is compared with groups 0 and 1 and matches group 0.
        Assert.True(numberSet.CheckForDuplicates(2, numberSet.Groups(2)))
        numberSet.Groups(2).Numbers(1).DecimalPlaces = 1
        ' The same values with a different DecimalPlaces are shown differently, so they no longer
        ' count as a duplicate.
        Assert.False(numberSet.CheckForDuplicates(2, numberSet.Groups(2)))

        Dim rounded As New NumberGroup
        rounded.Numbers.Add(New Number With {.GeneratedValue = 250, .Rounded = True})
        rounded.Numbers.Add(New Number With {.GeneratedValue = 1})
        numberSet.Groups(3).Numbers(0).Rounded = True
        Assert.True(numberSet.CheckForDuplicates(4, rounded))
        ' In both cases shown, CheckMinValue returns the smaller of its two arguments.
        Assert.Equal(3L, NumberSet.CheckMinValue(7, 3))
        Assert.Equal(2L, NumberSet.CheckMinValue(2, 3))
    End Sub

    ''' <summary>
    ''' Decimal places, padding, group separators and currency of Number's text.
    ''' </summary>
    <Fact>
    Public Sub NumberFormatsDecimalsCurrencyAndPadding()
        Dim number As New Number With {.ModifiedValue = 340, .DecimalPlaces = 2, .DecimalPadding = True}
        ' SetDecimalFormatting derives DecimalValue by shifting the point, so 340 with 2 places
        ' gives 3.4, and with padding the text is "3.40".
        number.SetDecimalFormatting()
        Assert.Equal(3.4D, number.DecimalValue)
        Assert.Equal("3.40", number.FormattedValue)
        number.DecimalPadding = False
        ' After DecimalPadding changes, calling SetFormatting is enough to give the unpadded
        ' "3.4".
        number.SetFormatting()
        Assert.Equal("3.4", number.FormattedValue)

        number = New Number With {.ModifiedValue = 1234567, .DecimalPadding = True}
        ' With no decimal places, padding adds nothing, and the text gets only group separators.
        number.SetDecimalFormatting()
        Assert.Equal("1,234,567", number.FormattedValue)

        number = New Number With {.ModifiedValue = -120, .DecimalPlaces = 2, .Currency = True}
        number.SetDecimalFormatting()
        ' The minus sign goes before the currency symbol.
        Assert.Equal("-$1.20", number.FormattedValue)
        number.DecimalValue = 5.226D
        number.DecimalPlaces = 3
        ' Currency text is rounded to cents even though DecimalPlaces is 3, so 5.226 shows as
        ' "$5.23".
        number.SetFormatting()
        Assert.Equal("$5.23", number.FormattedValue)
    End Sub

    ''' <summary>
    ''' The decimal-places text, rounding to the highest digit, the places a value needs, and the
    ''' shuffles used by Quick Facts and the data view's random activation.
    ''' </summary>
    <Fact>
    Public Sub UtilitiesReadDecimalPlacesAndShuffle()
        Dim places As Integer() = Math.Utilities.GetDecimalPlaces("0|2", 100)
        Assert.Equal(100, places.Length)
        Assert.Equal(50, places.Count(Function(p) p = 2))
        Assert.Equal(50, places.Count(Function(p) p = 0))
        Assert.All(Math.Utilities.GetDecimalPlaces("0", 100), Sub(p) Assert.Equal(0, p))
        ' Three places give the multiplier 0.001, which is 10 to the power of -3.
        Assert.All(Math.Utilities.AcquireDecimalMultipliers("3", 100), Sub(m) Assert.Equal(0.001D, m))

        ' The highest digit is kept and the rest set to zero, truncating toward zero: 289 gives
        ' 200, -289 gives -200, and a single digit is unchanged.
        Assert.Equal(200L, Math.Utilities.RoundToHighestValue(289))
        Assert.Equal(-200L, Math.Utilities.RoundToHighestValue(-289))
        Assert.Equal(7L, Math.Utilities.RoundToHighestValue(7))
        Assert.Equal(0, Math.Utilities.GetNumberOfDecimalPlaces(3.0D))
        Assert.Equal(3, Math.Utilities.GetNumberOfDecimalPlaces(3.375D))

        Dim values As Integer() = Math.Utilities.GetRandomIntegerArray("1|2|9", 100)
        Assert.Equal(100, values.Length)
        Assert.Equal(New Integer() {1, 2, 9}, values.Distinct().OrderBy(Function(v) v).ToArray())
        Dim rows As TCollection(Of Integer) = Math.Utilities.GetScrambledIntegers(30)
        Assert.Equal(Enumerable.Range(0, 30).ToArray(), rows.OrderBy(Function(v) v).ToArray())
        Assert.NotEqual(Enumerable.Range(0, 30).ToArray(), rows.ToArray())
    End Sub

    ''' <summary>
    ''' The Currency and Round checkboxes show no caption.
    ''' </summary>
    <Fact>
    Public Sub CheckboxesShowNoDistributionCaptions()
        ' The attribute is read by reflection from the three properties' declarations.
        For Each info As Reflection.PropertyInfo In New Reflection.PropertyInfo() {
                GetType(AdvancedDivisionGame).GetProperty("Currency"), GetType(DividendProperties).GetProperty("Round"),
                GetType(DivisorProperties).GetProperty("Round")}
            Dim attribute As VisualHint.SmartPropertyGrid.PropertyValueDisplayedAsAttribute =
                CType(System.Attribute.GetCustomAttribute(info, GetType(VisualHint.SmartPropertyGrid.PropertyValueDisplayedAsAttribute)),
                      VisualHint.SmartPropertyGrid.PropertyValueDisplayedAsAttribute)
            ' The two empty strings give the property grid no text for either value of the
            ' checkbox.
            Assert.Equal(New String() {"", ""}, attribute.DisplayedValues)
        Next
    End Sub

#End Region

End Class
