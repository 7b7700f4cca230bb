Imports System.IO
Imports System.Xml
Imports System.Xml.XPath

''' <summary>
''' The path helpers return String.Empty when a folder cannot be found or created, so callers must
''' check for empty before building paths on the result.
''' </summary>
Module FileUtilities
    ''' <summary>
    ''' acquires the company folder path in the user's documents folder
    ''' </summary>
    ''' <returns>returns the calculated company documents folder</returns>
    Public Function AcquireValriTecDocumentsPath() As String
        Dim companyDocumentsFolderPath As String = String.Empty
        Dim documentsFolderPath As String = String.Empty


        ' An ArgumentException here yields empty, and no folder is created.
        Try
            documentsFolderPath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        Catch ex As ArgumentException
            Return String.Empty
        End Try

        companyDocumentsFolderPath = documentsFolderPath + "\Brightfield Software"

        ' Creation is attempted only when the folder is missing. The helper's message is discarded
        ' and only its emptiness is checked.
        If Directory.Exists(companyDocumentsFolderPath) = False Then
            Dim directoryError As String = FileUtilities.CreateDirectory(companyDocumentsFolderPath)
            If directoryError <> String.Empty Then
                companyDocumentsFolderPath = String.Empty ' set it to empty so nobody uses it
            End If
        End If

        Return companyDocumentsFolderPath
    End Function

    ''' <summary>
    ''' gets the path to the tests folder
    ''' </summary>
    ''' <remarks>if the path to the tests folder in the app settings is empty, the default setting is the Bingo Games folder in the company documents folder</remarks>
    Public Function AcquireTestsFolder() As String
        ' A configured folder takes priority. The default is used only when the setting is empty,
        ' and it is not written back to the settings.
        Dim testsFolder As String = FormWorkspace.AppSettings.TestsFolder

        If testsFolder = String.Empty Then
            testsFolder = AcquireValriTecDocumentsPath()
            If testsFolder = String.Empty Then Return String.Empty
            testsFolder = testsFolder + "\Bingo Games"
        End If

        ' This also applies to a configured folder, so a configured path that no longer exists is
        ' recreated rather than replaced by the default.
        If Directory.Exists(testsFolder) = False Then
            Dim directoryError As String = FileUtilities.CreateDirectory(testsFolder)
            If directoryError <> String.Empty Then
                testsFolder = String.Empty
            End If
        End If

        Return testsFolder
    End Function

    ''' <summary>
    ''' Acquires the application data folder for Schoolhouse Bingo 2
    ''' </summary>
    Public Function AcquireApplicationDataPath() As String
        Dim applicationDataFolderPath As String = String.Empty
        Dim applicationDataFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)

        applicationDataFolderPath = applicationDataFolder & "\Brightfield Software\Schoolhouse Bingo 2"

        ' Unlike the other folder helpers, this one shows a warning itself before returning empty.
        If Directory.Exists(applicationDataFolderPath) = False Then
            Try
                Directory.CreateDirectory(applicationDataFolderPath)
            Catch ex As UnauthorizedAccessException
                Utilities.ShowWarningMessage("Failed to create the application folder in application data folder. Reason: " & ex.Message)
                Return String.Empty
            Catch ex As NotSupportedException
                Utilities.ShowWarningMessage("Failed to create the application folder in application data folder. Reason: " & ex.Message)
                Return String.Empty
            Catch ex As ArgumentException
                Utilities.ShowWarningMessage("Failed to create the application folder in application data folder. Reason: " & ex.Message)
                Return String.Empty
            Catch ex As PathTooLongException
                Utilities.ShowWarningMessage("Failed to create the application folder in application data folder. Reason: " & ex.Message)
                Return String.Empty
            Catch ex As DirectoryNotFoundException
                Utilities.ShowWarningMessage("Failed to create the application folder in application data folder. Reason: " & ex.Message)
                Return String.Empty
            Catch ex As IOException
                Utilities.ShowWarningMessage("Failed to create the application folder in application data folder. Reason: " & ex.Message)
                Return String.Empty
            End Try
        End If

        Return applicationDataFolderPath
    End Function

    ''' <summary>
    ''' opens a file stream for writing
    ''' </summary>
    ''' <param name="filePath">the path to the file get open</param>
    ''' <param name="errorMessage">the error message to display</param>
    ''' <returns>a file stream object</returns>
    ''' <remarks>utility function to open a file stream for writing. Will display a message if there an error when opening the file</remarks>
    Public Function OpenFileStreamWrite(ByVal filePath As String, ByVal errorMessage As String) As FileStream
        ' Returns Nothing on any caught failure. A warning is shown only when errorMessage is not
        ' empty.
        Dim stream As FileStream = Nothing

        ' FileMode.Create truncates an existing file, so its old contents are lost as soon as this
        ' succeeds, before anything is written.
        Try
            stream = New FileStream(filePath, FileMode.Create, FileAccess.Write)
        Catch ex As ArgumentNullException
            If errorMessage <> String.Empty Then
                Utilities.ShowWarningMessage(errorMessage & " Reason: " & ex.Message)
            End If
        Catch ex As ArgumentOutOfRangeException
            If errorMessage <> String.Empty Then
                Utilities.ShowWarningMessage(errorMessage & " Reason: " & ex.Message)
            End If
        Catch ex As ArgumentException
            If errorMessage <> String.Empty Then
                Utilities.ShowWarningMessage(errorMessage & " Reason: " & ex.Message)
            End If
        Catch ex As UnauthorizedAccessException
            If errorMessage <> String.Empty Then
                Utilities.ShowWarningMessage(errorMessage & " Reason: " & ex.Message)
            End If
        Catch ex As NotSupportedException
            If errorMessage <> String.Empty Then
                Utilities.ShowWarningMessage(errorMessage & " Reason: " & ex.Message)
            End If
        Catch ex As DirectoryNotFoundException
            If errorMessage <> String.Empty Then
                Utilities.ShowWarningMessage(errorMessage & " Reason: " & ex.Message)
            End If
        Catch ex As PathTooLongException
            If errorMessage <> String.Empty Then
                Utilities.ShowWarningMessage(errorMessage & " Reason: " & ex.Message)
            End If
        Catch ex As FileNotFoundException
            If errorMessage <> String.Empty Then
                Utilities.ShowWarningMessage(errorMessage & " Reason: " & ex.Message)
            End If
        Catch ex As IOException
            If errorMessage <> String.Empty Then
                Utilities.ShowWarningMessage(errorMessage & " Reason: " & ex.Message)
            End If
        End Try

        Return stream
    End Function

    ''' <summary>
    ''' opens a file stream with read only access
    ''' </summary>
    ''' <param name="filePath">the path to the file to read</param>
    ''' <param name="noErrorMessage">whether to display an error message if file could not be read</param>
    ''' <returns>a file stream object</returns>
    ''' <remarks>if the file could not be opened for reading, NULL is returned</remarks>
    Public Function OpenFileStreamReadOnly(ByVal filePath As String, ByVal noErrorMessage As Boolean) As FileStream
        ' noErrorMessage is inverted: True suppresses the warning. Any caught failure returns
        ' Nothing.
        Dim stream As FileStream = Nothing

        Try
            ' FileShare.None fails with IOException if another handle has the file open, and it
            ' blocks other opens until this stream is closed.
            stream = File.Open(filePath, FileMode.Open, FileAccess.Read, FileShare.None)
        Catch ex As ArgumentNullException
            If noErrorMessage = False Then
                Utilities.ShowWarningMessage("File cannot be opened. Reason: " & ex.Message)
            End If
        Catch ex As ArgumentOutOfRangeException
            If noErrorMessage = False Then
                Utilities.ShowWarningMessage("File cannot be opened. Reason: " & ex.Message)
            End If
        Catch ex As ArgumentException
            If noErrorMessage = False Then
                Utilities.ShowWarningMessage("File cannot be opened. Reason: " & ex.Message)
            End If
        Catch ex As UnauthorizedAccessException
            If noErrorMessage = False Then
                Utilities.ShowWarningMessage("File cannot be opened. Reason: " & ex.Message)
            End If
        Catch ex As NotSupportedException
            If noErrorMessage = False Then
                Utilities.ShowWarningMessage("File cannot be opened. Reason: " & ex.Message)
            End If
        Catch ex As DirectoryNotFoundException
            If noErrorMessage = False Then
                Utilities.ShowWarningMessage("File cannot be opened. Reason: " & ex.Message)
            End If
        Catch ex As PathTooLongException
            If noErrorMessage = False Then
                Utilities.ShowWarningMessage("File cannot be opened. Reason: " & ex.Message)
            End If
        Catch ex As FileNotFoundException
            If noErrorMessage = False Then
                Utilities.ShowWarningMessage("File cannot be opened. Reason: " & ex.Message)
            End If
        Catch ex As IOException
            If noErrorMessage = False Then
                Utilities.ShowWarningMessage("File cannot be opened. Reason: " & ex.Message)
            End If
        End Try

        Return stream
    End Function

    ''' <summary>
    ''' acquires the folder for the State flag clipart
    ''' </summary>
    ''' <returns>returns the path to the state flag clipart folder</returns>
    Public Function AcquireClipartFolder() As String
        ' Falls back to the folder under the startup path when the setting is empty or names a
        ' folder that no longer exists.
        Dim clipartFolder As String = FormWorkspace.AppSettings.ClipartFolder

        If clipartFolder = String.Empty Then
            clipartFolder = Application.StartupPath + "\Clipart\State Flags"
        End If

        If Directory.Exists(clipartFolder) = False Then
            ' the clipart folder does not exist
            clipartFolder = Application.StartupPath + "\Clipart\State Flags"
            If Directory.Exists(clipartFolder) = False Then
                Utilities.ShowWarningMessage("The clipart folder could not be located.")
                Return String.Empty
            End If
        End If
        ' Writing the resolved path back replaces a stale setting. When both locations are
        ' missing, the setting is left unchanged.
        FormWorkspace.AppSettings.ClipartFolder = clipartFolder

        Return clipartFolder
    End Function

    ''' <summary>
    ''' acquires the folder for the web help files
    ''' </summary>
    ''' <returns>returns the path to the directory containing the help webpages</returns>
    Public Function AcquireWebHelpFolder() As String
        ' This is a fixed location under the startup path, and no setting overrides it.
        Dim webHelpFolder As String = Application.StartupPath + "\Help"

        If Directory.Exists(webHelpFolder) = False Then
            Utilities.ShowWarningMessage("The help file folder could not be located.")
            Return String.Empty
        End If

        Return webHelpFolder
    End Function

    ''' <summary>
    ''' creates the directory at the specified file path
    ''' </summary>
    ''' <param name="directoryPath">the path to the directory to create</param>
    ''' <returns>a string containing the error message if unsuccessful</returns>
    Public Function CreateDirectory(ByVal directoryPath As String) As String
        ' Returns String.Empty on success, including when the folder already exists, since
        ' Directory.CreateDirectory does not treat that as an error. Otherwise it returns the
        ' exception message.
        Dim errorMessage As String = String.Empty

        Try
            Directory.CreateDirectory(directoryPath)
        Catch ex As UnauthorizedAccessException
            errorMessage = ex.Message
        Catch ex As NotSupportedException
            errorMessage = ex.Message
        Catch ex As ArgumentNullException
            errorMessage = ex.Message
        Catch ex As ArgumentException
            errorMessage = ex.Message
        Catch ex As PathTooLongException
            errorMessage = ex.Message
        Catch ex As DirectoryNotFoundException
            errorMessage = ex.Message
        Catch ex As IOException
            errorMessage = ex.Message
        End Try

        Return errorMessage
    End Function

    ''' <summary>
    ''' reads the file's xml and determines if it is a compatible bingo game file
    ''' </summary>
    ''' <param name="filePath">the path to the unknown file</param>
    ''' <returns>0 if this is a definitely incorrect format file, otherwise the file's major version (1 if only a version is present)</returns>
    ''' <remarks>
    ''' if there is a problem with opening the file, this function will return 0
    ''' </remarks>
    Public Function IsCompatibleDocumentFile(ByVal filePath As String) As Integer
        ' Decision order: an empty name with a version string gives 1. Otherwise the name must
        ' contain a fixed product name, and then the version string wins over VersionMajor.
        ' Anything else gives 0.
        Dim versionInfo As FileVersionInfo = Nothing

        Try
            ' acquire the file information
            versionInfo = GetFileVersionInfo(filePath)
            If versionInfo Is Nothing Then
                Return 0
            End If

            ' verify the application name
            If versionInfo.ApplicationName = String.Empty And versionInfo.Version <> String.Empty Then
                Return 1
            Else
                If versionInfo.ApplicationName.Contains("Schoolhouse Bingo") Then
                    If versionInfo.Version <> String.Empty Then
                        ' Only the first character is read, e.g. "2.1.0" gives 2. A non-digit is
                        ' caught below and gives 0.
                        Return CInt(versionInfo.Version.Substring(0, 1))
                    Else
                        ' MajorVersion is 0 when its element is absent, which is the same result
                        ' as an incompatible file.
                        Return versionInfo.MajorVersion
                    End If
                End If
            End If

            Return 0
        Catch ex As InvalidCastException
            Return 0
        Finally
            If versionInfo IsNot Nothing Then
                versionInfo = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' reads the XML file to extract the file version information
    ''' </summary>
    ''' <param name="filePath">the path to the unknown file</param>
    ''' <returns>returns a FileVersionInfo object or Nothing</returns>
    ''' <remarks>
    ''' if there is a problem with opening the file, this function will return Nothing
    ''' </remarks>
    Public Function GetFileVersionInfo(ByVal filePath As String) As FileVersionInfo
        ' Any child element that is missing leaves its default in place: empty strings and zero
        ' numbers.
        Dim versionInfo As FileVersionInfo = New FileVersionInfo()
        Dim stream As FileStream = Nothing
        Dim document As XmlDocument = Nothing
        Dim navigator As XPathNavigator = Nothing

        Try
            ' open the file for reading
            stream = OpenFileStreamReadOnly(filePath, False)
            If stream Is Nothing Then
                Return Nothing
            End If

            ' create a document and get the navigator
            document = New XmlDocument()
            ' With no resolver, Load does not fetch external DTDs or entities.
            document.XmlResolver = Nothing
            Try
                ' Only malformed XML is caught. Other exceptions reach the caller after the
                ' Finally block closes the stream.
                document.Load(stream)
            Catch ex As XmlException
                Return Nothing
            End Try

            ' create the navigator
            navigator = document.CreateNavigator()
            If navigator Is Nothing Then
                Return Nothing
            End If

            ' navigate to the version info node
            Dim applicationNodes As XPathNodeIterator = navigator.SelectDescendants("ApplicationInfo", "http://www.zallalor.com", True)
            If applicationNodes.Count = 0 Then
                Return Nothing
            End If

            ' enter the application info
            applicationNodes.MoveNext()
            Dim applicationInfoNodes As XPathNodeIterator = applicationNodes.Current.SelectChildren(XPathNodeType.Element)

            While applicationInfoNodes.MoveNext()
                ' Name is the qualified name, so a prefixed child does not match. If an element
                ' repeats, the last one wins.
                Dim nodeName As String = applicationInfoNodes.Current.Name

                ' assign the version information
                If nodeName = "Application" Then
                    versionInfo.ApplicationName = applicationInfoNodes.Current.Value
                ElseIf nodeName = "VersionMajor" Then
                    ' CInt throws on non-numeric text, and that is not caught here.
                    versionInfo.MajorVersion = CInt(applicationInfoNodes.Current.Value)
                ElseIf nodeName = "VersionMinor" Then
                    versionInfo.MinorVersion = CInt(applicationInfoNodes.Current.Value)
                ElseIf nodeName = "VersionBuild" Then
                    versionInfo.BuildVersion = CInt(applicationInfoNodes.Current.Value)
                ElseIf nodeName = "VersionRevision" Then
                    versionInfo.RevisionVersion = CInt(applicationInfoNodes.Current.Value)
                ElseIf nodeName = "Version" Then
                    versionInfo.Version = applicationInfoNodes.Current.Value
                End If
            End While

            Return versionInfo
        Finally
            If navigator IsNot Nothing Then
                navigator = Nothing
            End If

            If document IsNot Nothing Then
                document = Nothing
            End If

            ' Runs on every return path, including the early Nothing returns, so the file lock
            ' taken by FileShare.None is always released.
            If stream IsNot Nothing Then
                stream.Close()
                stream.Dispose()
            End If
        End Try
    End Function
End Module
