Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.Text.RegularExpressions
Imports ZallaLor.RalraBex.Enumerations

''' <summary>
''' Describes a cell in a card table
''' </summary>
Public Class CardTableCell
    Implements IDisposable

#Region "Instance Variables"

    'content
    Private _answer As String = String.Empty
    Private _clue As String = String.Empty
    Private _tag As String = String.Empty
    Private _picture As Image
    Private _freeCell As Boolean
    ''' <summary>
    ''' Free cells show this text unless it is replaced.
    ''' </summary>
    Private _freeCellText As String = "Free"

    'appearance
    Private _visibleElement As VisibleElementEnumeration
    Private _width As Integer
    Private _height As Integer
    Private _top As Integer
    Private _left As Integer
    Private _rowIndex As Integer
    Private _columnIndex As Integer

    'font properties
    Private _myFont As Font
    Private _fontColor As Color = Color.Black
    Private _autoFontSize As Boolean

#End Region

#Region "Public Properties"

    'content
    Public Property Answer() As String
        Get
            Return _answer
        End Get
        Set(ByVal value As String)
            _answer = value
        End Set
    End Property
    Public Property Clue() As String
        Get
            Return _clue
        End Get
        Set(ByVal value As String)
            _clue = value
        End Set
    End Property
    Public Property Tag() As String
        Get
            Return _tag
        End Get
        Set(ByVal value As String)
            _tag = value
        End Set
    End Property
    Public Property Picture() As Image
        Get
            Return _picture
        End Get
        Set(ByVal value As Image)
            _picture = value
        End Set
    End Property
    Public Property FreeCell() As Boolean
        Get
            Return _freeCell
        End Get
        Set(ByVal value As Boolean)
            _freeCell = value
        End Set
    End Property
    Public Property FreeCellText() As String
        Get
            Return _freeCellText
        End Get
        Set(ByVal value As String)
            _freeCellText = value
        End Set
    End Property

    'appearance
    Public Property VisibleElement() As VisibleElementEnumeration
        Get
            Return _visibleElement
        End Get
        Set(ByVal value As VisibleElementEnumeration)
            _visibleElement = value
        End Set
    End Property
    Public Property Width() As Integer
        Get
            Return _width
        End Get
        Set(ByVal value As Integer)
            _width = value
        End Set
    End Property
    Public Property Height() As Integer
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
    Public Property RowIndex() As Integer
        Get
            Return _rowIndex
        End Get
        Set(ByVal value As Integer)
            _rowIndex = value
        End Set
    End Property
    Public Property ColumnIndex() As Integer
        Get
            Return _columnIndex
        End Get
        Set(ByVal value As Integer)
            _columnIndex = value
        End Set
    End Property

    'font properties
    Public Property MyFont() As Font
        Get
            Return _myFont
        End Get
        Set(ByVal value As Font)
            _myFont = value
        End Set
    End Property
    Public Property FontColor() As Color
        Get
            Return _fontColor
        End Get
        Set(ByVal value As Color)
            _fontColor = value
        End Set
    End Property
    Public Property AutoFontSize() As Boolean
        Get
            Return _autoFontSize
        End Get
        Set(ByVal value As Boolean)
            _autoFontSize = value
        End Set
    End Property

#End Region

#Region "New"

    ''' <summary>
    ''' Position and size are in the same unzoomed units as the table. Zoom is applied only when
    ''' drawing.
    ''' </summary>
    Public Sub New(ByVal left As Integer, ByVal top As Integer, _
                        ByVal width As Integer, ByVal height As Integer, _
                        ByVal columnIndex As Integer, ByVal rowIndex As Integer, _
                        ByVal cardItems As CardItemProperties)

        Me.MyFont = cardItems.ItemFont
        Me.FontColor = cardItems.ItemColor
        Me.AutoFontSize = cardItems.AutoSize
        Me.Left = left
        Me.Top = top
        Me.Width = width
        Me.Height = height
        Me.ColumnIndex = columnIndex
        Me.RowIndex = rowIndex

    End Sub

