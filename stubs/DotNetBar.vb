' Stand-in for the DevComponents DotNetBar library (namespace DevComponents.DotNetBar): the
' panels, button, label, items, commands, tooltip settings and docking parts that the program's
' designer files set and its code calls. Written from those callers only.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Drawing.Drawing2D

Namespace DevComponents.DotNetBar

#Region " Enumerations "

    Public Enum eDotNetBarStyle
        Office2007
        Metro
        StyleManagerControlled
    End Enum

    ''' <summary>
    ''' The named colours of the panel and bar colour scheme. None means that no scheme colour is
    ''' chosen.
    ''' </summary>
    Public Enum eColorSchemePart
        None
        PanelBackground
        PanelBackground2
        PanelBorder
        PanelText
        BarBackground
        BarDockedBorder
        BarDockedText
    End Enum

    Public Enum eBorderType
        None
        SingleLine
    End Enum

    Public Enum eBorderSide
        None = 0
        All = 15
    End Enum

    Public Enum eButtonColor
        BlueWithBackground
    End Enum

    Public Enum eCornerType
        Square
    End Enum

    Public Enum eStyleTextAlignment
        Center
        Near
    End Enum

    Public Enum eTooltipColor
        Yellow
    End Enum

    Public Enum eGrabHandleStyle
        None
        Caption
    End Enum

    Public Enum eLayoutType
        DockContainer
    End Enum

    Public Enum eOrientation
        Horizontal
    End Enum

    ''' <summary>
    ''' Keyboard shortcuts, each the Keys value that it stands for.
    ''' </summary>
    Public Enum eShortcut
        F1 = Keys.F1
        CtrlA = Keys.Control Or Keys.A
        CtrlC = Keys.Control Or Keys.C
        CtrlV = Keys.Control Or Keys.V
        CtrlX = Keys.Control Or Keys.X
        CtrlY = Keys.Control Or Keys.Y
        CtrlZ = Keys.Control Or Keys.Z
        Del = Keys.Delete
        Ins = Keys.Insert
    End Enum

#End Region

#Region " Styles "

    ''' <summary>
    ''' The colours that a scheme part stands for.
    ''' </summary>
    Friend Module ColorScheme
        ''' <summary>
        ''' These colours are fixed in this stub and do not follow eDotNetBarStyle or any style a
        ''' form chooses; in the library the scheme colours come from the active style's colour
        ''' table.
        ''' </summary>
        Public Function GetColor(ByVal part As eColorSchemePart) As Color
            Select Case part
                Case eColorSchemePart.PanelBackground
                    Return Color.FromArgb(232, 239, 247)
                Case eColorSchemePart.PanelBackground2
                    Return Color.FromArgb(206, 220, 236)
                Case eColorSchemePart.PanelBorder, eColorSchemePart.BarDockedBorder
                    Return Color.FromArgb(128, 158, 196)
                Case eColorSchemePart.PanelText
                    Return Color.FromArgb(30, 57, 91)
                Case eColorSchemePart.BarBackground
                    Return Color.FromArgb(218, 229, 242)
                Case eColorSchemePart.BarDockedText
                    Return Color.FromArgb(21, 66, 139)
                Case Else
                    Return Color.Empty
            End Select
        End Function
    End Module

    ''' <summary>
    ''' One colour of a panel style: either a colour of its own or a part of the colour scheme.
    ''' </summary>
    Public Class SchemeColor
        Public Property Color As Color = Color.Empty
        Public Property ColorSchemePart As eColorSchemePart = eColorSchemePart.None

        ''' <summary>
        ''' The colour to paint with: the own colour, else the scheme part's, else Empty.
        ''' </summary>
        Public Function GetColor() As Color
            If Not Me.Color.IsEmpty Then Return Me.Color
            Return ColorScheme.GetColor(ColorSchemePart)
        End Function
    End Class

    ''' <summary>
    ''' The look of a PanelEx: gradient background, border, text colour and text placement.
    ''' </summary>
    Public Class ItemStyle
        Private ReadOnly _backColor1 As New SchemeColor
        Private ReadOnly _backColor2 As New SchemeColor
        Private ReadOnly _borderColor As New SchemeColor
        Private ReadOnly _foreColor As New SchemeColor

        Public ReadOnly Property BackColor1() As SchemeColor
            Get
                Return _backColor1
            End Get
        End Property

        Public ReadOnly Property BackColor2() As SchemeColor
            Get
                Return _backColor2
            End Get
        End Property

        Public ReadOnly Property BorderColor() As SchemeColor
            Get
                Return _borderColor
            End Get
        End Property

        Public ReadOnly Property ForeColor() As SchemeColor
            Get
                Return _foreColor
            End Get
        End Property

        Public Property Alignment As StringAlignment = StringAlignment.Near
        Public Property LineAlignment As StringAlignment = StringAlignment.Center
        Public Property Border As eBorderType = eBorderType.None
        Public Property BorderSide As eBorderSide = eBorderSide.All
        Public Property GradientAngle As Integer
        Public Property MarginTop As Integer
    End Class

    ''' <summary>
    ''' The look of an item or of a control's background: colours, font, padding and text placement.
    ''' Empty colours and a Nothing font leave the owner's own.
    ''' </summary>
    Public Class ElementStyle
        Public Property BackColor As Color = Color.Empty
        Public Property BackColor2 As Color = Color.Empty
        Public Property [Class] As String = String.Empty
        Public Property CornerType As eCornerType = eCornerType.Square
        Public Property Font As Font
        Public Property TextColor As Color = Color.Empty
        Public Property PaddingBottom As Integer
        Public Property PaddingLeft As Integer
        Public Property PaddingRight As Integer
        Public Property PaddingTop As Integer
        Public Property TextLineAlignment As eStyleTextAlignment = eStyleTextAlignment.Center
    End Class

