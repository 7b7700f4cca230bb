' Stand-in for the DevComponents DotNetBar library (namespace DevComponents.DotNetBar.Metro): the
' tile panel and its tiles that the program's start page sets and handles. Written from those
' callers only.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports DevComponents.DotNetBar

Namespace DevComponents.DotNetBar.Metro

    ''' <summary>
    ''' Only the Default member exists in this stub, whereas DotNetBar's eMetroTileColor names a
    ''' range of predefined tile colours.
    ''' </summary>
    Public Enum eMetroTileColor
        [Default]
    End Enum

    ''' <summary>
    ''' A panel that shows the tiles of its item containers and raises a tile's Click when it is
    ''' clicked. Hidden tiles take no room.
    ''' </summary>
    Public Class MetroTilePanel
        Inherits Panel

        Private Const PanelMargin As Integer = 16
        Private ReadOnly _items As BaseItemCollection
        Private ReadOnly _backgroundStyle As New ElementStyle
        Private _hotTile As MetroTileItem
        Private _pressedTile As MetroTileItem

        Public Sub New()
            MyBase.New()
            _items = New BaseItemCollection(Me)
            Me.DoubleBuffered = True
            Me.ResizeRedraw = True
        End Sub

        Public ReadOnly Property Items() As BaseItemCollection
            Get
                Return _items
            End Get
        End Property

        Public ReadOnly Property BackgroundStyle() As ElementStyle
            Get
                Return _backgroundStyle
            End Get
        End Property

        Public Property ContainerControlProcessDialogKey As Boolean
        ''' <summary>
        ''' Only stored: nothing in this stub reads it, so tiles cannot be dragged, whereas in
        ''' DotNetBar it lets the user rearrange the panel's items by dragging them.
        ''' </summary>
        Public Property DragDropSupport As Boolean
        Public Property LicenseKey As String = String.Empty
        Public Property Style As eDotNetBarStyle = eDotNetBarStyle.Metro
        Public Property TouchEnabled As Boolean

        ''' <summary>
        ''' Where each visible tile is drawn: the containers one below the other, each laying out
        ''' its tiles in rows.
        ''' </summary>
        Private Function GetTileBounds() As List(Of KeyValuePair(Of MetroTileItem, Rectangle))
            Dim tiles As New List(Of KeyValuePair(Of MetroTileItem, Rectangle))
            Dim top As Integer = PanelMargin
            For Each item As BaseItem In _items
                If Not item.Visible Then Continue For
                Dim container As ItemContainer = TryCast(item, ItemContainer)
                If container IsNot Nothing Then
                    top = LayoutContainer(container, New Point(PanelMargin, top), tiles) + PanelMargin
                ElseIf TypeOf item Is MetroTileItem Then
                    Dim tile As MetroTileItem = DirectCast(item, MetroTileItem)
                    tiles.Add(New KeyValuePair(Of MetroTileItem, Rectangle)(tile, New Rectangle(New Point(PanelMargin, top), tile.TileSize)))
                    top += tile.TileSize.Height + PanelMargin
                End If
            Next
            Return tiles
        End Function

        ''' <summary>
        ''' Places the container's visible tiles from origin and returns the bottom of the last row.
        ''' </summary>
        Private Function LayoutContainer(ByVal container As ItemContainer, ByVal origin As Point,
                                         ByVal tiles As List(Of KeyValuePair(Of MetroTileItem, Rectangle))) As Integer
            Dim spacing As Integer = container.ItemSpacing
            Dim rowWidth As Integer = container.FixedSize.Width
            If rowWidth <= 0 Then rowWidth = Me.ClientSize.Width - origin.X - PanelMargin
            Dim x As Integer = 0
            Dim y As Integer = 0
            Dim rowHeight As Integer = 0
            For Each subItem As BaseItem In container.SubItems
                Dim tile As MetroTileItem = TryCast(subItem, MetroTileItem)
                ' Sub-items that are not MetroTileItem are skipped and take no room in this stub,
                ' while DotNetBar lays out and draws other item kinds in a container as well.
                If tile Is Nothing OrElse Not tile.Visible Then Continue For
                Dim tileSize As Size = tile.TileSize
                If container.MultiLine AndAlso x > 0 AndAlso x + tileSize.Width > rowWidth Then
                    x = 0
                    y += rowHeight + spacing
                    rowHeight = 0
                End If
                tiles.Add(New KeyValuePair(Of MetroTileItem, Rectangle)(tile, New Rectangle(origin.X + x, origin.Y + y, tileSize.Width, tileSize.Height)))
                x += tileSize.Width + spacing
                rowHeight = System.Math.Max(rowHeight, tileSize.Height)
            Next
            Return origin.Y + y + rowHeight
        End Function

        Private Function HitTest(ByVal location As Point) As MetroTileItem
            For Each tile As KeyValuePair(Of MetroTileItem, Rectangle) In GetTileBounds()
                If tile.Value.Contains(location) Then Return tile.Key
            Next
            Return Nothing
        End Function

        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            If _backgroundStyle.BackColor.IsEmpty Then
                MyBase.OnPaintBackground(e)
            Else
                Using brush As New SolidBrush(_backgroundStyle.BackColor)
                    e.Graphics.FillRectangle(brush, Me.ClientRectangle)
                End Using
            End If
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each tile As KeyValuePair(Of MetroTileItem, Rectangle) In GetTileBounds()
                If tile.Value.IntersectsWith(e.ClipRectangle) Then
                    tile.Key.Paint(e.Graphics, tile.Value, Me.Font, tile.Key Is _hotTile, tile.Key Is _pressedTile)
                End If
            Next
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim tile As MetroTileItem = HitTest(e.Location)
            If tile IsNot _hotTile Then
                _hotTile = tile
                Me.Cursor = If(tile Is Nothing, Cursors.Default, Cursors.Hand)
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            If _hotTile IsNot Nothing Then
                _hotTile = Nothing
                Me.Cursor = Cursors.Default
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button = MouseButtons.Left Then
                _pressedTile = HitTest(e.Location)
                Invalidate()
            End If
        End Sub

        ''' <summary>
        ''' A click is a press and release on the same tile.
        ''' </summary>
        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If e.Button <> MouseButtons.Left Then Return
            Dim pressed As MetroTileItem = _pressedTile
            _pressedTile = Nothing
            Invalidate()
            If pressed IsNot Nothing AndAlso pressed Is HitTest(e.Location) Then
                pressed.RaiseClick()
            End If
        End Sub
    End Class

    ''' <summary>
    ''' A tile: a block of TileSize in its TileStyle colours with its image, Text and TitleText.
    ''' </summary>
    Public Class MetroTileItem
        Inherits BaseItem

        Private Shared ReadOnly DefaultTileColor As Color = Color.FromArgb(43, 87, 151)
        Private ReadOnly _tileStyle As New ElementStyle

        Public ReadOnly Property TileStyle() As ElementStyle
            Get
                Return _tileStyle
            End Get
        End Property

        Public Property AnimationEnabled As Boolean = True
        Public Property AutoCollapseOnClick As Boolean = True
        Public Property Image As Image
        Public Property ImageIndent As Point = Point.Empty
        Public Property ImageTextAlignment As ContentAlignment = ContentAlignment.MiddleCenter
        Public Property SymbolColor As Color = Color.Empty
        ''' <summary>
        ''' Only stored: Paint never reads it and takes its colours from TileStyle or
        ''' DefaultTileColor, whereas in DotNetBar the chosen TileColor sets the tile's colours.
        ''' </summary>
        Public Property TileColor As eMetroTileColor = eMetroTileColor.Default
        Public Property TileSize As Size = New Size(150, 100)
        Public Property TitleText As String = String.Empty
        Public Property TitleTextAlignment As ContentAlignment = ContentAlignment.BottomLeft

        ''' <summary>
        ''' Places a box of the given size within area by alignment.
        ''' </summary>
        Private Shared Function Align(ByVal boxSize As Size, ByVal area As Rectangle, ByVal alignment As ContentAlignment) As Rectangle
            Dim x As Integer = area.Left
            Dim y As Integer = area.Top
            Select Case alignment
                Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter
                    x = area.Left + (area.Width - boxSize.Width) \ 2
                Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight
                    x = area.Right - boxSize.Width
            End Select
            Select Case alignment
                Case ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight
                    y = area.Top + (area.Height - boxSize.Height) \ 2
                Case ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight
                    y = area.Bottom - boxSize.Height
            End Select
            Return New Rectangle(New Point(x, y), boxSize)
        End Function

        ''' <summary>
        ''' Draws the tile in bounds: the background, the image placed by ImageTextAlignment and
        ''' moved by ImageIndent, the Text below the image, and the TitleText placed by
        ''' TitleTextAlignment. A tile under the mouse is lighter, a pressed one darker.
        ''' </summary>
        Friend Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal font As Font, ByVal hot As Boolean, ByVal pressed As Boolean)
            Dim back1 As Color = If(_tileStyle.BackColor.IsEmpty, DefaultTileColor, _tileStyle.BackColor)
            Dim back2 As Color = If(_tileStyle.BackColor2.IsEmpty, back1, _tileStyle.BackColor2)
            Using brush As New LinearGradientBrush(bounds, back1, back2, 90.0F)
                g.FillRectangle(brush, bounds)
            End Using
            If hot OrElse pressed Then
                Using shade As New SolidBrush(If(pressed, Color.FromArgb(60, Color.Black), Color.FromArgb(40, Color.White)))
                    g.FillRectangle(shade, bounds)
                End Using
            End If

            Dim inner As Rectangle = Rectangle.FromLTRB(bounds.Left + _tileStyle.PaddingLeft, bounds.Top + _tileStyle.PaddingTop,
                                                        bounds.Right - _tileStyle.PaddingRight, bounds.Bottom - _tileStyle.PaddingBottom)
            Dim textColor As Color = If(_tileStyle.TextColor.IsEmpty, Color.White, _tileStyle.TextColor)
            Dim textFont As Font = If(_tileStyle.Font, font)
            Dim textTop As Integer = inner.Top

            If Me.Image IsNot Nothing Then
                Dim imageBounds As Rectangle = Align(Me.Image.Size, inner, ImageTextAlignment)
                imageBounds.Offset(ImageIndent)
                g.DrawImage(Me.Image, imageBounds)
                textTop = imageBounds.Bottom + 4
            End If

            If Not String.IsNullOrEmpty(Me.Text) AndAlso textTop < inner.Bottom Then
                Dim textArea As Rectangle = Rectangle.FromLTRB(inner.Left, textTop, inner.Right, inner.Bottom)
                Dim flags As TextFormatFlags = TextFormatFlags.Left Or TextFormatFlags.WordBreak
                If _tileStyle.TextLineAlignment = eStyleTextAlignment.Near Then
                    flags = flags Or TextFormatFlags.Top
                Else
                    flags = flags Or TextFormatFlags.VerticalCenter
                End If
                TextRenderer.DrawText(g, Me.Text, textFont, textArea, textColor, flags)
            End If

            If Not String.IsNullOrEmpty(TitleText) Then
                ' A title wider than the tile wraps onto more lines.
                Dim titleFlags As TextFormatFlags = TextFormatFlags.Left Or TextFormatFlags.WordBreak
                Dim titleSize As Size = TextRenderer.MeasureText(g, TitleText, font, New Size(inner.Width, 0), titleFlags)
                titleSize.Width = System.Math.Min(titleSize.Width, inner.Width)
                TextRenderer.DrawText(g, TitleText, font, Align(titleSize, inner, TitleTextAlignment), textColor, titleFlags)
            End If
        End Sub
    End Class

End Namespace