#End Region
#Region "AddPicture"
    ''' <summary>
    ''' Stores a picture as an image in this cell's Image variable.
    ''' </summary>
    ''' <param name="picture">An image to be shown in this cell, scaled to fit this cell.</param>
    Public Sub AddPicture(ByVal picture As Image)
        ' Fits the picture inside Width - 8 by Height - 8, using the same 8-unit margin both ways.
        ' A 100 by 80 cell takes pictures up to 92 wide and 72 tall without scaling.
        Dim padding As Integer
        Dim resized As Boolean

        ' A Nothing picture leaves any existing Picture in place.
        If Not picture Is Nothing Then

            'if picture is too tall for our column, resize to height of column
            padding = 8
            If picture.Height > (Me.Height - padding) Then
                Me.Picture = ImageUtilities.ScaleImageToHeight(picture, Me.Height - padding)
                resized = True
            End If

            'if resized to height, was image too wide for column? If yes, scale to width of column
            If resized = True Then
                ' After a height fit the image can still be too wide, so it is scaled again to the
                ' width.
                If Me.Picture.Width > (Me.Width - padding) Then
                    Dim heightScaled As Image = Me.Picture
                    Me.Picture = ImageUtilities.ScaleImageToWidth(heightScaled, Me.Width - padding)
                    heightScaled.Dispose()
                End If
            Else 'if not resized to height, was image too wide for column?  If yes, scale to width of column
                If picture.Width > (Me.Width - padding) Then
                    Me.Picture = ImageUtilities.ScaleImageToWidth(picture, Me.Width - padding)
                    resized = True
                End If
            End If

            'if image does not have to be resized either by height or width, just copy into new image
            If resized = False Then
                ' Even when unscaled, the stored image comes from CopyImage rather than being the
                ' argument itself.
                Me.Picture = ImageUtilities.CopyImage(picture)
            End If
        End If
    End Sub
#End Region

