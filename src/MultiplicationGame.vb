' Produces multiplication questions: AcquireData asks GenerateData for NumberOfQuestions groups of
' two numbers, drawn from the ranges and distributions held by Multiplicand and Multiplier,
' retried against duplicates, then formatted and multiplied into a solution, and turns each group
' into a GameDataItem with a clue and answer. The same settings are edited in a property grid and
' stored as XML, the game's own values plus both operand objects nested inside one
' MultiplicationOptions element. GenerateData sets HasDuplicates when a question could not be made
' unique.
Option Explicit On

Imports System.Xml
Imports System.Xml.XPath
Imports VisualHint.SmartPropertyGrid
Imports System.ComponentModel
Imports ZallaLor.RalraBex.Enumerations
Imports ZallaLor.RalraBex.MyCollections

Public Class MultiplicationGame
    Inherits Game

#Region "Private Members"

    ''' <summary>
    ''' The default of 50 lies inside the 10 to 100 range the grid validator enforces.
    ''' </summary>
    Private _numberOfQuestions As Integer = 50
    ''' <summary>
    ''' Each game owns its operand settings; replacing them through the properties below changes
    ''' what GenerateData, the grid and the XML use.
    ''' </summary>
    Private _multiplicand As New BasicMultiplicationMultiplicand
    Private _multiplier As New BasicMultiplicationMultiplier

#End Region

#Region "Public Access"

    <PropertyValidator(GetType(PropertyValidatorMinMax), 10, 100), Browsable(True)> _
    Public Property NumberOfQuestions() As Integer
        Get
            Return _numberOfQuestions
        End Get
        Set(ByVal Value As Integer)
            _numberOfQuestions = Value
        End Set
    End Property

    Public Property Multiplicand() As BasicMultiplicationMultiplicand
        Get
            Return _multiplicand
        End Get
        Set(ByVal Value As BasicMultiplicationMultiplicand)
            _multiplicand = Value
        End Set
    End Property

    Public Property Multiplier() As BasicMultiplicationMultiplier
        Get
            Return _multiplier
        End Get
        Set(ByVal Value As BasicMultiplicationMultiplier)
            _multiplier = Value
        End Set
    End Property

#End Region

#Region "Base Class Overrides"

    ''' <summary>
    ''' Builds a root category and a spin-edit row for the question count, then has each operand add
    ''' its own subcategory under the same root, so all settings appear grouped.
    ''' </summary>
    Public Overrides Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid)

        If propGrid Is Nothing Then
            Throw New ArgumentNullException("propGrid")
        End If

        Dim rootEnum As PropertyEnumerator = Nothing
        Dim propEnum As PropertyEnumerator = Nothing

        rootEnum = propGrid.AppendRootCategory(1, "Basic Multiplication Options")
        ' The root row is tagged Category, while the value rows are tagged Generate.
        rootEnum.Property.Tag = PropertyTagEnumeration.Category

        propEnum = propGrid.AppendProperty(rootEnum, 4, "Number of Items", Me, "NumberOfQuestions", "")
        propEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
        propEnum.Property.Tag = PropertyTagEnumeration.Generate
        propEnum.Property.Comment = "Sets the number of generated items for the data set. Range 10 to 100."

        Multiplicand.GetProperties(propGrid, rootEnum, "Multiplicand")
        Multiplier.GetProperties(propGrid, rootEnum, "Multiplier")

    End Sub

    ''' <summary>
    ''' Creates new instance
    ''' </summary>
    Public Sub New()
        HasOptions = True
        OptionsFileName = "multiplication"
    End Sub

    ''' <summary>
    ''' Acquires and formats data for bingo
    ''' </summary>
    ''' <param name="activeItems">Indicates how many items should be pre-flagged active</param>
    Public Overrides Function AcquireData(ByVal activeItems As Integer) As GameDataCollection

        ' GenerateData makes exactly NumberOfQuestions groups, so the collection gets that many
        ' items; with no groups the loop never runs and an empty collection is returned.
        Dim numSet As Math.NumberSet = Me.GenerateData(NumberOfQuestions)
        Dim col As New GameDataCollection
        Dim item As GameDataItem
        Dim clue As String

        Dim opString As String = " " & My.Resources.Resources.SymbolMultiplication & " "
        Dim symbolString As String = " ="

        Dim len As Integer = numSet.Groups.Count - 1
        Dim i As Integer
        For i = 0 To len
            item = New GameDataItem
            ' Items whose index is below activeItems start active: with activeItems 5, items 0 to
            ' 4 are active; zero or a negative value leaves all inactive.
            If i < activeItems Then
                item.Active = True
            End If
            item.Answer = numSet.Groups(i).Solution.FormattedValue
            ' The clue is the first number, the spaced resource symbol, the second number and "
            ' =", e.g. 7 and 8 give "7", symbol, "8 =" with answer "56".
            clue = numSet.Groups(i).Numbers(0).FormattedValue & opString & _
                   numSet.Groups(i).Numbers(1).FormattedValue & symbolString
            item.Clue = clue
            col.Add(item)
        Next

        Return col

    End Function

