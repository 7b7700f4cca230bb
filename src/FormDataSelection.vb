''' <summary>
''' When the form loads, it takes its font from FormWorkspace so both forms show the same text font.
''' </summary>
Public Class FormDataSelection

    Private Sub FormDataSelection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Font = FormWorkspace.Font
    End Sub

End Class
