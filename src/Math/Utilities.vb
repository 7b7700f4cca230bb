Imports System.Globalization
Imports ZallaLor.RalraBex.MyCollections

Namespace Math

    ''' <summary>
    ''' Random values, digit ranges, decimal-place tables and number helpers for the math games.
    ''' </summary>
    Public Module Utilities

        Private ReadOnly _random As New Random

#Region "Ranges and random values"

        ''' <summary>
        ''' Splits low to high into its digit-count bands: 5 to 1200 gives 5 to 9, 10 to 99,
        ''' 100 to 999 and 1000 to 1200; negative values are banded the same way by their digits,
        ''' so -50 to 5 gives -50 to -10, -9 to -1 and 0 to 5.
        ''' </summary>
        Public Function SetRanges(ByVal low As Long, ByVal high As Long) As TCollection(Of DigitRange)
            Dim ranges As New TCollection(Of DigitRange)
            Dim current As Long = low
            Do While current <= high
                Dim bandHigh As Long = GetDigitBandHigh(current)
                If bandHigh > high Then bandHigh = high
                ranges.Add(New DigitRange(current, bandHigh))
                If bandHigh = Long.MaxValue Then Exit Do
                current = bandHigh + 1
            Loop
            Return ranges
        End Function

        ''' <summary>
        ''' Returns a random value from low to high, both included; the bounds are honoured even
        ''' where ranges covers more. Normal draws evenly over the whole range. Balanced first
        ''' picks one of the digit-count bands of ranges that lie inside low to high, each band
        ''' equally often, and then a value inside that band, so 1 to 9999 gives as many one-digit
        ''' values as four-digit ones.
        ''' </summary>
        Public Function GetRandomLong(ByVal low As Long, ByVal high As Long, _
                                      ByVal distribution As Enumerations.DistributionEnumeration, _
                                      ByVal ranges As TCollection(Of DigitRange)) As Long
            If low > high Then
                Dim swap As Long = low
                low = high
                high = swap
            End If

            If distribution = Enumerations.DistributionEnumeration.Balanced AndAlso ranges IsNot Nothing Then
                Dim bands As New List(Of DigitRange)
                For Each band As DigitRange In ranges
                    Dim bandLow As Long = System.Math.Max(band.RangeLow, low)
                    Dim bandHigh As Long = System.Math.Min(band.RangeHigh, high)
                    If bandLow <= bandHigh Then bands.Add(New DigitRange(bandLow, bandHigh))
                Next
                If bands.Count > 0 Then
                    Dim chosen As DigitRange = bands(_random.Next(bands.Count))
                    low = chosen.RangeLow
                    high = chosen.RangeHigh
                End If
            End If

            Dim buffer(7) As Byte
            _random.NextBytes(buffer)
            Dim span As ULong = CULng(CDec(high) - CDec(low) + 1D)
            Return CLng(CDec(low) + CDec(BitConverter.ToUInt64(buffer, 0) Mod span))
        End Function

        ''' <summary>
        ''' Returns a random value from min up to but not including max.
        ''' </summary>
        Public Function GetRandomInteger(ByVal min As Integer, ByVal max As Integer) As Integer
            Return _random.Next(min, max)
        End Function

        ''' <summary>
        ''' Returns a random index into the 100-entry tables of GetDecimalPlaces and
        ''' AcquireDecimalMultipliers, 0 to 99. It is drawn anew on every call, so each number gets
        ''' its own decimal places.
        ''' </summary>
        Public Function GetDecimalCounter() As Integer
            Return _random.Next(100)
        End Function

        ''' <summary>
        ''' Returns count entries taken in turn from the "|"-separated integers of values
        ''' ("1|2|3" gives 1, 2, 3, 1, 2, 3, ...), then shuffled, so each value is drawn about
        ''' equally often at any index. Entries that are not integers are skipped.
        ''' </summary>
        Public Function GetRandomIntegerArray(ByVal values As String, ByVal count As Integer) As Integer()
            Dim list As List(Of Integer) = ParseIntegerList(values)
            Dim result(System.Math.Max(count, 0) - 1) As Integer
            If list.Count = 0 Then Return result
            For i As Integer = 0 To result.Length - 1
                result(i) = list(i Mod list.Count)
            Next
            Dim order As TCollection(Of Integer) = GetScrambledIntegers(result.Length)
            Dim shuffled(result.Length - 1) As Integer
            For i As Integer = 0 To result.Length - 1
                shuffled(i) = result(order(i))
            Next
            Return shuffled
        End Function

        ''' <summary>
        ''' Returns 0 to count - 1 in random order.
        ''' </summary>
        Public Function GetScrambledIntegers(ByVal count As Integer) As TCollection(Of Integer)
            Dim values As New List(Of Integer)
            For i As Integer = 0 To count - 1
                values.Add(i)
            Next
            ' Fisher-Yates shuffle: every order is equally likely.
            For i As Integer = values.Count - 1 To 1 Step -1
                Dim j As Integer = _random.Next(i + 1)
                Dim swap As Integer = values(i)
                values(i) = values(j)
                values(j) = swap
            Next
            Dim result As New TCollection(Of Integer)
            For Each value As Integer In values
                result.Add(value)
            Next
            Return result
        End Function

#End Region

#Region "Decimal places"

        ''' <summary>
        ''' Reads the decimal-places text of the Decimals options, as written by EditorDecimals:
        ''' the numbers of decimal places allowed, separated by "|", such as "0|1|2" (each number
        ''' gets one of them); "0", the default, gives whole numbers. Returns a table of count
        ''' entries in which the allowed counts take turns, so each is equally likely at a random
        ''' index. Entries that are not integers from 0 to 28 are skipped; none left gives 0.
        ''' </summary>
        Public Function GetDecimalPlaces(ByVal decimals As String, ByVal count As Integer) As Integer()
            Dim places As New List(Of Integer)
            For Each value As Integer In ParseIntegerList(decimals)
                If value >= 0 AndAlso value <= 28 Then places.Add(value)
            Next
            If places.Count = 0 Then places.Add(0)
            Dim result(System.Math.Max(count, 0) - 1) As Integer
            For i As Integer = 0 To result.Length - 1
                result(i) = places(i Mod places.Count)
            Next
            Return result
        End Function

        ''' <summary>
        ''' Reads the same decimal-places text as GetDecimalPlaces ("0|1|2") and returns the
        ''' multipliers that give those places: 1, 0.1, 0.01, taking turns over count entries.
        ''' </summary>
        Public Function AcquireDecimalMultipliers(ByVal decimalPlaces As String, ByVal count As Integer) As Decimal()
            Dim places As Integer() = GetDecimalPlaces(decimalPlaces, count)
            Dim result(places.Length - 1) As Decimal
            For i As Integer = 0 To places.Length - 1
                Dim multiplier As Decimal = 1D
                For j As Integer = 1 To places(i)
                    multiplier *= 0.1D
                Next
                result(i) = multiplier
            Next
            Return result
        End Function

        ''' <summary>
        ''' Returns the number of decimal places the value needs, trailing zeros not counted:
        ''' 2.25 gives 2, 3.375 gives 3 and 3.00 gives 0.
        ''' </summary>
        Public Function GetNumberOfDecimalPlaces(ByVal value As Decimal) As Integer
            Dim text As String = value.ToString(CultureInfo.InvariantCulture)
            Dim point As Integer = text.IndexOf("."c)
            If point < 0 Then Return 0
            Return text.TrimEnd("0"c).Length - point - 1
        End Function

        ''' <summary>
        ''' Keeps the highest digit and sets the others to zero: 289 becomes 200 and -289
        ''' becomes -200. One-digit values stay as they are.
        ''' </summary>
        Public Function RoundToHighestValue(ByVal value As Long) As Long
            Dim place As Long = 1
            Do While value \ place >= 10 OrElse value \ place <= -10
                place *= 10
            Loop
            Return (value \ place) * place
        End Function

#End Region

#Region "Private helpers"

        ''' <summary>
        ''' The highest value with as many digits as value (99 for 42, -10 for -42).
        ''' </summary>
        Private Function GetDigitBandHigh(ByVal value As Long) As Long
            If value < 0 Then
                Dim bandEnd As Long = -1
                Do While bandEnd >= Long.MinValue \ 10 AndAlso bandEnd * 10 >= value
                    bandEnd *= 10
                Loop
                Return bandEnd
            End If
            Dim limit As Long = 9
            Do While limit < value
                If limit > Long.MaxValue \ 10 Then Return Long.MaxValue
                limit = limit * 10 + 9
            Loop
            Return limit
        End Function

        Private Function ParseIntegerList(ByVal values As String) As List(Of Integer)
            Dim list As New List(Of Integer)
            If values Is Nothing Then Return list
            For Each item As String In values.Split("|"c)
                Dim value As Integer
                If Integer.TryParse(item.Trim, NumberStyles.Integer, CultureInfo.InvariantCulture, value) Then list.Add(value)
            Next
            Return list
        End Function

#End Region

    End Module

End Namespace
