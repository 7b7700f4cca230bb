' Holds text whose wrapped height is measured once at construction and fixes the cell's height.
' Drawing scales position and font by zoom and draws the text inside the padded area. When the
' text contains "<f>", it instead builds labels from the text and lays them out as one row centred
' in the cell. Font and colours come from CallSheetProperties at construction.
Option Explicit On
Option Strict On


Public Class CallPageTextCell
    Inherits CallPageCell

    ' cell text properties
    Private _textHeight As Int32
    ''' <summary>
    ''' TextWidth and TextHeight are the unzoomed text area inside the padding; the constructor
    ''' computes them and Draw reuses them.
    ''' </summary>
    Private _textWidth As Int32
    Private _font As Font
    Private _foreColor As Color = Color.Black
    Private _alignment As StringAlignment = StringAlignment.Near
    Private _lineAlignment As StringAlignment = StringAlignment.Near

    Public Property TextHeight() As Integer
        Get
            Return Me._textHeight
        End Get
        Set(ByVal Value As Integer)
            Me._textHeight = Value
        End Set
    End Property

    Public Property TextWidth() As Integer
        Get
            Return Me._textWidth
        End Get
        Set(ByVal Value As Integer)
            Me._textWidth = Value
        End Set
    End Property

    Public Property Font() As Font
        Get
            Return Me._font
        End Get
        Set(ByVal Value As Font)
            Me._font = Value
        End Set
    End Property

    Public Property ForeColor() As Color
        Get
            Return Me._foreColor
        End Get
        Set(ByVal Value As Color)
            Me._foreColor = Value
        End Set
    End Property

    Public Property Alignment() As StringAlignment
        Get
            Return _alignment
        End Get
        Set(ByVal value As StringAlignment)
            _alignment = value
        End Set
    End Property

    Public Property LineAlignment() As StringAlignment
        Get
            Return _lineAlignment
        End Get
        Set(ByVal value As StringAlignment)
            _lineAlignment = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Width and padding must be set before TextWidth, and TextWidth before measuring, since the
    ''' height is measured by wrapping at that width. Example: width 100 gives TextWidth 92; text
    ''' measuring 30 with padding 2 and 3 gives Height 35.
    ''' </summary>
    Public Sub New(ByVal paddingTop As Integer, ByVal paddingBottom As Integer, ByVal width As Integer, ByVal text As String, ByVal properties As CallSheetProperties)
        MyBase.New()
        Me.Text = text
        Me.Width = width
        Me.PaddingTop = paddingTop
        Me.PaddingBottom = paddingBottom
        Me.Font = properties.CallFont
        Me.ForeColor = properties.ForeColor
        Me.LineColor = properties.LineColor
        Me.PaddingLeft = 4
        Me.PaddingRight = 4
        Me.TextWidth = Me.Width - Me.PaddingLeft - Me.PaddingRight
        Me.TextHeight = StringUtilities.GetStringHeight(text, Me.Font, Me.TextWidth)
        Me.Height = Me.TextHeight + Me.PaddingTop + Me.PaddingBottom
    End Sub

    Public Overloads Overrides Sub Draw(ByVal myGraphics As Graphics, ByVal zoom As Single, ByVal leftOffset As Int32, ByVal topOffset As Int32, ByVal objStringFormat As StringFormat)
        Try
            ' A NullReferenceException from border drawing is ignored so the text is still drawn.
            DrawBorder(myGraphics, zoom, leftOffset, topOffset)
        Catch ex As NullReferenceException
        End Try

        ' Null or whitespace-only text draws only the border.
        If Me.Text Is Nothing OrElse Me.Text.Trim() = String.Empty Then
            Return
        End If

        ' draw the text and return
        Dim formatClone As StringFormat = CType(objStringFormat.Clone(), StringFormat)
        ' The pattern matches the literal "<f>" anywhere in the text.
        If System.Text.RegularExpressions.Regex.IsMatch(Me.Text, "\<f\>") Then
            DrawFractions(myGraphics, zoom, leftOffset, topOffset, formatClone, Me.Text)
            formatClone.Dispose()
            Return
        End If

        ' Same mapping as the border: unzoomed cell coordinates plus padding, times zoom, minus
        ' the offsets.
        Dim x As Single = (Me.Left + Me.PaddingLeft) * zoom - leftOffset
        Dim y As Single = (Me.Top + Me.PaddingTop) * zoom - topOffset
        Dim textAreaWidth As Single = Me.TextWidth * zoom
        Dim textAreaHeight As Single = Me.TextHeight * zoom
        Dim rectangle As New RectangleF(x, y, textAreaWidth, textAreaHeight)

        ' create font
        Dim scaledFont As Font = New Font(Me.Font.Name, Me.Font.Size * zoom, Me.Font.Style)

        '  setup format
        formatClone.Alignment = Me.Alignment
        formatClone.LineAlignment = Me.LineAlignment

        ' draw the text
        Dim brush As New SolidBrush(Me.ForeColor)
        myGraphics.DrawString(Me.Text, scaledFont, brush, rectangle, formatClone)
        brush.Dispose()
        scaledFont.Dispose()
        formatClone.Dispose()
    End Sub

    ''' <summary>
    ''' Labels are positioned in unzoomed cell coordinates; each label's own Draw applies zoom and
    ''' offsets. The row is centred horizontally by the summed label widths. Its top is centred
    ''' using the single-line height of "A". Example: Left 0, Width 100, labels 20 and 30 wide start
    ''' at 25 and 45.
    ''' </summary>
    Private Sub DrawFractions(ByVal myGraphics As Graphics, ByVal zoom As Single, ByVal leftOffset As Integer, ByVal topOffset As Integer, ByVal objStringFormat As StringFormat, ByVal text As String)
        Dim labels As XLabelCollection = Utilities.GetLabelsFromText(text, Me.Font, Me.ForeColor)

        Dim labelsWidth As Integer
        For i As Integer = 0 To labels.Count - 1
            labelsWidth += labels(i).Width
        Next

        Dim tempTop As Integer = Me.Top + (Me.Height \ 2) - (StringUtilities.GetSingleLineStringHeight("A", Me.Font) \ 2)
        Dim tempLeft As Integer = Me.Left + (Me.Width \ 2) - (labelsWidth \ 2)

        For i As Integer = 0 To labels.Count - 1
            labels(i).SetLocationTop(tempTop)
            labels(i).SetLocationLeft(tempLeft)
            tempLeft += labels(i).Width
        Next

        For i As Integer = 0 To labels.Count - 1
            labels(i).Draw(myGraphics, zoom, leftOffset, topOffset, objStringFormat)
        Next
    End Sub

End Class
