' Generates the items for an expanded-notation activity and exposes its options to a property grid
' and to XML settings. GetProperties binds the public properties to rows in one root category.
' AcquireData calls GenerateData, which draws random numbers between the low and high bounds,
' scales each by a decimal multiplier, retries on duplicates and then asks each value set to
' calculate its solution for the chosen Task. AcquireData then wraps each value set in a
' GameDataItem. WriteProperties and ReadProperties store the same properties under one element
' name, so both must keep using it.
Imports VisualHint.SmartPropertyGrid
Imports System.ComponentModel
Imports System.Globalization
Imports System.Xml
Public Class ExpandedNotationGame
    Inherits Game

    'Private Variables
    Private _numberOfQuestions As Integer = 50
    ''' <summary>
    ''' Held as free text, so it must equal one of the three display values "Words", "Expanded" or
    ''' "Place Value". GenerateData copies it onto every value set before that set calculates its
    ''' solution.
    ''' </summary>
    Private _task As String = "Words"
    ''' <summary>
    ''' The defaults give a range of 10 to 9999. GenerateData works on local copies of both bounds,
    ''' so its adjustment of the low bound never changes these fields.
    ''' </summary>
    Private _rangeHigh As Long = 9999
    Private _rangeLow As Long = 10
    Private _distribution As Enumerations.DistributionEnumeration = Enumerations.DistributionEnumeration.Normal
    ''' <summary>
    ''' Kept as a string and handed, together with 100, to AcquireDecimalMultipliers when data is
    ''' generated.
    ''' </summary>
    Private _decimalPlaces As String = 0

    'Constructors
    Public Sub New()
        ' Both are base-class settings and are set in the constructor, before the game is used.
        HasOptions = True
        OptionsFileName = "expandednotation"
    End Sub

    'Public Properties
    <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 10, 100)> Public Property NumberOfQuestions() As Integer
        Get
            Return _numberOfQuestions
        End Get
        Set(ByVal Value As Integer)
            ' The 10 to 100 bounds come from the validator attribute, which the grid applies. The
            ' setter itself accepts any value assigned in code.
            _numberOfQuestions = Value
        End Set
    End Property

    <Browsable(True), PropertyValueDisplayedAs("Words", "Expanded", "Place Value")> Public Property Task() As String
        Get
            Return _task
        End Get
        Set(ByVal Value As String)
            _task = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter does not compare this value with RangeLow. GenerateData reconciles the two bounds
    ''' through CheckMinValue before drawing numbers.
    ''' </summary>
    <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 1L, 9999999999999L)> Public Property RangeHigh() As Long
        Get
            Return _rangeHigh
        End Get
        Set(ByVal Value As Long)
            _rangeHigh = Value
        End Set
    End Property

    <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 1L, 9999999999999L)> Public Property RangeLow() As Long
        Get
            Return _rangeLow
        End Get
        Set(ByVal Value As Long)
            _rangeLow = Value
        End Set
    End Property

    ''' <summary>
    ''' The two display names map in order onto the enumeration values, and the chosen value is
    ''' passed to GetRandomLong for every draw.
    ''' </summary>
    <Browsable(True), _
     PropertyValueDisplayedAs("Normal", "Balanced")> Public Property Distribution() As Enumerations.DistributionEnumeration
        Get
            Return _distribution
        End Get
        Set(ByVal Value As Enumerations.DistributionEnumeration)
            _distribution = Value
        End Set
    End Property

    ''' <summary>
    ''' The value is edited through a custom editor and a generic type converter rather than the
    ''' grid's default text box.
    ''' </summary>
    <Browsable(True), _
   System.ComponentModel.Editor(GetType(ZallaLor.RalraBex.PropertyEditors.EditorDecimalPlaces), GetType(System.Drawing.Design.UITypeEditor)), _
   System.ComponentModel.TypeConverter(GetType(TypeConverters.ConverterGeneric))> Public Property DecimalPlaces() As String
        Get
            Return _decimalPlaces
        End Get
        Set(ByVal Value As String)
            _decimalPlaces = Value
        End Set
    End Property

    'Public Subroutines
    Public Overrides Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid)
        ' The grid is required. Without this check the first AppendRootCategory call would fail
        ' with a less specific exception.
        If (propGrid Is Nothing) Then
            Throw New ArgumentNullException("propGrid")
        End If

        Dim categoryEnum As PropertyEnumerator = Nothing
        Dim propertyEnum As PropertyEnumerator = Nothing

        'Define the number of choices presented
        categoryEnum = propGrid.AppendRootCategory(1, "Expanded Notation Options")
        categoryEnum.Property.Tag = Enumerations.PropertyTagEnumeration.Category
        propertyEnum = propGrid.AppendProperty(categoryEnum, 4, "Number of Items", Me, "NumberOfQuestions", "")
        ' The spinner feel suits the small integer range of 10 to 100.
        propertyEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
        propertyEnum.Property.Tag = Enumerations.PropertyTagEnumeration.Generate
        propertyEnum.Property.Comment = "Sets the number of generated items for the data set. Range 10 to 100."

        propertyEnum = propGrid.AppendProperty(categoryEnum, 3, "Task", Me, "Task", "")
        propertyEnum.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
        propertyEnum.Property.Value.Look = New PropertyRadioButtonLook
        ' Row height follows the number of display values, three for Task, so each radio button
        ' gets its own line.
        propertyEnum.Property.HeightMultiplier = propertyEnum.Property.Value.GetDisplayedValues.Length
        propertyEnum.Property.Tag = Enumerations.PropertyTagEnumeration.Generate
        propertyEnum.Property.Comment = "Sets the activity task."

        ' The limits are formatted with group separators in the user's culture; for example, en-US
        ' shows "1 to 9,999,999,999,999". They repeat the validator bounds on RangeHigh and
        ' RangeLow, so any change there must be made here too.
        Dim displayMinimum As String = 1.ToString("N0", CultureInfo.CurrentCulture)
        Dim displayMaximum As String = 9999999999999.ToString("N0", CultureInfo.CurrentCulture)
        Dim displayString As String = displayMinimum & " to " & displayMaximum

        propertyEnum = propGrid.AppendProperty(categoryEnum, 1, "Range High", Me, "RangeHigh", "")
        propertyEnum.Property.Comment = "Sets the high end of the value range. Valid values: " & displayString
        propertyEnum.Property.Tag = Enumerations.PropertyTagEnumeration.Generate

        propertyEnum = propGrid.AppendProperty(categoryEnum, 1, "Range Low", Me, "RangeLow", "")
        propertyEnum.Property.Comment = "Sets the low end of the value range. Valid values: " & displayString
        propertyEnum.Property.Tag = Enumerations.PropertyTagEnumeration.Generate

        propertyEnum = propGrid.AppendProperty(categoryEnum, 3, "Distribution", Me, "Distribution", "")
        propertyEnum.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
        propertyEnum.Property.Value.Look = New PropertyRadioButtonLook()
        ' Distribution has two display values, so its radio group is two lines tall.
        propertyEnum.Property.HeightMultiplier = propertyEnum.Property.Value.GetDisplayedValues.Length
        propertyEnum.Property.Comment = "Determines whether numbers have a normal or balanced distribution of values across the selected range."
        propertyEnum.Property.Tag = Enumerations.PropertyTagEnumeration.Generate

        'Decimal Places
        propertyEnum = propGrid.AppendProperty(categoryEnum, Enumerations.PropertyDataTypeEnumeration.EDecimalBox, "Decimals", Me, "DecimalPlaces", "")
        ' The Generate tag is put on this row like the other option rows, but not on the root
        ' category row.
        propertyEnum.Property.Tag = Enumerations.PropertyTagEnumeration.Generate
        propertyEnum.Property.Comment = "Sets the number of decimal places."
    End Sub

    'Public Functions
    Public Overloads Overrides Function AcquireData(ByVal activeItems As Integer) As GameDataCollection
        'This is public as some games may generate the data later in the process than generation of other games
        Dim listOfData As ExpandedNotationValueSetCollection = GenerateData(NumberOfQuestions)
        Dim data As New GameDataCollection()
        Dim valuePair As GameDataItem

        ' Each generated value set becomes one item, and only the first activeItems items are
        ' flagged Active. For example, activeItems 24 with 50 questions makes items 0 to 23 active
        ' and 24 to 49 inactive. A value at or above the count activates every item, and zero or
        ' less activates none.
        For x As Integer = 0 To listOfData.Count - 1
            valuePair = New GameDataItem()
            If x < activeItems Then
                valuePair.Active = True
            End If
            ' The expanded form becomes the answer and the plain number becomes the clue.
            valuePair.Answer = listOfData.Item(x).ExpandedSolution
            valuePair.Clue = listOfData.Item(x).NumberSolution
            data.Add(valuePair)
        Next
        Return data
    End Function

    Private Function GenerateData(ByVal numberOfItems As Integer) As ExpandedNotationValueSetCollection
        ' The flag survives from one attempt to the next. The inner scan resets it whenever
        ' earlier values exist. For the first value the scan is empty, so the flag keeps its
        ' initial False and the value is always accepted.
        Dim newDuplicate As Boolean   'This variable is the flag signifying a new duplicate item
        Dim listOfValues As New ExpandedNotationValueSetCollection()
        Dim counter2, duplicateCount As Integer
        Dim RangeLowTemp As Long = RangeLow
        Dim RangeHighTemp As Long = RangeHigh
        ' The returned array is indexed by GetDecimalCounter on each draw to choose the scale
        ' applied to the raw random number.
        Dim decimalMultipliers As Decimal() = Math.Utilities.AcquireDecimalMultipliers(DecimalPlaces, 100)
        Dim digitRanges As MyCollections.TCollection(Of Math.DigitRange)
        Dim numberOfTries As Integer
        Dim value As Decimal

        Dim valueToAdd As ExpandedNotationValueSet
        'Determine the minimum value.
        RangeLowTemp = Math.NumberSet.CheckMinValue(RangeLowTemp, RangeHighTemp)

        'Get range of possible digits available
        digitRanges = Math.Utilities.SetRanges(RangeLowTemp, RangeHighTemp)

        'Empty the existing listOfValues
        listOfValues.Clear()

        'Loop until all values are acquired.
        For counter As Integer = 0 To NumberOfQuestions - 1
            'Set the time out counter
            numberOfTries = 0
            ' Each question gets at most 1001 attempts, as numberOfTries runs from 0 to 1000
            ' before the Until test ends the loop.
            Do
                'Generate the number
                value = CDec(Math.Utilities.GetRandomLong(RangeLowTemp, RangeHighTemp, Distribution, digitRanges))
                'Set the number of decimal places
                value *= decimalMultipliers(Math.Utilities.GetDecimalCounter)

                'Check for duplicated value. If so, set the flag and exit the loop
                For counter2 = 0 To counter - 1
                    ' The comparison uses the scaled Decimal, so the same raw draw scaled by
                    ' different multipliers does not count as a duplicate.
                    If value = listOfValues.Item(counter2).Number Then
                        newDuplicate = True
                        Exit For
                    Else
                        newDuplicate = False
                    End If
                Next

                'If duplicate flag is not set, set the value and add to the collection.
                If newDuplicate = False Then
                    ' A unique value is stored at once, and Exit Do skips the timeout check and
                    ' the counter increment.
                    valueToAdd = New ExpandedNotationValueSet()
                    valueToAdd.Number = value
                    listOfValues.Add(valueToAdd)
                    'Exit the do while loop
                    Exit Do
                End If

                'After 1000 times through the loop accept the duplicated number
                If numberOfTries = 1000 Then
                    'Insert an intentionally duplicated number. 
                    valueToAdd = New ExpandedNotationValueSet()
                    ' On the 1001st attempt (numberOfTries = 1000) the duplicate is kept anyway.
                    ' The increment that follows makes the counter 1001 and ends the loop, so
                    ' every question still receives exactly one value.
                    valueToAdd.Number = value
                    listOfValues.Add(valueToAdd)
                    ' Counts accepted duplicates only, and it is the sole input to HasDuplicates
                    ' below.
                    duplicateCount += 1
                End If

                'Increment the attempted collisions
                numberOfTries += 1

            Loop Until numberOfTries > 1000
        Next

        'Calculate the solutions for all of the values
        For Each x As ExpandedNotationValueSet In listOfValues
            ' Task is assigned before CalculateSolution runs, and every value set gets the same
            ' task.
            x.Task = Task
            x.CalculateSolution()
        Next

        ' HasDuplicates is set on every run, so a clean regeneration clears a flag left by an
        ' earlier one.
        If duplicateCount > 0 Then
            Me.HasDuplicates = True
        Else
            Me.HasDuplicates = False
        End If
        Return listOfValues
    End Function

    Public Overrides Function WriteProperties(ByVal writer As System.Xml.XmlTextWriter) As XmlTextWriter
        ' A null writer is returned as it came, and nothing is written.
        If (Not writer Is Nothing) Then
            writer.WriteStartElement("ExpandedNotationOptions", "http://www.bingo-publisher.example")
            ' The property values go inside the enclosing element opened above. The writer that
            ' comes back is the one returned to the caller.
            writer = XmlUtilities.WriteProperties(writer, Me, String.Empty)
            writer.WriteEndElement()
        End If
        Return writer
    End Function

    Public Overrides Sub ReadProperties(ByVal iterator As XPath.XPathNodeIterator)
        ' The element name must match the one written in WriteProperties, or saved options will
        ' not be found.
        XmlUtilities.ReadProperties(iterator, Me, "ExpandedNotationOptions")
    End Sub
End Class
