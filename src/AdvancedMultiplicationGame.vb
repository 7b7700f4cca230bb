' Defines a multiplication drill game whose options are edited in a property grid, saved to and
' loaded from XML, and used to generate question and answer pairs. AdvancedMultiplicationGame
' holds the item count and the currency flag and owns one MultiplicandProperties and one
' MultiplierProperties object. Each of those carries a range, a distribution, a decimal setting
' and a rounding flag for one operand. AcquireData calls GenerateData, which draws both operands
' for every group, retries duplicates, formats the operands and computes their product;
' AcquireData then turns each group into a clue and an answer. The grid builder, the XML writer
' and the XML reader each handle the game's own properties first and then delegate to the two
' operand objects, multiplicand before multiplier.
Imports VisualHint.SmartPropertyGrid
Imports System.Globalization
Imports ZallaLor.RalraBex.Enumerations
Imports ZallaLor.RalraBex.MyCollections

''' <summary>
''' The constructor must run before GetProperties, GenerateData or the XML methods, because each of
''' them dereferences Multiplicand and Multiplier.
''' </summary>
Public Class AdvancedMultiplicationGame
    Inherits Game


#Region " Class Declarations "

#Region "Fields"

    ''' <summary>
    ''' Item count for each generated set; 50 is the starting value, and the validator on
    ''' NumberOfQuestions limits grid input to 10 through 100.
    ''' </summary>
    Private _numberOfQuestions As Integer = 50
    Private _multiplicand As MultiplicandProperties
    Private _multiplier As MultiplierProperties
    ''' <summary>
    ''' When True, the multiplicand and the solution are flagged as currency; the multiplier never
    ''' is.
    ''' </summary>
    Private _currency As Boolean
#End Region

#Region "Properties"
    <PropertyValidator(GetType(PropertyValidatorMinMax), 10, 100), System.ComponentModel.Browsable(True)> _
     Public Property NumberOfQuestions() As Integer
        Get
            Return _numberOfQuestions
        End Get

        Set(ByVal Value As Integer)
            _numberOfQuestions = Value
        End Set
    End Property


    ''' <summary>
    ''' Setting this to Nothing would make GetProperties, GenerateData and both XML methods fail
    ''' when they dereference it.
    ''' </summary>
    Public Property Multiplicand() As MultiplicandProperties
        Get
            Return _multiplicand
        End Get

        Set(ByVal Value As MultiplicandProperties)
           _multiplicand = Value
        End Set
    End Property


    Public Property Multiplier() As MultiplierProperties
        Get
            Return _multiplier
        End Get

        Set(ByVal Value As MultiplierProperties)
            _multiplier = Value
        End Set
    End Property


    <System.ComponentModel.Browsable(True), PropertyValueDisplayedAs("", "")> _
     Public Property Currency() As Boolean
        Get
            Return _currency
        End Get
        Set(ByVal Value As Boolean)
            _currency = Value
        End Set
    End Property
#End Region

#End Region
#Region "Methods"

