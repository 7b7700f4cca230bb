' Generates addition practice items and holds the settings that shape them. AcquireData calls
' GenerateData, which builds NumberOfQuestions groups of two numbers. For each group it draws a
' pair either straight from the two addend ranges or, when sum limits are on, from ranges clamped
' to the maximum sum and tested against the sum window. It retries pairs that duplicate earlier
' groups, then formats the addends and stores their sum as the solution. GetProperties,
' WriteProperties and ReadProperties each handle this class's own value first. They then pass the
' same grid, writer or XML position to Addend1, Addend2 and LimitSums, in that order.
Imports System.Xml
Imports System.Xml.XPath
Imports System.ComponentModel
Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.RalraBex.MyCollections

Public Class AdditionGame : Inherits Game

    ''' <summary>
    ''' Count of groups GenerateData builds, starting at 50 and declared with a 10 to 100 min/max
    ''' validator.
    ''' </summary>
    <Browsable(True)> _
    <PropertyValidator(GetType(PropertyValidatorMinMax), 10, 100)> _
    Public Property NumberOfQuestions() As Integer = 50

    ''' <summary>
    ''' Option objects created with the game; GenerateData copies their values into locals at the
    ''' start of every call.
    ''' </summary>
    Public Property Addend1() As New BasicAdditionAddend1
    Public Property Addend2() As New BasicAdditionAddend2
    Public Property LimitSums() As New BasicAdditionLimitSums


    ''' <summary>
    ''' Appends a root category holding the item-count row, then lets each option object add its own
    ''' sub-category under that root. Their display order follows the call order below. Throws when
    ''' no grid is given.
    ''' </summary>
    Public Overrides Sub GetProperties(ByVal propGrid As PropertyGrid)

        If propGrid Is Nothing Then Throw New System.ArgumentNullException("propGrid")

        Dim categoryEnum As PropertyEnumerator = Nothing
        Dim pe As PropertyEnumerator = Nothing

        'Create Root Category.
        categoryEnum = propGrid.AppendRootCategory(1, "Basic Addition Options")
        categoryEnum.Property.Tag = Enumerations.PropertyTagEnumeration.Category


        ' The grid row is bound to NumberOfQuestions by name, so renaming the property means
        ' changing this string. The comment text restates the validator's 10 to 100 range and must
        ' be kept in step with it.
        pe = propGrid.AppendProperty(categoryEnum, 4, "Number of Items", Me, "NumberOfQuestions", "")
        pe.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
        pe.Property.Tag = Enumerations.PropertyTagEnumeration.Generate
        pe.Property.Comment = "Sets the number of generated items for the data set. Range 10 to 100."

        Me.Addend1.GetProperties(propGrid, categoryEnum, "Addend 1")
        Me.Addend2.GetProperties(propGrid, categoryEnum, "Addend 2")
        Me.LimitSums.GetProperties(propGrid, categoryEnum, "Limit Sums")

    End Sub


    Public Sub New()
        Me.HasOptions = True
        Me.OptionsFileName = "addition"
    End Sub

    ''' <summary>
    ''' Turns a freshly generated set into data items, with the formatted sum as the answer and "a +
    ''' b =" as the clue. The first activeItems items are flagged active: 3 of 50 flags items 0 to
    ''' 2, a value at or above the count flags all, and zero or less flags none.
    ''' </summary>
    Public Overrides Function AcquireData(ByVal activeItems As Integer) As GameDataCollection

        Dim dataItem As GameDataItem
        Dim data As Math.NumberSet = Me.GenerateData(NumberOfQuestions)

        Dim returnCollection As New GameDataCollection

        For i As Integer = 0 To data.Groups.Count - 1
            dataItem = New GameDataItem

            If i < activeItems Then
                dataItem.Active = True
            End If

            dataItem.Answer = data.Groups(i).Solution.FormattedValue
            dataItem.Clue = data.Groups(i).Numbers(0).FormattedValue + " + " + data.Groups(i).Numbers(1).FormattedValue + " ="
            returnCollection.Add(dataItem)
        Next

        Return returnCollection
    End Function


    ''' <summary>
    ''' Works in two passes. First every group gets two empty Number objects, addend 1 in slot 0 and
    ''' addend 2 in slot 1. Then the groups are filled in order, so the duplicate check only ever
    ''' compares against groups already finished.
    ''' </summary>
    Private Function GenerateData(ByVal numberOfItems As Integer) As Math.NumberSet

        Dim addend1RangeLow As Long
        Dim addend1RangeHigh As Long
        Dim addend1Range As TCollection(Of Math.DigitRange)
        Dim addend1Distribution As Enumerations.DistributionEnumeration

        Dim addend2RangeLow As Long
        Dim addend2RangeHigh As Long
        Dim addend2Range As TCollection(Of Math.DigitRange)
        Dim addend2Distribution As Enumerations.DistributionEnumeration

        Dim sumMaximum As Integer
        Dim sumMinimum As Integer

        ' The number of groups already generated, which the duplicate check compares
        ' against.
        Dim generatedCount As Integer
        Dim failure As Integer
        Dim failureCount As Integer
        Dim randomGenerator As Random
        Dim overflowAddend1High As Long
        Dim overflowAddend1Low As Long
        Dim overflowAddend2High As Long
        Dim overflowAddend2Low As Long
        Dim defaultSum As Integer
        Dim overflowLimit As Boolean
        Dim overflowCounter As Integer

        Dim numberSet As New Math.NumberSet
        Dim addend1Number As Math.Number
        Dim addend2Number As Math.Number

        Dim numberGroup As Math.NumberGroup

        'Set up Number Collection.
        For i As Integer = 0 To numberOfItems - 1
            'Add Number Group.
            numberGroup = New Math.NumberGroup

            'Create the Numbers for the Group.
            addend1Number = New Math.Number
            numberGroup.Numbers.Add(addend1Number)

            addend2Number = New Math.Number
            numberGroup.Numbers.Add(addend2Number)

            numberSet.Groups.Add(numberGroup)
        Next

        ' Set default values.
        addend1RangeLow = Me.Addend1.RangeLow
        addend2RangeLow = Me.Addend2.RangeLow

        addend1RangeHigh = Me.Addend1.RangeHigh
        addend2RangeHigh = Me.Addend2.RangeHigh

        addend1Distribution = Me.Addend1.Distribution
        addend2Distribution = Me.Addend2.Distribution

        sumMinimum = Me.LimitSums.MinimumSum
        sumMaximum = Me.LimitSums.MaximumSum

        'Initialize random seed.
        randomGenerator = New Random

        'Check ranges to minimize duplicates
        addend1RangeLow = Math.NumberSet.CheckMinValue(addend1RangeLow, addend1RangeHigh)
        addend2RangeLow = Math.NumberSet.CheckMinValue(addend2RangeLow, addend2RangeHigh)

        sumMinimum = Math.NumberSet.CheckMinValue(sumMinimum, sumMaximum)

        'Set value range.
        addend1Range = Math.Utilities.SetRanges(addend1RangeLow, addend1RangeHigh)
        addend2Range = Math.Utilities.SetRanges(addend2RangeLow, addend2RangeHigh)

        'Generate Number List.
        For Each numberGroup In numberSet.Groups

            addend1Number = numberGroup.Numbers(0)
            addend2Number = numberGroup.Numbers(1)

            failure = 0

            ' Retries until the pair is unique or the attempt budget runs out; failure restarts at
            ' zero for each group.
            Do
                If Me.LimitSums.Limit = False Then
                    'Generate addend1.
                    addend1Number.GeneratedValue = Math.Utilities.GetRandomLong(addend1RangeLow, addend1RangeHigh, addend1Distribution, addend1Range)
                    addend2Number.GeneratedValue = Math.Utilities.GetRandomLong(addend2RangeLow, addend2RangeHigh, addend2Distribution, addend2Range)
                Else
                    ' Get limited range value.
                    overflowAddend1High = GetLimitedRangeValue(CInt(addend1RangeHigh), sumMaximum)
                    overflowAddend1Low = GetLimitedRangeValue(CInt(addend1RangeLow), sumMaximum)
                    overflowAddend2High = GetLimitedRangeValue(CInt(addend2RangeHigh), sumMaximum)
                    overflowAddend2Low = GetLimitedRangeValue(CInt(addend2RangeLow), sumMaximum)

                    'Look for valid sum equations and take first Addend 1 value
                    overflowLimit = False

                    'Fail Safe to prevent endless loop
                    'Generate at most 101 possible sets of numbers per item to speed
                    'up mid-large sets
                    For overflowCounter = 0 To 100
                        ' Both addends are redrawn on each attempt, while the digit-range tables
                        ' passed in still come from the unclamped ranges.
                        addend1Number.GeneratedValue = Math.Utilities.GetRandomLong(overflowAddend1Low, overflowAddend1High, addend1Distribution, addend1Range)
                        'Generate Addend 2.
                        addend2Number.GeneratedValue = Math.Utilities.GetRandomLong(overflowAddend2Low, overflowAddend2High, addend2Distribution, addend2Range)

                        ' Accepts the pair only when its sum lies inside the window, ends
                        ' included. For a 1 to 20 window, 12 + 9 = 21 is rejected and 12 + 8 = 20
                        ' is accepted.
                        If addend1Number.GeneratedValue + addend2Number.GeneratedValue <= sumMaximum And _
                            addend1Number.GeneratedValue + addend2Number.GeneratedValue >= sumMinimum Then

                            overflowLimit = True
                            Exit For
                        End If
                    Next

                    ' Override values with default sum value if no values
                    ' were found that matched limit criteria.
                    If overflowLimit = False Then
                        ' Set sum to default
                        defaultSum = randomGenerator.Next(sumMinimum, sumMaximum + 1)

                        ' Divide the sum randomly between the two addends.
                        addend1Number.GeneratedValue = randomGenerator.Next(defaultSum + 1)
                        ' The second addend takes the remainder, so the pair adds to defaultSum
                        ' even when either value falls outside its addend range. For example, a 1
                        ' to 20 window draws 12, the first addend is drawn from 0 to 12 and comes
                        ' out 5, and the second is 7.
                        addend2Number.GeneratedValue = defaultSum - addend1Number.GeneratedValue
                    End If

                End If

                'Check for duplicates. If all numbers are duplicates, add to failure count.
                If Not numberSet.CheckForDuplicates(generatedCount, numberGroup) Then
                    'Number is unique. Break duplicate loop.
                    Exit Do
                Else
                    ' Only the final allowed retry counts, so failureCount tallies groups that
                    ' gave up, not single duplicate draws. Here failure becomes 1001, the loop
                    ' ends after 1001 attempts, and the group keeps its duplicate pair.
                    If failure = 1000 Then
                        failureCount = failureCount + 1
                    End If

                    failure = failure + 1
                End If
            Loop Until failure > 1000


            'Format Numbers
            Me.FormatNumbers(numberGroup)

            'Calculate Answer
            Me.CalculateSolution(numberGroup)

            ' Incremented only after the group is formatted and solved, so the next group's
            ' duplicate check includes it.
            generatedCount = generatedCount + 1
        Next


        ' Recalculate Duplicates.
        If failureCount > 0 Then
            ' Reset on every generation, so the flag reflects only the latest set.
            HasDuplicates = True
        Else
            HasDuplicates = False
        End If

        Return numberSet

    End Function

    ''' <summary>
    ''' Copies each generated integer into ModifiedValue as a Decimal and sets unrounded, padded,
    ''' non-currency formatting before SetDecimalFormatting. GenerateData calls this before
    ''' CalculateSolution, which reads the numbers' DecimalValue.
    ''' </summary>
    Private Sub FormatNumbers(ByVal numberGroup As Math.NumberGroup)

        numberGroup.Numbers(0).ModifiedValue = CDec(numberGroup.Numbers(0).GeneratedValue)
        numberGroup.Numbers(0).Rounded = False
        numberGroup.Numbers(0).DecimalPadding = True
        numberGroup.Numbers(0).Currency = False
        numberGroup.Numbers(0).SetDecimalFormatting()

        numberGroup.Numbers(1).ModifiedValue = CDec(numberGroup.Numbers(1).GeneratedValue)
        numberGroup.Numbers(1).Rounded = False
        numberGroup.Numbers(1).DecimalPadding = True
        numberGroup.Numbers(1).Currency = False
        numberGroup.Numbers(1).SetDecimalFormatting()

    End Sub


    ''' <summary>
    ''' Stores the sum of the two addends' DecimalValue as the solution and formats it; addends 5
    ''' and 7 give 12.
    ''' </summary>
    Private Sub CalculateSolution(ByVal numberGroup As Math.NumberGroup)
        Dim addend1Number As Math.Number = numberGroup.Numbers(0)
        Dim addend2Number As Math.Number = numberGroup.Numbers(1)

        'Calculate Answer
        numberGroup.Solution.DecimalValue = addend1Number.DecimalValue + addend2Number.DecimalValue
        numberGroup.Solution.SetFormatting()

    End Sub

    ''' <summary>
    ''' Returns the smaller of the two values, so it can only lower a bound: (9999, 20) gives 20 and
    ''' (1, 20) gives 1.
    ''' </summary>
    Private Shared Function GetLimitedRangeValue(ByVal currentValue As Integer, ByVal limitedValue As Integer) As Integer
        If currentValue > limitedValue Then
            Return limitedValue
        Else
            Return currentValue
        End If
    End Function

    ''' <summary>
    ''' Writes an AdditionOptions element holding this game's own properties, followed by the three
    ''' option elements in the order ReadProperties passes them on. A null writer is returned as is
    ''' and nothing is written.
    ''' </summary>
    Public Overrides Function WriteProperties(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter

        If writer IsNot Nothing Then
            writer.WriteStartElement("AdditionOptions", "http://www.bingo-options.example")

            writer = XmlUtilities.WriteProperties(writer, Me, String.Empty)

            writer = Me.Addend1.WriteProperties(writer)
            writer = Me.Addend2.WriteProperties(writer)
            writer = Me.LimitSums.WriteProperties(writer)


            writer.WriteEndElement()
        End If

        Return writer

    End Function

    ''' <summary>
    ''' Reads this game's own values through the outer position, then moves to the AdditionOptions
    ''' child. One clone of that position goes to all three option objects, and each looks up its
    ''' own element name.
    ''' </summary>
    Public Overrides Sub ReadProperties(ByVal iterator As XPathNodeIterator)

        XmlUtilities.ReadProperties(iterator, Me, "AdditionOptions")

        Dim currentIterator As XPathNodeIterator

        currentIterator = iterator.Current.SelectChildren("AdditionOptions", "http://www.bingo-options.example")
        currentIterator.MoveNext()

        ' Create clone iterators to ensure localized element names.
        Dim current1 As XPathNodeIterator = currentIterator.Clone

        Me.Addend1.ReadProperties(current1)
        Me.Addend2.ReadProperties(current1)
        Me.LimitSums.ReadProperties(current1)

    End Sub


End Class