#End Region

#Region " Controls "

    ''' <summary>
    ''' A panel painted in its Style: a gradient from BackColor1 to BackColor2, an optional single
    ''' line border, and its Text placed by Alignment, LineAlignment and MarginTop.
    ''' </summary>
    Public Class PanelEx
        Inherits Panel

        Private ReadOnly _style As New ItemStyle

        Public Sub New()
            MyBase.New()
            Me.DoubleBuffered = True
            Me.ResizeRedraw = True
        End Sub

        Public ReadOnly Property Style() As ItemStyle
            Get
                Return _style
            End Get
        End Property

        ''' <summary>
        ''' CanvasColor, ColorSchemeStyle and DisabledBackColor are stored only; painting here uses
        ''' Style alone, so a disabled panel keeps its normal background, whereas the library's
        ''' PanelEx paints DisabledBackColor while disabled.
        ''' </summary>
        Public Property CanvasColor As Color = SystemColors.Control
        Public Property ColorSchemeStyle As eDotNetBarStyle = eDotNetBarStyle.Office2007
        Public Property DisabledBackColor As Color = Color.Empty

        <Browsable(True), EditorBrowsable(EditorBrowsableState.Always)>
        Public Overrides Property Text() As String
            Get
                Return MyBase.Text
            End Get
            Set(ByVal value As String)
                MyBase.Text = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The style's first background colour when it has one, so that child controls without a
        ''' colour of their own match the panel.
        ''' </summary>
        Public Overrides Property BackColor() As Color
            Get
                Dim styleColor As Color = _style.BackColor1.GetColor()
                If Not styleColor.IsEmpty Then Return styleColor
                Return MyBase.BackColor
            End Get
            Set(ByVal value As Color)
                MyBase.BackColor = value
            End Set
        End Property

        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            Dim back1 As Color = _style.BackColor1.GetColor()
            Dim back2 As Color = _style.BackColor2.GetColor()
            Dim area As Rectangle = Me.ClientRectangle
            If back1.IsEmpty OrElse area.Width <= 0 OrElse area.Height <= 0 Then
                MyBase.OnPaintBackground(e)
                Return
            End If
            If back2.IsEmpty Then back2 = back1
            Using brush As New LinearGradientBrush(area, back1, back2, _style.GradientAngle)
                e.Graphics.FillRectangle(brush, area)
            End Using
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim area As Rectangle = Me.ClientRectangle
            If _style.Border = eBorderType.SingleLine AndAlso _style.BorderSide <> eBorderSide.None Then
                Dim borderColor As Color = _style.BorderColor.GetColor()
                If borderColor.IsEmpty Then borderColor = SystemColors.ControlDark
                Using pen As New Pen(borderColor)
                    e.Graphics.DrawRectangle(pen, 0, 0, area.Width - 1, area.Height - 1)
                End Using
            End If
            If Not String.IsNullOrEmpty(Me.Text) Then
                Dim textArea As Rectangle = Rectangle.FromLTRB(area.Left + Padding.Left + 2,
                    area.Top + Padding.Top + _style.MarginTop, area.Right - Padding.Right - 2,
                    area.Bottom - Padding.Bottom)
                Dim textColor As Color = _style.ForeColor.GetColor()
                If textColor.IsEmpty Then textColor = Me.ForeColor
                Using format As New StringFormat, brush As New SolidBrush(textColor)
                    format.Alignment = _style.Alignment
                    format.LineAlignment = _style.LineAlignment
                    e.Graphics.DrawString(Me.Text, Me.Font, brush, textArea, format)
                End Using
            End If
        End Sub
    End Class

    ''' <summary>
    ''' In this stub ButtonX is a plain Windows Forms Button, and ColorTable and Style are only
    ''' stored; the library's ButtonX paints itself in its own Office-style look from its colour
    ''' table and style.
    ''' </summary>
    Public Class ButtonX
        Inherits Button

        Public Property ColorTable As eButtonColor = eButtonColor.BlueWithBackground
        Public Property Style As eDotNetBarStyle = eDotNetBarStyle.Office2007
    End Class

    ''' <summary>
    ''' A label that places its text vertically by TextLineAlignment and wraps it only when
    ''' WordWrap is set.
    ''' </summary>
    Public Class LabelX
        Inherits Label

        Private ReadOnly _backgroundStyle As New ElementStyle
        Private _textLineAlignment As StringAlignment = StringAlignment.Center
        Private _wordWrap As Boolean

        Public ReadOnly Property BackgroundStyle() As ElementStyle
            Get
                Return _backgroundStyle
            End Get
        End Property

        ''' <summary>
        ''' Style here, like BackgroundStyle above, is stored but never read by OnPaint, so the
        ''' label paints no background colours, border or padding from it; the library's LabelX
        ''' paints its BackgroundStyle.
        ''' </summary>
        Public Property Style As eDotNetBarStyle = eDotNetBarStyle.Office2007

        Public Property TextLineAlignment() As StringAlignment
            Get
                Return _textLineAlignment
            End Get
            Set(ByVal value As StringAlignment)
                _textLineAlignment = value
                Invalidate()
            End Set
        End Property

        Public Property WordWrap() As Boolean
            Get
                Return _wordWrap
            End Get
            Set(ByVal value As Boolean)
                _wordWrap = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            ' The text is always placed at the left in this stub; only TextLineAlignment and
            ' WordWrap change how it is drawn.
            Dim flags As TextFormatFlags = TextFormatFlags.Left
            Select Case _textLineAlignment
                Case StringAlignment.Near
                    flags = flags Or TextFormatFlags.Top
                Case StringAlignment.Center
                    flags = flags Or TextFormatFlags.VerticalCenter
                Case StringAlignment.Far
                    flags = flags Or TextFormatFlags.Bottom
            End Select
            If _wordWrap Then
                flags = flags Or TextFormatFlags.WordBreak
            Else
                flags = flags Or TextFormatFlags.SingleLine
            End If
            Dim textColor As Color = If(Me.Enabled, Me.ForeColor, SystemColors.GrayText)
            TextRenderer.DrawText(e.Graphics, Me.Text, Me.Font, Me.ClientRectangle, textColor, flags)
        End Sub
    End Class

#End Region

#Region " Items "

    ''' <summary>
    ''' An element drawn by the control that holds it (a tile, a container of tiles, a docked pane),
    ''' not a control of its own.
    ''' </summary>
    Public Class BaseItem
        Inherits Component

        Private ReadOnly _subItems As BaseItemCollection
        Private _visible As Boolean = True
        Private _parent As BaseItem
        Private _hostControl As Control

        Public Event Click As EventHandler

        Public Sub New()
            MyBase.New()
            _subItems = New BaseItemCollection(Me)
        End Sub

        Public Property Name As String = String.Empty
        Public Property Text As String = String.Empty

        ''' <summary>
        ''' Hidden items take no room; a change lays out the control that shows the item again.
        ''' </summary>
        Public Property Visible() As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                If _visible = value Then Return
                _visible = value
                Refresh()
            End Set
        End Property

        Public ReadOnly Property SubItems() As BaseItemCollection
            Get
                Return _subItems
            End Get
        End Property

        ''' <summary>
        ''' The control that shows this item, found through the parent items.
        ''' </summary>
        Friend ReadOnly Property ContainerControl() As Control
            Get
                If _hostControl IsNot Nothing Then Return _hostControl
                If _parent IsNot Nothing Then Return _parent.ContainerControl
                Return Nothing
            End Get
        End Property

        Friend Sub SetOwner(ByVal parent As BaseItem, ByVal hostControl As Control)
            _parent = parent
            _hostControl = hostControl
        End Sub

        ''' <summary>
        ''' Lays out and repaints the control that shows this item.
        ''' </summary>
        Friend Sub Refresh()
            Dim host As Control = ContainerControl
            If host IsNot Nothing Then
                host.PerformLayout()
                host.Invalidate()
            End If
        End Sub

        Friend Sub RaiseClick()
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>
    ''' The items of a control or the sub-items of an item; each added item learns its owner.
    ''' </summary>
    Public Class BaseItemCollection
        Inherits Collection(Of BaseItem)

        Private ReadOnly _ownerItem As BaseItem
        Private ReadOnly _ownerControl As Control

        Public Sub New(ByVal ownerItem As BaseItem)
            _ownerItem = ownerItem
        End Sub

        Public Sub New(ByVal ownerControl As Control)
            _ownerControl = ownerControl
        End Sub

        Public Sub AddRange(ByVal items As BaseItem())
            For Each item As BaseItem In items
                Add(item)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As BaseItem)
            MyBase.InsertItem(index, item)
            item.SetOwner(_ownerItem, _ownerControl)
            item.Refresh()
        End Sub
    End Class

    ''' <summary>
    ''' A group of items laid out in rows ItemSpacing apart; with MultiLine an item that would pass
    ''' the right edge of FixedSize starts a new row.
    ''' </summary>
    Public Class ItemContainer
        Inherits BaseItem

        ''' <summary>
        ''' In this stub the styles, FixedSize, ItemSpacing and MultiLine are only stored: the
        ''' container neither lays out nor draws its sub-items, unlike the library's ItemContainer,
        ''' which arranges them in rows and paints its background and title.
        ''' </summary>
        Private ReadOnly _backgroundStyle As New ElementStyle
        Private ReadOnly _titleStyle As New ElementStyle

        Public ReadOnly Property BackgroundStyle() As ElementStyle
            Get
                Return _backgroundStyle
            End Get
        End Property

        Public ReadOnly Property TitleStyle() As ElementStyle
            Get
                Return _titleStyle
            End Get
        End Property

        Public Property FixedSize As Size = Size.Empty
        Public Property ItemSpacing As Integer
        Public Property MultiLine As Boolean
    End Class

#End Region

#Region " Commands and tooltips "

    ''' <summary>
    ''' An action that buttons and menus share. Execute raises Executed only while the command is
    ''' Enabled, so an action that its owner has switched off does not run.
    ''' </summary>
    Public Class Command
        Inherits Component

        Private _enabled As Boolean = True

        Public Event Executed As EventHandler

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            MyBase.New()
            container.Add(Me)
        End Sub

        Public Property Name As String = String.Empty

        Public Property Enabled() As Boolean
            Get
                Return _enabled
            End Get
            Set(ByVal value As Boolean)
                _enabled = value
            End Set
        End Property

        Public Sub Execute()
            If _enabled Then
                RaiseEvent Executed(Me, EventArgs.Empty)
            End If
        End Sub
    End Class

    Public Class SuperTooltipInfo
        Public Property Color As eTooltipColor = eTooltipColor.Yellow
        Public Property FooterText As String = String.Empty
        Public Property FooterImage As Image
    End Class

    Public Class SuperTooltip
        Inherits Component

        ''' <summary>
        ''' This stub never shows a tooltip: the settings and the position and delay properties are
        ''' only stored. The library's SuperTooltip pops up a rich tooltip for each control it is
        ''' attached to.
        ''' </summary>
        Private ReadOnly _defaultTooltipSettings As New SuperTooltipInfo

        Public ReadOnly Property DefaultTooltipSettings() As SuperTooltipInfo
            Get
                Return _defaultTooltipSettings
            End Get
        End Property

        Public Property PositionBelowControl As Boolean = True
        Public Property CheckTooltipPosition As Boolean = True
        Public Property DelayTooltipHideDuration As Integer
    End Class