#Region "Public"

    ''' <summary>
    ''' Fills the grid with one root category holding the item count and the currency toggle, then
    ''' has each operand object append its own subcategory under that same category. The
    ''' multiplicand also receives the currency value as it stands at the moment the grid is built.
    ''' </summary>
    Public Overrides Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid)
        If propGrid Is Nothing Then
            Throw New ArgumentNullException("propGrid")
        End If
        Dim categoryEnum As PropertyEnumerator = Nothing
        Dim propertyEnum As PropertyEnumerator = Nothing

        categoryEnum = propGrid.AppendRootCategory(1, "Advanced Multiplication Options")
        categoryEnum.Property.Tag = PropertyTagEnumeration.Category
        'Number of Questions Property
        propertyEnum = propGrid.AppendProperty(categoryEnum, 4, "Number of Items", Me, "NumberOfQuestions", "")
        propertyEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
        propertyEnum.Property.Tag = PropertyTagEnumeration.Generate
        propertyEnum.Property.Comment = "Sets the number of generated items for the data set. Range 10 to 100."
        'Currency Property
        propertyEnum = propGrid.AppendProperty(categoryEnum, PropertyIdEnumeration.Currency, "Currency", Me, "Currency", "")
        propertyEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        propertyEnum.Property.Value.Look = New PropertyCheckboxLook()
        propertyEnum.Property.Tag = PropertyTagEnumeration.Generate
        propertyEnum.Property.Comment = "Determines whether numbers are formatted as currency."
        'Multiplicand
        Multiplicand.GetProperties(propGrid, categoryEnum, "Multiplicand", Me.Currency)
        'Multiplier
        Multiplier.GetProperties(propGrid, categoryEnum, "Multiplier")
    End Sub

    ''' <summary>
    ''' Creates default operand configurations (10 to 99, normal distribution, decimals "0", no
    ''' rounding) so the game can generate data before any options are read.
    ''' </summary>
    Public Sub New()

        MyBase.New()

        Me._multiplicand = New MultiplicandProperties
        Me._multiplier = New MultiplierProperties
        Me.HasOptions = True
        Me.OptionsFileName = "advancedMultiplication"
    End Sub
    ''' <summary>
    ''' Always builds NumberOfQuestions items; activeItems only decides how many leading items are
    ''' flagged Active. With 50 questions and activeItems 20, items 0 to 19 are active and items 20
    ''' to 49 keep GameDataItem's default; 0 or less activates none, and 50 or more activates all.
    ''' </summary>
    Public Overrides Function AcquireData(ByVal activeItems As Integer) As GameDataCollection
        Dim numberSet As Math.NumberSet = Me.GenerateData(Me.NumberOfQuestions)
        Dim dataCollection As New GameDataCollection()
        Const SYMBOL = " "
        ' Pads the resource multiplication symbol with one space on each side so the clue reads
        ' operand, symbol, operand.
        Dim timesSign As String = SYMBOL & My.Resources.SymbolMultiplication & SYMBOL

        Dim equalsSign As String = " ="

        For counter As Integer = 0 To numberSet.Groups.Count - 1
            Dim data As New GameDataItem()
            If counter < activeItems Then
                data.Active = True
            End If
            data.Answer = numberSet.Groups(counter).Solution.FormattedValue
            ' For operands formatted as 12 and 34, the clue is 12, the padded symbol, 34 and " =",
            ' while the answer is the solution's formatted value.
            data.Clue = numberSet.Groups(counter).Numbers(0).FormattedValue & timesSign & numberSet.Groups(counter).Numbers(1).FormattedValue & equalsSign
            dataCollection.Add(data)
        Next
        Return dataCollection
    End Function

    ''' <summary>
    ''' Allocates every group first, then fills the groups in order. Each group's zero-based
    ''' position and the group itself go to CheckForDuplicates, and the method sets HasDuplicates
    ''' before returning the set.
    ''' </summary>
    Private Function GenerateData(ByVal numberOfItems As Integer) As Math.NumberSet

        ' Counts the groups that were still duplicates after every retry.
        Dim duplicateCounter As Integer
        Dim generatedCounter As Integer = 0
        Dim numberSet As New Math.NumberSet
        ' Numbers(0) of each group later becomes the multiplicand and Numbers(1) the multiplier.
        For itemIndex As Integer = 0 To numberOfItems - 1
            Dim numberGroup1 As New Math.NumberGroup
            Dim number1 As New Math.Number
            numberGroup1.Numbers.Add(number1)
            number1 = New Math.Number
            numberGroup1.Numbers.Add(number1)
            numberSet.Groups.Add(numberGroup1)
        Next

        ' The operand settings are read once into locals, so every group in this set uses the same
        ' ranges, distributions and decimal choices.
        Dim MultiplicandLow As Long = Multiplicand.RangeLow
        Dim MultiplierLow As Long = Multiplier.RangeLow

        Dim MultiplicandHigh As Long = Multiplicand.RangeHigh
        Dim MultiplierHigh As Long = Multiplier.RangeHigh

        Dim MultiplicandDistributionType As DistributionEnumeration = Multiplicand.Distribution
        Dim MultiplierDistributionType As DistributionEnumeration = Multiplier.Distribution

        ' Only the low bound goes through CheckMinValue, paired with the high bound; the returned
        ' low value is the one that both SetRanges and GetRandomLong receive.
        MultiplicandLow = Math.NumberSet.CheckMinValue(MultiplicandLow, MultiplicandHigh)
        MultiplierLow = Math.NumberSet.CheckMinValue(MultiplierLow, MultiplierHigh)

        ' The digit ranges are built once per operand and passed, along with the distribution
        ' type, to every GetRandomLong call.
        Dim multiplicandRanges As MyCollections.TCollection(Of Math.DigitRange) = Math.Utilities.SetRanges(MultiplicandLow, MultiplicandHigh)
        Dim multiplierRanges As MyCollections.TCollection(Of Math.DigitRange) = Math.Utilities.SetRanges(MultiplierLow, MultiplierHigh)

        ' The Decimals strings are expanded by GetDecimalPlaces, with 100 as the second argument,
        ' into arrays that each draw indexes through GetDecimalCounter. That counter is called
        ' separately for each operand.
        Dim multiplicandDecimals() As Integer = Math.Utilities.GetDecimalPlaces(Multiplicand.Decimals, 100)
        Dim multiplierDecimals() As Integer = Math.Utilities.GetDecimalPlaces(Multiplier.Decimals, 100)

        Dim currentGroup As Math.NumberGroup
        ' Zero-based position of currentGroup; it starts at the Integer default of 0 and advances
        ' after each group.
        Dim counter As Integer
        For Each currentGroup In numberSet.Groups
            Dim number1 As Math.Number = currentGroup.Numbers(0)
            Dim number2 As Math.Number = currentGroup.Numbers(1)
            ' Allows up to 1001 draws (attempts 0 through 1000). A draw with no duplicate ends the
            ' loop. If attempt 1000 is still a duplicate, the group keeps that last draw and is
            ' counted in duplicateCounter.
            For attempt As Integer = 0 To 1000
                number1.GeneratedValue = Math.Utilities.GetRandomLong(MultiplicandLow, MultiplicandHigh, MultiplicandDistributionType, multiplicandRanges)
                number2.GeneratedValue = Math.Utilities.GetRandomLong(MultiplierLow, MultiplierHigh, MultiplierDistributionType, multiplierRanges)

                number1.DecimalPlaces = multiplicandDecimals(Math.Utilities.GetDecimalCounter())
                number2.DecimalPlaces = multiplierDecimals(Math.Utilities.GetDecimalCounter())

                number1.Rounded = Multiplicand.Round
                number2.Rounded = Multiplier.Round
                ' Only the first number takes the game's currency flag, so FormatNumbers forces
                ' two decimal places on the multiplicand alone.
                number1.Currency = Me.Currency
                number2.Currency = False

                If Not numberSet.CheckForDuplicates(counter, currentGroup) Then
                    Exit For
                ElseIf attempt = 1000 Then
                    duplicateCounter += 1
                End If
            Next
            counter += 1
            ' FormatNumbers must run before CalculateSolution so both operands already have their
            ' ModifiedValue and formatting set when the product is taken.
            FormatNumbers(currentGroup)
            CalculateSolution(currentGroup)
        Next
        ' HasDuplicates describes only this latest generation and returns to False when every
        ' group found a unique draw.
        If duplicateCounter > 0 Then
            Me.HasDuplicates = True
        Else
            Me.HasDuplicates = False
        End If
        Return numberSet
    End Function

    ''' <summary>
    ''' Currency overrides the chosen decimal places with 2. Rounding replaces the raw value with
    ''' the result of RoundToHighestValue, and otherwise the raw value is copied. DecimalPadding is
    ''' switched on before SetDecimalFormatting applies the settings.
    ''' </summary>
    Private Sub FormatNumbers(ByVal numberGroup As Math.NumberGroup)
        Dim number As Math.Number
        For Each number In numberGroup.Numbers
            If number.Currency = True Then
                number.DecimalPlaces = 2
            End If
            If number.Rounded Then
                number.ModifiedValue = Math.Utilities.RoundToHighestValue(number.GeneratedValue)
            Else
                number.ModifiedValue = number.GeneratedValue
            End If
            number.DecimalPadding = True
            number.SetDecimalFormatting()
        Next
    End Sub

    ''' <summary>
    ''' Multiplies the operands' DecimalValue. The solution's decimal places come from
    ''' GetNumberOfDecimalPlaces of the product rather than from either operand, padding is off, and
    ''' the currency flag follows the game setting.
    ''' </summary>
    Private Sub CalculateSolution(ByVal numberGroup As Math.NumberGroup)
        numberGroup.Solution.DecimalValue = numberGroup.Numbers(0).DecimalValue * numberGroup.Numbers(1).DecimalValue
        numberGroup.Solution.Currency = Me.Currency
        numberGroup.Solution.DecimalPlaces = Math.Utilities.GetNumberOfDecimalPlaces(numberGroup.Solution.DecimalValue)
        numberGroup.Solution.DecimalPadding = False
        numberGroup.Solution.SetFormatting()
    End Sub

    ''' <summary>
    ''' Wraps the game's own properties and both operand blocks in one AdvancedMultiplicationOptions
    ''' element in the game's namespace. When writer is Nothing, nothing is written and Nothing is
    ''' returned.
    ''' </summary>
    Public Overrides Function WriteProperties(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
        If writer IsNot Nothing Then
            writer.WriteStartElement("AdvancedMultiplicationOptions", "http://www.zallalor.com")
            ' Each call returns the writer that the next call receives, so the reassignment chain
            ' keeps the multiplicand and multiplier output inside the same element.
            writer = XmlUtilities.WriteProperties(writer, Me, String.Empty)
            writer = Multiplicand.WriteProperties(writer)
            writer = Multiplier.WriteProperties(writer)
            writer.WriteEndElement()
        End If
        Return writer
    End Function

    ''' <summary>
    ''' Reads the game's own values, then positions a new iterator on the
    ''' AdvancedMultiplicationOptions child in the same namespace. Both operand objects get the same
    ''' cloned iterator and look up their own Multiplicand or Multiplier element from that node.
    ''' iterator must not be Nothing, because its Current is read directly.
    ''' </summary>
    Public Overrides Sub ReadProperties(ByVal iterator As System.Xml.XPath.XPathNodeIterator)
        XmlUtilities.ReadProperties(iterator, Me, "AdvancedMultiplicationOptions")
        Dim newIterator As System.Xml.XPath.XPathNodeIterator = iterator.Current.SelectChildren("AdvancedMultiplicationOptions", "http://www.zallalor.com")
        ' MoveNext places the iterator on the first matching element before it is cloned.
        newIterator.MoveNext()
        Dim clonedIterator As System.Xml.XPath.XPathNodeIterator = newIterator.Clone()
        Multiplicand.ReadProperties(clonedIterator)
        Multiplier.ReadProperties(clonedIterator)
    End Sub
#End Region


#End Region

End Class


''' <summary>
''' Settings for the first operand, shown in a grid subcategory and stored under a Multiplicand
''' element; its range allows up to thirteen digits on either side of zero.
''' </summary>
Public Class MultiplicandProperties
    Implements ICloneable

#Region "Fields"

    ''' <summary>
    ''' The defaults give two-digit operands, 10 through 99.
    ''' </summary>
    Private _rangeHigh As Long = 99
    Private _rangeLow As Long = 10
    Private _distribution As DistributionEnumeration = DistributionEnumeration.Normal
    Private _decimals As String = 0
    Private _round As Boolean

#End Region

#Region "Methods"

#Region "Public"

    ''' <summary>
    ''' MemberwiseClone yields a fully independent copy here, because every field is a value type or
    ''' an immutable String.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim clonedOptions As MultiplicandProperties = DirectCast(Me.MemberwiseClone, MultiplicandProperties)
        Return clonedOptions
    End Function

#End Region

#End Region

#Region "Properties"
    ''' <summary>
    ''' The validator checks each bound on its own against plus or minus 9,999,999,999,999.
    ''' </summary>
    <PropertyValidator(GetType(PropertyValidatorMinMax), -9999999999999L, 9999999999999L), System.ComponentModel.Browsable(True)> _
     Public Property RangeHigh() As Long
        Get
            Return _rangeHigh
        End Get
        Set(ByVal Value As Long)
            _rangeHigh = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), -9999999999999L, 9999999999999L)> _
     Public Property RangeLow() As Long
        Get
            Return _rangeLow
        End Get
        Set(ByVal Value As Long)
            _rangeLow = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True), PropertyValueDisplayedAs(New String() {"Normal", "Balanced"})> _
     Public Property Distribution() As DistributionEnumeration
        Get
            Return _distribution
        End Get
        Set(ByVal Value As DistributionEnumeration)
            _distribution = Value
        End Set
    End Property

    ''' <summary>
    ''' Decimals is a String edited through a custom editor and converter; GenerateData hands it to
    ''' GetDecimalPlaces as it stands.
    ''' </summary>
    <System.ComponentModel.TypeConverter(GetType(TypeConverters.ConverterGeneric)), System.ComponentModel.Browsable(True), System.ComponentModel.Editor(GetType(PropertyEditors.EditorDecimals), GetType(System.Drawing.Design.UITypeEditor))> _
     Public Property Decimals() As String
        Get
            Return _decimals
        End Get
        Set(ByVal Value As String)
            _decimals = Value
        End Set
    End Property

    ''' <summary>
    ''' When True, FormatNumbers replaces the drawn value with the result of RoundToHighestValue
    ''' before formatting.
    ''' </summary>
    <System.ComponentModel.Browsable(True), PropertyValueDisplayedAs("", "")> _
     Public Property Round() As Boolean
        Get
            Return _round
        End Get
        Set(ByVal Value As Boolean)
            _round = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Appends a named subcategory holding the five operand settings. When isCurrency is True, the
    ''' Decimals row is disabled, which matches FormatNumbers forcing two places on a currency
    ''' operand; the row does not update if Currency changes after the grid is built.
    ''' </summary>
    Public Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid, ByVal categoryEnum As PropertyEnumerator, ByVal subcategoryName As String, ByVal isCurrency As Boolean)
        If propGrid Is Nothing Then
            Throw New ArgumentNullException("propGrid")
        End If
        Dim subcategoryEnum As PropertyEnumerator = Nothing
        Dim propertyEnum As PropertyEnumerator = Nothing

        subcategoryEnum = propGrid.AppendSubCategory(categoryEnum, 1, subcategoryName)
        ' The label uses the current culture, so in en-US it reads -9,999,999,999,999 to
        ' 9,999,999,999,999; these literals have to be kept in step with the validator attributes
        ' by hand.
        Dim minRange As String = (-9999999999999L).ToString("N0", CultureInfo.CurrentCulture)
        Dim maxRange As String = (9999999999999L).ToString("N0", CultureInfo.CurrentCulture)
        Dim rangeLabelSeparator As String = " to "
        Dim rangeLabel As String = minRange & rangeLabelSeparator & maxRange
        'Range High
        propertyEnum = propGrid.AppendProperty(subcategoryEnum, 1, "Range High", Me, "RangeHigh", "")
        propertyEnum.Property.Comment = "Sets the high end of the value range. Valid values: " & rangeLabel
        propertyEnum.Property.Tag = PropertyTagEnumeration.Generate

        'Range Low
        propertyEnum = propGrid.AppendProperty(subcategoryEnum, 1, "Range Low", Me, "RangeLow", "")
        propertyEnum.Property.Comment = "Sets the low end of the value range. Valid values: " & rangeLabel
        propertyEnum.Property.Tag = PropertyTagEnumeration.Generate
        'Distribution
        propertyEnum = propGrid.AppendProperty(subcategoryEnum, 3, "Distribution", Me, "Distribution", "")
        propertyEnum.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
        propertyEnum.Property.Value.Look = New PropertyRadioButtonLook()
        ' The row height follows the number of displayed values, two for Normal and Balanced, so
        ' each radio button gets its own line.
        propertyEnum.Property.HeightMultiplier = propertyEnum.Property.Value.GetDisplayedValues().Length
        propertyEnum.Property.Comment = "Determines whether numbers have a normal or balanced distribution of values across the selected range."
        propertyEnum.Property.Tag = PropertyTagEnumeration.Generate

        'Decimal Places
        propertyEnum = propGrid.AppendProperty(subcategoryEnum, PropertyDataTypeEnumeration.EDecimalBox, "Decimals", Me, "Decimals", "")
        propertyEnum.Property.Tag = PropertyTagEnumeration.Generate
        propertyEnum.Property.Comment = "Sets the number of decimal places in each number."
        If isCurrency Then
            propGrid.EnableProperty(propertyEnum, False)
        End If

        'Round
        propertyEnum = propGrid.AppendProperty(subcategoryEnum, 2, "Round", Me, "Round", "")
        propertyEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        propertyEnum.Property.Value.Look = New PropertyCheckboxLook()
        propertyEnum.Property.Comment = "Determines whether numbers are rounded down to highest value. Example: 289 becomes 200."
        propertyEnum.Property.Tag = PropertyTagEnumeration.Generate

    End Sub
    ''' <summary>
    ''' Writes this operand's settings through XmlUtilities under the Multiplicand name; a Nothing
    ''' writer is returned unchanged.
    ''' </summary>
    Public Function WriteProperties(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
        If writer IsNot Nothing Then
            writer = XmlUtilities.WriteProperties(writer, Me, "Multiplicand")
        End If
        Return writer
    End Function

    ''' <summary>
    ''' Returns True whenever XmlUtilities.ReadProperties completes without throwing.
    ''' </summary>
    Public Function ReadProperties(ByVal iterator As System.Xml.XPath.XPathNodeIterator) As Boolean

        XmlUtilities.ReadProperties(iterator, Me, "Multiplicand")
        Return True
    End Function
End Class

''' <summary>
''' Settings for the second operand, with the same shape as MultiplicandProperties but limited to
''' plus or minus 99,999 and with no currency handling, since GenerateData never marks the
''' multiplier as currency.
''' </summary>
Public Class MultiplierProperties
    Implements ICloneable

#Region "Fields"

    ''' <summary>
    ''' The defaults give two-digit operands, 10 through 99.
    ''' </summary>
    Private _rangeHigh As Long = 99
    Private _rangeLow As Long = 10
    Private _distribution As DistributionEnumeration = DistributionEnumeration.Normal
    Private _decimals As String = 0
    Private _round As Boolean

#End Region

#Region "Methods"

#Region "Public"

    ''' <summary>
    ''' A full copy for the same reason as in MultiplicandProperties: every field is a value type or
    ''' an immutable String.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim clonedOptions As MultiplierProperties = DirectCast(Me.MemberwiseClone, MultiplierProperties)
        Return clonedOptions
    End Function

#End Region

#End Region

#Region "Properties"
    ''' <summary>
    ''' Each bound is validated on its own against plus or minus 99,999.
    ''' </summary>
    <PropertyValidator(GetType(PropertyValidatorMinMax), -99999L, 99999L), System.ComponentModel.Browsable(True)> _
     Public Property RangeHigh() As Long
        Get
            Return _rangeHigh
        End Get
        Set(ByVal Value As Long)
            _rangeHigh = Value
        End Set
    End Property

    <PropertyValidator(GetType(PropertyValidatorMinMax), -99999L, 99999L), System.ComponentModel.Browsable(True)> _
     Public Property RangeLow() As Long
        Get
            Return _rangeLow
        End Get
        Set(ByVal Value As Long)
            _rangeLow = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True), PropertyValueDisplayedAs(New String() {"Normal", "Balanced"})> _
     Public Property Distribution() As DistributionEnumeration
        Get
            Return _distribution
        End Get
        Set(ByVal Value As DistributionEnumeration)
            _distribution = Value
        End Set
    End Property

    <System.ComponentModel.TypeConverter(GetType(TypeConverters.ConverterGeneric)), System.ComponentModel.Browsable(True), System.ComponentModel.Editor(GetType(PropertyEditors.EditorDecimals), GetType(System.Drawing.Design.UITypeEditor))> _
     Public Property Decimals() As String
        Get
            Return _decimals
        End Get
        Set(ByVal Value As String)
            _decimals = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True), PropertyValueDisplayedAs("", "")> _
     Public Property Round() As Boolean
        Get
            Return _round
        End Get
        Set(ByVal Value As Boolean)
            _round = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Uses the same layout as the multiplicand's grid rows, but takes no currency parameter, so
    ''' Decimals is always enabled; Decimals is appended with id 1 rather than the decimal-box type.
    ''' </summary>
    Public Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid, ByVal categoryEnum As PropertyEnumerator, ByVal subcategoryName As String)
        If propGrid Is Nothing Then
            Throw New ArgumentNullException("propGrid")
        End If
        Dim subcategoryEnum As PropertyEnumerator = Nothing
        Dim propertyEnum As PropertyEnumerator = Nothing

        subcategoryEnum = propGrid.AppendSubCategory(categoryEnum, 1, subcategoryName)
        ' Integer literals formatted with the current culture, for example -99,999 to 99,999 in
        ' en-US; they have to be kept in step with the validator attributes.
        Dim minRange As String = (-99999).ToString("N0", CultureInfo.CurrentCulture)
        Dim maxRange As String = (99999).ToString("N0", CultureInfo.CurrentCulture)
        Dim rangeLabelSeparator As String = " to "
        Dim rangeLabel As String = minRange & rangeLabelSeparator & maxRange
        'Range High
        propertyEnum = propGrid.AppendProperty(subcategoryEnum, 1, "Range High", Me, "RangeHigh", "")
        propertyEnum.Property.Comment = "Sets the high end of the value range. Valid values: " & rangeLabel
        propertyEnum.Property.Tag = PropertyTagEnumeration.Generate

        'Range Low
        propertyEnum = propGrid.AppendProperty(subcategoryEnum, 1, "Range Low", Me, "RangeLow", "")
        propertyEnum.Property.Comment = "Sets the low end of the value range. Valid values: " & rangeLabel
        propertyEnum.Property.Tag = PropertyTagEnumeration.Generate

        'Distribution
        propertyEnum = propGrid.AppendProperty(subcategoryEnum, 3, "Distribution", Me, "Distribution", "")
        propertyEnum.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
        propertyEnum.Property.Value.Look = New PropertyRadioButtonLook()
        propertyEnum.Property.HeightMultiplier = propertyEnum.Property.Value.GetDisplayedValues().Length
        propertyEnum.Property.Comment = "Determines whether numbers have a normal or balanced distribution of values across the selected range."
        propertyEnum.Property.Tag = PropertyTagEnumeration.Generate

        'Decimal Places
        propertyEnum = propGrid.AppendProperty(subcategoryEnum, 1, "Decimals", Me, "Decimals", "")
        propertyEnum.Property.Tag = PropertyTagEnumeration.Generate
        propertyEnum.Property.Comment = "Sets the number of decimal places in each number."

        'Round
        propertyEnum = propGrid.AppendProperty(subcategoryEnum, 2, "Round", Me, "Round", "")
        propertyEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        propertyEnum.Property.Value.Look = New PropertyCheckboxLook()
        propertyEnum.Property.Comment = "Determines whether numbers are rounded down to highest value. Example: 289 becomes 200."
        propertyEnum.Property.Tag = PropertyTagEnumeration.Generate
    End Sub

    ''' <summary>
    ''' Writes this operand's settings under the Multiplier name; a Nothing writer is returned
    ''' unchanged.
    ''' </summary>
    Public Function WriteProperties(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
        If writer IsNot Nothing Then
            writer = XmlUtilities.WriteProperties(writer, Me, "Multiplier")
        End If
        Return writer
    End Function

    ''' <summary>
    ''' Returns True whenever XmlUtilities.ReadProperties completes without throwing.
    ''' </summary>
    Public Function ReadProperties(ByVal iterator As System.Xml.XPath.XPathNodeIterator) As Boolean

        XmlUtilities.ReadProperties(iterator, Me, "Multiplier")
        Return True
    End Function
End Class