#Region "_Draw"
    ''' <summary>
    ''' Draw the text, fractions or image stored in the cell.
    ''' </summary>
    ''' <param name="myGraphics">A Graphics object into which a bingo sheet is drawn.</param>
    ''' <param name="zoom">Zoom percentage</param>
    ''' <param name="leftOffset">Used to calculate the location of a cell as an offset from a 
    ''' calculated value for the sheet's left margin.</param>
    ''' <param name="topOffset">Used to calculate the location of a cell as an offset from a 
    ''' calculated value for the sheet's top margin.</param>
    ''' <param name="myStringFormat">The StringFormat object to be used for aligning and 
    ''' displaying text.</param>
    Public Sub Draw(ByVal myGraphics As Graphics, ByVal zoom As Single, _
        ByVal leftOffset As Integer, ByVal topOffset As Integer, ByVal myStringFormat As StringFormat)

        ' A missing Graphics draws nothing instead of throwing.
        If myGraphics Is Nothing Then
            Return
        End If

        'draw clock
        If Me.VisibleElement = VisibleElementEnumeration.Answers _
            AndAlso Me.Tag <> String.Empty _
            AndAlso System.Text.RegularExpressions.Regex.IsMatch(Me.Tag, "\<clock\>") = True Then

            ' A clock tag takes precedence over FreeCell, but it is honored only while answers are
            ' shown. The pattern matches the literal "<clock>".
            Me.DrawClock(myGraphics, zoom, leftOffset, topOffset, myStringFormat, Me.Tag)

        ElseIf VisibleElement = VisibleElementEnumeration.Pictures _
            AndAlso Me.FreeCell = False Then

            'draw image
            Me.DrawImage(myGraphics, zoom, leftOffset, topOffset)

        Else

            'draw text
            Dim myString As String = String.Empty

            ' Free cells in picture mode also reach this branch, where FreeCellText below supplies
            ' their text.
            If Me.VisibleElement = VisibleElementEnumeration.Answers Then
                myString = Me.Answer
            ElseIf Me.VisibleElement = VisibleElementEnumeration.Clues Then
                myString = Me.Clue
            End If

            ' Free cell text overrides the answer or clue.
            If Me.FreeCell = True Then
                myString = Me.FreeCellText
            End If

            If myString Is Nothing Then
                myString = String.Empty
            End If

            ' Blank or whitespace-only text draws nothing.
            If myString.Trim <> String.Empty Then
                'draw fractions
                If System.Text.RegularExpressions.Regex.IsMatch(myString, "\<f\>") = True Then
                    ' Text containing "<f>" is fraction markup and is laid out as separate labels.
                    Me.DrawFractions(myGraphics, zoom, leftOffset, topOffset, myStringFormat, myString)
                Else 'draw text

                    Dim myFontSize As Single
                    Dim cellRectangle As RectangleF
                    Dim myX As Single
                    Dim myY As Single
                    Dim w As Single
                    Dim h As Single
                    Dim style As StringFormat
                    Dim myBrush As SolidBrush
                    Dim drawingFont As Font

                    myX = Me.Left * zoom - leftOffset
                    myY = Me.Top * zoom - topOffset
                    w = Me.Width * zoom
                    h = Me.Height * zoom
                    cellRectangle = New RectangleF(myX, myY, w, h)

                    'shrinks font size if text does not fit
                    drawingFont = Me.MyFont
                    myFontSize = Me.MyFont.Size
                    If Me.AutoFontSize = True Then
                        ' Fitting is measured with the unzoomed font against Width - 8, so the
                        ' chosen size does not depend on zoom. Each pass drops 0.75 point, for
                        ' example 12 to 11.25 to 10.5, and stops at 1 even if the text is still
                        ' too wide.
                        Do While myFontSize > 1 AndAlso StringUtilities.GetBufferedStringWidth(myString, drawingFont) > (Me.Width - 8)
                            myFontSize = myFontSize - 0.75
                            If myFontSize < 1 Then
                                myFontSize = 1
                            End If
                            If drawingFont IsNot Me.MyFont Then drawingFont.Dispose()
                            drawingFont = New Font(Me.MyFont.Name, myFontSize, Me.MyFont.Style)
                        Loop
                    End If

                    ' Zoom is applied only after fitting, so the text fills the same share of the
                    ' cell at any zoom.
                    Dim drawFont As New Font(drawingFont.Name, drawingFont.Size * zoom, drawingFont.Style)
                    ' A clone is centered, so the caller's StringFormat keeps its own alignment.
                    style = CType(myStringFormat.Clone, StringFormat)
                    style.Alignment = StringAlignment.Center
                    style.LineAlignment = StringAlignment.Center
                    myBrush = New SolidBrush(Me.FontColor)

                    myGraphics.DrawString(myString, drawFont, myBrush, cellRectangle, style)
                    myBrush.Dispose()
                    style.Dispose()
                    drawFont.Dispose()
                    If drawingFont IsNot Me.MyFont Then drawingFont.Dispose()

                End If
            End If
        End If
    End Sub
#End Region

#Region "DrawFractions"
    ''' <summary>
    ''' Draws fractions onto the card
    ''' </summary>
    Private Sub DrawFractions(ByVal myGraphics As Graphics, ByVal zoom As Single, ByVal leftOffset As Integer, _
            ByVal topOffset As Integer, ByVal objStringFormat As StringFormat, ByVal text As String)

        ' Labels are built with the unzoomed font and placed in card units. Each label applies
        ' zoom and offsets when it is drawn.
        Dim myLabels As XLabelCollection = Utilities.GetLabelsFromText(text, Me.MyFont, Me.FontColor)
        Dim totalWidth As Integer
        Dim left As Integer
        Dim top As Integer

        For i = 0 To myLabels.Count - 1
            totalWidth += myLabels(i).Width
        Next
        ' Centers one line vertically using the height of "A". A top of 100, a height of 80 and an
        ' "A" 20 high give 130.
        top = Me.Top + Me.Height \ 2 - StringUtilities.GetSingleLineStringHeight("A", Me.MyFont) \ 2
        ' Centers the run of labels. A left of 50, a width of 100 and a total label width of 60
        ' give 70.
        left = Me.Left + Me.Width \ 2 - totalWidth \ 2

        For index = 0 To myLabels.Count - 1
            myLabels(index).SetLocationTop(top)
            myLabels(index).SetLocationLeft(left)
            left += myLabels(index).Width
        Next

        For index = 0 To myLabels.Count - 1
            myLabels(index).Draw(myGraphics, zoom, leftOffset, topOffset, objStringFormat)
        Next


    End Sub
#End Region

