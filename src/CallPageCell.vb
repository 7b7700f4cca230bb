Option Explicit On
Option Strict On

''' <summary>
''' One cell of a call sheet page: a rectangle in unzoomed page units with its padding and border
''' colour. CallPageTextCell and CallPageImageCell draw the content; the page sets Left and Top.
''' </summary>
Public Class CallPageCell
    Implements IDisposable

    Private _text As String = String.Empty
    Private _left As Integer
    Private _top As Integer
    Private _width As Integer
    Private _height As Integer
    Private _paddingTop As Integer
    Private _paddingBottom As Integer
    Private _paddingLeft As Integer
    Private _paddingRight As Integer
    Private _lineColor As Color = Color.Black

    Public Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal Value As String)
            _text = Value
        End Set
    End Property

    Public Property Left() As Integer
        Get
            Return _left
        End Get
        Set(ByVal Value As Integer)
            _left = Value
        End Set
    End Property

    Public Property Top() As Integer
        Get
            Return _top
        End Get
        Set(ByVal Value As Integer)
            _top = Value
        End Set
    End Property

    Public Property Width() As Integer
        Get
            Return _width
        End Get
        Set(ByVal Value As Integer)
            _width = Value
        End Set
    End Property

    Public Property Height() As Integer
        Get
            Return _height
        End Get
        Set(ByVal Value As Integer)
            _height = Value
        End Set
    End Property

    Public Property PaddingTop() As Integer
        Get
            Return _paddingTop
        End Get
        Set(ByVal Value As Integer)
            _paddingTop = Value
        End Set
    End Property

    Public Property PaddingBottom() As Integer
        Get
            Return _paddingBottom
        End Get
        Set(ByVal Value As Integer)
            _paddingBottom = Value
        End Set
    End Property

    Public Property PaddingLeft() As Integer
        Get
            Return _paddingLeft
        End Get
        Set(ByVal Value As Integer)
            _paddingLeft = Value
        End Set
    End Property

    Public Property PaddingRight() As Integer
        Get
            Return _paddingRight
        End Get
        Set(ByVal Value As Integer)
            _paddingRight = Value
        End Set
    End Property

    Public Property LineColor() As Color
        Get
            Return _lineColor
        End Get
        Set(ByVal Value As Color)
            _lineColor = Value
        End Set
    End Property

    Public Sub New()
    End Sub

    ''' <summary>
    ''' A plain cell draws its border only.
    ''' </summary>
    Public Overridable Sub Draw(ByVal myGraphics As Graphics, ByVal zoom As Single, ByVal leftOffset As Integer, ByVal topOffset As Integer, ByVal objStringFormat As StringFormat)
        DrawBorder(myGraphics, zoom, leftOffset, topOffset)
    End Sub

    ''' <summary>
    ''' Draws the cell rectangle in LineColor, scaled by zoom less the scroll offsets.
    ''' </summary>
    Protected Sub DrawBorder(ByVal myGraphics As Graphics, ByVal zoom As Single, ByVal leftOffset As Integer, ByVal topOffset As Integer)
        Using pen As New Pen(Me.LineColor)
            myGraphics.DrawRectangle(pen, Me.Left * zoom - leftOffset, Me.Top * zoom - topOffset, Me.Width * zoom, Me.Height * zoom)
        End Using
    End Sub

#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
