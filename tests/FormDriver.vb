Imports System.Reflection

''' <summary>
''' Opens Form1 as the program does and closes every message box it shows, keeping its text, since
''' MessageBox.Show blocks a test under Mono. Form1's shared state and the saved settings are
''' cleared first, so each test starts as a new install.
''' </summary>
Friend NotInheritable Class FormDriver
    Implements IDisposable

    Friend ReadOnly Messages As New List(Of String)
    Friend ReadOnly Form As ZipCodeRadiusFinder.Form1
    Private WithEvents closer As New Timer With {.Interval = 50}

    Friend Sub New(Optional ByVal usDatabase As String = "", Optional ByVal caDatabase As String = "")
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
        Dim settings = ZipCodeRadiusFinder.My.MySettings.Default
        settings.svUSDatabase = usDatabase
        settings.svCADatabase = caDatabase
        settings.svExportDir = ""
        settings.Save()
        closer.Start()
        Form = New ZipCodeRadiusFinder.Form1
        Form.Show()
        Application.DoEvents()
    End Sub

    Private Sub closer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles closer.Tick
        For Each box As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If box.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                box.Close()
            End If
        Next
    End Sub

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