#Region "DrawImage"
    ''' <summary>
    ''' Draws stored image in the Image object in this cell.
    ''' </summary>
    Public Sub DrawImage(ByVal myGraphics As Graphics, ByVal zoom As Single, ByVal leftOffset As Integer, _
            ByVal topOffset As Integer)

        Dim destScaledRect As RectangleF
        Dim top As Integer
        Dim left As Integer
        Dim h As Integer
        Dim w As Integer

        If Me.Picture Is Nothing Then
            Return
        End If

        'draws the image from file into the cell
        Dim myWidth As Integer
        Dim myHeight As Integer


        ' If reading the size throws ArgumentException, that dimension falls back to 100.
        Try
            myWidth = Me.Picture.Width
        Catch ex As ArgumentException
            myWidth = 100
        End Try

        Try
            myHeight = Me.Picture.Height
        Catch ex As ArgumentException
            myHeight = 100
        End Try

        Dim sourceScaledRect As New RectangleF(0, 0, myWidth, myHeight)
        Dim leftEdge As Integer
        Dim topEdge As Integer

        ' Centers the image at its own pixel size, treated as card units. A 60-wide image in a
        ' 100-wide cell at left 0 starts at 20.
        leftEdge = Me.Left + ((Me.Width - myWidth) \ 2)
        topEdge = Me.Top + ((Me.Height - myHeight) \ 2)
        left = CInt((leftEdge * zoom) - leftOffset)
        top = CInt((topEdge * zoom) - topOffset)
        w = CInt(myWidth * zoom)
        h = CInt(myHeight * zoom)

        destScaledRect = New RectangleF(left, top, w, h)
        ' Drawing failures leave the cell blank rather than stopping the page.
        Try
            myGraphics.DrawImage(Me.Picture, destScaledRect, sourceScaledRect, GraphicsUnit.Pixel)
        Catch ex As ArgumentNullException
        Catch ex2 As Runtime.InteropServices.ExternalException
        End Try
    End Sub
#End Region

#Region "DrawClock"
    ''' <summary>
    ''' This function draws a vector clock onto the specified Graphics canvas
    ''' </summary>
    ''' <param name="myGraphics"> The Graphics canvas onto which the clock is drawn</param>
    ''' <param name="myTag"> The tag field contains information about the clock which will be drawn</param>
    Public Sub DrawClock _
        (ByVal myGraphics As Graphics, _
        ByVal zoom As Single, _
        ByVal leftOffset As Integer, _
        ByVal topOffset As Integer, _
        ByVal myStringFormat As StringFormat, myTag As String)

        ' The tag reads "<clock>hour|minutes|style|timestyle</clock>". Fewer than four fields
        ' throws IndexOutOfRangeException, and non-numeric fields throw InvalidCastException.
        Const HOURS_IN_DIAL As Integer = 12
        Const STANDARD_STYLE As Integer = 1
        Const MINIMAL_STYLE As Integer = 2
        Const ROMAN_STYLE As Integer = 4
        Const NO_NUMBERS_STYLE As Integer = 8
        Const NONMILITARY_TIME As Integer = 1

        'Removes the tags so that only the fields remain
        Dim myString = myTag.Replace("<clock>", "")
        myString = myString.Replace("</clock>", "")

        Dim myRectangle As RectangleF
        Dim myCenter As Point
        Dim myHandle As Point

        'Splits our string up into fields containing information about the clock
        Dim fields() As String = Split(myString, "|")

        'hour, minutes, clock style, time style (non-military or military)
        Dim myHour As Integer = CType(fields(0), Integer)
        Dim minutes As Integer = CType(fields(1), Integer)
        Dim clockStyle As Integer = CType(fields(2), Integer)
        Dim labelTimeStyle As Integer = CType(fields(3), Integer)

        'Find correct image for the clock (filename)
        Dim myFilename As String = String.Empty
        ' Style values 1, 2, 4 and 8 pick a face. Any other value leaves myFilename empty.
        Select Case clockStyle
            Case STANDARD_STYLE : myFilename = "clockstandard.wmf"
            Case MINIMAL_STYLE : myFilename = "clockminimal.wmf"
            Case ROMAN_STYLE : myFilename = "clockroman.wmf"
            Case NO_NUMBERS_STYLE : myFilename = "clocknominutes.wmf"
        End Select

        'Get the actual image for the clock from the filename
        Dim displayedPicture As Metafile = ImageUtilities.GetMetaImageFromAssembly(myFilename)

        Dim minuteHandLength As Double = 0.9
        Dim hourHandLength As Double = 0.7

        Dim faceLeft, faceTop, faceWidth, faceHeight As Single

        'the clock is a square that fits into the cell
        Dim faceSide As Single

        ' The face is a square 10 units smaller than the cell's shorter side. A 120 by 80 cell
        ' gives 70.
        If Me.Width > Me.Height Then
            faceSide = Me.Height - 10
        Else
            faceSide = Me.Width - 10
        End If

        ' Centers the square, so in that cell it starts 25 units in from Left and 5 down from Top.
        faceLeft = (Me.Left + (Me.Width - faceSide) / 2) * zoom - leftOffset
        faceTop = (Me.Top + (Me.Height - faceSide) / 2) * zoom - topOffset
        faceWidth = faceSide * zoom
        faceHeight = faceSide * zoom

        myRectangle = New RectangleF(faceLeft, faceTop, faceWidth, faceHeight)

        ' A face that cannot be drawn is skipped, and the hands are still drawn.
        Try
            myGraphics.DrawImage(displayedPicture, myRectangle)
        Catch externalException As System.Runtime.InteropServices.ExternalException
        Catch argumentException As ArgumentException
        End Try

        'Pens have a line cap at the end... playing with these options allows alteration of appearance
        Dim myMinuteCap As Pen = New Pen(Color.Black)
        Dim myHourCap As Pen = New Pen(Color.Black)

        'Change the appearance of the caps of the minute hand
        myMinuteCap.EndCap = LineCap.ArrowAnchor
        myMinuteCap.StartCap = LineCap.RoundAnchor

        'Change the appearance of the caps of the hour hand
        myHourCap.EndCap = LineCap.ArrowAnchor
        myHourCap.StartCap = LineCap.RoundAnchor

        Dim myRadius As Integer = 0 'Initialize a variable

        'Since the clock is a square but contains a circle
        myRadius = CInt(faceWidth) \ 2 'find the Radius of the circle

        Dim x As Integer
        Dim y As Integer
        'make the center point of our clock, which will appear to be a circle
        x = CInt(faceLeft + myRadius)
        y = CInt(faceTop + myRadius)
        myCenter = New Point(x, y)

        'Set the color of the hand
        myMinuteCap.Color = Me.FontColor
        myHourCap.Color = Me.FontColor


        'Set the width of the hand relative to the size of the clock
        myMinuteCap.Width = CSng(myRadius / 30)
        myHourCap.Width = CSng(myRadius / 20)

        'Draw Hour hand
        myHandle = GetPoint(GetHourDegrees(myHour, minutes), myRadius * hourHandLength, myCenter)
        myGraphics.DrawLine(myHourCap, myCenter, myHandle)

        'Draw Minute hand
        myHandle = GetPoint(GetMinuteDegrees(minutes), myRadius * minuteHandLength, myCenter)
        myGraphics.DrawLine(myMinuteCap, myCenter, myHandle)

        Dim AmPm As String
        'draws AmPm if necessary
        If labelTimeStyle = NONMILITARY_TIME Then
            AmPm = String.Empty
            ' Hours below 12 give AM and the rest give PM, so 0 is AM and 12 or 13 is PM. The hand
            ' angle for 15 matches 3, so 24-hour values land correctly on the dial.
            If myHour < HOURS_IN_DIAL Then
                AmPm = "AM"
            Else
                AmPm = "PM"
            End If
            Me.DrawAmPM(myGraphics, zoom, leftOffset, topOffset, myStringFormat, AmPm, faceSide)
        End If

        'Dispose of the clock hand pens
        myMinuteCap.Dispose()
        myHourCap.Dispose()
        If displayedPicture IsNot Nothing Then displayedPicture.Dispose()
    End Sub
