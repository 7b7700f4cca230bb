''' <summary>
''' One piece of a line of text that holds fractions: plain text, or a fraction drawn as its
''' numerator over a bar over its denominator. Utilities.GetLabelsFromText makes the pieces; the
''' caller places them with SetLocationLeft and SetLocationTop in unzoomed units, and Draw scales
''' them by zoom.
''' </summary>
Public Class XLabel

    Private _text As String = String.Empty
    Private _numerator As String = String.Empty
    Private _denominator As String = String.Empty
    Private _isFraction As Boolean
    Private _myFont As Font
    Private _foreColor As Color = Color.Black
    Private _left As Integer
    Private _top As Integer
    Private _width As Integer
    Private _lineHeight As Integer

    ''' <summary>
    ''' The width of the text, or of the wider of numerator and denominator.
    ''' </summary>
    Public ReadOnly Property Width() As Integer
        Get
            Return _width
        End Get
    End Property

    ''' <summary>
    ''' A plain piece.
    ''' </summary>
    Public Sub New(ByVal text As String, ByVal font As Font, ByVal foreColor As Color)
        _text = text
        _myFont = font
        _foreColor = foreColor
        _width = StringUtilities.GetBufferedStringWidth(text, font)
        _lineHeight = StringUtilities.GetSingleLineStringHeight("A", font)
    End Sub

    ''' <summary>
    ''' A fraction.
    ''' </summary>
    Public Sub New(ByVal numerator As String, ByVal denominator As String, ByVal font As Font, ByVal foreColor As Color)
        _numerator = numerator
        _denominator = denominator
        _isFraction = True
        _myFont = font
        _foreColor = foreColor
        _width = System.Math.Max(StringUtilities.GetBufferedStringWidth(numerator, font), _
            StringUtilities.GetBufferedStringWidth(denominator, font))
        _lineHeight = StringUtilities.GetSingleLineStringHeight("A", font)
    End Sub

    Public Sub SetLocationLeft(ByVal left As Integer)
        _left = left
    End Sub

    ''' <summary>
    ''' The top of the line of text; a fraction's bar lies at the middle of that line, its
    ''' numerator above and its denominator below.
    ''' </summary>
    Public Sub SetLocationTop(ByVal top As Integer)
        _top = top
    End Sub

    Public Sub Draw(ByVal myGraphics As Graphics, ByVal zoom As Single, _
        ByVal leftOffset As Integer, ByVal topOffset As Integer, ByVal objStringFormat As StringFormat)

        Dim x As Single = _left * zoom - leftOffset
        Dim y As Single = _top * zoom - topOffset
        Dim w As Single = _width * zoom
        Dim h As Single = _lineHeight * zoom

        Using fnt As New Font(_myFont.Name, _myFont.Size * zoom, _myFont.Style), _
            brush As New SolidBrush(_foreColor), _
            sf As StringFormat = CType(objStringFormat.Clone, StringFormat)
            sf.LineAlignment = StringAlignment.Near
            If Not _isFraction Then
                sf.Alignment = StringAlignment.Near
                myGraphics.DrawString(_text, fnt, brush, New RectangleF(x, y, w, h), sf)
            Else
                Dim barY As Single = y + h / 2
                sf.Alignment = StringAlignment.Center
                myGraphics.DrawString(_numerator, fnt, brush, New RectangleF(x, barY - h, w, h), sf)
                myGraphics.DrawString(_denominator, fnt, brush, New RectangleF(x, barY, w, h), sf)
                Using pen As New Pen(_foreColor, System.Math.Max(1.0F, _myFont.Size / 12) * zoom)
                    myGraphics.DrawLine(pen, x + 2 * zoom, barY, x + w - 2 * zoom, barY)
                End Using
            End If
        End Using
    End Sub

End Class

''' <summary>
''' The pieces of a line of text, left to right.
''' </summary>
Public Class XLabelCollection
    Inherits System.Collections.ObjectModel.Collection(Of XLabel)
End Class
