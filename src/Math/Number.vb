Imports System.Globalization

Namespace Math

    ''' <summary>
    ''' One operand or answer of a math item. GeneratedValue is the drawn whole number,
    ''' ModifiedValue the value after rounding, DecimalValue the value shown (ModifiedValue moved
    ''' DecimalPlaces places to the right of the point, so 345 with 2 places is 3.45) and
    ''' FormattedValue its display text.
    ''' </summary>
    Public Class Number

        Private _generatedValue As Long
        Private _modifiedValue As Decimal
        Private _decimalValue As Decimal
        ''' <summary>
        ''' Zero places by default, so the Basic games, which never set it, show whole numbers.
        ''' </summary>
        Private _decimalPlaces As Integer
        Private _rounded As Boolean
        Private _currency As Boolean
        Private _decimalPadding As Boolean
        Private _formattedValue As String = String.Empty

#Region "Properties"

        Public Property GeneratedValue() As Long
            Get
                Return _generatedValue
            End Get
            Set(ByVal value As Long)
                _generatedValue = value
            End Set
        End Property

        Public Property ModifiedValue() As Decimal
            Get
                Return _modifiedValue
            End Get
            Set(ByVal value As Decimal)
                _modifiedValue = value
            End Set
        End Property

        Public Property DecimalValue() As Decimal
            Get
                Return _decimalValue
            End Get
            Set(ByVal value As Decimal)
                _decimalValue = value
            End Set
        End Property

        Public Property DecimalPlaces() As Integer
            Get
                Return _decimalPlaces
            End Get
            Set(ByVal value As Integer)
                _decimalPlaces = value
            End Set
        End Property

        ''' <summary>
        ''' Whether the games rounded this number to its highest place (289 becomes 200). The
        ''' games apply the rounding themselves; the duplicate check compares rounded values.
        ''' </summary>
        Public Property Rounded() As Boolean
            Get
                Return _rounded
            End Get
            Set(ByVal value As Boolean)
                _rounded = value
            End Set
        End Property

        ''' <summary>
        ''' Currency text always has two decimal places and the culture's currency symbol.
        ''' </summary>
        Public Property Currency() As Boolean
            Get
                Return _currency
            End Get
            Set(ByVal value As Boolean)
                _currency = value
            End Set
        End Property

        ''' <summary>
        ''' True shows all DecimalPlaces digits (3.40); False drops trailing zeros (3.4).
        ''' </summary>
        Public Property DecimalPadding() As Boolean
            Get
                Return _decimalPadding
            End Get
            Set(ByVal value As Boolean)
                _decimalPadding = value
            End Set
        End Property

        Public ReadOnly Property FormattedValue() As String
            Get
                Return _formattedValue
            End Get
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' Sets DecimalValue from ModifiedValue and DecimalPlaces, then builds FormattedValue.
        ''' </summary>
        Public Sub SetDecimalFormatting()
            Dim multiplier As Decimal = 1D
            For i As Integer = 1 To _decimalPlaces
                multiplier *= 0.1D
            Next
            _decimalValue = _modifiedValue * multiplier
            SetFormatting()
        End Sub

        ''' <summary>
        ''' Builds FormattedValue from DecimalValue as it is, with group separators.
        ''' </summary>
        Public Sub SetFormatting()
            Dim format As NumberFormatInfo = CType(NumberFormatInfo.CurrentInfo.Clone, NumberFormatInfo)
            If _currency Then
                ' A negative amount reads -$3.45 rather than the accounting ($3.45).
                format.CurrencyNegativePattern = 1
                _formattedValue = _decimalValue.ToString("C2", format)
            Else
                Dim places As Integer = System.Math.Max(_decimalPlaces, 0)
                If Not _decimalPadding Then places = System.Math.Min(places, Utilities.GetNumberOfDecimalPlaces(_decimalValue))
                _formattedValue = _decimalValue.ToString("N" & places.ToString(CultureInfo.InvariantCulture), format)
            End If
        End Sub

#End Region

    End Class

End Namespace