#End Region

#Region "DrawAmPM"
    ''' <summary>
    ''' Draws AM or PM when the clock is showing non-military time
    ''' </summary>
    Private Sub DrawAmPM(ByVal graphics As Graphics, ByVal zoom As Single, _
            ByVal leftOffset As Integer, ByVal topOffset As Integer, ByVal stringFormat As StringFormat, _
            ByVal amPM As String, ByVal myDiameter As Single)

        ' Unlike Draw, this throws on missing arguments.
        If graphics Is Nothing Then
            Throw New ArgumentNullException("graphics")
        End If
        If stringFormat Is Nothing Then
            Throw New ArgumentNullException("stringFormat")
        End If

        Dim myLeft As Integer
        Dim myTop As Integer
        Dim solidBrush As New SolidBrush(Me.FontColor)
        Dim stringWidth As Integer
        Dim stringHeight As Integer
        Dim myHeight As Integer
        Dim myWidth As Integer
        Dim stringRectangle As Rectangle
        Dim style As StringFormat
        Dim myFontSize As Single
        Dim drawingFont As Font
        Dim drawFont As Font

        drawFont = New Font(Me.MyFont.Name, Me.MyFont.Size * zoom, Me.MyFont.Style)
        style = CType(stringFormat.Clone, StringFormat)
        style.Alignment = StringAlignment.Center
        style.LineAlignment = StringAlignment.Center


        'make sure the string fits in the clock
        drawingFont = Me.MyFont
        ' The first check measures MyFont itself. Only if AM/PM is wider than a quarter of the
        ' clock's diameter does the size restart at 20 and drop by 0.75 per pass. A 70-unit clock
        ' allows 17.5 units. The size stops at 1 even if AM/PM is still too wide.
        myFontSize = 20
        Do While myFontSize > 1 AndAlso StringUtilities.GetBufferedStringWidth(amPM, drawingFont) > (myDiameter / 4)
            myFontSize = myFontSize - 0.75
            If myFontSize < 1 Then
                myFontSize = 1
            End If
            If drawingFont IsNot Me.MyFont Then drawingFont.Dispose()
            drawingFont = New Font(Me.MyFont.Name, myFontSize, Me.MyFont.Style)
        Loop

        Dim scaledFont As New Font(drawingFont.Name, drawingFont.Size * zoom, drawingFont.Style)

        'calculates the location and size for the drawing
        myLeft = Me.Left + Me.Width \ 2
        myTop = Me.Top + Me.Height \ 2
        stringWidth = StringUtilities.GetBufferedStringWidth(amPM, drawingFont)
        stringHeight = StringUtilities.GetStringHeight(amPM, drawingFont, stringWidth)
        ' The box is centered on the cell's middle and padded 5 units on each side. Its top sits 5
        ' percent of the cell height below center, 4 units in an 80-high cell, so the text is
        ' below the hub.
        myLeft = CInt(((myLeft - 5 - (stringWidth \ 2)) * zoom) - leftOffset)
        myTop = CInt(((myTop + (Me.Height * 0.05)) * zoom) - topOffset)
        myWidth = CInt((stringWidth + 10) * zoom)
        myHeight = CInt(stringHeight * zoom)

        stringRectangle = New Rectangle(myLeft, myTop, myWidth, myHeight)

        graphics.DrawString(amPM, scaledFont, solidBrush, stringRectangle, style)

        solidBrush.Dispose()
        drawFont.Dispose()
        scaledFont.Dispose()
        style.Dispose()
        If drawingFont IsNot Me.MyFont Then drawingFont.Dispose()
    End Sub

#End Region

#Region "GetPoint"
    ''' <summary>
    ''' Gets the point that lies at the given angle and distance from the center
    ''' </summary>
    Private Shared Function GetPoint(ByVal Degrees As Double, ByVal Radius As Double, _
            ByVal Center As Point) As Point

        ' Uses math angles, where 0 degrees points to 3 o'clock and angles run counterclockwise. Y
        ' is subtracted because screen Y grows downward, so 90 degrees at radius 10 around (50,
        ' 50) gives (50, 40).
        Dim myRadians As Double = Degrees * (System.Math.PI / 180)
        Dim myPoint As Point = New Point
        myPoint.X = CInt(Center.X + System.Math.Round(Radius * System.Math.Cos(myRadians)))
        myPoint.Y = CInt(Center.Y - System.Math.Round(Radius * System.Math.Sin(myRadians)))
        Return myPoint
    End Function

