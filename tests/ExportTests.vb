Imports System.IO

Public Class ExportTests

    ''' <summary>Generates with the options set, waits for the worker and returns the files written.</summary>
    Private Shared Function Generate(ByVal driver As FormDriver, ByVal codes As String) As String()
        ' Each call writes into a new, uniquely named subfolder, so the files returned are only
        ' the ones this generation made.
        Dim folder As String = Directory.CreateDirectory(Path.Combine(SampleData.Folder, Guid.NewGuid().ToString())).FullName
        driver.Form.TabControl1.SelectedTab = driver.Form.TabPage2
        driver.Form.fldmZipCodes.Text = codes
        driver.Form.fldmMilesLow.Text = "0"
        driver.Form.fldmMilesHigh.Text = "10"
        driver.Form.fldmExportDir.Text = folder
        driver.Form.btnmGenerate.PerformClick()
        ' The export runs on BackgroundWorkerMultiple, so files are complete only once it stops
        ' being busy. WaitFor pumps events meanwhile so the form's completion handling can run,
        ' and it gives up after ten seconds.
        driver.WaitFor(Function() Not driver.Form.BackgroundWorkerMultiple.IsBusy)
        ' Sorting by name lets tests index files in code order, for example the 29941 file before
        ' the K1A 0B1 one.
        Return Directory.GetFiles(folder).OrderBy(Function(name) name).ToArray()
    End Function

    <Fact>
    Public Sub SingleFileHoldsATitledHeadedSectionPerCode()
        Using driver As New FormDriver(SampleData.USDatabase, SampleData.CADatabase)
            ' Lower-case k1a0b1 after a comma checks that Canadian codes are trimmed, spaced and
            ' upper-cased, as the second section title shows.
            Dim files = Generate(driver, "29941, k1a0b1")
            ' "Radius Export 0-10 " is exactly 19 characters, so only the prefix built from the
            ' mile range is compared and the rest of the name is left free.
            Assert.Equal("Radius Export 0-10 ", Path.GetFileName(files.Single()).Substring(0, 19))
            ' Each code gets a numbered title, a header line, its rows sorted by ZIP code with the
            ' distance last, and then blank lines: two after the first section, one at the end.
            Assert.Equal({"1.) ZIP Codes Within 0 and 10 Miles of 29941",
                          "From ZIP Code,ZIP Code,City,State,Area Code,County,Country,Distance",
                          "29941,29904,Beaufort,SC,843,Beaufort,US,9.98",
                          "29941,29906,Beaufort,SC,843,Beaufort,US,7.85",
                          "29941,29914,Dale,SC,843,Beaufort,US,7.69",
                          "29941,29941,Sheldon,SC,843,Beaufort,US,0.00",
                          "29941,29945,Yemassee,SC,843,Hampton,US,9.90",
                          "", "",
                          "2.) ZIP Codes Within 0 and 10 Miles of K1A 0B1",
                          "From ZIP Code,ZIP Code,City,State,Area Code,County,Country,Distance",
                          "K1A 0B1,J8X 3X7,Gatineau,QC,819,,CA,0.92",
                          "K1A 0B1,K1A 0A6,Ottawa,ON,613,,CA,0.23",
                          "K1A 0B1,K1A 0B1,Ottawa,ON,613,,CA,0.00",
                          "K1A 0B1,K1P 1J1,Ottawa,ON,613,,CA,0.05",
                          "K1A 0B1,K1S 5B6,Ottawa,ON,613,,CA,2.34",
                          ""}, File.ReadAllLines(files.Single()))
            Dim status = driver.Form.StatusBox.Text
            Assert.Contains("1.) Working on: 29941   --> Done", status)
            Assert.Contains("2.) Working on: K1A 0B1   --> Done", status)
            Assert.Contains("All Work Completed" & vbCrLf & "File Name: " & Path.GetFileName(files.Single()), status)
            ' The progress bar is back at zero once the work completes.
            Assert.Equal(0, driver.Form.ProgressBar1.Value)
            ' Zero handles on both database files shows that the export closed its connections.
            Assert.Equal({0, 0}, {SampleData.USDatabase, SampleData.CADatabase}.Select(AddressOf FormDriver.OpenHandles))
        End Using
    End Sub

    <Fact>
    Public Sub MultipleFilesWritesAFilePerCode()
        Using driver As New FormDriver(SampleData.USDatabase, SampleData.CADatabase)
            driver.Form.fldmExportMultiple.Checked = True
            ' Checking the separate-files option disables dedup, ZIP-only and the headings column;
            ' checking single file again re-enables them.
            Assert.False(driver.Form.fldmDedup.Enabled Or driver.Form.fldmZIPOnly.Enabled Or driver.Form.fldmHeadingsColumn.Enabled)
            Dim files = Generate(driver, "29941,K1A 0B1")
            ' Cutting the last 23 characters of each name leaves the prefix that carries the code,
            ' for example "Radius Export 29941 ".
            Assert.Equal({"Radius Export 29941 ", "Radius Export K1A 0B1 "}, files.Select(Function(name) Path.GetFileName(name).Substring(0, Path.GetFileName(name).Length - 23)))
            ' Index 4 is the third data row after the title and header, the same 29914 row as in
            ' the single-file output.
            Assert.Equal("29941,29914,Dale,SC,843,Beaufort,US,7.69", File.ReadAllLines(files(0))(4))
            ' The K1A 0B1 file holds a title, a header, five rows and one blank line: eight lines.
            Assert.Equal(8, File.ReadAllLines(files(1)).Length)
            driver.Form.fldmExportSingle.Checked = True
            Assert.True(driver.Form.fldmDedup.Enabled And driver.Form.fldmZIPOnly.Enabled And driver.Form.fldmHeadingsColumn.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub DedupKeepsEachCodeUnderTheFirstInputThatReachesIt()
        Using driver As New FormDriver(SampleData.USDatabase)
            driver.Form.fldmDedup.Checked = True
            Dim lines = File.ReadAllLines(Generate(driver, "29941,29914").Single())
            ' The 29941 section already lists 29904, 29906, 29914, 29941 and 29945. So the 29914
            ' section keeps only 29902 and 29907, which lie outside 29941's ten-mile range, and
            ' 29914 does not list itself.
            Assert.Equal({"29914,29902,Beaufort,SC,843,Beaufort,US,9.66", "29914,29907,Beaufort,SC,843,Beaufort,US,7.69"},
                         lines.Where(Function(line) line.StartsWith("29914,")))
        End Using
    End Sub

    <Fact>
    Public Sub ZipCodesOnlyWritesTheCodesUnderAOneColumnHeading()
        Using driver As New FormDriver(SampleData.USDatabase)
            driver.Form.fldmZIPOnly.Checked = True
            driver.Form.fldmHeadingsDocument.Checked = False
            ' With codes only and no document headings, the file is one header line, the five
            ' codes within ten miles of 29941 in order, and a trailing blank line.
            Dim lines = {"ZIP Code", "29904", "29906", "29914", "29941", "29945", ""}
            Assert.Equal(lines, File.ReadAllLines(Generate(driver, "29941").Single()))
            ' Where the decimal separator is a comma, the coordinates in the SQL keep their point.
            Globalization.CultureInfo.DefaultThreadCurrentCulture = New Globalization.CultureInfo("de-DE")
            Try
                Assert.Equal(lines, File.ReadAllLines(Generate(driver, "29941").Single()))
            Finally
                ' Setting Nothing restores the system default, so later tests do not run with
                ' German formatting.
                Globalization.CultureInfo.DefaultThreadCurrentCulture = Nothing
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub CodesGivenOnePerLineAreEachSearched()
        Using driver As New FormDriver(SampleData.USDatabase)
            ' An LF and a CRLF are mixed to check that both split the input into three searches.
            Generate(driver, "29941" & vbLf & "29914" & vbCrLf & "29920")
            Assert.Contains("1.) Working on: 29941  --> Done", driver.Form.StatusBox.Text)
            Assert.Contains("2.) Working on: 29914  --> Done", driver.Form.StatusBox.Text)
            Assert.Contains("3.) Working on: 29920  --> Done", driver.Form.StatusBox.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PopulationBoxesKeepTypedDigitsInOrder()
        Using driver As New FormDriver
            For Each box In {driver.Form.fldmPopulationLow, driver.Form.fldmPopulationHigh}
                box.Text = ""
                For Each digit As Char In "12345"
                    ' SelectedText inserts each digit at the caret, as typing does, while the box
                    ' adds a thousands separator. The expected "12,345" shows that the caret stays
                    ' after the digits instead of jumping.
                    box.SelectedText = digit
                Next
                Assert.Equal("12,345", box.Text)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub WriteDataNewAppendsAndReportsAFailure()
        Using form As New ZipCodeRadiusFinder.Form1
            Dim file As String = Path.Combine(SampleData.Folder, Guid.NewGuid().ToString() & ".csv")
            ' writeDataNew appends with no line break, so "29902," followed by "29941" reads back
            ' as "29902,29941".
            Assert.True(form.writeDataNew(file, "29902,"))
            Assert.True(form.writeDataNew(file, "29941"))
            Assert.Equal("29902,29941", IO.File.ReadAllText(file))
            ' A path into a folder that does not exist makes it return False instead of throwing.
            Assert.False(form.writeDataNew(Path.Combine(SampleData.Folder, "none", "codes.csv"), "29902"))
        End Using
    End Sub

    <Fact>
    Public Sub ErrorPathsGiveTheirMessages()
        Using driver As New FormDriver(SampleData.USDatabase)
            ' One completed run comes first, so the errors below are checked on a form that has
            ' already exported.
            Generate(driver, "29941")
            Dim fields = {driver.Form.fldmMilesLow, driver.Form.fldmMilesHigh, driver.Form.fldmExportDir, driver.Form.fldmZipCodes}
            ' Each set fills low miles, high miles, export folder and codes in that order and
            ' breaks one rule: non-numeric miles, high below low, no folder, a missing folder, no
            ' codes. Each click gives one message.
            For Each values As String() In New String()() {New String() {"a", "10", SampleData.Folder, "29941"}, New String() {"10", "5", SampleData.Folder, "29941"},
                                                            New String() {"0", "10", "", "29941"}, New String() {"0", "10", Path.Combine(SampleData.Folder, "none"), "29941"},
                                                            New String() {"0", "10", SampleData.Folder, ""}}
                For i = 0 To 3
                    fields(i).Text = values(i)
                Next
                driver.Form.btnmGenerate.PerformClick()
            Next
            driver.Form.fldmZipCodes.Text = "29941"
            driver.Form.btnmGenerate.PerformClick()
            ' This click comes while the worker from the previous click is still busy, so it gives
            ' the already-working message instead of starting a second run.
            driver.Form.btnmGenerate.PerformClick()
            ' Waiting for that run to finish keeps it from outlasting the test and its form.
            driver.WaitFor(Function() Not driver.Form.BackgroundWorkerMultiple.IsBusy)
            Assert.Equal({"ERROR: The miles must be numeric values.", "ERROR: The high miles must be greater than the low miles.",
                          "ERROR: An export directory must be chosen.", "ERROR: Export directory does not exist. Please create it.",
                          "ERROR: No ZIP Codes entered to do radius searches on.", "Already working on Multiple ZIP Code Radius Searches. Please wait..."},
                         driver.Messages)
        End Using
    End Sub

End Class
