' Generates a set of two-number addition items for a game, with options edited in a property grid
' and saved to or loaded from XML. AcquireData calls GenerateData, which first builds empty
' two-number groups and then fills each with random values from the two addend ranges. It retries
' a group when it repeats an earlier one, then formats the addends and computes their sum. The
' game and its two addend option objects are read by GetProperties, GenerateData and the XML
' methods, so whatever the grid or a loaded file sets is used by the next generation.
' HasDuplicates records whether any group stayed a repeat.
Imports Math = ZallaLor.RalraBex.Math
Imports ZallaLor.RalraBex.Enumerations
Imports ZallaLor.RalraBex.PropertyEditors
Imports ZallaLor.RalraBex.TypeConverters
Imports System
Imports System.Globalization
Imports System.Xml.Serialization
Imports VisualHint.SmartPropertyGrid
Imports VisualHint.SmartPropertyGrid.PropertyGrid
Imports XmlUtilities

Public Class AdvancedAdditionGame
  Inherits Game

#Region "Backing fields"

  ''' <summary>
  ''' Number of groups generated per set; the grid validator limits it to 10 through 100.
  ''' </summary>
  Private _numberOfQuestions As Integer = 50
  Private _addend1 As New Addend1Properties
  Private _addend2 As New Addend2Properties
  ''' <summary>
  ''' Decimal-places setting kept as text; GenerateData passes it to GetDecimalPlaces to get the
  ''' array each number's decimal places are taken from.
  ''' </summary>
  Private _decimals As String = 0
  ''' <summary>
  ''' When True, FormatNumbers forces two decimal places on every addend, the sum gets currency
  ''' formatting, and the grid disables the Decimals property.
  ''' </summary>
  Private _currency As Boolean

#End Region

#Region "Properties"

  <SmartPropertyGrid.PropertyValidator(GetType(PropertyValidatorMinMax), New Object() {10, 100}), ComponentModel.Browsable(True)> _
  Public Property NumberOfQuestions() As Integer
    Get
      Return _numberOfQuestions
    End Get
    Set(ByVal value As Integer)
      _numberOfQuestions = value
    End Set
  End Property

  Public Property Addend1() As Addend1Properties
    Get
      Return _addend1
    End Get
    Set(ByVal value As Addend1Properties)
      _addend1 = value
    End Set
  End Property

  Public Property Addend2() As Addend2Properties
    Get
      Return _addend2
    End Get
    Set(ByVal value As Addend2Properties)
      _addend2 = value
    End Set
  End Property

  <ComponentModel.TypeConverter(GetType(ConverterGeneric)), ComponentModel.Browsable(True), ComponentModel.Editor(GetType(EditorDecimals), GetType(System.Drawing.Design.UITypeEditor))> _
  Public Property Decimals() As String
    Get
      Return _decimals
    End Get
    Set(ByVal value As String)
      _decimals = value
    End Set
  End Property

  <ComponentModel.Browsable(True), SmartPropertyGrid.PropertyValueDisplayedAs(New String() {"", ""})> _
 Public Property Currency() As Boolean
    Get
      Return _currency
    End Get
    Set(ByVal value As Boolean)
      _currency = value
    End Set
  End Property

#End Region

#Region "Methods"

  ''' <summary>
  ''' Fills the grid with a root category holding this game's own options, then one subcategory for
  ''' each addend. Each property is bound by name to a member of this object, so the grid reads and
  ''' writes these properties directly, and each is tagged Generate. Throws ArgumentNullException
  ''' when no grid is given.
  ''' </summary>
  Public Overrides Sub GetProperties(ByVal propGrid As PropertyGrid)

    If propGrid Is Nothing Then
      Throw New ArgumentNullException("propGrid")
    End If

    Dim rootEnum As PropertyEnumerator = Nothing
    Dim propEnum As PropertyEnumerator = Nothing

    rootEnum = propGrid.AppendRootCategory(1, "Advanced Addition Options")
    rootEnum.Property.Tag = PropertyTagEnumeration.Category

    ' Up-down editor for the item count; the range in its description matches the validator on
    ' NumberOfQuestions.
    propEnum = propGrid.AppendProperty(rootEnum, 4, "Number of Items", Me, "NumberOfQuestions", "")
    propEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
    propEnum.Property.Tag = PropertyTagEnumeration.Generate
    propEnum.Property.Comment = "Sets the number of generated items for the data set. Range 10 to 100."

    ' Checkbox editor for Currency; its state decides below whether Decimals can be edited.
    propEnum = propGrid.AppendProperty(rootEnum, PropertyIdEnumeration.Currency, "Currency", Me, "Currency", "")
    propEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
    propEnum.Property.Value.Look = New PropertyCheckboxLook
    propEnum.Property.Tag = PropertyTagEnumeration.Generate
    propEnum.Property.Comment = "Determines whether numbers are formatted as currency."

    propEnum = propGrid.AppendProperty(rootEnum, PropertyDataTypeEnumeration.EDecimalBox, "Decimals", Me, "Decimals", "")
    propEnum.Property.Tag = PropertyTagEnumeration.Generate
    propEnum.Property.Comment = "Sets the number of decimal places in each number."

    ' Decimals is greyed out while Currency is on because FormatNumbers replaces each addend's
    ' decimal places with 2 in that case, so the setting would have no effect. The check uses the
    ' value of Currency at the moment the grid is built.
    If Me.Currency Then
      propGrid.EnableProperty(propEnum, False)
    End If

    ' Both addend subcategories hang under the same root category as the main options.
    Me.Addend1.GetProperties(propGrid, rootEnum, "Addend 1")
    Me.Addend2.GetProperties(propGrid, rootEnum, "Addend 2")

  End Sub

#Region "Constructor"

  ''' <summary>
  ''' Marks the game as having editable options and sets the file name those options use.
  ''' </summary>
  Public Sub New()
    MyBase.HasOptions = True
    MyBase.OptionsFileName = "advancedAddition"
  End Sub

