' Runs one radius search around the ZIP or postal code typed on the form and shows the matching
' codes in DataGridView1, with optional population, demographic and business figures and a totals
' row. SingleSearchWork first normalises and checks the input, then reads the center's coordinates
' from the US or Canadian database that the code's type selects. It then queries each database
' whose path is set, US first and Canada second, with a latitude/longitude box around the center.
' It keeps the rows whose computed distance lies between the low and high mile fields and adds
' them to one DataTable whose columns depend on the doPopulation, doDemographics and doBusiness
' flags. Running totals gathered across both searches become the last row, and the table is bound
' to the grid through a BindingSource.
Imports System.Data.OleDb
Imports System.Math


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "singleSearchWork"

    ''' <summary>
    ''' Reads its inputs from fldZipCode, fldMilesLow and fldMilesHigh and from form-level settings
    ''' (the two database paths, dbUSType and the allow and do flags). It writes to fldZipCode,
    ''' connectionString, LinkLabel1 and DataGridView1. Every validation failure and every failure
    ''' of the center lookup shows a message and returns before DataGridView1 is touched, so the
    ''' grid keeps its previous results.
    ''' </summary>
    Private Sub SingleSearchWork()
        Dim SearchCriteria As String = ""
        Dim inputPostalCode As String = Me.fldZipCode.Text
        ' Upper-casing comes before PostalCodeCorrect and PostalCodeType, so both see the code in
        ' capitals, and the corrected text is written back so the field shows the form that was
        ' actually searched.
        inputPostalCode = UCase(inputPostalCode)
        inputPostalCode = PostalCodeCorrect(inputPostalCode)
        Me.fldZipCode.Text = inputPostalCode
        ' An empty type rejects the input. "CA" sends the center lookup to the Canadian table, and
        ' any other non-empty type takes the US path.
        Dim inputPostalCodeType As String = PostalCodeType(inputPostalCode)
        Dim LowMiles As Integer
        Dim HighMiles As Integer

        If inputPostalCodeType = "" Then
            MessageBox.Show("Please enter a valid ZIP/Postal Code.")
            Exit Sub
        ElseIf Not IsNumeric(fldMilesLow.Text) Then
            MessageBox.Show("The Low mile point must be a numeric number.")
            Exit Sub
        End If
        ' CInt rounds a fractional entry to a whole mile with halves going to the even number, so
        ' "2.5" becomes 2 and "3.5" becomes 4.
        LowMiles = CInt(fldMilesLow.Text)
        If Not IsNumeric(fldMilesHigh.Text) Then
            MessageBox.Show("The High mile point must be a numeric number.")
            Exit Sub
        End If
        ' No check ties the low value to the high one. If low exceeds high, no row passes the
        ' distance test below, and the grid shows at most the totals row.
        HighMiles = CInt(fldMilesHigh.Text)
        If inputPostalCodeType = "" Then
            MessageBox.Show("ERROR: Unknown Postal Code Type.")
            Exit Sub
        ElseIf inputPostalCodeType = "US" And pathUSDatabase = "" Then
            MessageBox.Show("Cannot connect to US ZIP Code Database. Please check your settings.")
            Exit Sub
        ElseIf inputPostalCodeType = "CA" And pathCADatabase = "" Then
            MessageBox.Show("Cannot connect to CA Postal Code Database. Please check your settings.")
            Exit Sub
        End If

        ' The Canadian table name is fixed, while the US table name follows dbUSType.
        Dim dbPostalCodeTable As String = "PostalCodeDatabase"

        Dim connStringCA As String = NewDatabaseSetConnectionString(pathCADatabase)
        Dim dbPostalCodeTableType As String
        ' dbUSType 3 and 2 pick the named larger tables. Any other value, including the 1 that the
        ' radius query below treats as the basic case, falls back to the standard table.
        If dbUSType = 3 Then
            dbPostalCodeTableType = "ZipCodeDatabase_DELUXE_BUSINESS"
        ElseIf dbUSType = 2 Then
            dbPostalCodeTableType = "ZipCodeDatabase_DELUXE"
        Else
            dbPostalCodeTableType = "ZipCodeDatabase_STANDARD"
        End If
        ' Both connection strings are built here even if one path is empty. Each is opened only on
        ' a path whose database path was checked as non-empty.
        Dim connStringUSType As String = NewDatabaseSetConnectionString(pathUSDatabase)
        Dim SQLQueryCenter As String
        If inputPostalCodeType = "CA" Then
            ' Province is aliased to State so the read loop uses the same column names for both
            ' countries. TOP 1 limits the result to one row, so the While loop body runs at most
            ' once.
            SQLQueryCenter = "SELECT TOP 1 Latitude, Longitude, City, Province AS State FROM " & dbPostalCodeTable & " WHERE PostalCode = ?"
            ' connectionString is a form-level field rather than a local, so this choice of
            ' database outlives the method.
            connectionString = connStringCA
        Else
            SQLQueryCenter = "SELECT TOP 1 Latitude, Longitude, City, State FROM " & dbPostalCodeTableType & " WHERE ZipCode = ?"
            connectionString = connStringUSType
        End If

        Dim centerLatitude As Decimal
        Dim centerLongitude As Decimal
        Dim centerCity As Object
        Dim centerState As Object
        ' The current* variables are shared by every row of both radius searches. Each branch
        ' below must therefore assign every value it passes to Rows.Add, or a value left over from
        ' an earlier row would be shown and summed.
        Dim currentLatitude As Decimal
        Dim currentLongitude As Decimal
        Dim currentClassificationCode As String
        Dim currentWhitePopulation As Integer
        Dim currentBlackPopulation As Integer
        Dim currentHispanicPopulation As Integer
        Dim currentAsianPopulation As Integer
        Dim currentHawaiianPopulation As Integer
        Dim currentIndianPopulation As Integer
        Dim currentOtherPopulation As Integer
        Dim currentMalePopulation As Integer
        Dim currentFemalePopulation As Integer
        Dim currentHouseholdsPerZipcode As Integer
        Dim currentPersonsPerHousehold As Decimal
        Dim currentAverageHouseValue As Integer
        Dim currentIncomePerHousehold As Integer
        Dim currentNumberOfBusinesses As Decimal
        Dim currentDeliveryResidential As Decimal
        Dim currentDeliveryBusiness As Decimal
        Dim currentDeliveryTotal As Decimal
        Dim currentMedianAge As Decimal
        Dim currentPopulationEstimate As Integer
        Dim currentGrowthIncreasePercentage As Decimal
        Dim thisDistance As Decimal

        Dim conn As New OleDbConnection(connectionString)
        Dim command As New OleDbCommand(SQLQueryCenter, conn)
        command.CommandType = CommandType.Text
        ' OleDb binds ? placeholders by position, not by name, so the name given here does not
        ' matter. The number and order of parameters must follow the ? marks in the text.
        command.Parameters.AddWithValue("@PostalCode", inputPostalCode)
        Dim reader As OleDbDataReader
        Try
            conn.Open()
            reader = command.ExecuteReader
            If reader.HasRows Then
                While reader.Read
                    ' The coordinates pass through their string form and CDbl, so they are parsed
                    ' under the current culture's number rules before becoming Decimal.
                    centerLatitude = CDec(CDbl(reader.Item("Latitude").ToString))
                    centerLongitude = CDec(CDbl(reader.Item("Longitude").ToString))
                    centerCity = reader.Item("City").ToString
                    centerState = reader.Item("State").ToString
                End While
            Else
                ' An unknown code ends the search here. The center's reader, command and
                ' connection are released before returning.
                MessageBox.Show("ZIP/Postal Code does not exist.")
                reader.Close()
                command.Dispose()
                conn.Dispose()
                Exit Sub
            End If
        Catch ex As OleDbException
            ' Only OleDbException is caught here. A database failure during the center lookup ends
            ' the search just like an unknown code.
            MessageBox.Show("Error connecting to database for centerpoint data. Please check your database settings and try your search again.")
            command.Dispose()
            conn.Dispose()
            Exit Sub
        End Try
        ' The center's reader and connection stay open past this point. They are closed just
        ' before the first radius query replaces conn and command.
        command.Dispose()

        ' Copying cells from the grid always brings the header text along, so pasted results keep
        ' their column labels.
        DataGridView1.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText

        ' Both offsets come from the high mile value alone, because the box has to contain every
        ' point out to the outer radius. The low bound is applied later by the exact distance
        ' check on each row.
        Dim RangeLatitude As Decimal = DistanceRangeLat(centerLatitude, centerLongitude, HighMiles)
        Dim RangeLongitude As Decimal = DistanceRangeLong(centerLatitude, centerLongitude, HighMiles)

        ' Columns are added in a fixed order: six location columns, then the population,
        ' demographic and business groups as their flags allow, then Country. Every Rows.Add below
        ' passes values by position, so its argument list must follow this order for the flag
        ' combination in force.
        Dim dtZipCodes As New DataTable("ZIPCodes")
        ' Distance is a Decimal column, so the two-decimal strings that the row code passes from
        ' FormatNumber are converted back to numbers by the table as each row is added.
        dtZipCodes.Columns.Add("Distance", System.Type.GetType("System.Decimal"))
        dtZipCodes.Columns.Add("ZIP Code", System.Type.GetType("System.String"))
        dtZipCodes.Columns.Add("City", System.Type.GetType("System.String"))
        dtZipCodes.Columns.Add("State", System.Type.GetType("System.String"))
        dtZipCodes.Columns.Add("Area Code", System.Type.GetType("System.String"))
        dtZipCodes.Columns.Add("County", System.Type.GetType("System.String"))

        If doPopulation Then
            ' These column names also serve as the keys for setting widths on the grid further
            ' down. Renaming a column here needs the same change there.
            dtZipCodes.Columns.Add("Population", System.Type.GetType("System.Decimal"))
            dtZipCodes.Columns.Add("White Population", System.Type.GetType("System.Decimal"))
            dtZipCodes.Columns.Add("Black Population", System.Type.GetType("System.Decimal"))
            dtZipCodes.Columns.Add("Hispanic Population", System.Type.GetType("System.Decimal"))
            dtZipCodes.Columns.Add("Asian Population", System.Type.GetType("System.Decimal"))
            dtZipCodes.Columns.Add("Hawaiian Population", System.Type.GetType("System.Decimal"))
            dtZipCodes.Columns.Add("Indian Population", System.Type.GetType("System.Decimal"))
            dtZipCodes.Columns.Add("Other Population", System.Type.GetType("System.Decimal"))
            dtZipCodes.Columns.Add("Male Population", System.Type.GetType("System.Decimal"))
            dtZipCodes.Columns.Add("Female Population", System.Type.GetType("System.Decimal"))
        End If

        If doDemographics Then
            dtZipCodes.Columns.Add("Households Per ZIP Code", System.Type.GetType("System.Decimal"))
            dtZipCodes.Columns.Add("Persons Per Household", System.Type.GetType("System.Decimal"))
            dtZipCodes.Columns.Add("Average House Value", System.Type.GetType("System.Decimal"))
            dtZipCodes.Columns.Add("Income Per Household", System.Type.GetType("System.Decimal"))
        End If

        If doBusiness Then
            dtZipCodes.Columns.Add("# Business'", System.Type.GetType("System.Decimal"))
            dtZipCodes.Columns.Add("Residential Mailboxes", System.Type.GetType("System.Decimal"))
            dtZipCodes.Columns.Add("Business Mailboxes", System.Type.GetType("System.Decimal"))
            dtZipCodes.Columns.Add("Total Delivery Receptacles", System.Type.GetType("System.Decimal"))
            dtZipCodes.Columns.Add("Median Age", System.Type.GetType("System.Decimal"))
            dtZipCodes.Columns.Add("Population Estimate", System.Type.GetType("System.Decimal"))
            dtZipCodes.Columns.Add("Growth Rate", System.Type.GetType("System.Decimal"))
        End If

        ' Country is always the last column. Data rows put "US" or "CA" in it and the totals row
        ' puts an empty string.
        dtZipCodes.Columns.Add("Country", System.Type.GetType("System.String"))

        If inputPostalCodeType = "US" Then
            ' The link is shown according to the input's type only, whatever mix of countries the
            ' results contain.
            Me.LinkLabel1.Visible = True
        Else
            Me.LinkLabel1.Visible = False
        End If

        Dim currentZipCode As String = ""
        Dim currentCity As String = ""
        Dim currentState As String = ""
        Dim currentCounty As String = ""
        Dim currentAreaCode As String = ""
        Dim currentPopulation As Integer = 0

        ' VB starts numeric locals at zero. These totals collect across both the US and the
        ' Canadian searches, so one totals row covers both countries.
        Dim totalPopulation As Integer = 0
        ' icount is the divisor for the three averaged figures in the totals row. Only the US loop
        ' raises it.
        Dim icount As Integer = 0

        Dim totalWhitePopulation As Integer
        Dim totalBlackPopulation As Integer
        Dim totalHispanicPopulation As Integer
        Dim totalAsianPopulation As Integer
        Dim totalHawaiianPopulation As Integer
        Dim totalIndianPopulation As Integer
        Dim totalOtherPopulation As Integer
        Dim totalMalePopulation As Integer
        Dim totalFemalePopulation As Integer
        Dim totalHouseholdsPerZipcode As Decimal
        Dim totalPersonsPerHousehold As Decimal
        Dim totalAverageHouseValue As Decimal
        Dim totalIncomePerHousehold As Decimal
        Dim totalNumberOfBusinesses As Decimal
        Dim totalDeliveryResidential As Decimal
        Dim totalDeliveryBusiness As Decimal
        Dim totalDeliveryTotal As Decimal


        'Search Criteria for US ZIP Codes Database
        If Not pathUSDatabase = "" Then
            ' The US search runs whenever a US database path is set, even for a Canadian center,
            ' so a search near the border can list codes from both countries. The Canadian search
            ' below follows the same rule.
            Dim SQLQuery As String
            ' dbUSType 1 selects only location columns. Any other type adds the population and
            ' demographic columns, plus the business columns when allowBusiness is set. The loop
            ' reads fields according to allowBusiness and allowPopulation, so the fields it reads
            ' have to be among those selected here.
            If dbUSType = 1 Then
                SQLQuery = "SELECT DISTINCT Latitude, Longitude, ZipCode, City, State, AreaCode, County, ClassificationCode " & _
                                "FROM " & dbPostalCodeTableType & " " & _
                                "WHERE ZipCode <> ''"
            ElseIf allowBusiness = True Then
                SQLQuery = "SELECT DISTINCT Latitude, Longitude, ZipCode, City, State, AreaCode, County, ClassificationCode, " & _
                                "Population, WhitePopulation, BlackPopulation, HispanicPopulation, AsianPopulation, HawaiianPopulation, IndianPopulation, OtherPopulation, MalePopulation, FemalePopulation, " & _
                                "HouseholdsPerZipcode, PersonsPerHousehold, AverageHouseValue, IncomePerHousehold, NumberOfBusinesses, DeliveryResidential, DeliveryBusiness, DeliveryTotal, MedianAge, PopulationEstimate, GrowthIncreasePercentage " & _
                                "FROM " & dbPostalCodeTableType & " " & _
                                "WHERE ZipCode <> ''"
            Else
                SQLQuery = "SELECT DISTINCT Latitude, Longitude, ZipCode, City, State, AreaCode, County, ClassificationCode, " & _
                                "Population, WhitePopulation, BlackPopulation, HispanicPopulation, AsianPopulation, HawaiianPopulation, IndianPopulation, OtherPopulation, MalePopulation, FemalePopulation, " & _
                                "HouseholdsPerZipcode, PersonsPerHousehold, AverageHouseValue, IncomePerHousehold " & _
                                "FROM " & dbPostalCodeTableType & " " & _
                                "WHERE ZipCode <> ''"
            End If


            ' The center and the offsets are written into the SQL text as literals by Str, which
            ' writes a point as the decimal separator whatever the locale.
            SQLQuery = SQLQuery & " AND ("
            ' The box is center plus or minus the offsets on each axis. It is only a coarse
            ' filter, since its corners lie farther from the center than the high mile value.
            SQLQuery = SQLQuery & "Longitude <= (" & Str(centerLongitude) & " + " & Str(RangeLongitude) & ")"
            SQLQuery = SQLQuery & " AND "
            SQLQuery = SQLQuery & "Longitude >= (" & Str(centerLongitude) & " - " & Str(RangeLongitude) & ")"
            SQLQuery = SQLQuery & ")"
            SQLQuery = SQLQuery & " AND ("
            SQLQuery = SQLQuery & "Latitude <= (" & Str(centerLatitude) & " + " & Str(RangeLatitude) & ")"
            SQLQuery = SQLQuery & " AND "
            SQLQuery = SQLQuery & "Latitude >= (" & Str(centerLatitude) & " - " & Str(RangeLatitude) & ")"
            SQLQuery = SQLQuery & ")"
            ' Rows whose latitude or longitude is stored as zero are excluded before any distance
            ' is computed.
            SQLQuery = SQLQuery & " AND Longitude <> 0"
            SQLQuery = SQLQuery & " AND Latitude <> 0"
            ' Rows are added in code order, so the grid lists codes by ZIP Code rather than by
            ' distance, with any Canadian rows after the US ones and the totals row last.
            SQLQuery = SQLQuery & " ORDER BY ZipCode ASC"
            ' This closes the center lookup's reader and connection before conn and command are
            ' replaced. The earlier command was already disposed.
            reader.Close()
            conn.Close()
            conn = New OleDbConnection(connStringUSType)
            command = New OleDbCommand(SQLQuery, conn)
            command.CommandType = CommandType.Text
            ' An OleDbException raised in this block is caught and shown. Rows already added stay
            ' in the table, and the Canadian search still runs.
            Try
                conn.Open()
                reader = command.ExecuteReader
                If reader.HasRows Then
                    While reader.Read
                        ' Each row's coordinates go through the same culture-dependent string
                        ' parse as the center's.
                        currentLatitude = CDec(CDbl(reader.Item("Latitude").ToString))
                        currentLongitude = CDec(CDbl(reader.Item("Longitude").ToString))
                        currentZipCode = reader.Item("ZipCode").ToString
                        currentCity = reader.Item("City").ToString
                        currentState = reader.Item("State").ToString
                        currentAreaCode = reader.Item("AreaCode").ToString
                        currentCounty = reader.Item("County").ToString
                        currentClassificationCode = reader.Item("ClassificationCode").ToString
                        ' allowBusiness is tested before allowPopulation, so with both set the
                        ' business branch reads everything. With neither set, all figures are
                        ' zero: rows are still listed but add nothing to the totals.
                        If allowBusiness = True Then
                            ' FormatNumber with zero decimals rounds the stored value to a whole
                            ' number before CInt, so 1234.6 becomes 1235.
                            currentPopulation = CInt(FormatNumber(reader.Item("Population").ToString, 0))
                            currentWhitePopulation = CInt(FormatNumber(reader.Item("WhitePopulation").ToString, 0))
                            currentBlackPopulation = CInt(FormatNumber(reader.Item("BlackPopulation").ToString, 0))
                            currentHispanicPopulation = CInt(FormatNumber(reader.Item("HispanicPopulation").ToString, 0))
                            currentAsianPopulation = CInt(FormatNumber(reader.Item("AsianPopulation").ToString, 0))
                            currentHawaiianPopulation = CInt(FormatNumber(reader.Item("HawaiianPopulation").ToString, 0))
                            currentIndianPopulation = CInt(FormatNumber(reader.Item("IndianPopulation").ToString, 0))
                            currentOtherPopulation = CInt(FormatNumber(reader.Item("OtherPopulation").ToString, 0))
                            currentMalePopulation = CInt(FormatNumber(reader.Item("MalePopulation").ToString, 0))
                            currentFemalePopulation = CInt(FormatNumber(reader.Item("FemalePopulation").ToString, 0))
                            ' Households, house value and income are converted straight to
                            ' Integer, while persons per household and the business figures keep
                            ' their fractions as Decimal.
                            currentHouseholdsPerZipcode = CType(reader.Item("HouseholdsPerZipcode").ToString, Integer)
                            currentPersonsPerHousehold = CType(reader.Item("PersonsPerHousehold").ToString, Decimal)
                            currentAverageHouseValue = CType(reader.Item("AverageHouseValue").ToString, Integer)
                            currentIncomePerHousehold = CType(reader.Item("IncomePerHousehold").ToString, Integer)
                            currentNumberOfBusinesses = CType(reader.Item("NumberOfBusinesses").ToString, Decimal)
                            currentDeliveryResidential = CType(reader.Item("DeliveryResidential").ToString, Decimal)
                            currentDeliveryBusiness = CType(reader.Item("DeliveryBusiness").ToString, Decimal)
                            currentDeliveryTotal = CType(reader.Item("DeliveryTotal").ToString, Decimal)
                            currentMedianAge = CType(reader.Item("MedianAge").ToString, Decimal)
                            currentPopulationEstimate = CType(reader.Item("PopulationEstimate").ToString, Integer)
                            currentGrowthIncreasePercentage = CType(reader.Item("GrowthIncreasePercentage").ToString, Decimal)
                        ElseIf allowPopulation = True Then
                            currentPopulation = CInt(FormatNumber(reader.Item("Population").ToString, 0))
                            currentWhitePopulation = CInt(FormatNumber(reader.Item("WhitePopulation").ToString, 0))
                            currentBlackPopulation = CInt(FormatNumber(reader.Item("BlackPopulation").ToString, 0))
                            currentHispanicPopulation = CInt(FormatNumber(reader.Item("HispanicPopulation").ToString, 0))
                            currentAsianPopulation = CInt(FormatNumber(reader.Item("AsianPopulation").ToString, 0))
                            currentHawaiianPopulation = CInt(FormatNumber(reader.Item("HawaiianPopulation").ToString, 0))
                            currentIndianPopulation = CInt(FormatNumber(reader.Item("IndianPopulation").ToString, 0))
                            currentOtherPopulation = CInt(FormatNumber(reader.Item("OtherPopulation").ToString, 0))
                            currentMalePopulation = CInt(FormatNumber(reader.Item("MalePopulation").ToString, 0))
                            currentFemalePopulation = CInt(FormatNumber(reader.Item("FemalePopulation").ToString, 0))
                            currentHouseholdsPerZipcode = CType(reader.Item("HouseholdsPerZipcode").ToString, Integer)
                            currentPersonsPerHousehold = CType(reader.Item("PersonsPerHousehold").ToString, Decimal)
                            currentAverageHouseValue = CType(reader.Item("AverageHouseValue").ToString, Integer)
                            currentIncomePerHousehold = CType(reader.Item("IncomePerHousehold").ToString, Integer)
                            ' Without allowBusiness, the business query columns are not selected,
                            ' so these counts are set to zero and add nothing to the business
                            ' totals.
                            currentNumberOfBusinesses = 0
                            currentDeliveryResidential = 0
                            currentDeliveryBusiness = 0
                            currentDeliveryTotal = 0
                        Else
                            currentPopulation = 0
                            currentWhitePopulation = 0
                            currentBlackPopulation = 0
                            currentHispanicPopulation = 0
                            currentAsianPopulation = 0
                            currentHawaiianPopulation = 0
                            currentIndianPopulation = 0
                            currentOtherPopulation = 0
                            currentMalePopulation = 0
                            currentFemalePopulation = 0
                            currentHouseholdsPerZipcode = 0
                            currentPersonsPerHousehold = 0
                            currentAverageHouseValue = 0
                            currentIncomePerHousehold = 0
                            currentNumberOfBusinesses = 0
                            currentDeliveryResidential = 0
                            currentDeliveryBusiness = 0
                            currentDeliveryTotal = 0
                            currentMedianAge = 0
                            currentPopulationEstimate = 0
                            currentGrowthIncreasePercentage = 0
                        End If
                        ' Prefixing "0" makes an empty DistanceCalc result parse as zero, while a
                        ' result such as 12.5 becomes "012.5" and still parses as 12.5.
                        thisDistance = CDec(CDbl("0" & DistanceCalc(centerLatitude, centerLongitude, currentLatitude, currentLongitude, "M")))
                        ' Both ends are inclusive. With low 5 and high 10, distances 5.00 and
                        ' 10.00 are kept and 4.99 is dropped. Rows inside the box's corners but
                        ' beyond the high value also drop out here.
                        If thisDistance >= LowMiles And thisDistance <= HighMiles Then
                            ' Rows coded U, M or P are still listed and still added to every
                            ' total, but they do not raise icount. Persons per household of 2.0,
                            ' 3.0 and 1.0, with the last row coded P, give a sum of 6.0 over a
                            ' count of 2, so the totals row shows 3.00.
                            If currentClassificationCode = "U" Or currentClassificationCode = "M" Or currentClassificationCode = "P" Then
                            Else
                                icount = icount + 1
                            End If

                            ' Totals are collected whatever the do flags are. A group whose
                            ' columns are switched off still accumulates, but its totals are not
                            ' shown.
                            totalPopulation = totalPopulation + currentPopulation
                            totalWhitePopulation = totalWhitePopulation + currentWhitePopulation
                            totalBlackPopulation = totalBlackPopulation + currentBlackPopulation
                            totalHispanicPopulation = totalHispanicPopulation + currentHispanicPopulation
                            totalAsianPopulation = totalAsianPopulation + currentAsianPopulation
                            totalHawaiianPopulation = totalHawaiianPopulation + currentHawaiianPopulation
                            totalIndianPopulation = totalIndianPopulation + currentIndianPopulation
                            totalOtherPopulation = totalOtherPopulation + currentOtherPopulation
                            totalMalePopulation = totalMalePopulation + currentMalePopulation
                            totalFemalePopulation = totalFemalePopulation + currentFemalePopulation
                            totalHouseholdsPerZipcode = totalHouseholdsPerZipcode + currentHouseholdsPerZipcode
                            totalPersonsPerHousehold = totalPersonsPerHousehold + currentPersonsPerHousehold
                            totalAverageHouseValue = totalAverageHouseValue + currentAverageHouseValue
                            totalIncomePerHousehold = totalIncomePerHousehold + currentIncomePerHousehold
                            totalNumberOfBusinesses = totalNumberOfBusinesses + currentNumberOfBusinesses
                            totalDeliveryResidential = totalDeliveryResidential + currentDeliveryResidential
                            totalDeliveryBusiness = totalDeliveryBusiness + currentDeliveryBusiness
                            totalDeliveryTotal = totalDeliveryTotal + currentDeliveryTotal

                            ' There is one branch for each of the eight flag combinations. Each
                            ' passes the distance rounded to two places and population with digit
                            ' grouping, then the enabled groups in column order. With only
                            ' doDemographics set, the row is six location values, four demographic
                            ' values and "US", which makes 11 values for 11 columns.
                            If doPopulation And doDemographics And doBusiness Then
                                dtZipCodes.Rows.Add(FormatNumber(thisDistance, 2), currentZipCode, currentCity, currentState, currentAreaCode, currentCounty,
                                                    FormatNumber(currentPopulation, 0, , , TriState.True), currentWhitePopulation, currentBlackPopulation, currentHispanicPopulation, currentAsianPopulation, currentHawaiianPopulation, currentIndianPopulation, currentOtherPopulation, currentMalePopulation, currentFemalePopulation, currentHouseholdsPerZipcode, currentPersonsPerHousehold, currentAverageHouseValue, currentIncomePerHousehold, currentNumberOfBusinesses, currentDeliveryResidential, currentDeliveryBusiness, currentDeliveryTotal, currentMedianAge, currentPopulationEstimate, currentGrowthIncreasePercentage,
                                                    "US")
                            ElseIf doPopulation And doDemographics And Not doBusiness Then
                                dtZipCodes.Rows.Add(FormatNumber(thisDistance, 2), currentZipCode, currentCity, currentState, currentAreaCode, currentCounty,
                                                    FormatNumber(currentPopulation, 0, , , TriState.True), currentWhitePopulation, currentBlackPopulation, currentHispanicPopulation, currentAsianPopulation, currentHawaiianPopulation, currentIndianPopulation, currentOtherPopulation, currentMalePopulation, currentFemalePopulation, currentHouseholdsPerZipcode, currentPersonsPerHousehold, currentAverageHouseValue, currentIncomePerHousehold,
                                                    "US")
                            ElseIf doPopulation And Not doDemographics And doBusiness Then
                                dtZipCodes.Rows.Add(FormatNumber(thisDistance, 2), currentZipCode, currentCity, currentState, currentAreaCode, currentCounty,
                                                    FormatNumber(currentPopulation, 0, , , TriState.True), currentWhitePopulation, currentBlackPopulation, currentHispanicPopulation, currentAsianPopulation, currentHawaiianPopulation, currentIndianPopulation, currentOtherPopulation, currentMalePopulation, currentFemalePopulation, currentNumberOfBusinesses, currentDeliveryResidential, currentDeliveryBusiness, currentDeliveryTotal, currentMedianAge, currentPopulationEstimate, currentGrowthIncreasePercentage,
                                                    "US")
                            ElseIf Not doPopulation And doDemographics And doBusiness Then
                                dtZipCodes.Rows.Add(FormatNumber(thisDistance, 2), currentZipCode, currentCity, currentState, currentAreaCode, currentCounty,
                                                    currentHouseholdsPerZipcode, currentPersonsPerHousehold, currentAverageHouseValue, currentIncomePerHousehold, currentNumberOfBusinesses, currentDeliveryResidential, currentDeliveryBusiness, currentDeliveryTotal, currentMedianAge, currentPopulationEstimate, currentGrowthIncreasePercentage,
                                                    "US")
                            ElseIf doPopulation And Not doDemographics And Not doBusiness Then
                                dtZipCodes.Rows.Add(FormatNumber(thisDistance, 2), currentZipCode, currentCity, currentState, currentAreaCode, currentCounty,
                                                    FormatNumber(currentPopulation, 0, , , TriState.True), currentWhitePopulation, currentBlackPopulation, currentHispanicPopulation, currentAsianPopulation, currentHawaiianPopulation, currentIndianPopulation, currentOtherPopulation, currentMalePopulation, currentFemalePopulation,
                                                    "US")
                            ElseIf Not doPopulation And doDemographics And Not doBusiness Then
                                dtZipCodes.Rows.Add(FormatNumber(thisDistance, 2), currentZipCode, currentCity, currentState, currentAreaCode, currentCounty,
                                                    currentHouseholdsPerZipcode, currentPersonsPerHousehold, currentAverageHouseValue, currentIncomePerHousehold,
                                                    "US")
                            ElseIf Not doPopulation And Not doDemographics And doBusiness Then
                                dtZipCodes.Rows.Add(FormatNumber(thisDistance, 2), currentZipCode, currentCity, currentState, currentAreaCode, currentCounty,
                                                    currentNumberOfBusinesses, currentDeliveryResidential, currentDeliveryBusiness, currentDeliveryTotal, currentMedianAge, currentPopulationEstimate, currentGrowthIncreasePercentage,
                                                    "US")
                            Else
                                dtZipCodes.Rows.Add(FormatNumber(thisDistance, 2), currentZipCode, currentCity, currentState, currentAreaCode, currentCounty,
                                                    "US")
                            End If

                        End If
                    End While
                End If
            Catch ex As OleDbException
                MessageBox.Show("Error getting US ZIP Code radius data from the database.")
            End Try
        End If

        'Search Criteria for CA Postal Codes Database
        Dim currentPrefix As String
        ' Holds each three-character prefix already added to the totals as a comma-terminated
        ' entry, such as "K1A,M5V,". It starts as Nothing, which InStr treats as an empty string,
        ' so the first prefix always counts.
        Dim countedPrefixes As String
        If Not pathCADatabase = "" Then
            Dim SQLQuery As String
            ' Aliasing PostalCode to ZipCode and Province to State lets this loop read the same
            ' names as the US loop. There is no business variant of the Canadian query, and
            ' dbUSType does not affect it.
            If allowPopulation Then
                SQLQuery = "SELECT DISTINCT Latitude, Longitude, PostalCode AS ZipCode, City, Province AS State, AreaCode, Population, Dwellings " & _
                    "FROM " & dbPostalCodeTable & " " & _
                    "WHERE PostalCode <> ''"
            Else
                SQLQuery = "SELECT DISTINCT Latitude, Longitude, PostalCode AS ZipCode, City, Province AS State, AreaCode " & _
                    "FROM " & dbPostalCodeTable & " " & _
                    "WHERE PostalCode <> ''"
            End If
            SQLQuery = SQLQuery & " AND ("
            SQLQuery = SQLQuery & "Longitude <= (" & Str(centerLongitude) & " + " & Str(RangeLongitude) & ")"
            SQLQuery = SQLQuery & " AND "
            SQLQuery = SQLQuery & "Longitude >= (" & Str(centerLongitude) & " - " & Str(RangeLongitude) & ")"
            SQLQuery = SQLQuery & ")"
            SQLQuery = SQLQuery & " AND ("
            SQLQuery = SQLQuery & "Latitude <= (" & Str(centerLatitude) & " + " & Str(RangeLatitude) & ")"
            SQLQuery = SQLQuery & " AND "
            SQLQuery = SQLQuery & "Latitude >= (" & Str(centerLatitude) & " - " & Str(RangeLatitude) & ")"
            SQLQuery = SQLQuery & ")"
            SQLQuery = SQLQuery & " AND Longitude <> 0"
            SQLQuery = SQLQuery & " AND Latitude <> 0"
            ' Ordering by PostalCode decides which row of a prefix reaches the totals: the first
            ' in-range code alphabetically.
            SQLQuery = SQLQuery & " ORDER BY PostalCode ASC"
            ' This closes the US search's reader and connection, or the center lookup's when no US
            ' path is set, before conn and command are replaced.
            reader.Close()
            conn.Close()
            conn = New OleDbConnection(connStringCA)
            command = New OleDbCommand(SQLQuery, conn)
            command.CommandType = CommandType.Text
            Try
                conn.Open()
                reader = command.ExecuteReader
                If reader.HasRows Then
                    While reader.Read
                        currentLatitude = CDec(CDbl(reader.Item("Latitude").ToString))
                        currentLongitude = CDec(CDbl(reader.Item("Longitude").ToString))
                        currentZipCode = reader.Item("ZipCode").ToString
                        currentCity = reader.Item("City").ToString
                        currentState = reader.Item("State").ToString
                        currentAreaCode = reader.Item("AreaCode").ToString
                        If allowPopulation Then
                            ' Dwellings fills the household figure, so a Canadian row shows its
                            ' dwellings under "Households Per ZIP Code".
                            currentPopulation = CType(reader.Item("Population").ToString, Integer)
                            currentHouseholdsPerZipcode = CType(reader.Item("Dwellings").ToString, Integer)
                        Else
                            currentPopulation = 0
                            currentHouseholdsPerZipcode = 0
                        End If
                        ' Canadian rows show an empty county. The prefix is kept separately.
                        currentCounty = ""

                        ' Mid is 1-based, so "K1A 0B1" gives "K1A".
                        currentPrefix = Mid(currentZipCode, 1, 3)
                        ' This query selects nothing beyond population and dwellings, so every
                        ' other figure is zeroed to keep US values from carrying into Canadian
                        ' rows.
                        currentWhitePopulation = 0
                        currentBlackPopulation = 0
                        currentHispanicPopulation = 0
                        currentAsianPopulation = 0
                        currentHawaiianPopulation = 0
                        currentIndianPopulation = 0
                        currentOtherPopulation = 0
                        currentMalePopulation = 0
                        currentFemalePopulation = 0
                        currentPersonsPerHousehold = 0
                        currentAverageHouseValue = 0
                        currentIncomePerHousehold = 0
                        currentNumberOfBusinesses = 0
                        currentDeliveryResidential = 0
                        currentDeliveryBusiness = 0
                        currentDeliveryTotal = 0
                        currentMedianAge = 0
                        currentPopulationEstimate = 0
                        currentGrowthIncreasePercentage = 0
                        ' The distance is computed the same way as for US rows, and the same
                        ' inclusive low and high test follows.
                        thisDistance = CDec(CDbl("0" & DistanceCalc(centerLatitude, centerLongitude, currentLatitude, currentLongitude, "M")))
                        If thisDistance >= LowMiles And thisDistance <= HighMiles Then
                            ' Canadian rows add nothing to the averaged figures, so they are not
                            ' counted toward the divisor for the averages either.
                            ' The trailing comma is part of the search so that each match lines up
                            ' with a whole stored entry rather than part of a longer run of text.
                            If InStr(1, countedPrefixes, currentPrefix & ",") = 0 Then
                                totalPopulation = totalPopulation + currentPopulation
                                totalHouseholdsPerZipcode = totalHouseholdsPerZipcode + currentHouseholdsPerZipcode
                                countedPrefixes = countedPrefixes & currentPrefix & ","
                            End If
                            ' These are the same eight layouts as the US rows, ending with "CA" in
                            ' the Country column.
                            If doPopulation And doDemographics And doBusiness Then
                                dtZipCodes.Rows.Add(FormatNumber(thisDistance, 2), currentZipCode, currentCity, currentState, currentAreaCode, currentCounty,
                                                    FormatNumber(currentPopulation, 0, , , TriState.True), currentWhitePopulation, currentBlackPopulation, currentHispanicPopulation, currentAsianPopulation, currentHawaiianPopulation, currentIndianPopulation, currentOtherPopulation, currentMalePopulation, currentFemalePopulation, currentHouseholdsPerZipcode, currentPersonsPerHousehold, currentAverageHouseValue, currentIncomePerHousehold, currentNumberOfBusinesses, currentDeliveryResidential, currentDeliveryBusiness, currentDeliveryTotal, currentMedianAge, currentPopulationEstimate, currentGrowthIncreasePercentage,
                                                    "CA")
                            ElseIf doPopulation And doDemographics And Not doBusiness Then
                                dtZipCodes.Rows.Add(FormatNumber(thisDistance, 2), currentZipCode, currentCity, currentState, currentAreaCode, currentCounty,
                                                    FormatNumber(currentPopulation, 0, , , TriState.True), currentWhitePopulation, currentBlackPopulation, currentHispanicPopulation, currentAsianPopulation, currentHawaiianPopulation, currentIndianPopulation, currentOtherPopulation, currentMalePopulation, currentFemalePopulation, currentHouseholdsPerZipcode, currentPersonsPerHousehold, currentAverageHouseValue, currentIncomePerHousehold,
                                                    "CA")
                            ElseIf doPopulation And Not doDemographics And doBusiness Then
                                dtZipCodes.Rows.Add(FormatNumber(thisDistance, 2), currentZipCode, currentCity, currentState, currentAreaCode, currentCounty,
                                                    FormatNumber(currentPopulation, 0, , , TriState.True), currentWhitePopulation, currentBlackPopulation, currentHispanicPopulation, currentAsianPopulation, currentHawaiianPopulation, currentIndianPopulation, currentOtherPopulation, currentMalePopulation, currentFemalePopulation, currentNumberOfBusinesses, currentDeliveryResidential, currentDeliveryBusiness, currentDeliveryTotal, currentMedianAge, currentPopulationEstimate, currentGrowthIncreasePercentage,
                                                    "CA")
                            ElseIf Not doPopulation And doDemographics And doBusiness Then
                                dtZipCodes.Rows.Add(FormatNumber(thisDistance, 2), currentZipCode, currentCity, currentState, currentAreaCode, currentCounty,
                                                    currentHouseholdsPerZipcode, currentPersonsPerHousehold, currentAverageHouseValue, currentIncomePerHousehold, currentNumberOfBusinesses, currentDeliveryResidential, currentDeliveryBusiness, currentDeliveryTotal, currentMedianAge, currentPopulationEstimate, currentGrowthIncreasePercentage,
                                                    "CA")
                            ElseIf doPopulation And Not doDemographics And Not doBusiness Then
                                dtZipCodes.Rows.Add(FormatNumber(thisDistance, 2), currentZipCode, currentCity, currentState, currentAreaCode, currentCounty,
                                                    FormatNumber(currentPopulation, 0, , , TriState.True), currentWhitePopulation, currentBlackPopulation, currentHispanicPopulation, currentAsianPopulation, currentHawaiianPopulation, currentIndianPopulation, currentOtherPopulation, currentMalePopulation, currentFemalePopulation,
                                                    "CA")
                            ElseIf Not doPopulation And doDemographics And Not doBusiness Then
                                dtZipCodes.Rows.Add(FormatNumber(thisDistance, 2), currentZipCode, currentCity, currentState, currentAreaCode, currentCounty,
                                                    currentHouseholdsPerZipcode, currentPersonsPerHousehold, currentAverageHouseValue, currentIncomePerHousehold,
                                                    "CA")
                            ElseIf Not doPopulation And Not doDemographics And doBusiness Then
                                dtZipCodes.Rows.Add(FormatNumber(thisDistance, 2), currentZipCode, currentCity, currentState, currentAreaCode, currentCounty,
                                                    currentNumberOfBusinesses, currentDeliveryResidential, currentDeliveryBusiness, currentDeliveryTotal, currentMedianAge, currentPopulationEstimate, currentGrowthIncreasePercentage,
                                                    "CA")
                            Else
                                dtZipCodes.Rows.Add(FormatNumber(thisDistance, 2), currentZipCode, currentCity, currentState, currentAreaCode, currentCounty,
                                                    "CA")
                            End If
                        End If
                    End While
                End If

            Catch ex As OleDbException
                ' As with the US search, rows added before the failure stay in the table, and the
                ' grid is still bound below.
                MessageBox.Show("Error getting CA Postal Code radius data from the database.")
            End Try
        End If

        'Totals are displayed on last row of grid. Need to average out totals if count is more than 1.
        If doPopulation Or doDemographics Or doBusiness Then
            ' An icount of 0 becomes 1, so the division leaves the sums unchanged instead of
            ' failing. That covers no US rows in range, only U, M and P rows, or Canadian-only
            ' results. With icount 4 and a summed income of 200000, the row shows 50,000.00.
            Dim averageValues As Integer = icount
            If averageValues = 0 Then
                averageValues = 1
            End If
            ' Only persons per household, house value and income are averaged. Households and
            ' every population and business total remain plain sums.
            totalPersonsPerHousehold = totalPersonsPerHousehold / averageValues
            totalAverageHouseValue = totalAverageHouseValue / averageValues
            totalIncomePerHousehold = totalIncomePerHousehold / averageValues

            ' The totals row puts "0" under Distance, blanks in the location columns and "
            ' Totals:" under County. It puts "0" under median age, population estimate and growth
            ' rate, and an empty Country. Its layout follows the same flag combinations as the
            ' data rows.
            If doPopulation And doDemographics And doBusiness Then
                dtZipCodes.Rows.Add("0", "", "", "", "", " Totals:",
                                    FormatNumber(totalPopulation, 0, , , TriState.True), totalWhitePopulation, totalBlackPopulation, totalHispanicPopulation, totalAsianPopulation, totalHawaiianPopulation, totalIndianPopulation, totalOtherPopulation, totalMalePopulation, totalFemalePopulation, FormatNumber(totalHouseholdsPerZipcode, 2), FormatNumber(totalPersonsPerHousehold, 2), FormatNumber(totalAverageHouseValue, 2), FormatNumber(totalIncomePerHousehold, 2), totalNumberOfBusinesses, totalDeliveryResidential, totalDeliveryBusiness, totalDeliveryTotal, "0", "0", "0",
                                    "")
            ElseIf doPopulation And doDemographics And Not doBusiness Then
                dtZipCodes.Rows.Add("0", "", "", "", "", " Totals:",
                                    FormatNumber(totalPopulation, 0, , , TriState.True), totalWhitePopulation, totalBlackPopulation, totalHispanicPopulation, totalAsianPopulation, totalHawaiianPopulation, totalIndianPopulation, totalOtherPopulation, totalMalePopulation, totalFemalePopulation, FormatNumber(totalHouseholdsPerZipcode, 2), FormatNumber(totalPersonsPerHousehold, 2), FormatNumber(totalAverageHouseValue, 2), FormatNumber(totalIncomePerHousehold, 2),
                                    "")
            ElseIf doPopulation And Not doDemographics And doBusiness Then
                dtZipCodes.Rows.Add("0", "", "", "", "", " Totals:",
                                    FormatNumber(totalPopulation, 0, , , TriState.True), totalWhitePopulation, totalBlackPopulation, totalHispanicPopulation, totalAsianPopulation, totalHawaiianPopulation, totalIndianPopulation, totalOtherPopulation, totalMalePopulation, totalFemalePopulation, totalNumberOfBusinesses, totalDeliveryResidential, totalDeliveryBusiness, totalDeliveryTotal, "0", "0", "0",
                                    "")
            ElseIf Not doPopulation And doDemographics And doBusiness Then
                dtZipCodes.Rows.Add("0", "", "", "", "", " Totals:",
                                    FormatNumber(totalHouseholdsPerZipcode, 2), FormatNumber(totalPersonsPerHousehold, 2), FormatNumber(totalAverageHouseValue, 2), FormatNumber(totalIncomePerHousehold, 2), totalNumberOfBusinesses, totalDeliveryResidential, totalDeliveryBusiness, totalDeliveryTotal, "0", "0", "0",
                                    "")
            ElseIf doPopulation And Not doDemographics And Not doBusiness Then
                dtZipCodes.Rows.Add("0", "", "", "", "", " Totals:",
                                    FormatNumber(totalPopulation, 0, , , TriState.True), totalWhitePopulation, totalBlackPopulation, totalHispanicPopulation, totalAsianPopulation, totalHawaiianPopulation, totalIndianPopulation, totalOtherPopulation, totalMalePopulation, totalFemalePopulation,
                                    "")
            ElseIf Not doPopulation And doDemographics And Not doBusiness Then
                dtZipCodes.Rows.Add("0", "", "", "", "", " Totals:",
                                    FormatNumber(totalHouseholdsPerZipcode, 2), FormatNumber(totalPersonsPerHousehold, 2), FormatNumber(totalAverageHouseValue, 2), FormatNumber(totalIncomePerHousehold, 2),
                                    "")
            ElseIf Not doPopulation And Not doDemographics And doBusiness Then
                dtZipCodes.Rows.Add("0", "", "", "", "", " Totals:",
                                    totalNumberOfBusinesses, totalDeliveryResidential, totalDeliveryBusiness, totalDeliveryTotal, "0", "0", "0",
                                    "")
            End If
        End If

        ' The grid generates its columns from the DataTable's columns and names them after them,
        ' which is what lets the width settings below look columns up by those names.
        Dim bindingSource As New BindingSource()
        bindingSource.DataSource = dtZipCodes
        DataGridView1.DataSource = bindingSource
        DataGridView1.Columns.Item("Distance").Width = 65
        DataGridView1.Columns.Item("ZIP Code").Width = 60
        DataGridView1.Columns.Item("City").Width = 100
        DataGridView1.Columns.Item("State").Width = 40
        DataGridView1.Columns.Item("Area Code").Width = 75
        ' County and the figure-group widths are set only for a US center. For a Canadian center,
        ' those columns keep their default widths even when present.
        If inputPostalCodeType = "US" Then
            DataGridView1.Columns.Item("County").Width = 100

            If doPopulation Then
                DataGridView1.Columns.Item("Population").Width = 65
                DataGridView1.Columns.Item("White Population").Width = 65
                DataGridView1.Columns.Item("Black Population").Width = 65
                DataGridView1.Columns.Item("Hispanic Population").Width = 65
                DataGridView1.Columns.Item("Asian Population").Width = 65
                DataGridView1.Columns.Item("Hawaiian Population").Width = 65
                DataGridView1.Columns.Item("Indian Population").Width = 65
                DataGridView1.Columns.Item("Other Population").Width = 65
                DataGridView1.Columns.Item("Male Population").Width = 65
                DataGridView1.Columns.Item("Female Population").Width = 65
            End If
            If doDemographics Then
                DataGridView1.Columns.Item("Households Per ZIP Code").Width = 65
                DataGridView1.Columns.Item("Persons Per Household").Width = 65
                DataGridView1.Columns.Item("Average House Value").Width = 65
                DataGridView1.Columns.Item("Income Per Household").Width = 65
            End If
            If doBusiness Then
                ' Median age, population estimate and growth rate have no width set here, so they
                ' keep the grid's default width.
                DataGridView1.Columns.Item("# Business'").Width = 65
                DataGridView1.Columns.Item("Residential Mailboxes").Width = 65
                DataGridView1.Columns.Item("Business Mailboxes").Width = 65
                DataGridView1.Columns.Item("Total Delivery Receptacles").Width = 65
            End If
        End If
        DataGridView1.Columns.Item("Country").Width = 45
        ' Repaints the grid at once so the new results show before control returns to the form.
        DataGridView1.Update()

        ' This releases the last connection, command and reader in use: the Canadian search's if
        ' it ran, otherwise the US search's.
        conn.Close()
        command.Dispose()
        reader.Close()
    End Sub

#End Region

End Class