#End Region

#Region "General Methods"

    ''' <summary>
    ''' Returns a number set of numbers for the Multiplication class of operations.
    ''' </summary>
    ''' <param name="numberOfItems">Number of items in the set of numbers</param>
    Private Function GenerateData(ByVal numberOfItems As Integer) As Math.NumberSet

        Dim leftSideRanges As TCollection(Of ZallaLor.RalraBex.Math.DigitRange)
        Dim rightSideRanges As TCollection(Of ZallaLor.RalraBex.Math.DigitRange)
        Dim leftSideDist As DistributionEnumeration
        Dim rightSideDist As DistributionEnumeration
        Dim duplicateQuestions As Integer
        Dim loopCounter As Integer
        Dim groupCounter As Integer
        Dim group As ZallaLor.RalraBex.Math.NumberGroup
        Dim numCounter As Integer
        Dim leftNumber As ZallaLor.RalraBex.Math.Number
        Dim rightNumber As ZallaLor.RalraBex.Math.Number
        Dim templateGroup As ZallaLor.RalraBex.Math.NumberGroup

        'Set up the data set
        Dim numberSet As New ZallaLor.RalraBex.Math.NumberSet
        ' Every group is created up front with two empty numbers so the later loop can fill them
        ' at positions 0 and 1.
        For groupCounter = 0 To numberOfItems - 1
            templateGroup = New ZallaLor.RalraBex.Math.NumberGroup
            'Add two numbers
            leftNumber = New ZallaLor.RalraBex.Math.Number
            templateGroup.Numbers.Add(leftNumber)
            rightNumber = New ZallaLor.RalraBex.Math.Number
            templateGroup.Numbers.Add(rightNumber)
            numberSet.Groups.Add(templateGroup)
        Next

        'Set up the values
        Dim lowerLeftSideValue As Long = Multiplicand.RangeLow
        Dim lowerRightSideValue As Long = Multiplier.RangeLow
        Dim upperLeftSideValue As Long = Multiplicand.RangeHigh
        Dim upperRightSideValue As Long = Multiplier.RangeHigh
        leftSideDist = Multiplicand.Distribution
        rightSideDist = Multiplier.Distribution

        'Check for underlaps
        lowerLeftSideValue = Math.NumberSet.CheckMinValue(lowerLeftSideValue, upperLeftSideValue)
        lowerRightSideValue = Math.NumberSet.CheckMinValue(lowerRightSideValue, upperRightSideValue)

        'Create the digit ranges
        leftSideRanges = Math.Utilities.SetRanges(lowerLeftSideValue, upperLeftSideValue)
        rightSideRanges = Math.Utilities.SetRanges(lowerRightSideValue, upperRightSideValue)

        'Now loop through the numbers and generate the values
        For Each group In numberSet.Groups
            leftNumber = group.Numbers(0)
            rightNumber = group.Numbers(1)
            'Check for existing question and retry if necessary
            loopCounter = 0
            ' Each pass draws a fresh pair; loopCounter runs from 0 to 1000, so at most 1001 pairs
            ' are tried, and only if the try at count 1000 is still a duplicate is the question
            ' counted and kept as drawn.
            Do
                leftNumber.GeneratedValue = Math.Utilities.GetRandomLong(lowerLeftSideValue, _
                                                                         upperLeftSideValue, _
                                                                         leftSideDist, _
                                                                         leftSideRanges)
                rightNumber.GeneratedValue = Math.Utilities.GetRandomLong(lowerRightSideValue, _
                                                                        upperRightSideValue, _
                                                                        rightSideDist, _
                                                                        rightSideRanges)
                ' numCounter is the index of the current group, starting at the Integer default of
                ' 0 and rising by one after each group.
                If numberSet.CheckForDuplicates(numCounter, group) Then
                    If loopCounter = 1000 Then
                        duplicateQuestions += 1
                    End If
                Else
                    Exit Do
                End If
                loopCounter += 1
            Loop Until loopCounter > 1000
            numCounter += 1
            'finished generating. Now format and calculate the solution
            FormatNumbers(group)
            CalculateSolution(group)
        Next

        'Now deal with duplicate questions
        If duplicateQuestions > 0 Then
            HasDuplicates = True
        Else
            HasDuplicates = False
        End If

        Return numberSet

    End Function

    Private Sub FormatNumbers(ByVal numberGroup As ZallaLor.RalraBex.Math.NumberGroup)

        ' Copies the drawn value unchanged into ModifiedValue with rounding and currency off and
        ' decimal padding on, the same for both numbers.
        numberGroup.Numbers(0).ModifiedValue = numberGroup.Numbers(0).GeneratedValue
        numberGroup.Numbers(0).Rounded = False
        numberGroup.Numbers(0).DecimalPadding = True
        numberGroup.Numbers(0).Currency = False
        numberGroup.Numbers(0).SetDecimalFormatting()

        numberGroup.Numbers(1).ModifiedValue = numberGroup.Numbers(1).GeneratedValue
        numberGroup.Numbers(1).Rounded = False
        numberGroup.Numbers(1).DecimalPadding = True
        numberGroup.Numbers(1).Currency = False
        numberGroup.Numbers(1).SetDecimalFormatting()

    End Sub

    Private Sub CalculateSolution(ByVal numberGroup As ZallaLor.RalraBex.Math.NumberGroup)

        Dim left As ZallaLor.RalraBex.Math.Number = numberGroup.Numbers(0)
        Dim right As ZallaLor.RalraBex.Math.Number = numberGroup.Numbers(1)

        ' The product of the two decimal values, e.g. 7 times 8 giving 56, becomes the solution
        ' before it is formatted.
        numberGroup.Solution.DecimalValue = left.DecimalValue * right.DecimalValue
        numberGroup.Solution.SetFormatting()

    End Sub

