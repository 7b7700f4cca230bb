Namespace Enumerations

    ''' <summary>
    ''' How random values spread over a range: Normal draws evenly over the range, the second
    ''' member (shown as "Balanced") spreads them evenly over the digit-count bands.
    ''' </summary>
    Public Enum DistributionEnumeration
        Normal = 0
        Balanced = 1
    End Enum

    ''' <summary>
    ''' Decimal places of a rounded answer: the value plus one.
    ''' </summary>
    Public Enum DecimalRoundingEnumeration
        RoundTo1 = 0
        RoundTo2 = 1
        RoundTo3 = 2
        RoundTo4 = 3
        RoundTo5 = 4
        RoundTo6 = 5
    End Enum

    ''' <summary>
    ''' A single operation of one quick fact.
    ''' </summary>
    Public Enum QuickFactsOperationEnumeration
        Addition = 1
        Subtraction = 2
        Multiplication = 4
        Division = 8
    End Enum

    ''' <summary>
    ''' The operations chosen for a quick facts game, combined as flags.
    ''' </summary>
    <Flags()> _
    Public Enum QuickFactsOperationEnumerations
        Addition = 1
        Subtraction = 2
        Multiplication = 4
        Division = 8
        Addition_And_Subtraction = 3
        Addition_And_Multiplication = 5
        Addition_And_Division = 9
        Subtraction_And_Multiplication = 6
        Subtraction_And_Division = 10
        Multiplication_And_Division = 12
        Addition_Subtraction_And_Multiplication = 7
        Addition_Subtraction_And_Division = 11
        Addition_Multiplication_And_Division = 13
        Subtraction_Multiplication_And_Division = 14
        All_Operations = 15
    End Enum

    ''' <summary>
    ''' What a property grid row asks of the view when its value changes.
    ''' </summary>
    Public Enum PropertyTagEnumeration
        Category = 0
        Generate = 1
        Refresh = 2
    End Enum

    Public Enum PropertyCategoryEnumeration
        [Option] = 1
    End Enum

    ''' <summary>
    ''' Property grid row ids by the kind of value a row edits.
    ''' </summary>
    Public Enum PropertyDataTypeEnumeration
        Int64 = 1
        [Boolean] = 2
        EnumDistribution = 3
        Int32 = 4
        EDecimalBox = 8001
    End Enum

    ''' <summary>
    ''' Property grid row ids by the editor a row uses.
    ''' </summary>
    Public Enum PropertyIdEnumeration
        Text = 1
        CheckBox = 2
        RadioButton = 3
        UpDown = 4
        CardSheets = 5
        Font = 6
        Currency = 8
    End Enum

    Public Enum VisibleElementEnumeration
        Answers = 0
        Pictures = 1
        Clues = 2
    End Enum

    Public Enum NumberingEnumeration
        None = 0
        Sheet = 1
        Continuous = 2
    End Enum

End Namespace
