' Holds a picture fitted inside a square cell and draws it centred, with the border, at a given
' zoom and scroll offset. The sizing constructor sets the cell's width and height before
' AddPicture runs, because AddPicture scales the picture against those bounds. Draw then reads the
' stored picture's size and places it using the cell's position from CallPageCell.
Option Explicit On
Option Strict On

Public Class CallPageImageCell
    Inherits CallPageCell

    Private _picture As Image

    Public Property Picture() As Image
        Get
            Return Me._picture
        End Get
        Set(ByVal Value As Image)
            Me._picture = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Height is set equal to width before AddPicture runs, so the cell is square and the fitting
    ''' limits below exist when the picture is scaled.
    ''' </summary>
    Public Sub New(ByVal paddingTop As Integer, ByVal paddingBottom As Integer, ByVal width As Integer, ByVal picture As Image, ByVal properties As CallSheetProperties)
        MyBase.New()
        Me.LineColor = properties.LineColor
        Me.Width = width
        Me.PaddingTop = paddingTop
        Me.PaddingBottom = paddingBottom
        Me.Height = width
        AddPicture(picture)
    End Sub

    ''' <summary>
    ''' Leaves Picture as Nothing for a Nothing input. Otherwise it keeps a 6-pixel margin, fitting
    ''' height first and then the width of the height-scaled result. Example: cell 100, picture
    ''' 200x50: height 50 fits within 94, width 200 does not, so the picture is scaled to width 94.
    ''' A picture within both limits is stored through CopyImage instead.
    ''' </summary>
    Private Sub AddPicture(ByVal picture As Image)
        If picture Is Nothing Then
            Return
        End If

        Const pad As Int32 = 6

        ' resize picture if necessary
        Dim resize As Boolean

        ' constrain the height
        If picture.Height > Me.Height - pad Then
            Me.Picture = ImageUtilities.ScaleImageToHeight(picture, Me.Height - pad)
            resize = True
        End If

        ' constrain the width
        If resize Then
            If Me.Picture.Width > Me.Width - pad Then
                ' The height-scaled intermediate is disposed once replaced; the caller's picture
                ' is not disposed here.
                Dim heightScaled As Image = Me.Picture
                Me.Picture = ImageUtilities.ScaleImageToWidth(heightScaled, Me.Width - pad)
                heightScaled.Dispose()
            End If
        ElseIf picture.Width > Me.Width - pad Then
            Me.Picture = ImageUtilities.ScaleImageToWidth(picture, Me.Width - pad)
            resize = True
        End If

        If Not resize Then
            Me.Picture = ImageUtilities.CopyImage(picture)
        End If
    End Sub

    Public Overloads Overrides Sub Draw(ByVal myGraphics As Graphics, ByVal zoom As Single, ByVal leftOffset As Int32, ByVal topOffset As Int32, ByVal objStringFormat As StringFormat)
        If Picture Is Nothing Then
            Return
        End If
        ' draw the border
        DrawBorder(myGraphics, zoom, leftOffset, topOffset)

        ' draw centered - (void DrawImage(Image, RectangleF, RectangleF, GraphicsUnit))

        Dim imageWidth As Integer
        ' If reading the size throws ArgumentException, 32 pixels is used for that side instead.
        Try
            imageWidth = Picture.Width
        Catch ex As ArgumentException
            imageWidth = 32
        End Try

        Dim imageHeight As Integer
        Try
            imageHeight = Picture.Height
        Catch ex As ArgumentException
            imageHeight = 32
        End Try

        Dim sourceRectangle As New RectangleF(0, 0, imageWidth, imageHeight)
        ' Centres at the picture's own pixel size using integer division. Example: Left 10, Width
        ' 100, image width 60 gives 10 + 20 = 30.
        Dim leftEdge As Integer = Me.Left + ((Me.Width - imageWidth) \ 2)
        Dim topEdge As Integer = Me.Top + ((Me.Height - imageHeight) \ 2)
        ' calculate the top and left to draw the image at
        Dim drawLeft As Int32 = CInt((leftEdge * zoom - leftOffset))
        Dim drawTop As Int32 = CInt((topEdge * zoom - topOffset))

        ' calculate the width and height to draw the cell at
        Dim w As Int32 = CInt(imageWidth * zoom)
        Dim h As Int32 = CInt(imageHeight * zoom)
        Dim cell As New RectangleF(drawLeft, drawTop, w, h)

        ' draw the image (DrawImage(Image, RectangleF, RectangleF, GraphicsUnit)
        Try
            ' Null and GDI+ failures while drawing are swallowed, so a bad image leaves only the
            ' border drawn.
            myGraphics.DrawImage(Picture, cell, sourceRectangle, GraphicsUnit.Pixel)
        Catch ex As ArgumentNullException
        Catch ex2 As System.Runtime.InteropServices.ExternalException
        End Try

    End Sub

End Class
