Imports System.Xml
Imports System.Xml.XPath

''' <summary>
''' The inner area of a page, the paper less its margins, in page units (1/100 inch). For
''' example, 850 by 1100 paper with margins of 50 gives Left 50, Top 50, Width 750 and Height
''' 1000.
''' </summary>
Public Class PageDimensions

    Private _left As Integer
    Public Property Left() As Integer
        Get
            Return _left
        End Get
        Set(ByVal Value As Integer)
            _left = Value
        End Set
    End Property

    Private _top As Integer
    Public Property Top() As Integer
        Get
            Return _top
        End Get
        Set(ByVal Value As Integer)
            _top = Value
        End Set
    End Property

    Private _width As Integer
    Public Property Width() As Integer
        Get
            Return _width
        End Get
        Set(ByVal Value As Integer)
            _width = Value
        End Set
    End Property

    Private _height As Integer
    Public Property Height() As Integer
        Get
            Return _height
        End Get
        Set(ByVal Value As Integer)
            _height = Value
        End Set
    End Property

    Public Sub New(ByVal left As Integer, ByVal top As Integer, _
    ByVal width As Integer, ByVal height As Integer)
        Me.Left = left
        Me.Top = top
        Me.Width = width
        Me.Height = height
    End Sub

End Class

''' <summary>
''' The values of a page's header or footer: one line of text across the page and, when asked
''' for, the page number at its right. They are saved with the sheet options but not shown in the
''' options grid, and a band that is not Visible takes no room on the page.
''' </summary>
Public MustInherit Class PageTextProperties
    Implements IDisposable

    Private _visible As Boolean
    <ComponentModel.Browsable(True)> _
    Public Property Visible() As Boolean
        Get
            Return _visible
        End Get
        Set(ByVal Value As Boolean)
            _visible = Value
        End Set
    End Property

    Private _text As String = String.Empty
    <ComponentModel.Browsable(True)> _
    Public Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal Value As String)
            _text = Value
        End Set
    End Property

    Private _showPageNumber As Boolean
    <ComponentModel.Browsable(True)> _
    Public Property ShowPageNumber() As Boolean
        Get
            Return _showPageNumber
        End Get
        Set(ByVal Value As Boolean)
            _showPageNumber = Value
        End Set
    End Property

    Private _textFont As Font
    <ComponentModel.Browsable(True)> _
    Public Property TextFont() As Font
        Get
            Return _textFont
        End Get
        Set(ByVal Value As Font)
            _textFont = Value
        End Set
    End Property

    Private _textColor As Color = Color.Black
    <ComponentModel.Browsable(True)> _
    Public Property TextColor() As Color
        Get
            Return _textColor
        End Get
        Set(ByVal Value As Color)
            _textColor = Value
        End Set
    End Property

    Protected Sub New()
        Me.TextFont = FontUtilities.GetFullStyleSansSerifFont(10)
    End Sub

    ''' <summary>
    ''' The element is named by the caller, "HeaderProperties" or "FooterProperties", and
    ''' ReadProperties must be given the same name.
    ''' </summary>
    Public Function WriteProperties(ByVal writer As XmlTextWriter, _
    ByVal name As String) As XmlTextWriter
        If Not writer Is Nothing Then
            writer = XmlUtilities.WriteProperties(writer, Me, name)
        End If
        Return writer
    End Function

    Public Function ReadProperties(ByVal iterator As XPathNodeIterator, _
    ByVal name As String) As Boolean
        XmlUtilities.ReadProperties(iterator, Me, name)
        Return True
    End Function

#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' The pages share this font, so they must not be drawn after this.
                If Not Me._textFont Is Nothing Then Me._textFont.Dispose()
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

Public Class PageHeaderProperties
    Inherits PageTextProperties

    Public Sub New()
        MyBase.New()
    End Sub

End Class

Public Class PageFooterProperties
    Inherits PageTextProperties

    Public Sub New()
        MyBase.New()
    End Sub

End Class

