''' <summary>
''' A preferences dialog that copies the current values from FormWorkspace.AppSettings into its
''' controls on Load and writes them back only when OK is clicked, while Cancel just closes. The
''' grid font is kept in the DefaultDataGridFont property while Load, the font picker and OK run in
''' turn. After the settings are assigned, each checked reset box deletes option XML files from the
''' application data folder.
''' </summary>
Public Class FormPreferences


#Region "Properties"

    Private _defaultDataGridFont As Font

    ''' <summary>
    ''' Holds the font being edited in this dialog; AppSettings is not touched until OK, so
    ''' cancelling discards a newly picked font.
    ''' </summary>
    Public Property DefaultDataGridFont() As Font
        Get
            Return _defaultDataGridFont
        End Get
        Set(ByVal value As Font)
            _defaultDataGridFont = value
        End Set
    End Property

#End Region


#Region "Form Methods"

    Private Sub FormPreferences_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Font = FormWorkspace.Font

        ' Items are added in this order before SelectedIndex is set, because SaveReminder stores
        ' the list index, e.g. 2 selects "10 Minutes".
        cboBackupInterval.Items.Add("No Reminder")
        cboBackupInterval.Items.Add("5 Minutes")
        cboBackupInterval.Items.Add("10 Minutes")
        cboBackupInterval.Items.Add("15 Minutes")

        cboBackupInterval.SelectedIndex = FormWorkspace.AppSettings.SaveReminder()
        CheckBoxAutoCheck.Checked = FormWorkspace.AppSettings.AutoSpellCheck()

        DefaultDataGridFont = FormWorkspace.AppSettings.DefaultDataGridFont
        ' Shows the font as "Name, Size", e.g. "Arial, 9".
        TextBoxDefaultDataGridFont.Text = DefaultDataGridFont.Name() & ", " & DefaultDataGridFont.Size()

        LoadDictionaries()
    End Sub

    Public Sub LoadDictionaries()

        ComboBoxDictionaries.DataSource = SpellingUtilities.GetAvailableSpellCheckDictionaries

        'set the combo box to the application preference
        If (SpellingUtilities.IsValidDictionary(FormWorkspace.AppSettings.SpellingDictionaryName)) Then
            ComboBoxDictionaries.Text = FormWorkspace.AppSettings.SpellingDictionaryName
        End If

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        FormWorkspace.AppSettings.SaveReminder = cboBackupInterval.SelectedIndex()
        ' The index is both saved and passed to the workspace, so the new reminder interval
        ' applies in the running session.
        FormWorkspace.SetSaveReminderInterval(cboBackupInterval.SelectedIndex())

        FormWorkspace.AppSettings.AutoSpellCheck = CheckBoxAutoCheck.Checked

        FormWorkspace.AppSettings.SpellingDictionaryName = ComboBoxDictionaries.Text

        ' A clone is stored, so AppSettings gets its own Font object rather than the one this
        ' dialog holds.
        FormWorkspace.AppSettings.DefaultDataGridFont = DefaultDataGridFont.Clone

        ' Resets run after the values above are assigned; they remove files on disk and do not
        ' undo those in-memory assignments.
        If (CheckBoxApplicationSettings.Checked) Then
            ResetApplicationOptions()
        End If

        If (CheckBoxCardCallOptions.Checked) Then
            ResetCardCallSheetOptions()
        End If


        If (CheckBoxGameOptions.Checked) Then
            ResetGameOptions()
        End If

        Close()

    End Sub

    Private Sub ResetApplicationOptions()
        Dim path As String = FileUtilities.AcquireApplicationDataPath()
        Dim infoFile As String = String.Empty

        'app settings
        infoFile = path & "\appsettings.xml"
        If System.IO.File.Exists(infoFile) Then
            System.IO.File.Delete(infoFile)
        End If

        FormWorkspace.BlockSaveAppSettings = True
    End Sub

    Private Sub ResetCardCallSheetOptions()
        Dim path As String = FileUtilities.AcquireApplicationDataPath()
        Dim infoFile As String = String.Empty

        'card sheet options
        infoFile = path & "\cardsheetoptions.xml"
        If System.IO.File.Exists(infoFile) Then
            System.IO.File.Delete(infoFile)
        End If

        'call sheet options
        infoFile = path & "\callsheetoptions.xml"
        If System.IO.File.Exists(infoFile) Then
            System.IO.File.Delete(infoFile)
        End If

    End Sub

    Private Sub ResetGameOptions()
        'delete all game xml files.  Do not delete the options files!
        Dim appDataPath As String = FileUtilities.AcquireApplicationDataPath()
        Dim dirInfo As New System.IO.DirectoryInfo(appDataPath)

        Dim fileInfoArray() As System.IO.FileInfo

        ' If the folder cannot be listed, the method returns without deleting anything.
        Try
            fileInfoArray = dirInfo.GetFiles()
        Catch ex As ArgumentNullException
            Return
        Catch ex As System.IO.DirectoryNotFoundException
            Return
        Catch ex As System.Security.SecurityException
            Return
        Catch ex As NotSupportedException
            Return
        End Try

        For Each fInfo As System.IO.FileInfo In fileInfoArray

            If (fInfo.Extension = ".xml") Then
                ' Keeps the three option files handled by the other reset methods. Both
                ' comparisons are case-sensitive, so a file named "Game.XML" is left in place.
                If (fInfo.Name <> "appsettings.xml" And fInfo.Name <> "cardsheetoptions.xml" And fInfo.Name <> "callsheetoptions.xml") Then
                    ' A file that cannot be deleted is skipped and the loop goes on to the next
                    ' one.
                    Try
                        fInfo.Delete()
                    Catch ex As System.IO.IOException
                    Catch ex As System.Security.SecurityException
                    Catch ex As UnauthorizedAccessException
                    End Try
                End If
            End If

        Next

    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    Private Sub ButtonDefaultGridFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDefaultGridFont.Click
        Dim dlg As New FormFontDialog

        dlg.HideColorOption = True

        ' The picker starts from the current font, which is replaced only when the dialog returns
        ' OK.
        dlg.MyFont = DefaultDataGridFont

        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            DefaultDataGridFont = dlg.MyFont
            TextBoxDefaultDataGridFont.Text = DefaultDataGridFont.Name & ", " & DefaultDataGridFont.Size
        End If
        dlg.Dispose()
    End Sub
#End Region


End Class
