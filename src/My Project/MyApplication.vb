Namespace My

    ''' <summary>
    ''' The application framework starts the program with the default instance of FormWorkspace
    ''' as its main form, so every FormWorkspace.X and My.Forms.FormWorkspace.X in the program
    ''' reaches the running main window.
    ''' </summary>
    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.ZallaLor.RalraBex.FormWorkspace
        End Sub

    End Class

End Namespace
