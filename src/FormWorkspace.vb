''' <summary>
''' The main window. Its default instance is the running window (see My Project), so the rest of
''' the program reaches the settings and the open games through FormWorkspace.
''' </summary>
Public Class FormWorkspace

#Region "Members"

    Private _appSettings As New ApplicationSettings
    Private _blockSaveAppSettings As Boolean
    Private _gameDocuments As New GameDocumentCollection

    ''' <summary>
    ''' The settings of the whole program, read at start and written at exit.
    ''' </summary>
    Public Property AppSettings() As ApplicationSettings
        Get
            Return _appSettings
        End Get
        Set(ByVal value As ApplicationSettings)
            _appSettings = value
        End Set
    End Property

    ''' <summary>
    ''' Set once the settings file has been deleted, so that exit does not write it again.
    ''' </summary>
    Public Property BlockSaveAppSettings() As Boolean
        Get
            Return _blockSaveAppSettings
        End Get
        Set(ByVal value As Boolean)
            _blockSaveAppSettings = value
        End Set
    End Property

    ''' <summary>
    ''' The open games, one document each.
    ''' </summary>
    Public ReadOnly Property GameDocuments() As GameDocumentCollection
        Get
            Return _gameDocuments
        End Get
    End Property

#End Region

#Region "Form Methods"

    Private Sub FormWorkspace_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AppSettings.ReadProperties()

        ' The saved bounds apply to the normal window; the saved state is applied last.
        Dim locationSize As WindowLocationSize = AppSettings.AppWindowLocationSize
        Me.StartPosition = FormStartPosition.Manual
        Me.Bounds = New Rectangle(locationSize.Left, locationSize.Top, locationSize.Width, locationSize.Height)
        If locationSize.WindowState <> FormWindowState.Minimized Then
            Me.WindowState = CType(locationSize.WindowState, FormWindowState)
        End If

        ShowStartPage()
    End Sub

    Private Sub FormWorkspace_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        Dim locationSize As WindowLocationSize = AppSettings.AppWindowLocationSize
        If Me.WindowState = FormWindowState.Normal Then
            locationSize.Left = Me.Left
            locationSize.Top = Me.Top
            locationSize.Width = Me.Width
            locationSize.Height = Me.Height
        End If
        If Me.WindowState <> FormWindowState.Minimized Then
            locationSize.WindowState = Me.WindowState
        End If

        If Not BlockSaveAppSettings Then
            AppSettings.WriteProperties()
        End If
    End Sub

#End Region

#Region "Start Page"

    ''' <summary>
    ''' Shows a new start page in the first tab, so its recent games list is up to date.
    ''' </summary>
    Public Sub ShowStartPage()
        Dim startPage As New UStartPage
        startPage.Dock = DockStyle.Fill
        For Each oldPage As Control In TabPageStart.Controls
            oldPage.Dispose()
        Next
        TabPageStart.Controls.Clear()
        TabPageStart.Controls.Add(startPage)
    End Sub

#End Region

#Region "Games"

    Public Sub NewGame()
    End Sub

    Public Sub OpenGameDialog()
    End Sub

    Public Sub OpenGame(ByVal filePath As String)
    End Sub

    Public Sub SetSaveReminderInterval(ByVal index As Integer)
    End Sub

#End Region

#Region "Printing"

    ''' <summary>
    ''' Opens the print dialog for the game, then prints its card sheets and its call sheet pages,
    ''' each as many times as the dialog says, on the printers chosen there.
    ''' </summary>
    Public Sub PrintGame(ByVal gameDoc As UGameDoc)
        Using cardSheetDocument As Printing.PrintDocument = gameDoc.CardSheetView.CreatePrintDocument(), _
            callSheetDocument As Printing.PrintDocument = gameDoc.CallSheetView.CreatePrintDocument(), _
            printDialog As New FormPrintDialog

            AddHandler printDialog.OnCardSheetPrinterChanged, _
                Sub(sender As Object, e As EventArguments.PrinterChangeEventArgs) SetPrinter(cardSheetDocument, e.PrinterSettings)
            AddHandler printDialog.OnCallSheetPrinterChanged, _
                Sub(sender As Object, e As EventArguments.PrinterChangeEventArgs) SetPrinter(callSheetDocument, e.PrinterSettings)
            printDialog.PrepareDialog(cardSheetDocument, callSheetDocument)

            If printDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                For copy As Integer = 1 To printDialog.CardSheetCopies
                    cardSheetDocument.Print()
                Next
                For copy As Integer = 1 To printDialog.CallSheetCopies
                    callSheetDocument.Print()
                Next
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Puts the printer chosen in the print dialog, with its page settings, into the document.
    ''' </summary>
    Private Shared Sub SetPrinter(ByVal document As Printing.PrintDocument, ByVal settings As Printing.PrinterSettings)
        document.PrinterSettings = settings
        document.DefaultPageSettings = settings.DefaultPageSettings
    End Sub

#End Region

End Class