#End Region

#Region "Overrides"

  ''' <summary>
  ''' Builds game items from a freshly generated set of NumberOfQuestions groups. Items whose
  ''' position is below activeItems are marked active and the rest stay inactive; for example, with
  ''' 50 questions and activeItems 20, items 0 to 19 are active and 30 are not. The answer is the
  ''' formatted sum.
  ''' </summary>
  Public Overrides Function AcquireData(ByVal activeItems As Integer) As GameDataCollection

    ' Generate a data set.
    Dim newDataSet As Math.NumberSet = Me.GenerateData(Me.NumberOfQuestions)

    Dim gameData As New GameDataCollection
    For i As Integer = 0 To (newDataSet.Groups.Count - 1)
      Dim item As New GameDataItem
      If i < activeItems Then item.Active = True
      item.Answer = newDataSet.Groups(i).Solution.FormattedValue
      ' If the two addends format as 12 and 7, the clue reads "12 + 7 =".
      item.Clue = newDataSet.Groups(i).Numbers(0).FormattedValue & " + " & newDataSet.Groups(i).Numbers(1).FormattedValue & " ="
      gameData.Add(item)
    Next
    Return gameData
  End Function

#End Region

#Region "Generate numbers"

  ''' <summary>
  ''' Returns numberOfItems groups of two numbers. All groups are created before any values are
  ''' generated; each group is then filled in order and checked against the set through
  ''' CheckForDuplicates together with its position index.
  ''' </summary>
  Private Function GenerateData(ByVal numberOfItems As Integer) As ZallaLor.RalraBex.Math.NumberSet

    Dim numberSet As New Math.NumberSet

    ' Zero or a negative count makes no groups, giving an empty set and HasDuplicates False.
    For i As Integer = 0 To numberOfItems - 1
      Dim numberGroup As New Math.NumberGroup
      Dim number As New Math.Number
      numberGroup.Numbers.Add(number)
      number = New Math.Number
      numberGroup.Numbers.Add(number)
      numberSet.Groups.Add(numberGroup)
    Next

    ' Get the range values from the form; validated by the form.
    Dim low1 As Int64 = Me.Addend1.RangeLow
    Dim low2 As Int64 = Me.Addend2.RangeLow
    Dim high1 As Int64 = Me.Addend1.RangeHigh
    Dim high2 As Int64 = Me.Addend2.RangeHigh

    ' Get the distribution methods for the data.
    Dim dist1 As DistributionEnumeration = Me.Addend1.Distribution
    Dim dist2 As DistributionEnumeration = Me.Addend2.Distribution

    ' Create and initialize a random number object to generate the data.
    Dim rand As New Random
    ' Both low bounds pass through CheckMinValue with their high bound before the digit ranges and
    ' random draws use them.
    low1 = Math.NumberSet.CheckMinValue(low1, high1)
    low2 = Math.NumberSet.CheckMinValue(low2, high2)

    ' Set the ranges for the numbers.
    Dim list1 As MyCollections.TCollection(Of Math.DigitRange) = Math.Utilities.SetRanges(low1, high1)
    Dim list2 As MyCollections.TCollection(Of Math.DigitRange) = Math.Utilities.SetRanges(low2, high2)

    ' Get decimals.
    Dim decimalValues As Integer() = Math.Utilities.GetDecimalPlaces(Me.Decimals, 100)

    ' index is the current group's position in the set, passed to CheckForDuplicates; duplicates
    ' counts the groups that never became unique.
    Dim index As Integer
    Dim duplicates As Integer

    ' All ranges set. Generate numbers for each operator.
    For Each numberGroup As Math.NumberGroup In numberSet.Groups

      ' Local work variables
      Dim number1 As Math.Number = numberGroup.Numbers(0)
      Dim number2 As Math.Number = numberGroup.Numbers(1)

      Dim innerCounter As Integer = 0
      ' Up to 1001 attempts per group, with the counter running 0 through 1000. The loop ends at
      ' the first attempt that does not repeat an existing group. If the attempt at counter 1000
      ' is still a repeat, the group is counted once in duplicates and the loop ends with those
      ' repeated values kept.
      While innerCounter <= 1000

        ' Set the generated values.
        number1.GeneratedValue = Math.Utilities.GetRandomLong(low1, high1, dist1, list1)
        number2.GeneratedValue = Math.Utilities.GetRandomLong(low2, high2, dist2, list2)

        ' Set the decimal places of the numbers. 
        number1.DecimalPlaces = decimalValues(Math.Utilities.GetDecimalCounter)
        number2.DecimalPlaces = decimalValues(Math.Utilities.GetDecimalCounter)

        ' Set the rounding value for both numbers.
        number1.Rounded = Me.Addend1.Round
        number2.Rounded = Me.Addend2.Round

        ' Currency
        number1.Currency = Me.Currency
        number2.Currency = Me.Currency

        ' Check if the generated item already exists.
        If Not (numberSet.CheckForDuplicates(index, numberGroup)) Then Exit While
        If innerCounter = 1000 Then
          duplicates = duplicates + 1
        End If
        innerCounter += 1
      End While

      ' Format the number.
      Me.FormatNumbers(numberGroup)

      ' Calculate the answers for the generated numbers.
      Me.CalculateSolution(numberGroup)
      ' index advances once per group, keeping it equal to the group's position in
      ' numberSet.Groups.
      index += 1
    Next

    ' HasDuplicates is overwritten on every generation, so it describes only the latest set.
    If duplicates > 0 Then
      Me.HasDuplicates = True
    Else
      Me.HasDuplicates = False
    End If

    ' Return the number set.
    Return numberSet
  End Function

  ''' <summary>
  ''' Prepares each number for display. Currency overrides the decimal places to 2. Rounding sets
  ''' ModifiedValue from RoundToHighestValue of the generated value; otherwise ModifiedValue is the
  ''' generated value unchanged. Padding is switched on before SetDecimalFormatting applies these
  ''' settings.
  ''' </summary>
  Private Sub FormatNumbers(ByVal numberGroup As Math.NumberGroup)

    ' Iterate through the numbers in the set and set their formatting.
    For Each number As Math.Number In numberGroup.Numbers

      ' Adjust the decimal places if formatting as currency.
      If number.Currency Then number.DecimalPlaces = 2

      ' Set the value to the highest digit if rounding is chosen.
      If number.Rounded Then
        number.ModifiedValue = Math.Utilities.RoundToHighestValue(number.GeneratedValue)
      Else
        number.ModifiedValue = number.GeneratedValue
      End If

      ' Pad the string with zeros if decimal place is to displayed.
      number.DecimalPadding = True

      number.SetDecimalFormatting()

    Next

  End Sub

  ' Calculate the solution for the problem.
  Private Sub CalculateSolution(ByVal numberGroup As Math.NumberGroup)

    ' Get the sum of the two numbers.
    numberGroup.Solution.DecimalValue = numberGroup.Numbers(0).DecimalValue + numberGroup.Numbers(1).DecimalValue
    ' The answer's decimal places come from the sum itself rather than from the addends, and
    ' padding is off, so the answer gets no trailing zeros.
    numberGroup.Solution.DecimalPlaces = Math.Utilities.GetNumberOfDecimalPlaces(numberGroup.Solution.DecimalValue)

    ' No formatting for the answer.
    numberGroup.Solution.DecimalPadding = False

    ' Currency formatting.
    numberGroup.Solution.Currency = Me.Currency
    ' The sum uses SetFormatting, while the addends use SetDecimalFormatting.
    numberGroup.Solution.SetFormatting()

  End Sub

#End Region

#Region "Xml Saving"

  ''' <summary>
  ''' Writes an AdvancedAdditionOptions element holding this object's options, followed by the
  ''' Addend1 and Addend2 elements; ReadProperties expects this layout. A Nothing writer is returned
  ''' as is, with nothing written.
  ''' </summary>
  Public Overrides Function WriteProperties(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
    If Not (writer Is Nothing) Then

      ' The element opened here is closed by WriteEndElement below, so the addend elements nest
      ' inside it.
      writer.WriteStartElement("AdvancedAdditionOptions", "http://www.zallalor.com")

      ' Main options.
      writer = XmlUtilities.WriteProperties(writer, Me, String.Empty)

      ' Addend 1 object.
      writer = Me.Addend1.WriteProperties(writer)

      ' Addend 2 object.
      writer = Me.Addend2.WriteProperties(writer)

      writer.WriteEndElement()
    End If

    Return writer
  End Function

#End Region

#Region "Xml Loading"

  ''' <summary>
  ''' Reads the main options, then moves to the AdvancedAdditionOptions child of the current node
  ''' and lets each addend read its own element from there.
  ''' </summary>
  Public Overrides Sub ReadProperties(ByVal iterator As System.Xml.XPath.XPathNodeIterator)

    ' Read the main options.
    XmlUtilities.ReadProperties(iterator, Me, "AdvancedAdditionOptions")

    ' Get to the top level of the options to read the child objects.
    Dim optionsIterator As System.Xml.XPath.XPathNodeIterator = iterator.Current.SelectChildren("AdvancedAdditionOptions", "http://www.zallalor.com")
    ' MoveNext places the iterator on the first matching element; before that call it is not yet
    ' positioned on a match.
    optionsIterator.MoveNext()

    ' Create a clone of the iterator.
    Dim optionsClone As System.Xml.XPath.XPathNodeIterator = optionsIterator.Clone

    ' Load the Addend 1 options.
    Me.Addend1.ReadProperties(optionsClone)

    ' Load the Addend 2 options.
    Me.Addend2.ReadProperties(optionsClone)

  End Sub

#End Region

#End Region

End Class

#Region "Custom Classes"

''' <summary>
''' Options for the first addend: value range, distribution and rounding. They are shown in the grid
''' as a subcategory and saved under the name Addend1. Defaults are 10 to 99, Normal distribution
''' and no rounding.
''' </summary>
Public Class Addend1Properties

  Implements ICloneable

#Region "Backing fields"

  Private _rangeHigh As Int64 = 99
  Private _rangeLow As Int64 = 10
  Private _distribution As DistributionEnumeration = DistributionEnumeration.Normal
  Private _round As Boolean

#End Region


#Region "Properties"

  ''' <summary>
  ''' Shallow MemberwiseClone; every field is a value type, so the copy changes independently of
  ''' this object.
  ''' </summary>
  Public Overloads Function Clone() As Object Implements System.ICloneable.Clone
    Dim result As Addend1Properties = DirectCast(Me.MemberwiseClone(), Addend1Properties)
    Return result
  End Function

  ''' <summary>
  ''' The grid validator accepts -9999999999999999 through 9999999999999999, the same limits listed
  ''' in the grid descriptions.
  ''' </summary>
  <ComponentModel.Browsable(True), SmartPropertyGrid.PropertyValidator(GetType(PropertyValidatorMinMax), New Object() {-9999999999999999, 9999999999999999})> _
  Public Property RangeHigh() As Int64
    Get
      Return _rangeHigh
    End Get
    Set(ByVal value As Int64)
      _rangeHigh = value
    End Set
  End Property

  <ComponentModel.Browsable(True), SmartPropertyGrid.PropertyValidator(GetType(PropertyValidatorMinMax), New Object() {-9999999999999999, 9999999999999999})> _
Public Property RangeLow() As Int64
    Get
      Return _rangeLow
    End Get
    Set(ByVal value As Int64)
      _rangeLow = value
    End Set
  End Property

  <ComponentModel.Browsable(True), SmartPropertyGrid.PropertyValueDisplayedAs(New String() {"Normal", "Balanced"})> _
Public Property Distribution() As DistributionEnumeration
    Get
      Return _distribution
    End Get
    Set(ByVal value As DistributionEnumeration)
      _distribution = value
    End Set
  End Property

  <ComponentModel.Browsable(True), SmartPropertyGrid.PropertyValueDisplayedAs(New String() {"", ""})> _
Public Property Round() As Boolean
    Get
      Return _round
    End Get
    Set(ByVal value As Boolean)
      _round = value
    End Set
  End Property

#End Region

#Region "Methods"

  ''' <summary>
  ''' Appends a subcategory under categoryEnum with Range High, Range Low, Distribution and Round,
  ''' each bound by name to this object and tagged Generate. Throws ArgumentNullException when no
  ''' grid is given.
  ''' </summary>
  Public Sub GetProperties(ByVal propGrid As PropertyGrid, ByVal categoryEnum As PropertyEnumerator, ByVal subcategoryName As String)

    If propGrid Is Nothing Then
      Throw New ArgumentNullException("propGrid")
    End If

    Dim subcategoryEnum As PropertyEnumerator = Nothing
    Dim propEnum As PropertyEnumerator = Nothing

    subcategoryEnum = propGrid.AppendSubCategory(categoryEnum, 1, subcategoryName)

    ' Set range limit strings.
    Dim minimumValue As String, maximumValue As String, rangeLimits As String
    ' The limits are formatted with the current culture's group separators, for example
    ' 9,999,999,999,999,999 under en-US, so the description matches the validator bounds.
    minimumValue = (-9999999999999999).ToString("N0", CultureInfo.CurrentCulture)
    maximumValue = 9999999999999999.ToString("N0", CultureInfo.CurrentCulture)
    rangeLimits = minimumValue & " to " & maximumValue

    propEnum = propGrid.AppendProperty(subcategoryEnum, 1, "Range High", Me, "RangeHigh", "")
    propEnum.Property.Comment = "Sets the high end of the value range. Valid values: " & rangeLimits
    propEnum.Property.Tag = PropertyTagEnumeration.Generate

    propEnum = propGrid.AppendProperty(subcategoryEnum, 1, "Range Low", Me, "RangeLow", "")
    propEnum.Property.Comment = "Sets the low end of the value range. Valid values: " & rangeLimits
    propEnum.Property.Tag = PropertyTagEnumeration.Generate

    propEnum = propGrid.AppendProperty(subcategoryEnum, 3, "Distribution", Me, "Distribution", "")
    propEnum.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
    propEnum.Property.Value.Look = New PropertyRadioButtonLook
    ' Row height scales with the number of displayed choices, two here (Normal and Balanced), so
    ' each radio button gets its own line.
    propEnum.Property.HeightMultiplier = propEnum.Property.Value.GetDisplayedValues.Length
    propEnum.Property.Comment = "Determines whether numbers have a normal or balanced distribution of values across the selected range."
    propEnum.Property.Tag = PropertyTagEnumeration.Generate

    propEnum = propGrid.AppendProperty(subcategoryEnum, 2, "Round", Me, "Round", "")
    propEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
    propEnum.Property.Value.Look = New PropertyCheckboxLook
    propEnum.Property.Comment = "Determines whether numbers are rounded down to highest value. Example: 289 becomes 200."
    propEnum.Property.Tag = PropertyTagEnumeration.Generate

  End Sub

#End Region

#Region "Xml Saving"

  ''' <summary>
  ''' Writes this object's options under the name Addend1; a Nothing writer is returned unchanged.
  ''' </summary>
  Public Function WriteProperties(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
    If Not (writer Is Nothing) Then
      writer = XmlUtilities.WriteProperties(writer, Me, "Addend1")
    End If
    Return writer
  End Function

#End Region

#Region "Xml Loading"

  ''' <summary>
  ''' Reads the options named Addend1 from the iterator and always returns True.
  ''' </summary>
  Public Function ReadProperties(ByVal iterator As System.Xml.XPath.XPathNodeIterator) As Boolean

    ' Read the options.
    XmlUtilities.ReadProperties(iterator, Me, "Addend1")

    ' All done here. Return the value.
    Return True

  End Function

#End Region

End Class

''' <summary>
''' Same options, defaults and grid layout as Addend1Properties, but saved and read under the name
''' Addend2 and used for the second number of each group.
''' </summary>
Public Class Addend2Properties

  Implements ICloneable

#Region "Backing fields"

  Private _rangeHigh As Int64 = 99
  Private _rangeLow As Int64 = 10
  Private _distribution As DistributionEnumeration = DistributionEnumeration.Normal
  Private _round As Boolean

#End Region


#Region "Properties"

  ''' <summary>
  ''' Shallow copy; all fields are value types, so the copy is independent.
  ''' </summary>
  Public Overloads Function Clone() As Object Implements System.ICloneable.Clone
    Dim result As Addend2Properties = DirectCast(Me.MemberwiseClone(), Addend2Properties)
    Return result
  End Function

  <ComponentModel.Browsable(True), SmartPropertyGrid.PropertyValidator(GetType(PropertyValidatorMinMax), New Object() {-9999999999999999, 9999999999999999})> _
Public Property RangeHigh() As Int64
    Get
      Return _rangeHigh
    End Get
    Set(ByVal value As Int64)
      _rangeHigh = value
    End Set
  End Property

  <ComponentModel.Browsable(True), SmartPropertyGrid.PropertyValidator(GetType(PropertyValidatorMinMax), New Object() {-9999999999999999, 9999999999999999})> _
  Public Property RangeLow() As Int64
    Get
      Return _rangeLow
    End Get
    Set(ByVal value As Int64)
      _rangeLow = value
    End Set
  End Property

  <ComponentModel.Browsable(True), SmartPropertyGrid.PropertyValueDisplayedAs(New String() {"Normal", "Balanced"})> _
  Public Property Distribution() As DistributionEnumeration
    Get
      Return _distribution
    End Get
    Set(ByVal value As DistributionEnumeration)
      _distribution = value
    End Set
  End Property

  <ComponentModel.Browsable(True), SmartPropertyGrid.PropertyValueDisplayedAs(New String() {"", ""})> _
Public Property Round() As Boolean
    Get
      Return _round
    End Get
    Set(ByVal value As Boolean)
      _round = value
    End Set
  End Property

#End Region

#Region "Methods"

  Public Sub GetProperties(ByVal propGrid As PropertyGrid, ByVal categoryEnum As PropertyEnumerator, ByVal subcategoryName As String)

    If propGrid Is Nothing Then
      Throw New ArgumentNullException("propGrid")
    End If

    Dim subcategoryEnum As PropertyEnumerator = Nothing
    Dim propEnum As PropertyEnumerator = Nothing

    subcategoryEnum = propGrid.AppendSubCategory(categoryEnum, 1, subcategoryName)

    ' Set range limit strings.
    Dim minimumValue As String, maximumValue As String, rangeLimits As String
    minimumValue = (-9999999999999999).ToString("N0", CultureInfo.CurrentCulture)
    maximumValue = 9999999999999999.ToString("N0", CultureInfo.CurrentCulture)
    rangeLimits = minimumValue & " to " & maximumValue

    propEnum = propGrid.AppendProperty(subcategoryEnum, 1, "Range High", Me, "RangeHigh", "")
    propEnum.Property.Comment = "Sets the high end of the value range. Valid values: " & rangeLimits
    propEnum.Property.Tag = PropertyTagEnumeration.Generate

    propEnum = propGrid.AppendProperty(subcategoryEnum, 1, "Range Low", Me, "RangeLow", "")
    propEnum.Property.Comment = "Sets the low end of the value range. Valid values: " & rangeLimits
    propEnum.Property.Tag = PropertyTagEnumeration.Generate

    propEnum = propGrid.AppendProperty(subcategoryEnum, 3, "Distribution", Me, "Distribution", "")
    propEnum.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
    propEnum.Property.Value.Look = New PropertyRadioButtonLook
    ' One row per displayed choice, as for the first addend.
    propEnum.Property.HeightMultiplier = propEnum.Property.Value.GetDisplayedValues.Length
    propEnum.Property.Comment = "Determines whether numbers have a normal or balanced distribution of values across the selected range."
    propEnum.Property.Tag = PropertyTagEnumeration.Generate

    propEnum = propGrid.AppendProperty(subcategoryEnum, 2, "Round", Me, "Round", "")
    propEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
    propEnum.Property.Value.Look = New PropertyCheckboxLook
    propEnum.Property.Comment = "Determines whether numbers are rounded down to highest value. Example: 289 becomes 200."
    propEnum.Property.Tag = PropertyTagEnumeration.Generate

  End Sub

#End Region

#Region "Xml Saving"

  ''' <summary>
  ''' Writes under the name Addend2; a Nothing writer is returned unchanged.
  ''' </summary>
  Public Function WriteProperties(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
    If Not (writer Is Nothing) Then
      writer = XmlUtilities.WriteProperties(writer, Me, "Addend2")
    End If
    Return writer
  End Function

#End Region

#Region "Xml Loading"

  ''' <summary>
  ''' Always returns True after reading the Addend2 options.
  ''' </summary>
  Public Function ReadProperties(ByVal iterator As System.Xml.XPath.XPathNodeIterator) As Boolean

    ' Read the options.
    XmlUtilities.ReadProperties(iterator, Me, "Addend2")

    ' All done here. Return the value.
    Return True

  End Function

#End Region

End Class

#End Region