''' <summary>
''' One line of text across the inner page width: the text centred and the page number, if
''' shown, at the right. Positions are unzoomed page units, scaled only in Draw.
''' </summary>
Public MustInherit Class PageTextBand

    Private _left As Integer
    Public Property Left() As Integer
        Get
            Return _left
        End Get
        Set(ByVal Value As Integer)
            _left = Value
        End Set
    End Property

    Private _top As Integer
    Public Property Top() As Integer
        Get
            Return _top
        End Get
        Set(ByVal Value As Integer)
            _top = Value
        End Set
    End Property

    Private _width As Integer
    Public Property Width() As Integer
        Get
            Return _width
        End Get
        Set(ByVal Value As Integer)
            _width = Value
        End Set
    End Property

    Private _height As Integer
    ''' <summary>
    ''' One line of the font and a gap of 10 below (header) or above (footer) it; 0 when the band
    ''' is not visible.
    ''' </summary>
    Public Property Height() As Integer
        Get
            Return _height
        End Get
        Set(ByVal Value As Integer)
            _height = Value
        End Set
    End Property

    Private _text As String = String.Empty
    Private _pageNumber As String = String.Empty
    Private _myFont As Font
    Private _foreColor As Color = Color.Black
    Private Const BandGap As Integer = 10
    Private _lineTop As Integer

    Protected Sub New(ByVal left As Integer, ByVal top As Integer, _
    ByVal width As Integer, ByVal properties As PageTextProperties, _
    ByVal pageNumber As Integer, ByVal isFooter As Boolean)
        Me.Left = left
        Me.Top = top
        Me.Width = width
        If Not properties.Visible Then
            Exit Sub
        End If
        _text = properties.Text
        _myFont = properties.TextFont
        _foreColor = properties.TextColor
        If properties.ShowPageNumber Then
            _pageNumber = "Page " & CStr(pageNumber)
        End If
        Dim intLineHeight As Integer = _
        StringUtilities.GetSingleLineStringHeight("Header", _myFont)
        Me.Height = intLineHeight + BandGap
        ' A footer is given the bottom of the inner area, so it takes the band above it and its
        ' line sits at the bottom of the band.
        If isFooter Then
            Me.Top = top - Me.Height
            _lineTop = Me.Top + BandGap
        Else
            _lineTop = Me.Top
        End If
    End Sub

    Public Sub Draw(ByVal objGraphics As Graphics, ByVal zoom As Single, _
    ByVal leftOffset As Integer, ByVal topOffset As Integer, _
    ByVal objStringFormat As StringFormat)
        If Me.Height = 0 Then
            Return
        End If
        Dim rect As New RectangleF(Me.Left * zoom - leftOffset, _
        _lineTop * zoom - topOffset, Me.Width * zoom, (Me.Height - BandGap) * zoom)
        ' The shared format may have been centred by an earlier card, so a clone is aligned here.
        Using fnt As New Font(_myFont.Name, _myFont.Size * zoom, _myFont.Style), _
            brush As New SolidBrush(_foreColor), _
            sf As StringFormat = CType(objStringFormat.Clone, StringFormat)
            sf.LineAlignment = StringAlignment.Near
            sf.Alignment = StringAlignment.Center
            objGraphics.DrawString(_text, fnt, brush, rect, sf)
            sf.Alignment = StringAlignment.Far
            objGraphics.DrawString(_pageNumber, fnt, brush, rect, sf)
        End Using
    End Sub

End Class

''' <summary>
''' The band at the top of the inner page; the cards start below it.
''' </summary>
Public Class PageHeader
    Inherits PageTextBand

    Public Sub New(ByVal left As Integer, ByVal top As Integer, _
    ByVal width As Integer, ByVal headerProperties As PageHeaderProperties, _
    ByVal pageNumber As Integer)
        MyBase.New(left, top, width, headerProperties, pageNumber, False)
    End Sub

End Class

''' <summary>
''' The band at the bottom of the inner page. Its top argument is the bottom of the inner area,
''' and the band lies above it.
''' </summary>
Public Class PageFooter
    Inherits PageTextBand

    Public Sub New(ByVal left As Integer, ByVal top As Integer, _
    ByVal width As Integer, ByVal footerProperties As PageFooterProperties, _
    ByVal pageNumber As Integer)
        MyBase.New(left, top, width, footerProperties, pageNumber, True)
    End Sub

End Class
