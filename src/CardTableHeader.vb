' Holds the position, font, color and text of one card's header and paints it onto a Graphics
' surface. The constructor copies text, font and color from a CardHeaderProperties, sizes the
' height to one line of that font, and fills in the card number unless numbering is None. Draw
' scales the stored box by a zoom factor and subtracts scroll offsets. It then draws the number at
' the top-left and the header text centered in that same box, using a scaled copy of the font and
' a clone of the caller's StringFormat.
Imports ZallaLor.RalraBex.Enumerations
Public Class CardTableHeader
#Region " Fields "

    Private _index As Integer
    Private _headerText As String = String.Empty
    Private _cardNumber As String = String.Empty
    Private _width As Integer
    Private _height As Integer
    Private _top As Integer
    Private _left As Integer
    Private _myFont As Font
    Private _foreColor As Color = Color.Black

#End Region

#Region " Properties "

    Public Property Index() As Integer
        Get
            Return _index
        End Get
        Set(ByVal value As Integer)
            _index = value
        End Set
    End Property

    Public Property HeaderText() As String
        Get
            Return _headerText
        End Get
        Set(ByVal value As String)
            _headerText = value
        End Set
    End Property

    Public Property CardNumber() As String
        Get
            Return _cardNumber
        End Get
        Set(ByVal value As String)
            _cardNumber = value
        End Set
    End Property
    Public Overloads Property Width() As Integer
        Get
            Return _width
        End Get
        Set(ByVal value As Integer)
            _width = value
        End Set
    End Property

    Public Overloads Property Height() As Integer
        Get
            Return _height
        End Get
        Set(ByVal value As Integer)
            _height = value
        End Set
    End Property

    Public Property Top() As Integer
        Get
            Return _top
        End Get
        Set(ByVal value As Integer)
            _top = value
        End Set
    End Property

    Public Property Left() As Integer
        Get
            Return _left
        End Get
        Set(ByVal value As Integer)
            _left = value
        End Set
    End Property

    Public Property MyFont() As Font
        Get
            Return _myFont
        End Get
        Set(ByVal value As Font)
            _myFont = value
        End Set
    End Property

    Public Overloads Property ForeColor() As Color
        Get
            Return _foreColor
        End Get
        Set(ByVal value As Color)
            _foreColor = value
        End Set
    End Property

#End Region

#Region " Constructor "

    Public Sub New( _
        ByVal cardHeader As CardHeaderProperties, _
        ByVal number As Integer, _
        ByVal left As Integer, _
        ByVal top As Integer, _
        ByVal width As Integer)

        Me.HeaderText = cardHeader.Text
        Me.MyFont = cardHeader.HeaderFont
        Me.ForeColor = cardHeader.HeaderColor
        Me.Left = left
        Me.Top = top
        Me.Width = width
        ' The height comes from measuring a fixed sample string in the header font, so it follows
        ' the font size, not the header text, and always covers a single line.
        Me.Height = StringUtilities.GetSingleLineStringHeight("Header", Me.MyFont)

        If _
         cardHeader.Numbering = NumberingEnumeration.None Then

            Me.CardNumber = String.Empty

        Else

            ' Any numbering mode other than None shows the plain decimal number, so a number of 3
            ' gives "3".
            Me.CardNumber = CStr(number)

        End If
    End Sub

#End Region

#Region " Methods "

    Public Sub Draw( _
        ByVal myGraphics As Graphics, _
        ByVal zoom As Single, _
        ByVal leftOffset As Integer, _
        ByVal topOffset As Integer, _
        ByVal objStringFormat As StringFormat)

        ' Position is scaled before the offset is subtracted, so offsets are in zoomed pixels:
        ' Left 100, zoom 1.5 and leftOffset 20 give 130.
        Dim left As Single = ((Me.Left) * zoom) - leftOffset
        Dim top As Single = ((Me.Top) * zoom) - topOffset
        Dim width As Single = Me.Width * zoom
        Dim height As Single = Me.Height * zoom
        Dim rect As New RectangleF(left, top, width, height)

        ' The font size is scaled with the zoom so the text keeps its proportion to the box, so
        ' 10pt at zoom 2 becomes 20pt; this font is made on each call and disposed below.
        Dim fnt As New Font(Me.MyFont.Name, Me.MyFont.Size * zoom, Me.MyFont.Style)
        ' Cloning lets the alignment change without altering the caller's StringFormat; the clone
        ' is disposed at the end.
        Dim sf As StringFormat = CType(objStringFormat.Clone, StringFormat)
        Dim brush As New SolidBrush(Me.ForeColor)

        sf.Alignment = StringAlignment.Near
        sf.LineAlignment = StringAlignment.Near
        myGraphics.DrawString(Me.CardNumber, fnt, brush, rect, sf)

        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Near
        ' Both strings share one rectangle, so a long header text can run over the number drawn at
        ' the left.
        myGraphics.DrawString(Me.HeaderText, fnt, brush, rect, sf)
        brush.Dispose()
        sf.Dispose()
        fnt.Dispose()


    End Sub

#End Region


End Class
