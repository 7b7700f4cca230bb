''' <summary>
''' Check for Updates: shows the installed version and sends the user to the website, where
''' updates are published. No update server is contacted.
''' </summary>
Public Class FormUpdate

    Private Sub FormUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Font = FormWorkspace.Font
        LabelVersion.Text = "Installed version: " & My.Application.Info.Version.ToString()
    End Sub

    Private Sub ButtonWebsite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonWebsite.Click
        Dim uriUpdates As New Uri("http://www.vendor.example?utm_source=app&utm_medium=update&utm_campaign=appbingo2")
        Utilities.OpenInBrowser(Me, uriUpdates)
    End Sub

End Class
