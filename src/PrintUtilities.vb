Imports System.Drawing.Printing

''' <summary>
''' Printing shared by the card sheet and call sheet views.
''' </summary>
Module PrintUtilities

    ''' <summary>
    ''' The page is drawn at this many picture pixels a page unit (1/100 inch), 300 a inch.
    ''' </summary>
    Private Const PrintScale As Integer = 3

    ''' <summary>
    ''' Prints a page the size of paper (page units) that drawPage draws at zoom 1 and no offsets.
    ''' The page is drawn into a picture, as the views draw it on the screen, and the picture onto
    ''' the printer: Mono's printer graphics place text in points instead of page units, while
    ''' they place pictures right.
    ''' </summary>
    Public Sub PrintPageImage(ByVal e As PrintPageEventArgs, ByVal paper As Size, ByVal drawPage As Action(Of Graphics))
        Using pageImage As New Bitmap(paper.Width * PrintScale, paper.Height * PrintScale)
            Using pageGraphics As Graphics = Graphics.FromImage(pageImage)
                pageGraphics.Clear(Color.White)
                pageGraphics.ScaleTransform(PrintScale, PrintScale)
                drawPage(pageGraphics)
            End Using
            ' The printer's origin is its printable area, so the hard margins are taken off.
            e.Graphics.DrawImage(pageImage, New Rectangle(-CInt(e.PageSettings.HardMarginX), -CInt(e.PageSettings.HardMarginY), paper.Width, paper.Height))
        End Using
    End Sub

End Module
