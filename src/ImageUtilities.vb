Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

''' <summary>
''' Copies and scalings of the pictures of items, and the clock faces of the cards.
''' </summary>
Module ImageUtilities

    ''' <summary>
    ''' A copy of image that does not share its pixels; Nothing when image is not an image (a
    ''' grid cell's Nothing or DBNull value).
    ''' </summary>
    Public Function CopyImage(ByVal image As Object) As Image
        Dim source As Image = TryCast(image, Image)
        If source Is Nothing Then
            Return Nothing
        End If
        Return New Bitmap(source)
    End Function

    ''' <summary>
    ''' A copy of image scaled to height, its width in proportion.
    ''' </summary>
    Public Function ScaleImageToHeight(ByVal image As Image, ByVal height As Integer) As Image
        Dim width As Integer = System.Math.Max(1, CInt(image.Width * height / image.Height))
        Return ScaleImage(image, width, height)
    End Function

    ''' <summary>
    ''' A copy of image scaled to width, its height in proportion.
    ''' </summary>
    Public Function ScaleImageToWidth(ByVal image As Image, ByVal width As Integer) As Image
        Dim height As Integer = System.Math.Max(1, CInt(image.Height * width / image.Width))
        Return ScaleImage(image, width, height)
    End Function

    Private Function ScaleImage(ByVal image As Image, ByVal width As Integer, ByVal height As Integer) As Image
        Dim result As New Bitmap(width, height)
        Using g As Graphics = Graphics.FromImage(result)
            g.InterpolationMode = InterpolationMode.HighQualityBicubic
            g.DrawImage(image, 0, 0, width, height)
        End Using
        Return result
    End Function

    ''' <summary>
    ''' The picture fileName (for example "clockstandard.wmf") embedded in the program, or Nothing
    ''' for an empty name. The program embeds no clock faces, so a blank placeholder picture of
    ''' 100 by 100 stands for one that is missing.
    ''' </summary>
    Public Function GetMetaImageFromAssembly(ByVal fileName As String) As Metafile
        If fileName = String.Empty Then
            Return Nothing
        End If
        Dim programAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        For Each resourceName As String In programAssembly.GetManifestResourceNames()
            If resourceName.EndsWith("." & fileName, StringComparison.OrdinalIgnoreCase) Then
                Return New Metafile(programAssembly.GetManifestResourceStream(resourceName))
            End If
        Next

        Dim placeholder As Metafile
        Using reference As New Bitmap(1, 1), referenceGraphics As Graphics = Graphics.FromImage(reference)
            Dim hdc As IntPtr = referenceGraphics.GetHdc()
            Try
                placeholder = New Metafile(hdc, New RectangleF(0, 0, 100, 100), MetafileFrameUnit.Pixel, EmfType.EmfPlusDual)
            Finally
                referenceGraphics.ReleaseHdc(hdc)
            End Try
        End Using
        ' The picture is recorded with nothing drawn on it.
        Using placeholderGraphics As Graphics = Graphics.FromImage(placeholder)
        End Using
        Return placeholder
    End Function

End Module
