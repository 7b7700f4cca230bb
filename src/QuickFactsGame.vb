' Builds arithmetic fact drills. QuickFactsGame holds the options edited in a property grid and
' turns them into a collection of QuickFactsValueSet items. It hands those items out as
' GameDataItem clues and answers. AcquireData calls GenerateData, which picks one operation per
' item from the list GetSelectedOperationArray expands from the combined Operation setting, draws
' operands from the pipe-delimited FirstValue and SecondValue lists, and redraws duplicates. Each
' value set then computes its own solution before formatting its question text. The options are
' written to and read from XML under a QuickFactsOptions element.
Imports System.Xml
Imports System.Xml.XPath
Imports System.Drawing.Design
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports ZallaLor.RalraBex.Enumerations
Imports VisualHint.SmartPropertyGrid

''' <summary>
''' The setters check nothing, so the 10 to 100 limit on NumberOfQuestions rests on the grid's
''' validator attribute. Generation reads the current values each time AcquireData runs.
''' </summary>
Public Class QuickFactsGame : Inherits Game

#Region "Public Properties"

    Private _numberOfQuestions As Integer = 50
    <Browsable(True), PropertyValidatorAttribute(GetType(PropertyValidatorMinMax), 10, 100)>
    Public Property NumberOfQuestions() As Integer
        Get
            Return _numberOfQuestions
        End Get
        Set(ByVal value As Integer)
            _numberOfQuestions = value
        End Set
    End Property

    Private _operation As QuickFactsOperationEnumerations = QuickFactsOperationEnumerations.Addition
    ''' <summary>
    ''' The stored value is one QuickFactsOperationEnumerations member, and
    ''' GetSelectedOperationArray maps each combined member back to its single operations.
    ''' </summary>
    <Browsable(True), PropertyValueDisplayedAs(New String() {"Addition", "Subtraction", "Multiplication", "Division"})> _
    Public Property Operation() As QuickFactsOperationEnumerations
        Get
            Return _operation
        End Get
        Set(ByVal value As QuickFactsOperationEnumerations)
            _operation = value
        End Set
    End Property

    ''' <summary>
    ''' GenerateData feeds this list to GetRandomIntegerArray for addition, multiplication and
    ''' division, and to GetLimitedValuesArray for subtraction. Every piece must therefore convert
    ''' to an Integer.
    ''' </summary>
    Private _firstValue As String = "1|2|3|4|5|6|7|8|9"
    <Browsable(True), _
    Editor(GetType(PropertyEditors.EditorQuickFacts), GetType(UITypeEditor)), _
    TypeConverter(GetType(TypeConverters.ConverterGeneric))> _
    Public Property FirstValue() As String
        Get
            Return _firstValue
        End Get
        Set(ByVal value As String)
            _firstValue = value
        End Set
    End Property

    ''' <summary>
    ''' For division this list supplies the divisor, so a 0 here makes the dividend 0 and the
    ''' solution 0.
    ''' </summary>
    Private _secondValue As String = "1|2|3|4|5|6|7|8|9"
    <Browsable(True), _
    Editor(GetType(PropertyEditors.EditorQuickFacts), GetType(UITypeEditor)), _
    TypeConverter(GetType(TypeConverters.ConverterGeneric))> _
    Public Property SecondValue() As String
        Get
            Return _secondValue
        End Get
        Set(ByVal value As String)
            _secondValue = value
        End Set
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' The strings passed with Me name the properties that each row edits, so renaming a property
    ''' means changing its string here too. All four rows are tagged Generate.
    ''' </summary>
    Public Overrides Sub GetProperties(ByVal propGrid As PropertyGrid)
        If propGrid Is Nothing Then
            Throw New ArgumentNullException("propGrid")
        End If

        ' Declare a category enumerator.
        Dim catEnum As PropertyEnumerator = Nothing

        ' Declare a property enumerator.
        Dim enumerator As PropertyEnumerator = Nothing

        ' Set the root category.
        catEnum = propGrid.AppendRootCategory(1, "Quick Facts Options")

        ' Associate the object with the catEnum object.
        catEnum.Property.Tag = PropertyTagEnumeration.Category

        'Set Number of Questions property
        enumerator = propGrid.AppendProperty(catEnum, 4, "Number of Items", Me, "NumberOfQuestions", String.Empty)
        enumerator.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
        enumerator.Property.Tag = PropertyTagEnumeration.Generate
        enumerator.Property.Comment = "Sets the number of generated items for the data set. Range 10 to 100."

        'Set Operation Property
        enumerator = propGrid.AppendProperty(catEnum, 2, "Operation", Me, "Operation", String.Empty)
        enumerator.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        enumerator.Property.Value.Look = New PropertyCheckboxLook()
        ' One line per displayed operation name, so each of the four checkboxes gets its own line.
        enumerator.Property.HeightMultiplier = enumerator.Property.Value.GetDisplayedValues.Length
        enumerator.Property.Tag = PropertyTagEnumeration.Generate
        enumerator.Property.Comment = "Sets the operations. " & _
         "NOTE: If no operations are selected, the activity will default to the addition operation."

        'Set First Value property
        enumerator = propGrid.AppendProperty(catEnum, 1, "First Value", Me, "FirstValue", String.Empty)
        enumerator.Property.Tag = PropertyTagEnumeration.Generate
        enumerator.Property.Comment = "Specifies the range of first values."


        'Set Second Value Property
        enumerator = propGrid.AppendProperty(catEnum, 1, "Second Value", Me, "SecondValue", String.Empty)
        enumerator.Property.Tag = PropertyTagEnumeration.Generate
        enumerator.Property.Comment = "Specifies the range of second values."

    End Sub

    Public Sub New()
        MyBase.New()
        Me.HasOptions = True
        Me.OptionsFileName = "quickfacts"
    End Sub

    ''' <summary>
    ''' The first activeItems items are marked Active and the rest are left unset; for example, 50
    ''' items with activeItems 24 activates items 0 to 23. GenerateData returns Nothing only for an
    ''' empty operation list, which GetSelectedOperationArray's Addition fallback rules out.
    ''' </summary>
    Public Overrides Function AcquireData(ByVal activeItems As Integer) As GameDataCollection

        Dim qfValueSetCol As QuickFactsValueSetCollection = GenerateData(Me.NumberOfQuestions)

        Dim gameData As New GameDataCollection
        Dim gameDataItem As GameDataItem
        For i As Integer = 0 To qfValueSetCol.Count - 1
            gameDataItem = New GameDataItem
            If i < activeItems Then gameDataItem.Active = True
            gameDataItem.Answer = qfValueSetCol(i).Answer
            gameDataItem.Clue = qfValueSetCol(i).Question
            gameData.Add(gameDataItem)
        Next

        Return gameData

    End Function
    ''' <summary>
    ''' Each outer pass adds exactly one value set, so earlier items can be indexed by position
    ''' during the duplicate check. A candidate matching an earlier item is redrawn, up to 1001
    ''' tries. After that it is kept anyway and counted, which sets HasDuplicates.
    ''' </summary>
    Private Function GenerateData(ByVal numberOfItems As Integer) As QuickFactsValueSetCollection
        Dim qfValueSetCol As New QuickFactsValueSetCollection
        Dim qfValueSet As QuickFactsValueSet
        Dim random As New System.Random
        Dim intArray1() As Integer
        Dim intArray2() As Integer
        Dim duplicateItem As Boolean
        Dim loopCount As Integer
        Dim duplicateCounter As Integer
        Dim randomIndex As Integer
        Dim operation As QuickFactsOperationEnumeration
        Dim intValue1, intValue2 As Integer
        Dim operationArray As ArrayList = GetSelectedOperationArray()
        If operationArray.Count = 0 Then Return Nothing
        ' Pools of operands drawn from the pipe-delimited lists. The random.Next(100) picks below
        ' index 0 to 99 into them, so each pool must hold at least 100 entries.
        intArray1 = Math.Utilities.GetRandomIntegerArray(Me.FirstValue, 100)
        intArray2 = Math.Utilities.GetRandomIntegerArray(Me.SecondValue, 100)

        qfValueSetCol.Clear()

        For i As Integer = 0 To numberOfItems - 1
            loopCount = 0
            Do
                randomIndex = Math.Utilities.GetRandomInteger(0, operationArray.Count)
                operation = operationArray(randomIndex)

                Select Case operation
                    Case QuickFactsOperationEnumeration.Addition
                        randomIndex = random.Next(100)
                        intValue1 = intArray1(randomIndex)
                        randomIndex = random.Next(100)
                        intValue2 = intArray2(randomIndex)
                    Case QuickFactsOperationEnumeration.Subtraction
                        ' Subtraction shuffles both lists and takes the first pair, in shuffled
                        ' order, whose first value is at least the second, so the difference is
                        ' not negative when such a pair exists. With both lists 1 to 9, a first
                        ' value of 1 pairs only with 1. If no pair qualifies, the last values
                        ' visited remain.
                        Dim firstValues As Integer() = Me.GetLimitedValuesArray(Me.FirstValue)
                        Dim secondValues As Integer() = Me.GetLimitedValuesArray(Me.SecondValue)
                        For i1 As Integer = 0 To firstValues.Length - 1
                            intValue1 = firstValues(i1)
                            For i2 As Integer = 0 To secondValues.Length - 1
                                intValue2 = secondValues(i2)
                                If intValue1 >= intValue2 Then Exit For
                            Next
                            If intValue1 >= intValue2 Then Exit For
                        Next
                    Case QuickFactsOperationEnumeration.Multiplication
                        randomIndex = random.Next(100)
                        intValue1 = intArray1(randomIndex)
                        randomIndex = random.Next(100)
                        intValue2 = intArray2(randomIndex)
                    ' The dividend is the product of both draws, so the quotient is exact and
                    ' equals the first draw: drawing 6 and 4 gives 24 ÷ 4 = 6.
                    Case QuickFactsOperationEnumeration.Division
                        randomIndex = random.Next(100)
                        intValue1 = intArray1(randomIndex)
                        randomIndex = random.Next(100)
                        intValue2 = intArray2(randomIndex)
                        intValue1 *= intValue2
                End Select

                'Check for duplicates
                For i1 As Integer = 0 To i - 1
                    If intValue1 = qfValueSetCol.Item(i1).FirstValue And _
                    intValue2 = qfValueSetCol.Item(i1).SecondValue And _
                    operation = qfValueSetCol.Item(i1).Operation Then
                        duplicateItem = True
                        Exit For
                    End If
                    duplicateItem = False
                Next
                If Not duplicateItem Then
                    qfValueSet = New QuickFactsValueSet
                    qfValueSet.FirstValue = intValue1
                    qfValueSet.SecondValue = intValue2
                    qfValueSet.Operation = operation
                    qfValueSetCol.Add(qfValueSet)
                    Exit Do
                Else
                    ' On the 1001st attempt the duplicate is kept rather than leaving the slot
                    ' empty, and duplicateCounter records it.
                    If loopCount = 1000 Then
                        qfValueSet = New QuickFactsValueSet
                        qfValueSet.FirstValue = intValue1
                        qfValueSet.SecondValue = intValue2
                        qfValueSet.Operation = operation
                        qfValueSetCol.Add(qfValueSet)
                        duplicateCounter += 1
                    End If
                End If
                loopCount += 1
            Loop While loopCount <= 1000
        Next

        If duplicateCounter > 0 Then
            Me.HasDuplicates = True
        Else
            Me.HasDuplicates = False
        End If

        ' Solutions come first because FormatQuestion copies Solution into Answer.
        For Each qfValueSet In qfValueSetCol
            qfValueSet.CalculateSolution()
            qfValueSet.FormatQuestion()
        Next

        Return qfValueSetCol

    End Function
    ''' <summary>
    ''' Each Select adds its single operation when the combined setting includes it, giving a fixed
    ''' order of Addition, Subtraction, Multiplication, Division. Addition_Subtraction_And_Division,
    ''' for example, gives Addition, Subtraction, Division. A value no case covers falls back to
    ''' Addition, matching the grid note.
    ''' </summary>
    Private Function GetSelectedOperationArray() As ArrayList
        Dim operationArray As New ArrayList


        Select Case Me.Operation
            Case QuickFactsOperationEnumerations.Addition, _
                QuickFactsOperationEnumerations.Addition_And_Subtraction, _
                QuickFactsOperationEnumerations.Addition_And_Multiplication, _
                QuickFactsOperationEnumerations.Addition_And_Division, _
                QuickFactsOperationEnumerations.Addition_Subtraction_And_Multiplication, _
                QuickFactsOperationEnumerations.Addition_Subtraction_And_Division, _
                QuickFactsOperationEnumerations.Addition_Multiplication_And_Division, _
                QuickFactsOperationEnumerations.All_Operations
                operationArray.Add(QuickFactsOperationEnumeration.Addition)
        End Select
        Select Case Me.Operation
            Case QuickFactsOperationEnumerations.Subtraction, _
                QuickFactsOperationEnumerations.Addition_And_Subtraction, _
                QuickFactsOperationEnumerations.Subtraction_And_Multiplication, _
                QuickFactsOperationEnumerations.Subtraction_And_Division, _
                QuickFactsOperationEnumerations.Addition_Subtraction_And_Multiplication, _
                QuickFactsOperationEnumerations.Addition_Subtraction_And_Division, _
                QuickFactsOperationEnumerations.Subtraction_Multiplication_And_Division, _
                QuickFactsOperationEnumerations.All_Operations
                operationArray.Add(QuickFactsOperationEnumeration.Subtraction)
        End Select
        Select Case Me.Operation
            Case QuickFactsOperationEnumerations.Multiplication, _
                QuickFactsOperationEnumerations.Addition_And_Multiplication, _
                QuickFactsOperationEnumerations.Subtraction_And_Multiplication, _
                QuickFactsOperationEnumerations.Multiplication_And_Division, _
                QuickFactsOperationEnumerations.Addition_Subtraction_And_Multiplication, _
                QuickFactsOperationEnumerations.Addition_Multiplication_And_Division, _
                QuickFactsOperationEnumerations.Subtraction_Multiplication_And_Division, _
                QuickFactsOperationEnumerations.All_Operations
                operationArray.Add(QuickFactsOperationEnumeration.Multiplication)
        End Select
        Select Case Me.Operation
            Case QuickFactsOperationEnumerations.Division, _
                QuickFactsOperationEnumerations.Addition_And_Division, _
                QuickFactsOperationEnumerations.Subtraction_And_Division, _
                QuickFactsOperationEnumerations.Multiplication_And_Division, _
                QuickFactsOperationEnumerations.Addition_Subtraction_And_Division, _
                QuickFactsOperationEnumerations.Addition_Multiplication_And_Division, _
                QuickFactsOperationEnumerations.Subtraction_Multiplication_And_Division, _
                QuickFactsOperationEnumerations.All_Operations
                operationArray.Add(QuickFactsOperationEnumeration.Division)
        End Select

        If operationArray.Count = 0 Then operationArray.Add(QuickFactsOperationEnumeration.Addition)

        Return operationArray
    End Function
    ''' <summary>
    ''' Splits on the pipe and returns the values in the order given by GetScrambledIntegers. Each
    ''' string piece is converted implicitly to Integer on assignment, so a non-numeric piece
    ''' throws.
    ''' </summary>
    Private Shared Function GetLimitedValuesArray(ByVal valuesString As String) As Integer()
        Dim delimitedArray As String()
        Dim delimiter As Char = "|"

        delimitedArray = valuesString.Split(delimiter)

        Dim intArrayLength As Integer = delimitedArray.Length
        Dim intArray(intArrayLength - 1) As Integer

        Dim scrambledIndexes As MyCollections.TCollection(Of Integer) = Math.Utilities.GetScrambledIntegers(intArrayLength)

        For i As Integer = 0 To intArray.Length - 1
            intArray(i) = delimitedArray(scrambledIndexes.Item(i))
        Next

        Return intArray

    End Function
    ''' <summary>
    ''' The QuickFactsOptions element name must match the one ReadProperties looks for. A Nothing
    ''' writer is returned unchanged.
    ''' </summary>
    Public Overrides Function WriteProperties(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
        If Not writer Is Nothing Then
            writer.WriteStartElement("QuickFactsOptions", "http://www.bingo-options.example")
            writer = XmlUtilities.WriteProperties(writer, Me, String.Empty)
            writer.WriteEndElement()
        End If

        Return writer
    End Function
    Public Overrides Sub ReadProperties(ByVal iterator As XPathNodeIterator)
        XmlUtilities.ReadProperties(iterator, Me, "QuickFactsOptions")
    End Sub

#End Region

End Class

''' <summary>
''' GenerateData sets the two operands and the operation. CalculateSolution and FormatQuestion then
''' derive Solution, Question and Answer, in that order.
''' </summary>
Public Class QuickFactsValueSet : Implements ICloneable, IDisposable

#Region "Variables"

    Private _operation As QuickFactsOperationEnumeration
    Private _firstValue As Integer
    Private _secondValue As Integer
    Private _solution As Integer
    Private _question As String = String.Empty
    Private _answer As String = String.Empty

#End Region

#Region "Public Properties"

    Public Property Operation() As QuickFactsOperationEnumeration
        Get
            Return _operation
        End Get
        Set(ByVal value As QuickFactsOperationEnumeration)
            _operation = value
        End Set
    End Property

    Public Property FirstValue() As Integer
        Get
            Return _firstValue
        End Get
        Set(ByVal value As Integer)
            _firstValue = value
        End Set
    End Property

    Public Property SecondValue() As Integer
        Get
            Return _secondValue
        End Get
        Set(ByVal value As Integer)
            _secondValue = value
        End Set
    End Property

    Public Property Solution() As Integer
        Get
            Return _solution
        End Get
        Set(ByVal value As Integer)
            _solution = value
        End Set
    End Property

    Public Property Question() As String
        Get
            Return _question
        End Get
        Set(ByVal value As String)
            _question = value
        End Set
    End Property

    Public Property Answer() As String
        Get
            Return Me._answer
        End Get
        Set(ByVal value As String)
            _answer = value
        End Set
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Integer arithmetic, where division uses \ and so truncates. A zero operand gives 0 instead
    ''' of a divide error: 24 and 4 give 6, while 7 and 0 give 0.
    ''' </summary>
    Public Sub CalculateSolution()
        Select Case Operation
            Case QuickFactsOperationEnumeration.Addition
                Me.Solution = FirstValue + SecondValue
            Case QuickFactsOperationEnumeration.Subtraction
                Me.Solution = FirstValue - SecondValue
            Case QuickFactsOperationEnumeration.Multiplication
                Me.Solution = FirstValue * SecondValue
            Case QuickFactsOperationEnumeration.Division
                If FirstValue = 0 Or SecondValue = 0 Then
                    Me.Solution = 0
                Else
                    Me.Solution = FirstValue \ SecondValue
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Builds text such as "7 + 5 =" and copies Solution into Answer by implicit conversion to
    ''' String. Without a prior CalculateSolution, Answer reads "0".
    ''' </summary>
    Public Sub FormatQuestion()
        Me.Question = FirstValue & " " & GetOperatorSymbol() & " " & _
         SecondValue & " ="
        Me.Answer = Solution
    End Sub
    ''' <summary>
    ''' The multiplication and division signs come from the project resources. An operation outside
    ''' the four cases gets an empty symbol.
    ''' </summary>
    Private Function GetOperatorSymbol() As String
        Select Case Me.Operation
            Case QuickFactsOperationEnumeration.Addition
                Return "+"
            Case QuickFactsOperationEnumeration.Subtraction
                Return "-"
            Case QuickFactsOperationEnumeration.Multiplication
                Return My.Resources.SymbolMultiplication
            Case QuickFactsOperationEnumeration.Division
                Return My.Resources.SymbolDivision
            Case Else
                Return String.Empty
        End Select
    End Function
    ''' <summary>
    ''' Shallow copy; every field is a value type or an immutable String, so the copy shares no
    ''' mutable state.
    ''' </summary>
    Public Function Clone() As System.Object Implements System.ICloneable.Clone

        Return Me.MemberwiseClone
    End Function
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Nothing is released; the call only records that disposal happened.
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region

End Class

''' <summary>
''' Dispose disposes each non-Nothing item and then empties the collection. A repeated call only
''' sets the flag again.
''' </summary>
Public Class QuickFactsValueSetCollection : Inherits Collection(Of QuickFactsValueSet) : Implements IDisposable

    Private disposedValue As Boolean = False        ' To detect redundant calls

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                For Each valueSet As QuickFactsValueSet In Me
                    If Not valueSet Is Nothing Then valueSet.Dispose()
                Next
                Me.Clear()
            End If

        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