#End Region

#Region "GetHourDegrees"
    ''' <summary>
    ''' Gets the number of degrees the hour hand is offset from the origin on the clock face (12)
    ''' </summary>
    Private Function GetHourDegrees(ByVal hour As Integer, ByVal minutes As Integer) As Double
        Const HOUR_OFFSET As Integer = 3
        ' Each hour is 30 degrees back from 90, the 12 o'clock position. 3:00 gives 0, 2:30 gives
        ' 15, and 12:00 gives -270, which points up.
        Return (90 - ((hour + (minutes / 60)) / HOUR_OFFSET) * 90)
    End Function
#End Region

#Region "GetMinuteDegrees"
    ''' <summary>
    ''' Gets the number of degrees the minute hand is offset from the origin on the clock face (60)
    ''' </summary>
    Private Function GetMinuteDegrees(ByVal minutes As Integer) As Double
        Const QUARTER_HOUR As Integer = 15
        ' Six degrees per minute back from 90. 0 minutes points up, 15 gives 0, and 30 gives -90.
        Return (90 - (minutes / QUARTER_HOUR) * 90)
    End Function
#End Region

#Region "IDisposable Support"
    Private disposedValue As Boolean 'To detect redundant calls

    ''' <summary>
    ''' Disposing a cell leaves Picture and MyFont undisposed.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region "IDisposable Support"
    'do not change this code.
    '  Put cleanup code in Dispose(ByVal disposing as Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region
End Class
