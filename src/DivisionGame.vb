' Generates division practice items whose answers are whole numbers. GenerateData draws a divisor
' and a quotient from their ranges, stores divisor times quotient as the dividend and retries
' groups that duplicate earlier ones. CalculateSolution then recovers the quotient by integer
' division, and AcquireData builds each clue as dividend, symbol, divisor. Settings live in two
' option objects. Grid display and XML persistence follow the addition game's pattern: own values
' first, then each option object in order, under a DivisionOptions element.
Imports System.Xml
Imports System.Xml.XPath
Imports System.ComponentModel
Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.RalraBex.MyCollections

Public Class DivisionGame : Inherits Game

    <Browsable(True)> _
    <PropertyValidator(GetType(PropertyValidatorMinMax), 10, 100)> _
    Public Property NumberOfQuestions() As Integer = 50

    ''' <summary>
    ''' Ranges for the divisor and the quotient; the dividend has no settings of its own and is
    ''' derived from these two.
    ''' </summary>
    Public Property Divisor() As New BasicDivisionDivisor
    Public Property Quotient() As New BasicDivisionQuotient


    Public Overrides Sub GetProperties(ByVal propGrid As PropertyGrid)

        If propGrid Is Nothing Then Throw New System.ArgumentNullException("propGrid")

        Dim categoryEnum As PropertyEnumerator = Nothing
        Dim pe As PropertyEnumerator = Nothing

        'Create Root Category.
        categoryEnum = propGrid.AppendRootCategory(1, "Basic Division Options")
        categoryEnum.Property.Tag = Enumerations.PropertyTagEnumeration.Category


        pe = propGrid.AppendProperty(categoryEnum, 4, "Number of Items", Me, "NumberOfQuestions", "")
        pe.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
        pe.Property.Tag = Enumerations.PropertyTagEnumeration.Generate
        pe.Property.Comment = "Sets the number of generated items for the data set. Range 10 to 100."

        Me.Divisor.GetProperties(propGrid, categoryEnum, "Divisor")
        Me.Quotient.GetProperties(propGrid, categoryEnum, "Quotient")

    End Sub


    Public Sub New()
        Me.HasOptions = True
        Me.OptionsFileName = "division"
    End Sub

    ''' <summary>
    ''' Builds one data item per group, with the solution as the answer. The clue puts slot 1, the
    ''' dividend, before slot 0, the divisor: divisor 7 and quotient 6 give a clue of 42, the
    ''' symbol, 7 and an answer of 6. The first activeItems items are flagged active.
    ''' </summary>
    Public Overrides Function AcquireData(ByVal activeItems As Integer) As GameDataCollection

        Dim dataItem As GameDataItem
        Dim data As Math.NumberSet = Me.GenerateData(NumberOfQuestions)
        Dim clueFormat As String

        Dim returnCollection As New GameDataCollection

        ' SymbolDivision comes from the project resources and is padded with a space on each side.
        clueFormat = " " + My.Resources.SymbolDivision + " "

        For i As Integer = 0 To data.Groups.Count - 1
            dataItem = New GameDataItem

            If i < activeItems Then
                dataItem.Active = True
            End If

            dataItem.Answer = data.Groups(i).Solution.FormattedValue
            dataItem.Clue = data.Groups(i).Numbers(1).FormattedValue + clueFormat + data.Groups(i).Numbers(0).FormattedValue + " ="
            returnCollection.Add(dataItem)
        Next

        Return returnCollection
    End Function


    ''' <summary>
    ''' Uses the same two-pass layout as addition: every group first gets two empty numbers, divisor
    ''' in slot 0 and dividend in slot 1. The groups are then filled in order and checked only
    ''' against groups already finished.
    ''' </summary>
    Private Function GenerateData(ByVal numberOfItems As Integer) As Math.NumberSet

        Dim rangeHigh As Long
        Dim rangeLow As Long
        Dim range As TCollection(Of Math.DigitRange)
        Dim distribution As Enumerations.DistributionEnumeration

        Dim quotientRangeHigh As Long
        Dim quotientRangeLow As Long
        Dim quotientRange As TCollection(Of Math.DigitRange)
        Dim quotientDistribution As Enumerations.DistributionEnumeration

        Dim quotientValue As Long

        Dim generatedCount As Integer
        Dim failure As Integer
        Dim failureCount As Integer

        Dim numberSet As New Math.NumberSet
        Dim divisorNumber As Math.Number
        Dim dividend As Math.Number

        Dim numberGroup As Math.NumberGroup

        'Set up Number Collection.
        For i As Integer = 0 To numberOfItems - 1
            'Add Number Group.
            numberGroup = New Math.NumberGroup

            'Create the Numbers for the Group.
            divisorNumber = New Math.Number
            numberGroup.Numbers.Add(divisorNumber)

            dividend = New Math.Number
            numberGroup.Numbers.Add(dividend)

            numberSet.Groups.Add(numberGroup)
        Next


        'Set default ranges.
        rangeLow = Me.Divisor.RangeLow
        quotientRangeLow = Me.Quotient.RangeLow

        rangeHigh = Me.Divisor.RangeHigh
        quotientRangeHigh = Me.Quotient.RangeHigh

        'Set Distribution.
        distribution = Me.Divisor.Distribution
        quotientDistribution = Me.Quotient.Distribution

        'Initialize failure count.
        failureCount = 0

        'Check ranges to minimize duplicates
        rangeLow = Math.NumberSet.CheckMinValue(rangeLow, rangeHigh)
        quotientRangeLow = Math.NumberSet.CheckMinValue(quotientRangeLow, quotientRangeHigh)

        'Set value range.
        range = Math.Utilities.SetRanges(rangeLow, rangeHigh)
        quotientRange = Math.Utilities.SetRanges(quotientRangeLow, quotientRangeHigh)

        'Generate Number List.
        For Each numberGroup In numberSet.Groups

            divisorNumber = numberGroup.Numbers(0)
            dividend = numberGroup.Numbers(1)

            failure = 0

            ' Each attempt redraws both divisor and quotient, up to 1001 attempts per group. A
            ' group still duplicated after the last attempt adds one to failureCount and keeps its
            ' duplicate values.
            Do
                'Generate First.
                divisorNumber.GeneratedValue = Math.Utilities.GetRandomLong(rangeLow, rangeHigh, distribution, range)

                'Generate Quotient
                quotientValue = Math.Utilities.GetRandomLong(quotientRangeLow, quotientRangeHigh, quotientDistribution, quotientRange)

                'Set Second.
                dividend.GeneratedValue = divisorNumber.GeneratedValue * quotientValue

                'Check for duplicates. If all numbers are duplicates, add to failure count.
                If Not numberSet.CheckForDuplicates(generatedCount, numberGroup) Then
                    'Number is unique. Break duplicate loop.
                    Exit Do
                Else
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

            ' Incremented only after formatting and solving, so later groups are checked against
            ' this one.
            generatedCount = generatedCount + 1
        Next

        ' Recalculate Duplicates.
        If failureCount > 0 Then
            ' Reset on each run so the flag describes only this set.
            HasDuplicates = True
        Else
            HasDuplicates = False
        End If

        Return numberSet

    End Function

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
    ''' Divides dividend by divisor as integers. The dividend was built as divisor times quotient,
    ''' so the result is exactly the drawn quotient, e.g. 42 \ 7 = 6. A zero divisor also makes the
    ''' dividend zero, so the answer is set to 0 instead of dividing.
    ''' </summary>
    Private Sub CalculateSolution(ByVal numberGroup As Math.NumberGroup)
        Dim divisorNumber As Math.Number = numberGroup.Numbers(0)
        Dim dividend As Math.Number = numberGroup.Numbers(1)

        'Calculate Answer
        If divisorNumber.DecimalValue = 0 Then
            numberGroup.Solution.DecimalValue = 0
        Else
            numberGroup.Solution.DecimalValue = CLng(dividend.DecimalValue) \ CLng(divisorNumber.DecimalValue)
        End If

        numberGroup.Solution.SetFormatting()

    End Sub

    ''' <summary>
    ''' Writes a DivisionOptions element holding this game's own properties, then the Divisor and
    ''' Quotient elements; nothing is written for a null writer.
    ''' </summary>
    Public Overrides Function WriteProperties(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter

        If writer IsNot Nothing Then
            writer.WriteStartElement("DivisionOptions", "http://www.bingo-options.example")

            writer = XmlUtilities.WriteProperties(writer, Me, String.Empty)

            writer = Me.Divisor.WriteProperties(writer)
            writer = Me.Quotient.WriteProperties(writer)


            writer.WriteEndElement()
        End If

        Return writer

    End Function

    ''' <summary>
    ''' Reads this game's own values through the outer position, then moves to the DivisionOptions
    ''' child. One clone of that position goes to both option objects, in the same order as
    ''' WriteProperties.
    ''' </summary>
    Public Overrides Sub ReadProperties(ByVal iterator As XPathNodeIterator)

        XmlUtilities.ReadProperties(iterator, Me, "DivisionOptions")

        Dim currentIterator As XPathNodeIterator

        currentIterator = iterator.Current.SelectChildren("DivisionOptions", "http://www.bingo-options.example")
        currentIterator.MoveNext()

        ' Create clone iterators to ensure localized element names.
        Dim current1 As XPathNodeIterator = currentIterator.Clone

        Me.Divisor.ReadProperties(current1)
        Me.Quotient.ReadProperties(current1)

    End Sub


End Class
