Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' Message boxes and small helpers shared by the whole program.
''' </summary>
Module Utilities

    Private Const MessageCaption As String = "Schoolhouse Bingo"

    Public Sub ShowWarningMessage(ByVal message As String)
        MessageBox.Show(message, MessageCaption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    Public Sub ShowErrorMessage(ByVal message As String)
        MessageBox.Show(message, MessageCaption, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Public Sub ShowInfoMessage(ByVal owner As IWin32Window, ByVal message As String)
        MessageBox.Show(owner, message, MessageCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Opens the address in the system's web browser, or tells the user when no browser could be
    ''' started.
    ''' </summary>
    Public Sub OpenInBrowser(ByVal owner As IWin32Window, ByVal address As Uri)
        Try
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                ' Mono does not hand an address to a browser itself, so the desktop's opener is
                ' started; it ends at once with an error code when it finds no browser.
                Using opener As Process = Process.Start(New ProcessStartInfo("xdg-open", """" & address.AbsoluteUri & """") With {.UseShellExecute = False})
                    If opener.WaitForExit(2000) AndAlso opener.ExitCode <> 0 Then
                        Throw New InvalidOperationException("no program to open it was found (xdg-open ended with code " & opener.ExitCode & ").")
                    End If
                End Using
            Else
                Process.Start(address.AbsoluteUri)
            End If
        Catch ex As Exception When TypeOf ex Is System.ComponentModel.Win32Exception _
            OrElse TypeOf ex Is FileNotFoundException OrElse TypeOf ex Is InvalidOperationException
            MessageBox.Show(owner, "The web browser could not be started to open " & address.AbsoluteUri & ". Reason: " & ex.Message, _
                            MessageCaption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Returns an independent copy of a serializable object, such as PrinterSettings, by
    ''' serializing it and reading it back, or by its Clone where it cannot be serialized.
    ''' </summary>
    Public Function DeepClone(ByVal obj As Object) As Object
        Using stream As New MemoryStream
            Dim formatter As New BinaryFormatter
            Try
                formatter.Serialize(stream, obj)
            Catch ex As Runtime.Serialization.SerializationException When TypeOf obj Is ICloneable
                ' Mono's PrinterSettings holds members that cannot be serialized; its Clone makes
                ' the independent copy instead.
                Return CType(obj, ICloneable).Clone()
            End Try
            stream.Position = 0
            Return formatter.Deserialize(stream)
        End Using
    End Function

    ''' <summary>
    ''' Lets the message loop run for the given time, so that a window just closed (such as a
    ''' file dialog) is gone from the screen before long work starts.
    ''' </summary>
    Public Sub PauseForEvents(ByVal milliseconds As Integer)
        Dim pauseEnd As Date = Date.Now.AddMilliseconds(milliseconds)
        Do While Date.Now < pauseEnd
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Turns text with fraction markup into the labels of one line. A fraction is written
    ''' "&lt;f&gt;numerator/denominator&lt;/f&gt;" and the text around it stays as it is, so
    ''' "1 &lt;f&gt;3/4&lt;/f&gt;" gives the label "1 " and the fraction 3 over 4 (the form that
    ''' FractionsDecimalsGame writes). A fraction without "/" is shown as plain text.
    ''' </summary>
    Public Function GetLabelsFromText(ByVal text As String, ByVal font As Font, ByVal color As Color) As XLabelCollection
        Dim labels As New XLabelCollection
        Dim pieces() As String = System.Text.RegularExpressions.Regex.Split(text, "<f>(.*?)</f>")
        ' Split keeps the captured fraction between the pieces of text around it, so the odd
        ' positions hold the fractions.
        For index As Integer = 0 To pieces.Length - 1
            Dim piece As String = pieces(index)
            Dim slash As Integer = piece.IndexOf("/"c)
            If index Mod 2 = 1 AndAlso slash >= 0 Then
                labels.Add(New XLabel(piece.Substring(0, slash).Trim, piece.Substring(slash + 1).Trim, font, color))
            ElseIf piece <> String.Empty Then
                labels.Add(New XLabel(piece, font, color))
            End If
        Next
        Return labels
    End Function

End Module
