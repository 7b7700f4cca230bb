Imports System.Drawing.Text

''' <summary>
''' Fonts that are sure to exist. A family that is not installed is replaced by the first
''' installed family of a list of alternatives, and last by the generic sans serif family.
''' </summary>
Module FontUtilities

    ''' <summary>
    ''' Families that have regular, bold, italic and underline styles, used for printed text.
    ''' </summary>
    Private ReadOnly FullStyleSansSerifFamilies() As String = {"Arial", "Verdana", "Liberation Sans", "DejaVu Sans"}

    ''' <summary>
    ''' Families for the program's windows and controls.
    ''' </summary>
    Private ReadOnly ControlFamilies() As String = {"Segoe UI", "Tahoma", "Microsoft Sans Serif", "DejaVu Sans", "Liberation Sans"}

    Public Function GetSafeFont(ByVal familyName As String, ByVal emSize As Single, ByVal style As FontStyle) As Font
        Return New Font(FindInstalledFamily(New String() {familyName}), emSize, style)
    End Function

    Public Function GetFullStyleSansSerifFont(ByVal emSize As Single) As Font
        Return New Font(FindInstalledFamily(FullStyleSansSerifFamilies), emSize, FontStyle.Regular)
    End Function

    Public Function GetFullStyleSansSerifControlFont(ByVal emSize As Single) As Font
        Return New Font(FindInstalledFamily(ControlFamilies), emSize, FontStyle.Regular)
    End Function

    Private Function FindInstalledFamily(ByVal familyNames() As String) As FontFamily
        Using installed As New InstalledFontCollection
            For Each familyName As String In familyNames
                For Each family As FontFamily In installed.Families
                    If String.Compare(family.Name, familyName, StringComparison.OrdinalIgnoreCase) = 0 Then
                        Return family
                    End If
                Next
            Next
        End Using
        Return FontFamily.GenericSansSerif
    End Function

End Module
