' Generates subtraction drills whose minuend and subtrahend come from configurable ranges and
' distributions, optionally keeping each difference between a minimum and maximum. SubtractionGame
' owns three option objects for minuend, subtrahend and difference limits. It delegates grid rows
' and XML reading and writing to them, nesting their output inside SubtractionOptions. AcquireData
' calls GenerateData, which preallocates every NumberGroup, fills each with a pair, redraws
' duplicates, then formats the numbers and computes the solution. AcquireData then turns each
' group into a clue and answer.
Imports System.Xml
Imports System.Xml.XPath
Imports System.ComponentModel
Imports ZallaLor.RalraBex.Math
Imports ZallaLor.RalraBex.Enumerations
Imports VisualHint.SmartPropertyGrid

Public Class SubtractionGame : Inherits Game

#Region "Public Properties"

    Private _numberOfQuestions As Integer = 50
    <PropertyValidatorAttribute(GetType(PropertyValidatorMinMax), 10, 100)> _
    <Browsable(True)> _
    Public Property NumberOfQuestions() As Integer
        Get
            Return _numberOfQuestions
        End Get
        Set(ByVal value As Integer)
            _numberOfQuestions = value
        End Set
    End Property

    ''' <summary>
    ''' GetProperties, GenerateData, WriteProperties and ReadProperties all reach the option objects
    ''' through these properties, so none may be set to Nothing.
    ''' </summary>
    Private _minuend As New BasicSubtractionMinuend
    Public Property Minuend() As BasicSubtractionMinuend
        Get
            Return Me._minuend
        End Get
        Set(ByVal value As BasicSubtractionMinuend)
            Me._minuend = value
        End Set
    End Property

    Private _subtrahend As New BasicSubtractionSubtrahend
    Public Property Subtrahend() As BasicSubtractionSubtrahend
        Get
            Return Me._subtrahend
        End Get
        Set(ByVal value As BasicSubtractionSubtrahend)
            Me._subtrahend = value
        End Set
    End Property

    Private _limitDifferences As New LimitDifferencesProperties
    Public Property LimitDifferences() As LimitDifferencesProperties
        Get
            Return _limitDifferences
        End Get
        Set(ByVal value As LimitDifferencesProperties)
            _limitDifferences = value
        End Set
    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' The item count row is added here. Each option object then appends its own subcategory under
    ''' the same root, in the order minuend, subtrahend, limit differences.
    ''' </summary>
    Public Overrides Sub GetProperties(ByVal propGrid As PropertyGrid)
        If propGrid Is Nothing Then
            Throw New ArgumentNullException("propGrid")
        End If

        ' Declare a category enumerator.
        Dim categoryEnumerator As PropertyEnumerator = Nothing

        ' Declare a property enumerator.
        Dim propertyEnumerator As PropertyEnumerator = Nothing

        ' Set the root category.
        categoryEnumerator = propGrid.AppendRootCategory(1, "Basic Subtraction Options")

        ' Associate the object with the categoryEnumerator object.
        categoryEnumerator.Property.Tag = PropertyTagEnumeration.Category

        'Set Number of Questions property
        propertyEnumerator = propGrid.AppendProperty(categoryEnumerator, 4, "Number of Items", Me, "NumberOfQuestions", String.Empty)
        propertyEnumerator.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
        propertyEnumerator.Property.Tag = PropertyTagEnumeration.Generate
        propertyEnumerator.Property.Comment = "Sets the number of generated items for the data set. Range 10 to 100."

        Minuend.GetProperties(propGrid, categoryEnumerator, "Minuend")
        Subtrahend.GetProperties(propGrid, categoryEnumerator, "Subtrahend")
        LimitDifferences.GetProperties(propGrid, categoryEnumerator, "Limit Differences")

    End Sub
    Public Sub New()
        MyBase.New()
        Me.HasOptions = True
        Me.OptionsFileName = "subtraction"
    End Sub

    ''' <summary>
    ''' The clue joins the two numbers' formatted values around a minus sign, and the answer is the
    ''' group's formatted solution. The first activeItems groups are marked Active.
    ''' </summary>
    Public Overrides Function AcquireData(ByVal activeItems As Integer) As GameDataCollection

        Dim generatedSet As Math.NumberSet = GenerateData(Me.NumberOfQuestions)

        Dim gameData As New GameDataCollection
        Dim gameDataItem As GameDataItem
        For i As Integer = 0 To generatedSet.Groups.Count - 1
            gameDataItem = New GameDataItem
            If i < activeItems Then gameDataItem.Active = True
            gameDataItem.Answer = generatedSet.Groups.Item(i).Solution.FormattedValue
            gameDataItem.Clue = generatedSet.Groups(i).Numbers(0).FormattedValue & " - " & generatedSet.Groups(i).Numbers(1).FormattedValue & " =" 'CLUE
            gameData.Add(gameDataItem)
        Next

        Return gameData

    End Function
    ''' <summary>
    ''' Works in two passes. First it creates numberOfItems groups, each with two empty numbers.
    ''' Then it fills each group in turn, retrying up to 1001 times when CheckForDuplicates reports
    ''' a clash. If every try clashes it keeps the last draw and counts it toward HasDuplicates.
    ''' </summary>
    Private Function GenerateData(ByVal numberOfItems As Integer) As NumberSet
        Dim numSet As New Math.NumberSet
        Dim difference As Long
        Dim limitedDifference As Integer
        Dim limitedMinDifference As Integer
        Dim duplicateCounter As Integer
        Dim loopCount As Integer
        Dim attemptCount As Integer
        Dim rangeHigh1, rangeHigh2, rangeLow1, rangeLow2 As Integer
        Dim rangeCol1, rangeCol2 As MyCollections.TCollection(Of Math.DigitRange)
        Dim distribution1, distribution2 As DistributionEnumeration
        Dim subtrahendHigh, subtrahendLow As Integer
        Dim index As Integer
        Dim numberGroup As Math.NumberGroup
        Dim number1, number2 As Math.Number

        For i As Integer = 0 To numberOfItems - 1
            'NEW NUMBERGROUP OBJECT
            Dim tempNumberGroup As New Math.NumberGroup
            'NUMBER 1 OBJECT ADDED
            Dim tempNumber1 As New Math.Number
            tempNumberGroup.Numbers.Add(tempNumber1)
            'NUMBER 2 OBJECT ADDED
            Dim tempNumber2 As New Math.Number
            tempNumberGroup.Numbers.Add(tempNumber2)
            'NUMBERGROUP OBJECT ADDED TO THE NUMBERSET OBJECT
            numSet.Groups.Add(tempNumberGroup)
        Next

        rangeLow1 = Me.Minuend.RangeLow
        rangeLow2 = Me.Subtrahend.RangeLow
        rangeHigh1 = Me.Minuend.RangeHigh
        rangeHigh2 = Me.Subtrahend.RangeHigh
        distribution1 = Me.Minuend.Distribution
        distribution2 = Me.Subtrahend.Distribution
        limitedMinDifference = Me.LimitDifferences.MinimumDifference
        limitedDifference = Me.LimitDifferences.MaximumDifference

        ' Each low bound is passed through CheckMinValue against its high bound, and the minimum
        ' difference against the maximum, before any draw.
        rangeLow1 = NumberSet.CheckMinValue(rangeLow1, rangeHigh1)
        rangeLow2 = NumberSet.CheckMinValue(rangeLow2, rangeHigh2)
        limitedMinDifference = NumberSet.CheckMinValue(limitedMinDifference, limitedDifference)

        ' Keeps every minuend at least the smallest subtrahend, so the capped subtrahend bounds
        ' below stay ordered. Minuend 1 to 18 with subtrahend 3 to 9 draws minuends from 3 upward.
        If rangeLow1 < rangeLow2 Then rangeLow1 = rangeLow2
        ' These digit ranges go with the distribution into every GetRandomLong draw for that
        ' operand.
        rangeCol1 = Math.Utilities.SetRanges(rangeLow1, rangeHigh1)
        rangeCol2 = Math.Utilities.SetRanges(rangeLow2, rangeHigh2)

        For Each numberGroup In numSet.Groups
            number1 = numberGroup.Numbers(0)
            number2 = numberGroup.Numbers(1)
            ' loopCount counts duplicate retries for this group only.
            loopCount = 0
            Do
                ' When the subtrahend range reaches past the minuend, the upper bound is cut
                ' to the minuend. For example, a minuend of 7 with a subtrahend range
                ' of 1 to 9 caps the subtrahend at 7.
                If Not Me.LimitDifferences.Limit Then
                    number1.GeneratedValue = Math.Utilities.GetRandomLong(rangeLow1, rangeHigh1, distribution1, rangeCol1)
                    If rangeHigh2 > number1.GeneratedValue Then
                        subtrahendHigh = CInt(number1.GeneratedValue)
                        subtrahendLow = NumberSet.CheckMinValue(rangeLow2, subtrahendHigh)
                    Else
                        subtrahendLow = rangeLow2
                        subtrahendHigh = rangeHigh2
                    End If
                    number2.GeneratedValue = Math.Utilities.GetRandomLong(subtrahendLow, subtrahendHigh, distribution2, rangeCol2)
                Else
                    ' Limited mode makes up to 101 attempts to find a pair whose difference lies
                    ' within the limits. If none succeeds, the last pair stays.
                    attemptCount = 0
                    Do
                        ' The minuend is drawn up to 51 times until it exceeds the minimum
                        ' difference. A minuend at or below that minimum could reach it only with
                        ' a subtrahend of zero or less.
                        Dim counter As Integer = 0
                        'GENERATE VALUES
                        Do
                            number1.GeneratedValue = Math.Utilities.GetRandomLong(rangeLow1, rangeHigh1, distribution1, rangeCol1)
                            If number1.GeneratedValue > limitedMinDifference Then Exit Do
                            counter += 1
                        Loop While counter <= 50
                        If rangeHigh2 > number1.GeneratedValue Then
                            subtrahendHigh = CInt(number1.GeneratedValue)
                            subtrahendLow = NumberSet.CheckMinValue(rangeLow2, subtrahendHigh)
                        Else
                            ' Here the subtrahend's top is at or below the minuend. For
                            ' example, a minuend of 15 with range high 9 gives bounds of 6 to
                            ' 9; the low bound is kept within the subtrahend's range low and high.
                            subtrahendLow = NumberSet.CheckMinValue(System.Math.Max(number1.GeneratedValue - rangeHigh2, rangeLow2), rangeHigh2)
                            subtrahendHigh = rangeHigh2
                        End If
                        ' If the smallest allowed subtrahend still leaves too large a difference,
                        ' the subtrahend range becomes the minuend minus the maximum difference up
                        ' to the minuend, even past the subtrahend's range high. Minuend 15,
                        ' maximum 5 and low bound 6 give 9 > 5, so the subtrahend is drawn from 10
                        ' to 15.
                        If (number1.GeneratedValue - subtrahendLow) > limitedDifference Then
                            subtrahendLow = CInt(number1.GeneratedValue - limitedDifference)
                            subtrahendHigh = CInt(number1.GeneratedValue)
                        End If
                        number2.GeneratedValue = Math.Utilities.GetRandomLong(subtrahendLow, subtrahendHigh, distribution2, rangeCol2)
                        'CALCULATE DIFFERENCE
                        difference = number1.GeneratedValue - number2.GeneratedValue
                        ' Both limits are inclusive; any other difference redraws both numbers.
                        If difference <= limitedDifference AndAlso difference >= limitedMinDifference Then Exit Do
                        attemptCount += 1
                    Loop While attemptCount <= 100
                End If
                'DUPLICATE CHECK
                If Not numSet.CheckForDuplicates(index, numberGroup) Then
                    Exit Do
                Else
                    ' The group already sits in the set, so the last duplicate draw stays and is
                    ' only counted.
                    If loopCount = 1000 Then
                        duplicateCounter += 1
                    End If
                End If
                loopCount += 1
            Loop While loopCount <= 1000
            ' Formatting runs before CalculateSolution, which reads the numbers' DecimalValue.
            FormatNumbers(numberGroup)
            CalculateSolution(numberGroup)
            index += 1
        Next

        If duplicateCounter > 0 Then
            HasDuplicates = True
        Else
            HasDuplicates = False
        End If

        Return numSet
    End Function
    ''' <summary>
    ''' Both numbers get identical settings: unrounded, decimal-padded, not currency.
    ''' </summary>
    Private Sub FormatNumbers(ByVal numberGroup As Math.NumberGroup)
        With numberGroup
            .Numbers(0).ModifiedValue = .Numbers(0).GeneratedValue
            .Numbers(0).Rounded = False
            .Numbers(0).DecimalPadding = True
            .Numbers(0).Currency = False
            .Numbers(0).SetDecimalFormatting()
            .Numbers(1).ModifiedValue = .Numbers(1).GeneratedValue
            .Numbers(1).Rounded = False
            .Numbers(1).DecimalPadding = True
            .Numbers(1).Currency = False
            .Numbers(1).SetDecimalFormatting()

        End With
    End Sub
    ''' <summary>
    ''' The solution is the minuend's DecimalValue minus the subtrahend's, then formatted for
    ''' AcquireData's answer.
    ''' </summary>
    Private Sub CalculateSolution(ByVal numberGroup As Math.NumberGroup)
        Dim number1, number2 As Math.Number
        With numberGroup
            number1 = .Numbers(0)
            number2 = .Numbers(1)
            .Solution.DecimalValue = number1.DecimalValue - number2.DecimalValue
            .Solution.SetFormatting()
        End With

    End Sub

    ' Write the subtraction options for creating a bingo card to an xml file.
    Public Overrides Function WriteProperties(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
        ' The option objects write inside the still-open SubtractionOptions element, after this
        ' object's own values, so ReadProperties can find them beneath it.
        If Not writer Is Nothing Then
            writer.WriteStartElement("SubtractionOptions", "http://www.bingo-options.example")
            writer = XmlUtilities.WriteProperties(writer, Me, String.Empty)
            writer = Me.Minuend.WriteProperties(writer)
            writer = Me.Subtrahend.WriteProperties(writer)
            writer = Me.LimitDifferences.WriteProperties(writer)
            writer.WriteEndElement()
        End If

        Return writer
    End Function

    ' Read the subtraction options from an xml file used for creating a bingo card.
    Public Overrides Sub ReadProperties(ByVal iterator As XPathNodeIterator)
        XmlUtilities.ReadProperties(iterator, Me, "SubtractionOptions")
        ' Moves onto the SubtractionOptions child of the current node, and the three option
        ' readers then receive one clone of that iterator.
        Dim optionsIterator As XPathNodeIterator = iterator.Current.SelectChildren("SubtractionOptions", "http://www.bingo-options.example")
        optionsIterator.MoveNext()
        Dim localIterator As XPathNodeIterator = optionsIterator.Clone
        Me.Minuend.ReadProperties(localIterator)
        Me.Subtrahend.ReadProperties(localIterator)
        Me.LimitDifferences.ReadProperties(localIterator)
    End Sub

#End Region

End Class

''' <summary>
''' Holds the minuend range and distribution, defaulting to 1 through 18 with Normal distribution.
''' It supplies its own grid rows and XML values for SubtractionGame.
''' </summary>
Public Class BasicSubtractionMinuend : Implements ICloneable

#Region "Variables"

    Private _rangeHigh As Integer = 18
    Private _rangeLow As Integer = 1
    Private _distribution As Enumerations.DistributionEnumeration = Enumerations.DistributionEnumeration.Normal

#End Region

#Region "Methods"

    ''' <summary>
    ''' All fields are value types, so the shallow copy is independent of the original.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim minuend As BasicSubtractionMinuend = CType(Me.MemberwiseClone, BasicSubtractionMinuend)
        Return minuend
    End Function

    ''' <summary>
    ''' The 0 to 9999 limits come from the grid validator, not the setter. RangeLow is not compared
    ''' with RangeHigh here; GenerateData passes them through CheckMinValue.
    ''' </summary>
    <Browsable(True), PropertyValidatorAttribute(GetType(PropertyValidatorMinMax), 0, 9999)> _
    Public Property RangeHigh() As Integer

        Get
            Return _rangeHigh
        End Get
        Set(ByVal value As Integer)
            _rangeHigh = value
        End Set
    End Property

    <PropertyValidatorAttribute(GetType(PropertyValidatorMinMax), 0, 9999)> _
    <Browsable(True)> _
    Public Property RangeLow() As Integer
        Get
            Return _rangeLow
        End Get
        Set(ByVal value As Integer)
            _rangeLow = value
        End Set
    End Property

    <Browsable(True), PropertyValueDisplayedAs(New String() {"Normal", "Balanced"})> _
    Public Property Distribution() As Enumerations.DistributionEnumeration
        Get
            Return _distribution
        End Get
        Set(ByVal value As Enumerations.DistributionEnumeration)
            _distribution = value
        End Set
    End Property

    ''' <summary>
    ''' Appends a subcategory named by the caller under categoryEnum, with every row tagged Generate
    ''' like the parent game's rows.
    ''' </summary>
    Public Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid, ByVal categoryEnum As PropertyEnumerator, ByVal subcategoryName As String)
        If propGrid Is Nothing Then
            Throw New ArgumentNullException("propGrid")
        End If
        ' Declare a property enumerator.
        Dim subcategoryEnum As PropertyEnumerator = Nothing
        Dim propertyEnumerator As PropertyEnumerator = Nothing

        subcategoryEnum = propGrid.AppendSubCategory(categoryEnum, 1, subcategoryName)
        ' Uses the current culture's group separator, for example "0 to 9,999" under US English.
        Dim rangeHighLow As String = 0.ToString("N0", System.Globalization.CultureInfo.CurrentCulture) & " to " & 9999.ToString("N0", System.Globalization.CultureInfo.CurrentCulture)


        propertyEnumerator = propGrid.AppendProperty(subcategoryEnum, 1, "Range High", Me, "RangeHigh", "")
        propertyEnumerator.Property.Comment = "Sets the high end of the value range. Valid values: " & rangeHighLow
        propertyEnumerator.Property.Tag = Enumerations.PropertyTagEnumeration.Generate

        propertyEnumerator = propGrid.AppendProperty(subcategoryEnum, 1, "Range Low", Me, "RangeLow", "")
        propertyEnumerator.Property.Comment = "Sets the low end of the value range. Valid values: " & rangeHighLow
        propertyEnumerator.Property.Tag = Enumerations.PropertyTagEnumeration.Generate

        propertyEnumerator = propGrid.AppendProperty(subcategoryEnum, 3, "Distribution", Me, "Distribution", "")
        propertyEnumerator.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
        propertyEnumerator.Property.Value.Look = New PropertyRadioButtonLook()
        ' One line per displayed distribution name, so both radio buttons show.
        propertyEnumerator.Property.HeightMultiplier = propertyEnumerator.Property.Value.GetDisplayedValues.Length
        propertyEnumerator.Property.Comment = "Determines whether numbers have a normal or balanced distribution" & _
         " of values across the selected range."
        propertyEnumerator.Property.Tag = Enumerations.PropertyTagEnumeration.Generate

    End Sub

    ''' <summary>
    ''' Values go under the Minuend name that ReadProperties expects. A Nothing writer is returned
    ''' as is.
    ''' </summary>
    Public Function WriteProperties(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
        If Not writer Is Nothing Then
            writer = XmlUtilities.WriteProperties(writer, Me, "Minuend")
        End If
        Return writer
    End Function
    ''' <summary>
    ''' Returns True whatever the read found.
    ''' </summary>
    Public Function ReadProperties(ByVal iterator As System.Xml.XPath.XPathNodeIterator) As Boolean
        XmlUtilities.ReadProperties(iterator, Me, "Minuend")
        Return True
    End Function

#End Region

End Class
