Imports System.IO
Imports System.Reflection
Imports Mono.Data.Sqlite

''' <summary>
''' The sample databases, made once a run in a folder of their own from the scripts in stubs/, with
''' the names that the program reads an edition from.
''' </summary>
Friend NotInheritable Class SampleData
    Friend Shared ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "radius-finder-tests-" & Process.GetCurrentProcess().Id)).FullName
    Friend Shared ReadOnly USDatabase As String = Make("zip-codes-database-TRIAL.mdb", "zip-codes-database.sql")
    Friend Shared ReadOnly CADatabase As String = Make("canada-postal-code-database-STANDARD.mdb", "canada-postal-code-database.sql")

    Private Shared Function Make(ByVal name As String, ByVal script As String) As String
        Dim file As String = Path.Combine(Folder, name)
        Using conn As New SqliteConnection("Data Source=" & file)
            conn.Open()
            Using command As New SqliteCommand(IO.File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, script)), conn)
                command.ExecuteNonQuery()
            End Using
        End Using
        Return file
    End Function
End Class

''' <summary>
''' Opens Form1 as the program does and closes every message box it shows, keeping its text, since
''' MessageBox.Show blocks a test under Mono. Form1's shared state is cleared first and, unless kept,
''' the saved settings are set to the databases given, so each test starts as a new install.
''' </summary>
Friend NotInheritable Class FormDriver
    Implements IDisposable

    Friend ReadOnly Messages As New List(Of String)
    Friend ReadOnly Form As ZipCodeRadiusFinder.Form1
    Private WithEvents closer As New Timer With {.Interval = 50}

    Friend Sub New(Optional ByVal usDatabase As String = "", Optional ByVal caDatabase As String = "", Optional ByVal keepSettings As Boolean = False)
        ZipCodeRadiusFinder.Form1.demo = False
        ZipCodeRadiusFinder.Form1.dbUSType = 0
        ZipCodeRadiusFinder.Form1.pathUSDatabase = ""
        ZipCodeRadiusFinder.Form1.pathCADatabase = ""
        ZipCodeRadiusFinder.Form1.connUSString = ""
        ZipCodeRadiusFinder.Form1.connCAString = ""
        ZipCodeRadiusFinder.Form1.allowPopulation = False
        ZipCodeRadiusFinder.Form1.allowDemographics = False
        ZipCodeRadiusFinder.Form1.allowBusiness = False
        ZipCodeRadiusFinder.Form1.doPopulation = False
        ZipCodeRadiusFinder.Form1.doDemographics = False
        ZipCodeRadiusFinder.Form1.doBusiness = False
        If Not keepSettings Then
            Settings.svUSDatabase = usDatabase
            Settings.svCADatabase = caDatabase
            Settings.svExportDir = ""
            Settings.Save()
        End If
        closer.Start()
        Form = New ZipCodeRadiusFinder.Form1
        Form.Show()
        Application.DoEvents()
    End Sub

    Friend Shared ReadOnly Property Settings As ZipCodeRadiusFinder.My.MySettings
        Get
            Return ZipCodeRadiusFinder.My.MySettings.Default
        End Get
    End Property

    Private Sub closer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles closer.Tick
        For Each box As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If box.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                box.Close()
            End If
        Next
    End Sub

    ''' <summary>How many of this process's open files are the one given, read from Linux's /proc.</summary>
    Friend Shared Function OpenHandles(ByVal file As String) As Integer
        Return Directory.GetFiles("/proc/self/fd").Count(Function(fd) New Mono.Unix.UnixSymbolicLinkInfo(fd).ContentsPath = file)
    End Function

    ''' <summary>Pumps the form's events until the condition holds, for at most ten seconds.</summary>
    Friend Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim watch = Diagnostics.Stopwatch.StartNew()
        Do Until condition() OrElse watch.ElapsedMilliseconds > 10000
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        closer.Dispose()
        Form.Dispose()
    End Sub
End Class