#End Region

#Region " Docking "

    ''' <summary>
    ''' Holds the settings of the docking parts of a form or user control. The dock sites are
    ''' controls of the form; the manager only names them.
    ''' </summary>
    Public Class DotNetBarManager
        Inherits Component

        ''' <summary>
        ''' Here the manager only stores its settings: it dispatches none of these shortcuts, makes
        ''' no customize menu and moves no bars between dock sites. The library's DotNetBarManager
        ''' runs the docking and the bars of its parent form.
        ''' </summary>
        Private ReadOnly _autoDispatchShortcuts As New List(Of eShortcut)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            MyBase.New()
            container.Add(Me)
        End Sub

        Public ReadOnly Property AutoDispatchShortcuts() As List(Of eShortcut)
            Get
                Return _autoDispatchShortcuts
            End Get
        End Property

        Public Property AllowUserBarCustomize As Boolean
        Public Property ApplyDocumentBarStyle As Boolean
        Public Property EnableFullSizeDock As Boolean
        Public Property LicenseKey As String = String.Empty
        Public Property ParentForm As Form
        Public Property ParentUserControl As UserControl
        Public Property ShowCustomizeContextMenu As Boolean
        Public Property ShowFullMenusOnHover As Boolean
        Public Property ShowToolTips As Boolean
        Public Property Style As eDotNetBarStyle = eDotNetBarStyle.Office2007
        Public Property TopDockSite As DockSite
        Public Property BottomDockSite As DockSite
        Public Property LeftDockSite As DockSite
        Public Property RightDockSite As DockSite
        Public Property ToolbarTopDockSite As DockSite
        Public Property ToolbarBottomDockSite As DockSite
        Public Property ToolbarLeftDockSite As DockSite
        Public Property ToolbarRightDockSite As DockSite
    End Class

    Public Class DocumentBaseContainer
    End Class

    Public Class DocumentBarContainer
        Inherits DocumentBaseContainer

        Public Sub New(ByVal bar As Bar, ByVal width As Integer, ByVal height As Integer)
            Me.Bar = bar
            Me.Width = width
            Me.Height = height
        End Sub

        Public Property Bar As Bar
        Public Property Width As Integer
        Public Property Height As Integer
    End Class

    ''' <summary>
    ''' The arrangement of the bars of a dock site.
    ''' </summary>
    Public Class DocumentDockContainer
        Inherits DocumentBaseContainer

        Private ReadOnly _documents As New List(Of DocumentBaseContainer)

        Public Sub New()
        End Sub

        Public Sub New(ByVal documents As DocumentBaseContainer(), ByVal orientation As eOrientation)
            _documents.AddRange(documents)
            Me.Orientation = orientation
        End Sub

        Public ReadOnly Property Documents() As List(Of DocumentBaseContainer)
            Get
                Return _documents
            End Get
        End Property

        Public Property Orientation As eOrientation
    End Class

    ''' <summary>
    ''' A docked strip along one edge of its parent that holds bars. Its inner edge is a grip: drag
    ''' it to make the site, and so its bars, wider or narrower.
    ''' </summary>
    Public Class DockSite
        Inherits Panel

        Private Const GripSize As Integer = 3
        Private Const MinimumBarSize As Integer = 40
        Private _dragging As Boolean
        Private _dragStart As Point
        Private _dragStartSize As Size

        Public Sub New()
            MyBase.New()
            Me.DoubleBuffered = True
        End Sub

        Public Property DocumentDockContainer As DocumentDockContainer

        Private ReadOnly Property IsVertical() As Boolean
            Get
                Return Me.Dock = DockStyle.Left OrElse Me.Dock = DockStyle.Right
            End Get
        End Property

        ''' <summary>
        ''' The room of the bars: the site less its grip on the side that faces the parent's middle.
        ''' </summary>
        Friend Function GetBarBounds(ByVal siteSize As Size) As Rectangle
            Select Case Me.Dock
                Case DockStyle.Right
                    Return New Rectangle(GripSize, 0, siteSize.Width - GripSize, siteSize.Height)
                Case DockStyle.Left
                    Return New Rectangle(0, 0, siteSize.Width - GripSize, siteSize.Height)
                Case DockStyle.Bottom
                    Return New Rectangle(0, GripSize, siteSize.Width, siteSize.Height - GripSize)
                Case DockStyle.Top
                    Return New Rectangle(0, 0, siteSize.Width, siteSize.Height - GripSize)
                Case Else
                    Return New Rectangle(Point.Empty, siteSize)
            End Select
        End Function

        Private Function IsOnGrip(ByVal location As Point) As Boolean
            If Me.Controls.Count = 0 Then Return False
            Return Not GetBarBounds(Me.Size).Contains(location) AndAlso Me.ClientRectangle.Contains(location)
        End Function

        Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            Dim barBounds As Rectangle = GetBarBounds(Me.Size)
            For Each child As Control In Me.Controls
                If TypeOf child Is Bar Then child.Bounds = barBounds
            Next
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button = MouseButtons.Left AndAlso IsOnGrip(e.Location) Then
                _dragging = True
                _dragStart = PointToScreen(e.Location)
                _dragStartSize = Me.Size
                Me.Capture = True
            End If
        End Sub

        ''' <summary>
        ''' Sizes the site by how far the mouse has moved from where the drag began.
        ''' </summary>
        Private Sub DragToMouse(ByVal location As Point)
            Dim moved As Point = PointToScreen(location)
            Dim delta As Integer
            Select Case Me.Dock
                Case DockStyle.Right
                    delta = _dragStart.X - moved.X
                Case DockStyle.Left
                    delta = moved.X - _dragStart.X
                Case DockStyle.Bottom
                    delta = _dragStart.Y - moved.Y
                Case Else
                    delta = moved.Y - _dragStart.Y
            End Select
            Dim limit As Integer = MinimumBarSize + GripSize
            If Me.IsVertical Then
                Dim most As Integer = If(Me.Parent Is Nothing, Integer.MaxValue, Me.Parent.ClientSize.Width - limit)
                Me.Width = System.Math.Max(limit, System.Math.Min(most, _dragStartSize.Width + delta))
            Else
                Dim most As Integer = If(Me.Parent Is Nothing, Integer.MaxValue, Me.Parent.ClientSize.Height - limit)
                Me.Height = System.Math.Max(limit, System.Math.Min(most, _dragStartSize.Height + delta))
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If _dragging Then
                DragToMouse(e.Location)
            ElseIf IsOnGrip(e.Location) Then
                Me.Cursor = If(Me.IsVertical, Cursors.VSplit, Cursors.HSplit)
            Else
                Me.Cursor = Cursors.Default
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If _dragging Then
                DragToMouse(e.Location)
                _dragging = False
                Me.Capture = False
            End If
        End Sub
    End Class

    ''' <summary>
    ''' A docked pane: a caption with its Text above the control of its DockContainerItem.
    ''' </summary>
    Public Class Bar
        Inherits Panel
        Implements ISupportInitialize

        Private Const BorderSize As Integer = 3
        Private Const CaptionHeight As Integer = 20
        Private ReadOnly _items As BaseItemCollection

        Public Sub New()
            MyBase.New()
            _items = New BaseItemCollection(Me)
            Me.DoubleBuffered = True
            Me.ResizeRedraw = True
            Me.BackColor = ColorScheme.GetColor(eColorSchemePart.BarBackground)
        End Sub

        Public ReadOnly Property Items() As BaseItemCollection
            Get
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' The CanDock, CanUndock, CanCustomize and tab settings are stored only, so a bar in this
        ''' stub stays in the dock site it was put in and cannot float, be redocked or show tabs,
        ''' which the library's Bar allows.
        ''' </summary>
        Public Property AutoCreateCaptionMenu As Boolean
        Public Property AutoSyncBarCaption As Boolean
        Public Property CanCustomize As Boolean
        Public Property CanDockBottom As Boolean
        Public Property CanDockLeft As Boolean
        Public Property CanDockRight As Boolean
        Public Property CanDockTab As Boolean
        Public Property CanDockTop As Boolean
        Public Property CanReorderTabs As Boolean
        Public Property CanUndock As Boolean
        ''' <summary>
        ''' With Caption, GetItemBounds starts the docked control below a 20-pixel caption; with
        ''' None it starts just inside the 3-pixel border, so a 200 by 300 bar gives the control 194
        ''' by 294 at (3, 3).
        ''' </summary>
        Public Property GrabHandleStyle As eGrabHandleStyle = eGrabHandleStyle.None
        Public Property LayoutType As eLayoutType = eLayoutType.DockContainer
        Public Property Stretch As Boolean
        Public Property Style As eDotNetBarStyle = eDotNetBarStyle.Office2007

        <Browsable(True), EditorBrowsable(EditorBrowsableState.Always)>
        Public Overrides Property Text() As String
            Get
                Return MyBase.Text
            End Get
            Set(ByVal value As String)
                MyBase.Text = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The room of the docked control within a bar of the given size.
        ''' </summary>
        Friend Function GetItemBounds(ByVal barSize As Size) As Rectangle
            Dim top As Integer = BorderSize
            If GrabHandleStyle = eGrabHandleStyle.Caption Then top += CaptionHeight
            Return New Rectangle(BorderSize, top, System.Math.Max(0, barSize.Width - 2 * BorderSize),
                                 System.Math.Max(0, barSize.Height - top - BorderSize))
        End Function

        Private Function GetCaptionBounds() As Rectangle
            Return New Rectangle(BorderSize, BorderSize, Me.Width - 2 * BorderSize, CaptionHeight - 2)
        End Function

        Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            Dim itemBounds As Rectangle = GetItemBounds(Me.Size)
            For Each item As BaseItem In _items
                Dim dockItem As DockContainerItem = TryCast(item, DockContainerItem)
                If dockItem IsNot Nothing AndAlso dockItem.Control IsNot Nothing Then
                    dockItem.Control.Visible = dockItem.Visible
                    dockItem.Control.Bounds = itemBounds
                End If
            Next
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Using pen As New Pen(ColorScheme.GetColor(eColorSchemePart.BarDockedBorder))
                e.Graphics.DrawRectangle(pen, 0, 0, Me.Width - 1, Me.Height - 1)
            End Using
            If GrabHandleStyle = eGrabHandleStyle.Caption Then
                Dim caption As Rectangle = GetCaptionBounds()
                Using brush As New LinearGradientBrush(caption, ColorScheme.GetColor(eColorSchemePart.PanelBackground),
                                                       ColorScheme.GetColor(eColorSchemePart.PanelBackground2), 90.0F)
                    e.Graphics.FillRectangle(brush, caption)
                End Using
                caption.Inflate(-4, 0)
                Using captionFont As New Font(Me.Font, FontStyle.Bold)
                    TextRenderer.DrawText(e.Graphics, Me.Text, captionFont, caption,
                                          ColorScheme.GetColor(eColorSchemePart.BarDockedText),
                                          TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
                End Using
            End If
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            Me.SuspendLayout()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Me.ResumeLayout(False)
        End Sub
    End Class

    ''' <summary>
    ''' The panel that a DockContainerItem shows inside a bar.
    ''' </summary>
    Public Class PanelDockContainer
        Inherits PanelEx
    End Class

    ''' <summary>
    ''' The item of a bar that shows a control. Its Width is the width of that control; setting it
    ''' widens or narrows the bar and the dock site that hold it.
    ''' </summary>
    Public Class DockContainerItem
        Inherits BaseItem

        Private _control As Control

        ''' <summary>
        ''' Cursor is stored but never given to the control or the bar in this stub.
        ''' </summary>
        Public Property Cursor As Cursor

        Public Property Control() As Control
            Get
                Return _control
            End Get
            Set(ByVal value As Control)
                _control = value
                Refresh()
            End Set
        End Property

        Public Property Width() As Integer
            Get
                Dim owner As Bar = TryCast(ContainerControl, Bar)
                If owner Is Nothing Then
                    Return If(_control Is Nothing, 0, _control.Width)
                End If
                Dim site As DockSite = TryCast(owner.Parent, DockSite)
                Dim barSize As Size = If(site Is Nothing, owner.Size, site.GetBarBounds(site.Size).Size)
                Return owner.GetItemBounds(barSize).Width
            End Get
            Set(ByVal value As Integer)
                Dim change As Integer = value - Me.Width
                Dim owner As Bar = TryCast(ContainerControl, Bar)
                If owner Is Nothing Then
                    If _control IsNot Nothing Then _control.Width = value
                ElseIf TypeOf owner.Parent Is DockSite Then
                    owner.Parent.Width += change
                Else
                    owner.Width += change
                End If
            End Set
        End Property
    End Class

#End Region

End Namespace
