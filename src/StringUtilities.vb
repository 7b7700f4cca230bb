''' <summary>
''' Text measured in the units that the sheets are laid out in. The measuring surface is a
''' 96 dpi bitmap kept for the whole program, so a pixel stands for one page unit (1/100 inch)
''' as at zoom 1 on the screen.
''' </summary>
Module StringUtilities

    Private ReadOnly MeasureBitmap As New Bitmap(1, 1)
    Private ReadOnly MeasureGraphics As Graphics = Graphics.FromImage(MeasureBitmap)

    ''' <summary>
    ''' The format the cells draw with, measuring trailing spaces too, so that the pieces of a
    ''' line of fraction labels keep their spaces.
    ''' </summary>
    Private Function CreateMeasureFormat() As StringFormat
        Dim format As StringFormat = CType(StringFormat.GenericDefault.Clone, StringFormat)
        format.FormatFlags = format.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces
        Return format
    End Function

    ''' <summary>
    ''' The height of the text wrapped to width, rounded up.
    ''' </summary>
    Public Function GetStringHeight(ByVal text As String, ByVal font As Font, ByVal width As Integer) As Integer
        Using format As StringFormat = CreateMeasureFormat()
            Return CInt(System.Math.Ceiling(MeasureGraphics.MeasureString(text, font, width, format).Height))
        End Using
    End Function

    ''' <summary>
    ''' The height of the text on one line, rounded up.
    ''' </summary>
    Public Function GetSingleLineStringHeight(ByVal text As String, ByVal font As Font) As Integer
        Using format As StringFormat = CreateMeasureFormat()
            format.FormatFlags = format.FormatFlags Or StringFormatFlags.NoWrap
            Return CInt(System.Math.Ceiling(MeasureGraphics.MeasureString(text, font, PointF.Empty, format).Height))
        End Using
    End Function

    ''' <summary>
    ''' The width of the text on one line, rounded up, measured on the kept bitmap.
    ''' </summary>
    Public Function GetBufferedStringWidth(ByVal text As String, ByVal font As Font) As Integer
        Using format As StringFormat = CreateMeasureFormat()
            Return CInt(System.Math.Ceiling(MeasureGraphics.MeasureString(text, font, PointF.Empty, format).Width))
        End Using
    End Function

End Module
