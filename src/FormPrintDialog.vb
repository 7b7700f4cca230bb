' Lets the user choose and configure separate printers for card sheets and call sheets by editing
' deep copies of two print documents' printer settings. PrepareDialog must run before any handler,
' because the handlers dereference those copies and the combo boxes are only filled there. Combo
' box selections and the Properties buttons change a copy and set that sheet's changed flag. Apply
' and Print then raise the matching change event with the copy for each flagged sheet, and Print
' also reads the two copy counts.
Imports ZallaLor.RalraBex.EventArguments

''' <summary>Let's the user select the printer(s) to use for printing card sheets and call sheets.</summary>
Public Class FormPrintDialog

#Region "Local variables"

    ''' <summary>
    ''' Set when the card sheet copy is changed by a selection or the Properties dialog, and cleared
    ''' only by Apply, so Apply and Print raise the event only for sheets that were edited.
    ''' </summary>
    Dim m_cardSheetPrinterHasChanged As Boolean
    Dim m_callSheetPrinterHasChanged As Boolean

    ''' <summary>
    ''' Subscribers receive MyCardSheetPrinterSettings wrapped in PrinterChangeEventArgs; this form
    ''' never touches the print document itself.
    ''' </summary>
    Public Event OnCardSheetPrinterChanged As EventHandler(Of PrinterChangeEventArgs)

    Public Sub DoCardSheetPrinterChanged(ByVal printerSettings As Printing.PrinterSettings)
        RaiseEvent OnCardSheetPrinterChanged(Me, New PrinterChangeEventArgs(printerSettings))
    End Sub

    Public Event OnCallSheetPrinterChanged As EventHandler(Of PrinterChangeEventArgs)

    Public Sub DoCallSheetPrinterChanged(ByVal printerSettings As Printing.PrinterSettings)
        RaiseEvent OnCallSheetPrinterChanged(Me, New PrinterChangeEventArgs(printerSettings))
    End Sub

#End Region

#Region "Dialog results"

    ''' <summary>
    ''' Dialog-owned copy created in PrepareDialog; Nothing until then.
    ''' </summary>
    Dim _myCardSheetPrinterSettings As Printing.PrinterSettings
    Property MyCardSheetPrinterSettings() As Printing.PrinterSettings
        Get
            Return _myCardSheetPrinterSettings
        End Get
        Set(ByVal value As Printing.PrinterSettings)
            _myCardSheetPrinterSettings = value
        End Set
    End Property

    Dim _myCallSheetPrinterSettings As Printing.PrinterSettings
    Property MyCallSheetPrinterSettings() As Printing.PrinterSettings
        Get
            Return _myCallSheetPrinterSettings
        End Get
        Set(ByVal value As Printing.PrinterSettings)
            _myCallSheetPrinterSettings = value
        End Set
    End Property

    ''' <summary>
    ''' Set only when Print is clicked; 0 when the card sheet copies box is left blank.
    ''' </summary>
    Dim _cardSheetCopies As Short
    Property CardSheetCopies() As Short
        Get
            Return _cardSheetCopies
        End Get
        Set(ByVal value As Short)
            _cardSheetCopies = value
        End Set
    End Property

    Dim _callSheetCopies As Short
    Property CallSheetCopies() As Short
        Get
            Return _callSheetCopies
        End Get
        Set(ByVal value As Short)
            _callSheetCopies = value
        End Set
    End Property

#End Region

    Private Sub FormPrintDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Font = My.Forms.FormWorkspace.Font
    End Sub

    Public Sub PrepareDialog(ByVal cardSheetPrintDocument As Printing.PrintDocument, ByVal callSheetPrintDocument As Printing.PrintDocument)

        ' A deep clone keeps the dialog's edits away from the document's settings until a change
        ' event is handled; the page orientation, paper size and source are then copied over from
        ' the document's page settings.
        MyCardSheetPrinterSettings = CType(Utilities.DeepClone(cardSheetPrintDocument.PrinterSettings), Printing.PrinterSettings)
        MyCardSheetPrinterSettings.DefaultPageSettings.Landscape = cardSheetPrintDocument.DefaultPageSettings.Landscape
        MyCardSheetPrinterSettings.DefaultPageSettings.PaperSize = cardSheetPrintDocument.DefaultPageSettings.PaperSize
        MyCardSheetPrinterSettings.DefaultPageSettings.PaperSource = cardSheetPrintDocument.DefaultPageSettings.PaperSource
        KeepPageSettings(MyCardSheetPrinterSettings, cardSheetPrintDocument.DefaultPageSettings)

        ' Filled after the copy exists, because the loader compares each installed name with the
        ' copy's PrinterName.
        LoadCardSheetPrinters()

        MyCallSheetPrinterSettings = CType(Utilities.DeepClone(callSheetPrintDocument.PrinterSettings), Printing.PrinterSettings)
        MyCallSheetPrinterSettings.DefaultPageSettings.Landscape = callSheetPrintDocument.DefaultPageSettings.Landscape
        MyCallSheetPrinterSettings.DefaultPageSettings.PaperSize = callSheetPrintDocument.DefaultPageSettings.PaperSize
        MyCallSheetPrinterSettings.DefaultPageSettings.PaperSource = callSheetPrintDocument.DefaultPageSettings.PaperSource
        KeepPageSettings(MyCallSheetPrinterSettings, callSheetPrintDocument.DefaultPageSettings)

        LoadCallSheetPrinters()

    End Sub

    ''' <summary>
    ''' Puts the page settings into the printer settings' devmode, from which .NET makes a new
    ''' DefaultPageSettings on each read, so that assignments to it are lost there.
    ''' </summary>
    Private Shared Sub KeepPageSettings(ByVal settings As Printing.PrinterSettings, ByVal pageSettings As Printing.PageSettings)
        Try
            ' GetHdevmode allocates a global devmode merging the printer and page settings, and
            ' SetHdevmode copies it into settings, so the handle can be freed straight away.
            Dim hdevmode As IntPtr = settings.GetHdevmode(pageSettings)
            settings.SetHdevmode(hdevmode)
            NativeMethods.GlobalFree(hdevmode)
        Catch ex As NotImplementedException
            ' Raised by Mono, which keeps one DefaultPageSettings and so the assignments to it.
        Catch ex As Printing.InvalidPrinterException
            ' No printer is installed to hold them.
        End Try
    End Sub

    Private Sub LoadCardSheetPrinters()

        ' The initial value is overwritten by the loop.
        Dim printerName As String = String.Empty

        ComboBoxCardSheetPrinters.BeginUpdate()

        ' With no installed printers the box stays empty and SelectedIndex stays -1, so the
        ' Properties button only asks the user to choose a printer.
        For Each printerName In Printing.PrinterSettings.InstalledPrinters

            ComboBoxCardSheetPrinters.Items.Add(printerName)

            If printerName = MyCardSheetPrinterSettings.PrinterName Then
                ' Setting Text to a listed name selects it; the resulting SelectedIndexChanged
                ' sees the same name as PrinterName and leaves the changed flag clear. If the
                ' copy's printer is not installed, nothing is selected.
                ComboBoxCardSheetPrinters.Text = printerName
            End If

        Next

        ComboBoxCardSheetPrinters.EndUpdate()

    End Sub

    Private Sub LoadCallSheetPrinters()

        Dim printerName As String = String.Empty

        ComboBoxCallSheetPrinters.BeginUpdate()

        For Each printerName In Printing.PrinterSettings.InstalledPrinters

            ComboBoxCallSheetPrinters.Items.Add(printerName)

            If printerName = MyCallSheetPrinterSettings.PrinterName Then
                ComboBoxCallSheetPrinters.Text = printerName
            End If

        Next

        ComboBoxCallSheetPrinters.EndUpdate()

    End Sub

    'if the printer settings have been changed, apply them to the print document via the event
    Private Sub ButtonPrintClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPrint.Click

        ' Flags are not cleared here, so a sheet already applied and unchanged since is not raised
        ' again, but one changed after Apply is.
        If m_cardSheetPrinterHasChanged Then
            DoCardSheetPrinterChanged(MyCardSheetPrinterSettings)
        End If

        If m_callSheetPrinterHasChanged Then
            DoCallSheetPrinterChanged(MyCallSheetPrinterSettings)
        End If

        ' A blank box gives 0 copies; otherwise the text is converted, e.g. "3" gives 3.
        If NumericUpDownCardSheets.Text.Trim <> String.Empty Then
            CardSheetCopies = CType(NumericUpDownCardSheets.Text, Short)
        Else
            CardSheetCopies = 0
        End If

        If NumericUpDownCallSheets.Text.Trim <> String.Empty Then
            CallSheetCopies = CType(NumericUpDownCallSheets.Text, Short)
        Else
            CallSheetCopies = 0
        End If

    End Sub

    ''' <summary>
    ''' Raising and then clearing each flag means a later Print raises only changes made after this
    ''' Apply.
    ''' </summary>
    Private Sub ButtonApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonApply.Click

        If m_cardSheetPrinterHasChanged Then
            DoCardSheetPrinterChanged(MyCardSheetPrinterSettings)
            m_cardSheetPrinterHasChanged = False
        End If

        If m_callSheetPrinterHasChanged Then
            DoCallSheetPrinterChanged(MyCallSheetPrinterSettings)
            m_callSheetPrinterHasChanged = False
        End If

        ' Re-enabled by the next selection or Properties change.
        ButtonApply.Enabled = False

    End Sub

    Private Sub ButtonCardSheetPrinterProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCardSheetPrinterProperties.Click
        ' -1 means no list entry is selected, e.g. when no printers are installed.
        If ComboBoxCardSheetPrinters.SelectedIndex <> -1 Then
            ' Makes the copy name the shown printer before validating, so the devmode built for
            ' the dialog belongs to it.
            If MyCardSheetPrinterSettings.PrinterName <> ComboBoxCardSheetPrinters.Text Then MyCardSheetPrinterSettings.PrinterName = ComboBoxCardSheetPrinters.Text
            If MyCardSheetPrinterSettings.IsValid Then
                OpenPrinterPropertiesDialog(MyCardSheetPrinterSettings)
                ButtonApply.Enabled = True
                ' The flag is set whenever the dialog was opened, because its outcome isn't
                ' checked.
                m_cardSheetPrinterHasChanged = True
            Else
                MsgBox("Invalid printer settings for card sheet printer.", MsgBoxStyle.Information)
            End If
        Else
            MsgBox("Choose a printer for card sheets.", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub ButtonCallSheetPrinterProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCallSheetPrinterProperties.Click
        If ComboBoxCallSheetPrinters.SelectedIndex <> -1 Then
            If MyCallSheetPrinterSettings.PrinterName <> ComboBoxCallSheetPrinters.Text Then MyCallSheetPrinterSettings.PrinterName = ComboBoxCallSheetPrinters.Text
            If MyCallSheetPrinterSettings.IsValid Then
                OpenPrinterPropertiesDialog(MyCallSheetPrinterSettings)
                ButtonApply.Enabled = True
                m_callSheetPrinterHasChanged = True
            Else
                MsgBox("Invalid printer settings for call sheet printer.", MsgBoxStyle.Information)
            End If
        Else
            MsgBox("Choose a printer for call sheets.", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub OpenPrinterPropertiesDialog(ByVal settings As Printing.PrinterSettings)

        Dim hdevmode As IntPtr
        Try
            ' The devmode is built from the copy's own printer and page settings; on failure the
            ' method returns before any native call.
            hdevmode = settings.GetHdevmode(settings.DefaultPageSettings)
        Catch ex As NotImplementedException
            ' Raised by Mono, which has no printer driver dialogs.
            Call Utilities.ShowInfoMessage(Me, "Printer properties dialog could not be shown on system.")
            Exit Sub
        End Try
        Dim hc As Integer
        ' The locked pointer is valid only until GlobalUnlock below.
        Dim pDevMode As IntPtr = NativeMethods.GlobalLock(hdevmode)

        ' The same locked buffer is passed as input and output, so the driver's dialog edits the
        ' devmode in place; the return code is not checked.
        hc = NativeMethods.DocumentProperties(Me.Handle, IntPtr.Zero, settings.PrinterName, pDevMode, pDevMode, 14)

        hc = NativeMethods.GlobalUnlock(hdevmode)

        ' The edited devmode is copied into both the printer settings and its page settings before
        ' the handle is freed.
        settings.SetHdevmode(hdevmode)
        settings.DefaultPageSettings.SetHdevmode(hdevmode)

        NativeMethods.GlobalFree(hdevmode)

    End Sub


    Private Sub ComboBoxCardSheetPrinters_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxCardSheetPrinters.SelectedIndexChanged
        ' Comparing with the current name keeps a reselection of the same printer, including the
        ' one made while loading, from marking a change; only PrinterName changes, and the rest of
        ' the copy is kept.
        If ComboBoxCardSheetPrinters.Text <> MyCardSheetPrinterSettings.PrinterName Then
            MyCardSheetPrinterSettings.PrinterName = ComboBoxCardSheetPrinters.Text
            ButtonApply.Enabled = True
            m_cardSheetPrinterHasChanged = True
        End If
    End Sub

    Private Sub ComboBoxCallSheetPrinters_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxCallSheetPrinters.SelectedIndexChanged
        If ComboBoxCallSheetPrinters.Text <> MyCallSheetPrinterSettings.PrinterName Then
            MyCallSheetPrinterSettings.PrinterName = ComboBoxCallSheetPrinters.Text
            ButtonApply.Enabled = True
            m_callSheetPrinterHasChanged = True
        End If
    End Sub
End Class
