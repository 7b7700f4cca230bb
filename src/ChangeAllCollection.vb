''' <summary>
''' Words the user chose to change everywhere, each with the word that replaces it.
''' </summary>
Public Class ChangeAllCollection
    Inherits Dictionary(Of String, String)
End Class
