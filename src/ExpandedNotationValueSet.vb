Imports System.Collections.ObjectModel
Imports System.Globalization

''' <summary>
''' Holds one expanded-notation number. NumberSolution (the clue) and ExpandedSolution (the
''' answer) are derived values, refreshed by CalculateSolution after Number and Task are set.
''' Task "Words" gives the number in words ("one thousand two hundred thirty-four"), "Expanded"
''' the sum of its place values ("1,000 + 200 + 30 + 4") and "Place Value" its digits by place
''' ("1 thousand + 2 hundreds + 3 tens + 4 ones").
''' </summary>
Public Class ExpandedNotationValueSet : Implements ICloneable, IDisposable

#Region "Variables"

    ''' <summary>
    ''' Decimal keeps the scale it was given, so 5.0 and 5.00 stay distinct here, and
    ''' CalculateSolution reads that scale back.
    ''' </summary>
    Private _number As Decimal
    ''' <summary>
    ''' Any Task other than "Expanded" or "Place Value" falls to the Case Else branch and gives the
    ''' number in words.
    ''' </summary>
    Private _task As String = "Words"
    ''' <summary>
    ''' This and NumberSolution stay as they are when Number or Task change, until CalculateSolution
    ''' is called again.
    ''' </summary>
    Private _expandedSolution As String = String.Empty
    Private _numberSolution As String = String.Empty

    ''' <summary>
    ''' Indexed by value, covering 0 to 19 whole, and also used for the hundreds digit.
    ''' </summary>
    Private Shared ReadOnly Ones As String() = {"zero", "one", "two", "three", "four", "five", "six", "seven", "eight", "nine", _
        "ten", "eleven", "twelve", "thirteen", "fourteen", "fifteen", "sixteen", "seventeen", "eighteen", "nineteen"}
    ''' <summary>
    ''' Indexed by the tens digit; the first two entries are empty because values below 20 come from
    ''' Ones.
    ''' </summary>
    Private Shared ReadOnly Tens As String() = {"", "", "twenty", "thirty", "forty", "fifty", "sixty", "seventy", "eighty", "ninety"}
    ''' <summary>
    ''' Indexed by the three-digit group counted from the right; entry 0 is empty so the lowest
    ''' group gets no suffix.
    ''' </summary>
    Private Shared ReadOnly Groups As String() = {"", "thousand", "million", "billion", "trillion", "quadrillion", "quintillion"}
    ''' <summary>
    ''' Place names from the ones up; decimal places use the same names with "th" (tenths).
    ''' </summary>
    Private Shared ReadOnly Places As String() = {"one", "ten", "hundred", "thousand", "ten thousand", "hundred thousand", _
        "million", "ten million", "hundred million", "billion", "ten billion", "hundred billion", "trillion", _
        "ten trillion", "hundred trillion", "quadrillion", "ten quadrillion", "hundred quadrillion", "quintillion"}

#End Region

#Region "Public Properties"

    Public Property Number() As Decimal
        Get
            Return _number
        End Get
        Set(ByVal value As Decimal)
            _number = value
        End Set
    End Property

    Public Property Task() As String
        Get
            Return _task
        End Get
        Set(ByVal value As String)
            _task = value
        End Set
    End Property

    Public Property ExpandedSolution() As String
        Get
            Return _expandedSolution
        End Get
        Set(ByVal value As String)
            _expandedSolution = value
        End Set
    End Property

    Public Property NumberSolution() As String
        Get
            Return _numberSolution
        End Get
        Set(ByVal value As String)
            _numberSolution = value
        End Set
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' NumberSolution shows Number with its own decimal places (12.30 stays 12.30). The answer
    ''' leaves out zero digits and trailing decimal zeros.
    ''' </summary>
    Public Sub CalculateSolution()
        ' The scale sits in bits 16 to 23 of the fourth element of GetBits, so 7.125 gives 3 and a
        ' format of "N3".
        Dim scale As Integer = (Decimal.GetBits(_number)(3) >> 16) And &HFF
        Me.NumberSolution = _number.ToString("N" & scale.ToString(CultureInfo.InvariantCulture), CultureInfo.CurrentCulture)

        Dim negative As Boolean = _number < 0
        ' Invariant culture keeps both strings free of group separators and makes "." the decimal
        ' point that the next lines search for.
        Dim digits As String = Decimal.Truncate(System.Math.Abs(_number)).ToString(CultureInfo.InvariantCulture)
        Dim fraction As String = System.Math.Abs(_number).ToString(CultureInfo.InvariantCulture)
        If fraction.Contains(".") Then
            ' Leading zeros stay because each digit's position names its place: 3.050 leaves "05".
            fraction = fraction.Substring(fraction.IndexOf("."c) + 1).TrimEnd("0"c)
        Else
            fraction = String.Empty
        End If

        Select Case Me.Task
            Case "Expanded", "Place Value"
                Dim parts As New List(Of String)
                For i As Integer = 0 To digits.Length - 1
                    Dim digit As Integer = AscW(digits(i)) - AscW("0"c)
                    ' Counts places from the right, so in "1234" the digit 1 at i = 0 gets place
                    ' 3, "thousand".
                    Dim place As Integer = digits.Length - 1 - i
                    If digit <> 0 Then
                        If Me.Task = "Expanded" Then
                            ' The digit times its place value, so 2 at place 2 becomes "200" and 1
                            ' at place 3 becomes "1,000" under a culture that groups with commas.
                            parts.Add((digit * Pow10(place)).ToString("N0", CultureInfo.CurrentCulture))
                        Else
                            ' Adds "s" unless the digit is 1, giving "1 thousand" but "2
                            ' hundreds".
                            parts.Add(digit.ToString(CultureInfo.CurrentCulture) & " " & Places(place) & If(digit = 1, "", "s"))
                        End If
                    End If
                Next
                For i As Integer = 0 To fraction.Length - 1
                    Dim digit As Integer = AscW(fraction(i)) - AscW("0"c)
                    If digit <> 0 Then
                        If Me.Task = "Expanded" Then
                            ' Digit i + 1 places after the point, shown with that many decimals:
                            ' for "05" the 5 gives 5 / 100 shown as "0.05".
                            parts.Add((digit / Pow10(i + 1)).ToString("N" & (i + 1).ToString(CultureInfo.InvariantCulture), CultureInfo.CurrentCulture))
                        Else
                            parts.Add(digit.ToString(CultureInfo.CurrentCulture) & " " & FractionPlace(i + 1) & If(digit = 1, "", "s"))
                        End If
                    End If
                Next
                ' A zero Number leaves parts empty, so this puts a single "0" in the answer.
                If parts.Count = 0 Then parts.Add(0.ToString(CultureInfo.CurrentCulture))
                ' A negative sum is wrapped whole: -230.5 gives "-(200 + 30 + 0.5)".
                Me.ExpandedSolution = If(negative, "-(", "") & String.Join(" + ", parts.ToArray()) & If(negative, ")", "")
            Case Else
                Dim words As String = String.Empty
                ' The integer words are skipped for a zero integer part with a fraction, so 0.5
                ' gives "five tenths", not "zero and five tenths".
                If digits <> "0" OrElse fraction.Length = 0 Then words = IntegerToWords(digits)
                If fraction.Length > 0 Then
                    ' The whole fraction is read as one integer over its last place: "05" gives
                    ' "five hundredth".
                    Dim fractionWords As String = IntegerToWords(fraction) & " " & FractionPlace(fraction.Length)
                    ' Singular only when the fraction's value is one, so "01" stays "one
                    ' hundredth" while "05" becomes "five hundredths".
                    If fraction.TrimStart("0"c) <> "1" Then fractionWords &= "s"
                    ' Joins with "and": 12.5 gives "twelve and five tenths".
                    words = If(words = String.Empty, fractionWords, words & " and " & fractionWords)
                End If
                Me.ExpandedSolution = If(negative, "negative ", "") & words
        End Select
    End Sub

    ''' <summary>
    ''' Writes a string of digits in words, such as "one thousand two hundred thirty-four".
    ''' </summary>
    Private Shared Function IntegerToWords(ByVal digits As String) As String
        digits = digits.TrimStart("0"c)
        ' An all-zero string trims to empty and reads as "zero".
        If digits = String.Empty Then Return Ones(0)
        Dim parts As New List(Of String)
        Dim groupIndex As Integer = 0
        Do While digits.Length > 0
            ' Takes up to three digits from the right: "1234" gives group 234 first, leaving "1".
            Dim length As Integer = System.Math.Min(3, digits.Length)
            Dim group As Integer = CInt(digits.Substring(digits.Length - length))
            digits = digits.Substring(0, digits.Length - length)
            ' Empty groups are skipped, so 1000000 gives "one million" with no "thousand" part.
            If group > 0 Then
                Dim text As String = HundredsToWords(group)
                If Groups(groupIndex) <> String.Empty Then text &= " " & Groups(groupIndex)
                ' Groups are found lowest first, so each is inserted in front to read high to low.
                parts.Insert(0, text)
            End If
            groupIndex += 1
        Loop
        Return String.Join(" ", parts.ToArray())
    End Function

    Private Shared Function HundredsToWords(ByVal value As Integer) As String
        Dim words As New List(Of String)
        If value >= 100 Then
            ' The hundreds digit is at most 9 here, because callers pass a three-digit group.
            words.Add(Ones(value \ 100) & " hundred")
            value = value Mod 100
        End If
        If value >= 20 Then
            ' Tens with a hyphened ones word: 34 gives "thirty-four", while 40 gives "forty"
            ' alone.
            words.Add(Tens(value \ 10) & If(value Mod 10 > 0, "-" & Ones(value Mod 10), ""))
        ElseIf value > 0 Then
            words.Add(Ones(value))
        End If
        Return String.Join(" ", words.ToArray())
    End Function

    ''' <summary>
    ''' The name of a decimal place: 1 gives "tenth", 4 gives "ten-thousandth".
    ''' </summary>
    Private Shared Function FractionPlace(ByVal place As Integer) As String
        ' Spaces in multi-word place names become hyphens before "th" is added.
        Return Places(place).Replace(" ", "-") & "th"
    End Function

    Private Shared Function Pow10(ByVal power As Integer) As Decimal
        ' Repeated multiplication in Decimal keeps powers of ten exact; a power of zero returns 1.
        Dim result As Decimal = 1D
        For i As Integer = 1 To power
            result *= 10D
        Next
        Return result
    End Function

    ''' <summary>
    ''' MemberwiseClone makes a full copy, because every field is a value type or a string.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Dim valueSet As ExpandedNotationValueSet = CType(Me.MemberwiseClone, ExpandedNotationValueSet)
        Return valueSet
    End Function

#End Region

#Region "IDisposable Support"

    Private disposedValue As Boolean = False        ' To detect redundant calls

    ''' <summary>
    ''' No resources are held, so disposing only sets the flag.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' No finalizer is declared, so this call just keeps the usual dispose pattern.
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class

''' <summary>
''' Disposing the collection disposes each value set and then empties the collection.
''' </summary>
Public Class ExpandedNotationValueSetCollection : Inherits Collection(Of ExpandedNotationValueSet) : Implements IDisposable

    Private disposedValue As Boolean = False        ' To detect redundant calls

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' Entries can be Nothing in a Collection(Of T), so those are passed over.
                For Each valueSet As ExpandedNotationValueSet In Me
                    If valueSet IsNot Nothing Then valueSet.Dispose()
                Next
                ' Clearing comes after the loop because changing the collection while For Each
                ' walks it would throw.
                Me.Clear()
            End If
        End If
        ' Set on every call, so a second Dispose finds the flag and does nothing.
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