#End Region

#Region "XML I/O"

    Public Overrides Function WriteProperties(ByVal writer As XmlTextWriter) As XmlTextWriter

        If Not writer Is Nothing Then
            ' The game's own properties and both operand elements are written inside this one
            ' element, which ReadProperties finds again by the same name and namespace.
            writer.WriteStartElement("MultiplicationOptions", "http://www.zallalor.com")
            writer = XmlUtilities.WriteProperties(writer, Me, String.Empty)
            writer = Multiplicand.WriteProperties(writer)
            writer = Multiplier.WriteProperties(writer)
            writer.WriteEndElement()
        End If
        Return writer

    End Function

    Public Overrides Sub ReadProperties(ByVal iterator As XPathNodeIterator)

        XmlUtilities.ReadProperties(iterator, Me, "MultiplicationOptions")

        ' Selects the MultiplicationOptions child of the current node; MoveNext positions on the
        ' first match before the operand readers use it.
        Dim optionsIterator As XPathNodeIterator = iterator.Current.SelectChildren("MultiplicationOptions", "http://www.zallalor.com")

        optionsIterator.MoveNext()
        ' The clone is handed to both operand readers, which look up "Multiplicand" and
        ' "Multiplier" by name, while optionsIterator itself stays where it is.
        Dim iterateClone As XPathNodeIterator = optionsIterator.Clone
        Multiplicand.ReadProperties(iterateClone)
        Multiplier.ReadProperties(iterateClone)

    End Sub

#End Region

End Class
