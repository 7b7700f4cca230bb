Namespace Math

    ''' <summary>
    ''' One digit-count band of a range, such as 10 to 99 (two digits) or -9 to -1. The bands
    ''' are built by Utilities.SetRanges and used by the Balanced distribution.
    ''' </summary>
    Public Class DigitRange

        Private _rangeLow As Long
        Private _rangeHigh As Long

        Public Sub New()
        End Sub

        Public Sub New(ByVal rangeLow As Long, ByVal rangeHigh As Long)
            _rangeLow = rangeLow
            _rangeHigh = rangeHigh
        End Sub

        Public Property RangeLow() As Long
            Get
                Return _rangeLow
            End Get
            Set(ByVal value As Long)
                _rangeLow = value
            End Set
        End Property

        Public Property RangeHigh() As Long
            Get
                Return _rangeHigh
            End Get
            Set(ByVal value As Long)
                _rangeHigh = value
            End Set
        End Property

    End Class

End Namespace
