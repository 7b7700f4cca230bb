Imports System.ComponentModel
Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.RalraBex.PropertyEditors
Imports ZallaLor.RalraBex.Enumerations
Imports ZallaLor.RalraBex.TypeConverters
Imports ZallaLor.RalraBex.MyCollections
Imports ZallaLor.RalraBex.Math

''' <summary>
''' Subtraction game whose items are clue and answer pairs of the form "minuend - subtrahend =".
''' Options are edited through the property grid and persisted as XML under
''' AdvancedSubtractionOptions.
''' </summary>
Public Class AdvancedSubtractionGame
    Inherits Game

    ''' <summary>
    ''' The default of 50 lies inside the 10 to 100 range that the validator on NumberOfQuestions
    ''' enforces in the grid.
    ''' </summary>
    Private _numberOfQuestions As Integer = 50
    Private _minuend As New MinuendProperties()
    Private _subtrahend As New SubtrahendProperties()
    Private _decimals As String = CStr(0)
    Private _currency As Boolean
    Private _allowNegativeDifferences As Boolean

#Region " Properties "

    ''' <summary>
    ''' Gets or sets the number of questions.
    ''' </summary>
    <Browsable(True), _
    PropertyValidator(GetType(PropertyValidatorMinMax), 10, 100)> _
    Public Property NumberOfQuestions() As Integer
        Get
            Return _numberOfQuestions
        End Get
        Set(ByVal value As Integer)
            ' The setter itself accepts any value; the 10 to 100 limit applies only through the
            ' PropertyValidator attribute when edited in the grid.
            _numberOfQuestions = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the minuend properties.
    ''' </summary>
    Public Property Minuend() As MinuendProperties
        Get
            Return _minuend
        End Get
        Set(ByVal value As MinuendProperties)
            _minuend = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the subtrahend properties.
    ''' </summary>
    Public Property Subtrahend() As SubtrahendProperties
        Get
            Return _subtrahend
        End Get
        Set(ByVal value As SubtrahendProperties)
            _subtrahend = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the decimal parameters.
    ''' </summary>
    <TypeConverter(GetType(ConverterGeneric)), _
    Browsable(True), _
    Editor(GetType(EditorDecimals), _
    GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property Decimals() As String
        Get
            Return _decimals
        End Get
        Set(ByVal value As String)
            _decimals = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets a value indicating whether the questions are formatted as currency.
    ''' </summary>
    <Browsable(True), _
    PropertyValueDisplayedAs("", "")> _
    Public Property Currency() As Boolean
        Get
            Return _currency
        End Get
        Set(ByVal value As Boolean)
            _currency = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets a value indicating whether the solutions contain negative differences.
    ''' </summary>
    <Browsable(True), _
    PropertyValueDisplayedAs("", "")> _
    Public Property AllowNegativeDifferences() As Boolean
        Get
            Return _allowNegativeDifferences
        End Get
        Set(ByVal value As Boolean)
            _allowNegativeDifferences = value
        End Set
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Populate the property grid with values.
    ''' </summary>
    ''' <param name="propGrid">PropertyGrid control.</param>
    Public Overrides Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid)
        If propGrid Is Nothing Then
            Throw New ArgumentNullException("propGrid")
        End If

        Dim catEnum As VisualHint.SmartPropertyGrid.PropertyEnumerator = Nothing
        Dim helpEnum As VisualHint.SmartPropertyGrid.PropertyEnumerator = Nothing

        'Append category.
        catEnum = propGrid.AppendRootCategory(PropertyCategoryEnumeration.Option, "Advanced Subtraction Options")
        catEnum.Property.Tag = PropertyTagEnumeration.Category

        'Number of questions.
        helpEnum = propGrid.AppendProperty(catEnum, PropertyDataTypeEnumeration.Int32, "Number of Items", Me, "NumberOfQuestions", "")
        helpEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
        helpEnum.Property.Tag = PropertyTagEnumeration.Generate
        helpEnum.Property.Comment = "Sets the number of generated items for the data set. Range 10 to 100."

        'Currency.
        helpEnum = propGrid.AppendProperty(catEnum, PropertyIdEnumeration.Currency, "Currency", Me, "Currency", "")
        helpEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        helpEnum.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyCheckboxLook
        helpEnum.Property.Tag = PropertyTagEnumeration.Generate
        helpEnum.Property.Comment = "Determines whether questions are formatted as currency."

        'Decimals.
        helpEnum = propGrid.AppendProperty(catEnum, PropertyDataTypeEnumeration.EDecimalBox, "Decimals", Me, "Decimals", "")
        helpEnum.Property.Tag = PropertyTagEnumeration.Generate
        helpEnum.Property.Comment = "Sets the number of decimal places in each number."
        ' FormatNumbers forces two decimal places on every currency number, so a Decimals value
        ' would have no effect while Currency is on.
        If Currency = True Then propGrid.EnableProperty(helpEnum, False) 'Disable decimal property if operating in currency mode.

        'Allow negative differences.
        helpEnum = propGrid.AppendProperty(catEnum, PropertyDataTypeEnumeration.Boolean, "Allow Negative Differences", Me, "AllowNegativeDifferences", "")
        helpEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        helpEnum.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyCheckboxLook
        helpEnum.Property.Tag = PropertyTagEnumeration.Generate
        helpEnum.Property.Comment = "Determines whether negative differences are allowed. If unchecked and the selected number ranges do not support non-negative solutions, the range for the minuend will be adjusted to prevent negative differences."

        'Minuend.
        Minuend.GetProperties(propGrid, catEnum, "Minuend")

        'Subtrahend.
        Subtrahend.GetProperties(propGrid, catEnum, "Subtrahend")
    End Sub

    Public Sub New()
        MyBase.HasOptions = True
        MyBase.OptionsFileName = "advancedSubtraction"
    End Sub

    ''' <summary>
    '''  Acquires data for the game.
    ''' </summary>
    Public Overrides Function AcquireData(ByVal activeItems As Integer) As GameDataCollection
        ' Exactly NumberOfQuestions groups are generated whatever activeItems is; if activeItems
        ' is larger than that count, every item is active.
        Dim generatedSet As NumberSet = GenerateData(NumberOfQuestions)
        Dim dataCollection As New GameDataCollection()

        For i As Integer = 0 To generatedSet.Groups.Count - 1
            Dim dataItem As New GameDataItem()

            'Set if the item is active.
            If i < activeItems Then 'Note that since data is zero based, the first active item is found at index zero.
                ' Example: with activeItems = 25, indexes 0 to 24 are active and the rest stay
                ' inactive.
                dataItem.Active = True
            End If

            'Set the answer.
            dataItem.Answer = generatedSet.Groups(i).Solution.FormattedValue

            'Set the clue.
            dataItem.Clue = generatedSet.Groups(i).Numbers(0).FormattedValue & " - " & generatedSet.Groups(i).Numbers(1).FormattedValue & " ="

            'Add dataItem to the dataCollection.
            dataCollection.Add(dataItem)
        Next

        Return dataCollection
    End Function

    ''' <summary>
    '''  Generate data.
    ''' </summary>
    ''' <param name="numberOfItems">Quantity of items to generate.</param>
    ''' <returns>NumberSet containing the data.</returns>
    Private Function GenerateData(ByVal numberOfItems As Integer) As NumberSet
        Dim generatedSet As New NumberSet()
        Dim I As Integer

        'Create the default number group items.
        For I = 0 To numberOfItems - 1
            'Create a numberGroup object, a numbers object, and add the appropriate
            'number of Number objects.

            Dim newGroup As New NumberGroup()

            ' Every group gets exactly two Numbers; later code relies on index 0 being the minuend
            ' and index 1 the subtrahend.
            Dim item As New Number()
            newGroup.Numbers.Add(item)

            item = New Number()
            newGroup.Numbers.Add(item)

            generatedSet.Groups.Add(newGroup)
        Next

        ' The ranges stay Long, so the 16 digits the grid accepts are kept.
        Dim minuendRangeLow As Long = Minuend.RangeLow
        Dim subtrahendRangeLow As Long = Subtrahend.RangeLow
        Dim minuendRangeHigh As Long = Minuend.RangeHigh
        Dim subtrahendRangeHigh As Long = Subtrahend.RangeHigh

        Dim minuendDistribution As DistributionEnumeration = Minuend.Distribution
        Dim subtrahendDistribution As DistributionEnumeration = Subtrahend.Distribution

        'Make sure range low and high are corrected for each other.
        minuendRangeLow = NumberSet.CheckMinValue(minuendRangeLow, minuendRangeHigh)
        subtrahendRangeLow = NumberSet.CheckMinValue(subtrahendRangeLow, subtrahendRangeHigh)

        'Prevent negative solutions.
        If Me.AllowNegativeDifferences = False AndAlso minuendRangeLow < subtrahendRangeLow Then
            ' Example: minuend 10 to 20 with subtrahend 15 to 30 gives a minuend range of 15 to
            ' 20, so the smallest minuend is at least the smallest subtrahend.
            minuendRangeLow = subtrahendRangeLow 'Adjust the minimum value for the minuend.
            ' Example: minuend 10 to 12 with subtrahend 15 to 30 would leave low 15 above high 12,
            ' so both become 15 and the minuend is always 15.
            If minuendRangeHigh < minuendRangeLow Then minuendRangeHigh = minuendRangeLow 'Adjust the highest value for the minuend.
        End If

        ' Built after the negative-difference adjustment so the range tables match the adjusted
        ' minuend bounds.
        Dim minuendRangeValues As TCollection(Of DigitRange) = Math.Utilities.SetRanges(minuendRangeLow, minuendRangeHigh)
        Dim subtrahendRangeValues As TCollection(Of DigitRange) = Math.Utilities.SetRanges(subtrahendRangeLow, subtrahendRangeHigh)

        Dim decimalsArray As Integer() = Math.Utilities.GetDecimalPlaces(Decimals, 100)

        'Keep tabs on the number of duplicates.
        Dim duplicatesCounter As Integer

        'Keep angry number generator from causing an infinite loop.
        Dim counter As Integer

        'Default counter used to iterate through each NumberGroup.
        Dim dataCounter As Integer

        ' dataCounter must stay equal to this group's index in Groups; it is incremented once at
        ' the end of each pass.
        For Each numberGroupLoop As NumberGroup In generatedSet.Groups
            Dim firstNumber As Number = numberGroupLoop.Numbers(0)
            Dim secondNumber As Number = numberGroupLoop.Numbers(1)
            ' Reset per group, so each group gets up to 1001 attempts at a value pair that is not
            ' a duplicate.
            counter = 0
            Do
                'Generate the first and second numbers.
                If Me.AllowNegativeDifferences = False Then
                    ' The draw is repeated until the whole-number difference is zero or more, for
                    ' up to 101 draws.
                    Dim innerCounter As Integer = 0
                    Do
                        firstNumber.GeneratedValue = Math.Utilities.GetRandomLong(minuendRangeLow, minuendRangeHigh, minuendDistribution, minuendRangeValues)
                        secondNumber.GeneratedValue = Math.Utilities.GetRandomLong(subtrahendRangeLow, subtrahendRangeHigh, subtrahendDistribution, subtrahendRangeValues)
                        ' The values are checked as they will show, rounded where rounding is chosen.
                        If Minuend.Round Then firstNumber.GeneratedValue = Math.Utilities.RoundToHighestValue(firstNumber.GeneratedValue)
                        If Subtrahend.Round Then secondNumber.GeneratedValue = Math.Utilities.RoundToHighestValue(secondNumber.GeneratedValue)
                        If firstNumber.GeneratedValue - secondNumber.GeneratedValue < 0 Then
                            ' On the 100th failed draw the minuend is set equal to the subtrahend,
                            ' giving a difference of zero; innerCounter then reaches 101 and the
                            ' loop ends, so this pair is never negative.
                            If innerCounter = 100 Then firstNumber.GeneratedValue = secondNumber.GeneratedValue
                            innerCounter += 1
                        Else
                            Exit Do
                        End If
                    Loop Until innerCounter > 100

                    'Set random decimal places for Number.
                    firstNumber.DecimalPlaces = decimalsArray(Math.Utilities.GetDecimalCounter())

                    'Build divisor.
                    Dim divisor As Decimal = CDec(System.Math.Pow(0.1, CType(firstNumber.DecimalPlaces, Double)))

                    'Multiply value by divisor.
                    Dim value As Decimal = CDec(firstNumber.GeneratedValue) * divisor

                    'Note that we limit to 50 cycles in case the ranges are too close together to generate a non-negative solution.
                    Dim innerCounter2 As Integer = 0
                    Dim value2 As Decimal
                    ' Only the subtrahend's decimal places are redrawn; the minuend keeps the
                    ' places chosen above. Example: minuend 345 with 2 places is 3.45; subtrahend
                    ' 120 with 0 places is 120 and is redrawn, while 120 with 2 places is 1.20 and
                    ' is accepted.
                    Do
                        'Set random decimal places for Number.
                        secondNumber.DecimalPlaces = decimalsArray(Math.Utilities.GetDecimalCounter())

                        'Build divisor.
                        divisor = CDec(System.Math.Pow(0.1, CType(secondNumber.DecimalPlaces, Double)))

                        'Multiply value by divisor.
                        value2 = CDec(secondNumber.GeneratedValue) * divisor
                        innerCounter2 += 1
                        If innerCounter2 = 50 Then Exit Do
                    Loop Until value2 <= value
                Else
                    ' With negatives allowed, each number is drawn once and no ordering between
                    ' them is checked.
                    firstNumber.GeneratedValue = Math.Utilities.GetRandomLong(minuendRangeLow, minuendRangeHigh, minuendDistribution, minuendRangeValues)
                    secondNumber.GeneratedValue = Math.Utilities.GetRandomLong(subtrahendRangeLow, subtrahendRangeHigh, subtrahendDistribution, subtrahendRangeValues)

                    'Set random decimal places for Number.
                    firstNumber.DecimalPlaces = decimalsArray(Math.Utilities.GetDecimalCounter())
                    secondNumber.DecimalPlaces = decimalsArray(Math.Utilities.GetDecimalCounter())
                End If
                'Set rounding for Numbers.
                firstNumber.Rounded = Minuend.Round
                secondNumber.Rounded = Subtrahend.Round

                'Set currency for Numbers.
                firstNumber.Currency = Currency
                secondNumber.Currency = Currency

                'Test if the NumberGroup is a duplicate.
                If generatedSet.CheckForDuplicates(dataCounter, numberGroupLoop) = False Then
                    'No match, exit.
                    Exit Do
                Else
                    'Value matches another NumberGroup.
                    If counter = 1000 Then
                        ' Counted only when the last attempt, number 1001, still matches another
                        ' group; that group is kept as a duplicate.
                        duplicatesCounter += 1
                    End If
                End If
                counter += 1
            Loop Until counter > 1000 = True

            'Format the numbers in the NumberGroup.
            FormatNumbers(numberGroupLoop)

            'Calculate the solution(s).
            CalculateSolution(numberGroupLoop)

            'Increment dataCounter.
            dataCounter += 1
        Next

        ' HasDuplicates is recalculated on every generation, so a clean run clears the flag left
        ' by an earlier run.
        If duplicatesCounter > 0 Then
            Me.HasDuplicates = True
        Else
            Me.HasDuplicates = False
        End If

        Return generatedSet
    End Function

    ''' <summary>
    '''  Format numbers.
    ''' </summary>
    ''' <param name="numberGroup">An item from the data set.</param>
    Private Sub FormatNumbers(ByVal numberGroup As NumberGroup)
        'Iterate through each number and format if necessary.
        For Each numberItem As Number In numberGroup.Numbers
            'Force decimals to 2 if currency is set to True.
            If numberItem.Currency = True Then numberItem.DecimalPlaces = 2

            'Set modified value if Number.Rounded is set to True.
            If numberItem.Rounded = True Then
                ' Rounding is applied to GeneratedValue; an unrounded number keeps GeneratedValue
                ' unchanged as its ModifiedValue.
                numberItem.ModifiedValue = CDec(Math.Utilities.RoundToHighestValue(numberItem.GeneratedValue))
            Else
                numberItem.ModifiedValue = CDec(numberItem.GeneratedValue)
            End If

            'Set decimal padding.
            numberItem.DecimalPadding = True

            'Format the Number.
            numberItem.SetDecimalFormatting()
        Next
    End Sub

    ''' <summary>
    '''  Calculate solutions.
    ''' </summary>
    ''' <param name="numberGroup">An item from the data set.</param>
    Private Sub CalculateSolution(ByVal numberGroup As NumberGroup)

        'Carry out calculation on DecimalValue.
        numberGroup.Solution.DecimalValue = numberGroup.Numbers(0).DecimalValue - numberGroup.Numbers(1).DecimalValue
        ' The difference above reads DecimalValue from both operands, so FormatNumbers must run on
        ' the group before this sub.
        numberGroup.Solution.DecimalPlaces = Math.Utilities.GetNumberOfDecimalPlaces(numberGroup.Solution.DecimalValue)
        ' Unlike the operands, which are padded in FormatNumbers, the answer is not padded, and
        ' its places come from the difference itself. Example: 3.45 - 1.20 = 2.25 gives two
        ' places.
        numberGroup.Solution.DecimalPadding = False
        numberGroup.Solution.Currency = Currency
        numberGroup.Solution.SetFormatting()
    End Sub

    ''' <summary>
    ''' Write properties to answer document.
    ''' </summary>
    Public Overrides Function WriteProperties(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
        ' A null writer is returned as is and nothing is written.
        If writer Is Nothing = False Then
            ' This element name and namespace must match the ones selected in ReadProperties, or
            ' saved options cannot be found again.
            writer.WriteStartElement("AdvancedSubtractionOptions", "http://www.zallalor.com")
            writer = XmlUtilities.WriteProperties(writer, Me, String.Empty)
            ' Minuend is written before Subtrahend, inside the options element, in the same order
            ' ReadProperties reads them.
            writer = Minuend.WriteProperties(writer)
            writer = Subtrahend.WriteProperties(writer)
            writer.WriteEndElement()
        End If

        Return writer
    End Function

    ''' <summary>
    ''' Read properties from answer file.
    ''' </summary>
    Public Overrides Sub ReadProperties(ByVal iterator As System.Xml.XPath.XPathNodeIterator)
        'This game has options.
        XmlUtilities.ReadProperties(iterator, Me, "AdvancedSubtractionOptions")

        'Set parent iterator.
        Dim baseIterator As System.Xml.XPath.XPathNodeIterator = iterator.Current.SelectChildren("AdvancedSubtractionOptions", "http://www.zallalor.com")

        'Move through iterator to populate properties.
        baseIterator.MoveNext()
        ' Both Minuend and Subtrahend read from this one clone, which is positioned on the
        ' AdvancedSubtractionOptions element.
        Dim newIterator As System.Xml.XPath.XPathNodeIterator = baseIterator.Clone

        Minuend.ReadProperties(newIterator)
        Subtrahend.ReadProperties(newIterator)
    End Sub

#End Region
End Class

''' <summary>
''' Range, distribution and rounding options for the minuend, persisted under the name "Minuend".
''' </summary>
Public Class MinuendProperties
    Implements System.ICloneable

    Private _rangeHigh As Long = 99
    ''' <summary>
    ''' The default range of 10 to 99 yields two-digit numbers.
    ''' </summary>
    Private _rangeLow As Long = 10
    Private _distribution As DistributionEnumeration = DistributionEnumeration.Normal
    Private _round As Boolean

#Region " Properties "

    ''' <summary>
    ''' Gets or sets the highest number possible in the range.
    ''' </summary>
    <Browsable(True), _
    PropertyValidator(GetType(PropertyValidatorMinMax), -9999999999999999L, 9999999999999999L)> _
    Public Property RangeHigh() As Long
        Get
            Return _rangeHigh
        End Get
        Set(ByVal value As Long)
            _rangeHigh = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the lowest number possible in the range.
    ''' </summary>
    <Browsable(True), _
    PropertyValidator(GetType(PropertyValidatorMinMax), -9999999999999999L, 9999999999999999L)> _
    Public Property RangeLow() As Long
        Get
            Return _rangeLow
        End Get
        Set(ByVal value As Long)
            _rangeLow = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the distribution mode for the range of numbers.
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

    ''' <summary>
    ''' Gets or sets whether numbers are rounded down to highest value, i.e. 289 becomes 200.
    ''' </summary>
    <Browsable(True), PropertyValueDisplayedAs("", "")> _
    Public Property Round() As Boolean
        Get
            Return _round
        End Get
        Set(ByVal value As Boolean)
            _round = value
        End Set
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Populate the property grid with values.
    ''' </summary>
    ''' <param name="propGrid">PropertyGrid control.</param>
    ''' <param name="categoryEnum">Category enumerator.</param>
    Public Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid, _
                             ByVal categoryEnum As VisualHint.SmartPropertyGrid.PropertyEnumerator, _
                             ByVal subcategoryName As String)
        If propGrid Is Nothing Then
            Throw New ArgumentNullException("propGrid")
        End If

        Dim catEnum As VisualHint.SmartPropertyGrid.PropertyEnumerator = Nothing
        Dim helpEnum As VisualHint.SmartPropertyGrid.PropertyEnumerator = Nothing

        'Append subcategory.
        catEnum = propGrid.AppendSubCategory(categoryEnum, PropertyCategoryEnumeration.Option, subcategoryName)

        'Get min and max values.
        Dim min As String = (-9999999999999999L).ToString("N0", System.Globalization.CultureInfo.CurrentCulture)
        Dim sep As String = " to "
        Dim minAndMax As String = min & sep & (9999999999999999L).ToString("N0", System.Globalization.CultureInfo.CurrentCulture)

        'Range high.
        helpEnum = propGrid.AppendProperty(catEnum, PropertyDataTypeEnumeration.Int64, "Range High", Me, "RangeHigh", "")
        helpEnum.Property.Comment = "Sets the high end of the value range. Valid values: " & minAndMax
        helpEnum.Property.Tag = PropertyTagEnumeration.Generate

        'Range low.
        helpEnum = propGrid.AppendProperty(catEnum, PropertyDataTypeEnumeration.Int64, "Range Low", Me, "RangeLow", "")
        helpEnum.Property.Comment = "Sets the low end of the value range. Valid values: " & minAndMax
        helpEnum.Property.Tag = PropertyTagEnumeration.Generate

        'Distribution.
        helpEnum = propGrid.AppendProperty(catEnum, PropertyDataTypeEnumeration.EnumDistribution, "Distribution", Me, "Distribution", "")
        helpEnum.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
        helpEnum.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyRadioButtonLook
        ' The row height is multiplied by the number of displayed values, so each radio button
        ' gets its own line.
        helpEnum.Property.HeightMultiplier = helpEnum.Property.Value.GetDisplayedValues().Length
        helpEnum.Property.Comment = "Determines whether numbers have a normal or balanced distribution of values across the selected range."
        helpEnum.Property.Tag = PropertyTagEnumeration.Generate

        'Round.
        helpEnum = propGrid.AppendProperty(catEnum, PropertyDataTypeEnumeration.Boolean, "Round", Me, "Round", "")
        helpEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        helpEnum.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyCheckboxLook
        helpEnum.Property.Comment = "Determines whether numbers are rounded down to highest value. Example: 289 becomes 200."
        helpEnum.Property.Tag = PropertyTagEnumeration.Generate
    End Sub

    ''' <summary>
    ''' Writes properties.
    ''' </summary>
    Public Function WriteProperties(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
        If writer Is Nothing = False Then
            'Get properties.
            writer = XmlUtilities.WriteProperties(writer, Me, "Minuend")
        End If

        Return writer
    End Function

    ''' <summary>
    ''' Reads properties.
    ''' </summary>
    Public Function ReadProperties(ByVal iterator As System.Xml.XPath.XPathNodeIterator) As Boolean
        'Get properties.
        XmlUtilities.ReadProperties(iterator, Me, "Minuend")

        Return True
    End Function

#End Region

#Region " Interface "

    ''' <summary>
    ''' A shallow copy is a full copy here, because every field is a Long, Boolean or enum value.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        'Return a copy of this instance of MinuendProperties.
        Dim item As MinuendProperties = CType(MyBase.MemberwiseClone, MinuendProperties)
        Return item
    End Function

#End Region
End Class

''' <summary>
''' Range, distribution and rounding options for the subtrahend, persisted under the name
''' "Subtrahend".
''' </summary>
Public Class SubtrahendProperties
    Implements System.ICloneable

    Private _rangeHigh As Long = 99
    Private _rangeLow As Long = 10
    Private _distribution As DistributionEnumeration = DistributionEnumeration.Normal
    Private _round As Boolean

#Region " Properties "

    ''' <summary>
    ''' Gets or sets the highest number possible in the range.
    ''' </summary>
    <PropertyValidator(GetType(PropertyValidatorMinMax), -9999999999999999L, 9999999999999999L), _
    Browsable(True)> _
    Public Property RangeHigh() As Long
        Get
            Return _rangeHigh
        End Get
        Set(ByVal value As Long)
            _rangeHigh = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the lowest number possible in the range.
    ''' </summary>
    <PropertyValidator(GetType(PropertyValidatorMinMax), -9999999999999999L, 9999999999999999L), _
    Browsable(True)> _
    Public Property RangeLow() As Long
        Get
            Return _rangeLow
        End Get
        Set(ByVal value As Long)
            _rangeLow = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the distribution mode for the range of numbers.
    ''' </summary>
    <PropertyValueDisplayedAs("Normal", "Balanced"), _
    Browsable(True)> _
    Public Property Distribution() As DistributionEnumeration
        Get
            Return _distribution
        End Get
        Set(ByVal value As DistributionEnumeration)
            _distribution = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets whether numbers are rounded down to highest value, i.e. 289 becomes 200.
    ''' </summary>
    <PropertyValueDisplayedAs("", ""), _
    Browsable(True)> _
    Public Property Round() As Boolean
        Get
            Return _round
        End Get
        Set(ByVal value As Boolean)
            _round = value
        End Set
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Populate the property grid with values.
    ''' </summary>
    ''' <param name="propGrid">PropertyGrid control.</param>
    ''' <param name="categoryEnum">VisualHint.SmartPropertyGrid.PropertyEnumerator object.</param>
    Public Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid, _
                             ByVal categoryEnum As VisualHint.SmartPropertyGrid.PropertyEnumerator, _
                             ByVal subcategoryName As String)
        If propGrid Is Nothing Then
            Throw New ArgumentNullException("propGrid")
        End If

        Dim catEnum As VisualHint.SmartPropertyGrid.PropertyEnumerator = Nothing
        Dim helpEnum As VisualHint.SmartPropertyGrid.PropertyEnumerator = Nothing

        'Append subcategory.
        catEnum = propGrid.AppendSubCategory(categoryEnum, PropertyCategoryEnumeration.Option, subcategoryName)

        'Get min and max values.
        Dim min As String = (-9999999999999999L).ToString("N0", System.Globalization.CultureInfo.CurrentCulture)
        Dim sep As String = " to "
        Dim minAndMax As String = min & sep & (9999999999999999L).ToString("N0", System.Globalization.CultureInfo.CurrentCulture)

        'Range high.
        helpEnum = propGrid.AppendProperty(catEnum, PropertyDataTypeEnumeration.Int64, "Range High", Me, "RangeHigh", "")
        helpEnum.Property.Comment = "Sets the high end of the value range. Valid values: " & minAndMax
        helpEnum.Property.Tag = PropertyTagEnumeration.Generate

        'Range low.
        helpEnum = propGrid.AppendProperty(catEnum, PropertyDataTypeEnumeration.Int64, "Range Low", Me, "RangeLow", "")
        helpEnum.Property.Comment = "Sets the low end of the value range. Valid values: " & minAndMax
        helpEnum.Property.Tag = PropertyTagEnumeration.Generate

        'Distribution.
        helpEnum = propGrid.AppendProperty(catEnum, PropertyDataTypeEnumeration.EnumDistribution, "Distribution", Me, "Distribution", "")
        helpEnum.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
        helpEnum.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyRadioButtonLook
        ' The row height is multiplied by the number of displayed values, so each radio button
        ' gets its own line.
        helpEnum.Property.HeightMultiplier = helpEnum.Property.Value.GetDisplayedValues().Length
        helpEnum.Property.Comment = "Determines whether numbers have a normal or balanced distribution of values across the selected range."
        helpEnum.Property.Tag = PropertyTagEnumeration.Generate

        'Round.
        helpEnum = propGrid.AppendProperty(catEnum, PropertyDataTypeEnumeration.Boolean, "Round", Me, "Round", "")
        helpEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        helpEnum.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyCheckboxLook
        helpEnum.Property.Comment = "Determines whether numbers are rounded down to highest value. Example: 289 becomes 200."
        helpEnum.Property.Tag = PropertyTagEnumeration.Generate
    End Sub

    ''' <summary>
    ''' Writes properties.
    ''' </summary>
    Public Function WriteProperties(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
        If writer Is Nothing = False Then
            'Get properties.
            writer = XmlUtilities.WriteProperties(writer, Me, "Subtrahend")
        End If

        Return writer
    End Function

    ''' <summary>
    ''' Reads properties.
    ''' </summary>
    Public Function ReadProperties(ByVal iterator As System.Xml.XPath.XPathNodeIterator) As Boolean
        'Get properties.
        XmlUtilities.ReadProperties(iterator, Me, "Subtrahend")

        Return True
    End Function

#End Region

#Region " Interface "

    ''' <summary>
    ''' A shallow copy is a full copy here, because every field is a Long, Boolean or enum value.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        'Return a copy of this instance of SubtrahendProperties.
        Dim item As SubtrahendProperties = CType(MyBase.MemberwiseClone, SubtrahendProperties)
        Return item
    End Function

#End Region
End Class
