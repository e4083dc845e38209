''' <summary>
''' Tests the radius search on the first tab. A centre code and a low and high mile bound fill
''' DataGridView1 with the codes in range, sorted by code. A totals row is added when the
''' population, demographics or business boxes are checked. Search types the inputs, clicks the
''' button and reads the grid at once, because the search finishes within the click. Column picks
''' one column's formatted values by header name.
''' </summary>
Public Class SingleSearchTests

    Private Shared Function Search(ByVal driver As FormDriver, ByVal code As String, ByVal low As String, ByVal high As String) As List(Of DataGridViewRow)
        driver.Form.fldZipCode.Text = code
        driver.Form.fldMilesLow.Text = low
        driver.Form.fldMilesHigh.Text = high
        driver.Form.btnSearch.PerformClick()
        Return driver.Form.DataGridView1.Rows.Cast(Of DataGridViewRow)().ToList()
    End Function

    Private Shared Function Column(ByVal rows As List(Of DataGridViewRow), ByVal name As String) As String()
        Return rows.Select(Function(row) CStr(row.Cells(name).FormattedValue)).ToArray()
    End Function

    <Fact>
    Public Sub UsCenterListsTheCodesInRangeOnly()
        Using driver As New FormDriver(SampleData.USDatabase, SampleData.CADatabase)
            ' From 29902 out to 50 miles there are 12 codes, including 31401; no Canadian code
            ' appears even though the CA database is set.
            Dim rows = Search(driver, "29902", "0", "50")
            Assert.Equal({"29488", "29902", "29904", "29906", "29907", "29910", "29914", "29920", "29928", "29941", "29945", "31401"}, Column(rows, "ZIP Code"))
            ' Index 1 is the centre at 0.00 miles, and 29904 at index 2 is 3.45 miles away, the
            ' same figure the distance tab gives.
            Assert.Equal("0.00", Column(rows, "Distance")(1))
            Assert.Equal("3.45", Column(rows, "Distance")(2))
            Assert.Equal({"Beaufort", "SC", "843", "Beaufort", "US"}, {"City", "State", "Area Code", "County", "Country"}.Select(Function(name) CStr(rows(1).Cells(name).Value)))
            ' LinkLabel1 shows for a US centre and stays hidden for a Canadian one.
            Assert.True(driver.Form.LinkLabel1.Visible)
            Assert.Empty(driver.Messages)
            ' No handle on either database file stays open after a search.
            Assert.Equal({0, 0}, {SampleData.USDatabase, SampleData.CADatabase}.Select(AddressOf FormDriver.OpenHandles))
            ' Where the decimal separator is a comma, the coordinates in the SQL keep their point.
            Dim culture = Threading.Thread.CurrentThread.CurrentCulture
            ' Setting the current thread's culture is enough here because the search runs within
            ' the click on this thread; Finally restores the old culture.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            Try
                Assert.Equal(12, Search(driver, "29902", "0", "50").Count)
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = culture
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub CanadianCenterIsNormalizedAndListsNearbyCanadianCodes()
        Using driver As New FormDriver(SampleData.USDatabase, SampleData.CADatabase)
            Dim rows = Search(driver, "k1a0b1", "0", "50")
            ' The typed "k1a0b1" is rewritten in the box as "K1A 0B1" before the search.
            Assert.Equal("K1A 0B1", driver.Form.fldZipCode.Text)
            Assert.Equal({"J8X 3X7", "K1A 0A6", "K1A 0B1", "K1P 1J1", "K1S 5B6"}, Column(rows, "ZIP Code"))
            ' Only Canadian codes come back for a Canadian centre, even with the US database set.
            Assert.Equal({"CA"}, Column(rows, "Country").Distinct())
            Assert.False(driver.Form.LinkLabel1.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ShowBoxesAddTheirColumnsAndATotalsRow()
        Using driver As New FormDriver(SampleData.USDatabase, SampleData.CADatabase)
            driver.Form.cbShowPopulation.Checked = True
            driver.Form.cbShowDemographics.Checked = True
            driver.Form.cbShowBusiness.Checked = True
            Dim rows = Search(driver, "29902", "0", "10")
            ' The 10-mile list holds six codes followed by the totals row, whose ZIP Code cell is
            ' empty.
            Assert.Equal({"29902", "29904", "29906", "29907", "29914", "29920", ""}, Column(rows, "ZIP Code"))
            Dim totals = rows.Last()
            Assert.Equal(" Totals:", totals.Cells("County").Value)
            ' 29904 is a PO box ZIP (classification P): it is summed but not counted for the averages.
            Assert.Equal({58800D, 23000D, 2.54D, 176000D, 2330D}, {"Population", "Households Per ZIP Code", "Persons Per Household", "Average House Value", "# Business'"}.Select(Function(name) CDec(totals.Cells(name).Value)))
            ' Row 2 is 29906, checked for its own population, household and median age values.
            Assert.Equal({24000D, 8900D, 34D}, {"Population", "Households Per ZIP Code", "Median Age"}.Select(Function(name) CDec(rows(2).Cells(name).Value)))
            ' Toronto, within 800 miles, has no household figures and leaves the averages of the 13 US codes alone.
            rows = Search(driver, "29902", "0", "800")
            ' At 800 miles Toronto's M5V 3L9 sorts last among the codes, just before the totals
            ' row.
            Assert.Equal("M5V 3L9", rows(rows.Count - 2).Cells("ZIP Code").Value)
            Assert.Equal(2.38D, CDec(rows.Last().Cells("Persons Per Household").Value))
        End Using
    End Sub

    <Fact>
    Public Sub ErrorPathsGiveTheirMessages()
        Using driver As New FormDriver(SampleData.USDatabase)
            Search(driver, "", "0", "50")
            Search(driver, "29902", "a", "50")
            Search(driver, "29902", "0", "b")
            ' 12345 is well formed but not in the database.
            Search(driver, "12345", "0", "50")
            ' With only the US database set, a Canadian centre cannot be searched.
            Search(driver, "K1A 0B1", "0", "50")
            Assert.Equal({"Please enter a valid ZIP/Postal Code.", "The Low mile point must be a numeric number.", "The High mile point must be a numeric number.",
                          "ZIP/Postal Code does not exist.", "Cannot connect to CA Postal Code Database. Please check your settings."}, driver.Messages)
        End Using
        ' A driver with no databases at all fails on the US connection.
        Using driver As New FormDriver
            Search(driver, "29902", "0", "50")
            Assert.Equal({"Cannot connect to US ZIP Code Database. Please check your settings."}, driver.Messages)
        End Using
    End Sub

End Class
