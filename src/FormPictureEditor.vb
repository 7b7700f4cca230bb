''' <summary>
''' Sets the picture of an item: OriginalImage comes in, ModifiedImage goes out. A picture can
''' be loaded from a file or cleared (ModifiedImage is then Nothing).
''' </summary>
Public Class FormPictureEditor

    Private _originalImage As Image
    Private _modifiedImage As Image

    Public Property OriginalImage() As Image
        Get
            Return _originalImage
        End Get
        Set(ByVal value As Image)
            _originalImage = value
            Me.ModifiedImage = value
        End Set
    End Property

    Public Property ModifiedImage() As Image
        Get
            Return _modifiedImage
        End Get
        Set(ByVal value As Image)
            _modifiedImage = value
            Me.PictureBoxImage.Image = value
        End Set
    End Property

    Private Sub FormPictureEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Font = FormWorkspace.Font
    End Sub

    Private Sub ButtonLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLoad.Click
        Using dlg As New OpenFileDialog
            dlg.Filter = "Pictures (*.bmp;*.gif;*.jpg;*.jpeg;*.png)|*.bmp;*.gif;*.jpg;*.jpeg;*.png"
            If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
            Try
                ' A copy, so the file is not kept open.
                Using picture As Image = Image.FromFile(dlg.FileName)
                    Me.ModifiedImage = New Bitmap(picture)
                End Using
            Catch exception As OutOfMemoryException
                ' Image.FromFile raises this for a file that is not a picture.
                Utilities.ShowWarningMessage("The file is not a picture that can be loaded.")
            End Try
        End Using
    End Sub

    Private Sub ButtonClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClear.Click
        Me.ModifiedImage = Nothing
    End Sub

End Class
