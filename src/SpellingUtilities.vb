Imports System.IO
Imports Keyoti
Imports Keyoti.RapidSpell

Module SpellingUtilities

    Private _dictionaryFilePath As String
    Private _userDictionaryFilePath As String
    Private _languageType As LanguageType

    ''' <summary>
    ''' The spell checker for the entire screen. This is used to prespell check without launching the
    ''' entire user interface.
    ''' </summary>
    ''' <remarks></remarks>
    Public PreviewSpellChecker As New RapidSpellChecker


    ''' <summary>
    ''' This is to contain a list of changed all words for the spell checker 
    ''' (Applies to everything spell checked at once)
    ''' </summary>
    ''' <remarks></remarks>
    Public ChangeAllList As New ChangeAllCollection


    ''' <summary>
    ''' This is to contain a list of ignored words for the spell checker 
    ''' (Applies to everything spell checked at once)
    ''' </summary>
    ''' <remarks></remarks>
    Public IgnoreList As New ArrayList
    Public Property DictionaryFilePath() As String
        Get
            Return _dictionaryFilePath
        End Get
        Set(ByVal Value As String)
            _dictionaryFilePath = Value
        End Set
    End Property

    ''' <summary>
    ''' The path to the user dictionary file.
    ''' </summary>
    Public Property UserDictionaryFilePath() As String
        Get
            Return _userDictionaryFilePath
        End Get
        Set(ByVal Value As String)
            _userDictionaryFilePath = Value
        End Set
    End Property

    Public Property LanguageType() As LanguageType
        Get
            Return _languageType
        End Get
        Set(ByVal Value As LanguageType)
            _languageType = Value
        End Set
    End Property

    ''' <summary>
    ''' Spell checks an item quickly. Good for fields with limited content that may or not 
    ''' be spell checked.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function PreSpellCheck(ByVal textToBePreChecked As String) As Boolean
        ' Nothing and blank text count as having no misspelling, so callers can skip the dialog
        ' for empty fields.
        If textToBePreChecked Is Nothing Then
            Return False
        End If

        If textToBePreChecked.Trim = String.Empty Then
            ' No item.
            Return False
        End If

        PreviewSpellChecker.Check(textToBePreChecked)

        ' Scanning starts at the beginning of the text just checked. The function returns True as
        ' soon as one bad word exists, without counting the rest.
        PreviewSpellChecker.SetPosition(0)
        Dim badW As BadWord = PreviewSpellChecker.NextBadWord
        If badW Is Nothing Then
            Return False
        Else
            Return True
        End If


    End Function

    ''' <summary>
    ''' Shows the interactive dialog for one piece of text. It copies the parser and dictionary path
    ''' from PreviewSpellChecker, so LoadSpellCheckDictionary must have succeeded first.
    ''' </summary>
    Public Function SpellCheckItem(ByVal textToBeChecked As String) As SpellCheckResult

        Dim result As New SpellCheckResult

        Dim spellCheckForm As FormSpellCheck = New FormSpellCheck(textToBeChecked)
        Try

            spellCheckForm.Spellchecker.LanguageParser = PreviewSpellChecker.LanguageParser
            spellCheckForm.Spellchecker.DictFilePath = PreviewSpellChecker.DictFilePath

            ' A user dictionary that can't be accessed is skipped, and the check still runs with
            ' the main dictionary.
            Try
                spellCheckForm.Spellchecker.SetUserDictionary(GetUserDictionaryFilePath)
            Catch ex As UnauthorizedAccessException
                ' Not a critical error. Just don't use the dictionary.
            End Try


            ' A saved Left of 0 is taken to mean no position was stored yet. The dialog is then
            ' centred horizontally over the workspace, and Top keeps the form's default. For
            ' example, workspace Left 100, Width 800 and dialog Width 400 give 100 + (800 - 400) \
            ' 2 = 300.
            If FormWorkspace.AppSettings.SpellCheckerLocation.Left = 0 Then
                spellCheckForm.Left = FormWorkspace.Left + (FormWorkspace.Width - spellCheckForm.Width) \ 2
            Else
                spellCheckForm.Left = FormWorkspace.AppSettings.SpellCheckerLocation.Left
                spellCheckForm.Top = FormWorkspace.AppSettings.SpellCheckerLocation.Top
            End If


            Dim formResult As DialogResult = spellCheckForm.ShowDialog()
            ' Blank output leaves CheckedText at its default in the result.
            If spellCheckForm.CheckedText.Trim <> String.Empty Then
                result.CheckedText = spellCheckForm.CheckedText
            End If
            ' Only Cancel marks the result as canceled; any other dialog result counts as
            ' completed.
            If formResult = DialogResult.Cancel Then
                result.Canceled = True
            End If
            Return result

        Finally
            ' This runs on every exit, including cancel and exceptions, so the next dialog opens
            ' where this one was left.
            FormWorkspace.AppSettings.SpellCheckerLocation.Left = spellCheckForm.Left
            FormWorkspace.AppSettings.SpellCheckerLocation.Top = spellCheckForm.Top
            If Not spellCheckForm Is Nothing Then
                spellCheckForm.Dispose()
            End If

        End Try

    End Function

    ''' <summary>
    ''' Attempts to load the dictionary for spell checking.
    ''' Returns False if it fails to load the dictionary file.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LoadSpellCheckDictionary() As Boolean

        ' Each check returns False before PreviewSpellChecker is touched. Its settings are only
        ' replaced once the dictionary file is known to exist.
        Dim DictName As String = FormWorkspace.AppSettings.SpellingDictionaryName

        If Not IsValidDictionary(DictName) Then
            Return False
        End If

        Dim FullPath As String = GetDictionaryFilePath(DictName)


        If Not File.Exists(FullPath) Then
            Return False
        End If

        Try
            DictionaryFilePath = FullPath
        Catch ex As System.UnauthorizedAccessException
            Return False
        End Try

        ' The User Dictionary is allowed to be missing.
        Try
            UserDictionaryFilePath = GetUserDictionaryFilePath()
        Catch ex As System.UnauthorizedAccessException
            ' Not a critical error. Just don't use the dictionary.
        End Try
        ' Names without a matching case fall back to the English parser.
        LanguageType = GetLanguageParser(DictName)

        PreviewSpellChecker.DictFilePath = DictionaryFilePath
        PreviewSpellChecker.LanguageParser = LanguageType

        Try
            PreviewSpellChecker.SetUserDictionary(UserDictionaryFilePath)
        Catch ex As System.UnauthorizedAccessException
            ' Not a critical error. Just don't use the dictionary.
        End Try
        ' If we are here, then we know we used a valid dictionary.
        ' We should save it in the settings because the user may have HISTORICALLY used something
        ' invalid.
        If FormWorkspace.AppSettings.SpellingDictionaryName <> DictName Then
            FormWorkspace.AppSettings.SpellingDictionaryName = DictName
        End If
        Return True

    End Function

    ''' <summary>
    ''' Returns whether or not the dictionary name is a valid (installed) dictionary.
    ''' </summary>
    ''' <param name="dictionaryName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsValidDictionary(ByVal dictionaryName As String) As Boolean
        ' dictionaryName must not be Nothing. The match against installed names is exact and
        ' case-sensitive. When no dictionary is installed at all, the user also sees an error
        ' message.
        If dictionaryName.Trim = String.Empty Then
            Return False
        End If

        Dim installedDictionaries As ArrayList = GetAvailableSpellCheckDictionaries()
        If installedDictionaries.Count = 0 Then
            Utilities.ShowErrorMessage("A spelling dictionary file could not be located. Ensure at least one dictionary file is available in the dictionaries folder in the program folder.")
            Return False
        ElseIf installedDictionaries.IndexOf(dictionaryName) > -1 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Return the path to the user dictionary file.  
    ''' makes sure that the os app data path exists
    ''' </summary>
    ''' <returns>Userdictionary file path.</returns>
    Public Function GetUserDictionaryFilePath() As String

        ' The User Dictionary is allowed to be missing.
        Dim FullPath As String = FileUtilities.AcquireApplicationDataPath() & "\user.dict"

        ' This only builds the path. The file may not exist yet, and callers must tolerate that.
        Return FullPath

    End Function

    ''' <summary>
    ''' Returns the full path to a dictionary file for a given dictionary name.
    ''' Just put the file in the startup path.
    ''' </summary>
    ''' <param name="dictionaryName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDictionaryFilePath(ByVal dictionaryName As String) As String
        Dim FullPath As String = String.Empty

        ' Names must match those produced by GetAvailableSpellCheckDictionaries. Any other name
        ' resolves to the U.S. English file.
        Select Case dictionaryName
            Case "English (U.S.)"
                FullPath = Application.StartupPath + "\Dictionaries\us-english.dict"
            Case "English (U.K.)"
                FullPath = Application.StartupPath + "\Dictionaries\uk-english.dict"
            Case "English (U.S. + U.K.)"
                FullPath = Application.StartupPath & "\Dictionaries\usuk-english.dict"
            Case "French"
                FullPath = Application.StartupPath + "\Dictionaries\french.dict"
            Case "German"
                FullPath = Application.StartupPath + "\Dictionaries\german.dict"
            Case "Spanish"
                FullPath = Application.StartupPath + "\Dictionaries\spanish.dict"
            Case "Italian"
                FullPath = Application.StartupPath + "\Dictionaries\italian.dict"
            Case "Dutch"
                FullPath = Application.StartupPath + "\Dictionaries\dutch.dict"
            Case "Portuguese"
                FullPath = Application.StartupPath + "\Dictionaries\portuguese.dict"
            Case "Danish"
                FullPath = Application.StartupPath + "\Dictionaries\danish.dict"
            Case Else
                ' Go with Defaults in all other cases.
                FullPath = Application.StartupPath + "\Dictionaries\us-english.dict"
        End Select

        Return FullPath

    End Function

    Public Function GetLanguageParser(ByVal dictionaryName As String) As LanguageType

        Dim LanguageT As LanguageType

        ' The three English dictionaries share one parser; only the word list differs.
        Select Case dictionaryName
            Case "English (U.S.)"
                LanguageT = LanguageType.English
            Case "English (U.K.)"
                LanguageT = LanguageType.English
            Case "English (U.S. + U.K.)"
                LanguageT = LanguageType.English
            Case "French"
                LanguageT = LanguageType.French
            Case "German"
                LanguageT = LanguageType.German
            Case "Spanish"
                LanguageT = LanguageType.Spanish
            Case "Italian"
                LanguageT = LanguageType.Italian
            Case "Dutch"
                LanguageT = LanguageType.Dutch
            Case "Portuguese"
                LanguageT = LanguageType.Portuguese
            Case "Danish"
                LanguageT = LanguageType.Danish
            Case Else
                LanguageT = LanguageType.English
        End Select

        Return LanguageT

    End Function

    ''' <summary>
    ''' Returns available spell check dictionaries in the program's startup path.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetAvailableSpellCheckDictionaries() As ArrayList

        ' DirectoryInfo.GetFiles throws DirectoryNotFoundException if the Dictionaries folder is
        ' missing.
        Dim Fixed_Path As String = Application.StartupPath & "\Dictionaries"
        Dim dir As New DirectoryInfo(Fixed_Path)

        Dim dictionaryNames As New ArrayList
        Dim fil As FileInfo
        Dim FileArray() As FileInfo = dir.GetFiles

        For Each fil In FileArray
            ' Extension and name comparisons are case-sensitive, and unlisted file names are
            ' skipped, so only recognised dictionaries are offered.
            If fil.Extension = ".dict" Then

                Select Case fil.Name
                    Case "us-english.dict"
                        dictionaryNames.Add("English (U.S.)")
                    Case "uk-english.dict"
                        dictionaryNames.Add("English (U.K.)")
                    Case "usuk-english.dict"
                        dictionaryNames.Add("English (U.S. + U.K.)")
                    Case "french.dict"
                        dictionaryNames.Add("French")
                    Case "german.dict"
                        dictionaryNames.Add("German")
                    Case "spanish.dict"
                        dictionaryNames.Add("Spanish")
                    Case "dutch.dict"
                        dictionaryNames.Add("Dutch")
                    Case "italian.dict"
                        dictionaryNames.Add("Italian")
                    Case "portuguese.dict"
                        dictionaryNames.Add("Portuguese")
                    Case "danish.dict"
                        dictionaryNames.Add("Danish")
                End Select
            End If
        Next fil

        ' Sorted so the names appear alphabetically whatever the file order on disk.
        dictionaryNames.Sort()
        Return dictionaryNames

    End Function

End Module
