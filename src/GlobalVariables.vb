''' <summary>
''' Values the whole program reads. Limited marks the Limited edition, which this program is:
''' nothing in the program turns it off.
''' </summary>
Public Class GlobalVariables

    Public Shared ReadOnly MyGlobalVariables As New GlobalVariables

    Private _limited As Boolean = True

    Public Property Limited() As Boolean
        Get
            Return _limited
        End Get
        Set(ByVal value As Boolean)
            _limited = value
        End Set
    End Property

End Class
