Public Class FormAbout
    Private Sub FormAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LabelApplicationName.Font = FontUtilities.GetSafeFont("Segoe UI", 22, FontStyle.Regular)
        LabelVersion.Font = FontUtilities.GetSafeFont("Segoe UI", 12, FontStyle.Regular)
        LabelCopyright.Font = FontUtilities.GetSafeFont("Segoe UI", 8.25, FontStyle.Regular)
        LabelCopyright.ForeColor = Color.Gray

        ' When the flag is not True, the Professional name is shown.
        If (GlobalVariables.MyGlobalVariables.Limited = True) Then
            LabelApplicationName.Text = "Schoolhouse Bingo Limited"
        Else
            LabelApplicationName.Text = "Schoolhouse Bingo Professional"
        End If

        LabelVersion.Text = String.Format(System.Globalization.CultureInfo.CurrentCulture, _
           "Version {0}.{1}.{2}.{3}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor, _
           My.Application.Info.Version.Build, My.Application.Info.Version.Revision)
        LabelCopyright.Text = My.Application.Info.Copyright
    End Sub
End Class
