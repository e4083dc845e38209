''' <summary>
''' Tests the distance tab, which computes miles and kilometres between pairs of codes into
''' DataGridView2. A pair comes either from two boxes or from each line of a text box. The helpers
''' type the inputs, click the button and flatten each grid row into one comma-joined string of
''' formatted cell values, so whole rows are compared at once. The error test checks that each bad
''' input gives its own message, in order, and adds no row.
''' </summary>
Public Class DistanceTests

    Private Shared Function Rows(ByVal driver As FormDriver) As String()
        ' A row with cells 29902, 29941, 11.75 and 18.91 becomes "29902,29941,11.75,18.91".
        Return driver.Form.DataGridView2.Rows.Cast(Of DataGridViewRow)().Select(Function(row) String.Join(",", row.Cells.Cast(Of DataGridViewCell)().Select(Function(cell) cell.FormattedValue))).ToArray()
    End Function

    Private Shared Sub CalculateSingle(ByVal driver As FormDriver, ByVal fromCode As String, ByVal toCode As String)
        driver.Form.dcZip1.Text = fromCode
        driver.Form.dcZip2.Text = toCode
        driver.Form.btnDistanceSingle.PerformClick()
    End Sub

    <Fact>
    Public Sub SingleGivesMilesAndKilometres()
        Using driver As New FormDriver(SampleData.USDatabase, SampleData.CADatabase)
            driver.Form.TabControl1.SelectedTab = driver.Form.TabPage4
            CalculateSingle(driver, "29902", "29941")
            Assert.Equal({"29902,29941,11.75,18.91"}, Rows(driver))
            Assert.Equal({"From ZIP", "To ZIP", "Distance (Miles)", "Distance (Km)"}, driver.Form.DataGridView2.Columns.Cast(Of DataGridViewColumn)().Select(Function(column) column.HeaderText))
            ' The Canadian pair is looked up in the CA database, and the grid is replaced rather
            ' than appended to, leaving one row.
            CalculateSingle(driver, "K1A 0B1", "K1S 5B6")
            Assert.Equal({"K1A 0B1,K1S 5B6,2.34,3.77"}, Rows(driver))
            Assert.Empty(driver.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub MultiGivesARowPerLineWhetherLinesEndInCrLfOrLf()
        Using driver As New FormDriver(SampleData.USDatabase, SampleData.CADatabase)
            driver.Form.TabControl1.SelectedTab = driver.Form.TabPage4
            ' Lines end in CRLF, LF and a trailing LF. The empty last line gives no row and no
            ' message. The space after the comma in the Canadian pair is dropped while its lower
            ' case is kept in the row.
            driver.Form.dcZips.Text = "29902,29941" & vbCrLf & "29902,29904" & vbLf & "K1A 0B1, k1s 5b6" & vbLf
            driver.Form.btnDistanceMulti.PerformClick()
            Assert.Equal({"29902,29941,11.75,18.91", "29902,29904,3.45,5.56", "K1A 0B1,k1s 5b6,2.34,3.77"}, Rows(driver))
            Assert.Empty(driver.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub DistanceRangeFillsTheRangesItIsGiven()
        Using form As New ZipCodeRadiusFinder.Form1
            Dim latRange As Object = Nothing, longRange As Object = Nothing
            ' DistanceRange returns True and fills its two ByRef arguments, which must equal what
            ' DistanceRangeLat and DistanceRangeLong give for the same 50-mile radius.
            Assert.True(form.DistanceRange(32.4125, -80.6877, 50, latRange, longRange))
            Assert.Equal({CDbl(form.DistanceRangeLat(32.4125, -80.6877, 50)), CDbl(form.DistanceRangeLong(32.4125, -80.6877, 50))}, {latRange, longRange})
        End Using
    End Sub

    <Fact>
    Public Sub ErrorPathsGiveTheirMessages()
        Using driver As New FormDriver(SampleData.USDatabase)
            driver.Form.TabControl1.SelectedTab = driver.Form.TabPage4
            ' Each call gives one message and no row. A four-digit From code counts as missing, as
            ' does an empty To code. 12345 is not in the database, and a Canadian code needs a CA
            ' database, which this driver lacks.
            CalculateSingle(driver, "2990", "29941")
            CalculateSingle(driver, "29902", "")
            CalculateSingle(driver, "12345", "29941")
            CalculateSingle(driver, "29902", "12345")
            CalculateSingle(driver, "29902", "K1A 0B1")
            ' The same five cases are given as lines, plus one valid pair; the message for each
            ' failing line ends with a colon and that line's text.
            driver.Form.dcZips.Text = "2990,29941" & vbLf & "29902" & vbLf & "12345,29941" & vbLf & "29902,12345" & vbLf & "29902,29904" & vbLf & "29902,K1A 0B1"
            driver.Form.btnDistanceMulti.PerformClick()
            Assert.Equal({"Missing From ZIP Code.", "Missing To ZIP Code.", "From ZIP Code is Invalid.", "To ZIP Code is Invalid.",
                          "Cannot lookup Canadian Postal Codes. No Canadian Database has been set. Please review your database settings.",
                          "Missing From ZIP Code: 2990,29941", "Missing To ZIP Code: 29902", "From ZIP Code is Invalid: 12345,29941", "To ZIP Code is Invalid: 29902,12345",
                          "Cannot lookup Canadian Postal Codes. No Canadian Database has been set. Please review your database settings."}, driver.Messages)
            ' Only the valid pair reaches the grid, so failing lines are skipped and the run goes
            ' on past them.
            Assert.Equal({"29902,29904,3.45,5.56"}, Rows(driver))
        End Using
    End Sub

End Class
