Imports System.IO
Imports System.Linq

' The tests set the application data folder for the whole process, share the main window's
' default instance and wait on modal dialogs, so no two of them may run at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The base of the test classes that reach the application data folder or build data views. Each
''' test runs with the application data folder (settings, saved options, user dictionary) in a new
''' temporary folder, which the test's own files may also use, and the old folder comes back
''' afterwards. The spelling dictionaries are put where the program looks for them before any data
''' view is built.
''' </summary>
Public MustInherit Class TestEnvironment
    Implements IDisposable

    Private ReadOnly _configHome As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
    Protected ReadOnly TempFolder As String = Path.Combine(Path.GetTempPath(), "bingotest" & Guid.NewGuid().ToString("N"))

    Protected Sub New()
        ' The program looks for Dictionaries beside the running program, which under the test
        ' runner is the runner's own folder; the build put them beside the tests.
        Dim dictionaries As String = Path.Combine(Application.StartupPath, "Dictionaries")
        If Not Directory.Exists(dictionaries) Then
            Dim built As String() = Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Dictionaries"))
            Directory.CreateDirectory(dictionaries)
            For Each dictionary As String In built
                File.Copy(dictionary, Path.Combine(dictionaries, Path.GetFileName(dictionary)))
            Next
        End If

        Directory.CreateDirectory(TempFolder)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", TempFolder)
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", _configHome)
        Directory.Delete(TempFolder, True)
    End Sub

    ''' <summary>
    ''' The program's running window: the default instance of FormWorkspace that its own code reaches.
    ''' </summary>
    Protected Shared ReadOnly Property Workspace() As FormWorkspace
        Get
            Return Global.ZallaLor.RalraBex.My.MyProject.Forms.FormWorkspace
        End Get
    End Property

    ''' <summary>
    ''' Runs the command while a timer hands each window that opens, in turn, to the next step. A
    ''' window with no step left is closed and counted as unexpected.
    ''' </summary>
    Protected Shared Sub RunWithDialogs(ByVal command As Action, ByVal ParamArray steps As Action(Of Form)())
        Dim pending As New Queue(Of Action(Of Form))(steps)
        Dim seen As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form)())
        Dim unexpected As New List(Of String)
        Dim failure As Exception = Nothing
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    Dim dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso Not seen.Contains(f))
                    If dialog Is Nothing Then Exit Sub
                    seen.Add(dialog)
                    timer.Stop()
                    Try
                        If pending.Count = 0 OrElse failure IsNot Nothing Then
                            unexpected.Add(dialog.GetType().Name & " " & dialog.Text)
                            dialog.Close()
                        Else
                            pending.Dequeue()(dialog)
                        End If
                    Catch ex As Exception
                        failure = ex
                        dialog.Close()
                    End Try
                    timer.Start()
                End Sub
            timer.Start()
            command()
        End Using
        If failure IsNot Nothing Then Throw New Exception("A dialog step failed", failure)
        Assert.Empty(unexpected)
        Assert.Empty(pending)
    End Sub

End Class
