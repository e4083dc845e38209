' Runs the multi-code radius export on a background worker. For each entered ZIP or postal code it
' looks up that code's coordinates and lists every US and Canadian code whose distance falls
' inside the requested mile range. Candidates are first narrowed in SQL to a latitude/longitude
' box around the centre, then filtered exactly with DistanceCalc. Output for one centre is built
' up as CSV text in the local str, optionally preceded by a heading sentence and a column header.
' That text goes to writeData once per code, into one shared file or into a new file per code. A
' run-wide list of written codes supports deduplication, and updateStatus and calculateProgress
' report each step.
Imports System.ComponentModel
Imports System.Data.OleDb

Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' Reads every option straight from the form controls at the start. It returns early with a
    ''' message box, and without processing any code, when either mile bound is not numeric.
    ''' Settings such as dbUSType, pathUSDatabase, doPopulation and allowBusiness are read here but
    ''' not changed.
    ''' </summary>
    Private Sub BackgroundWorkerMultiple_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorkerMultiple.DoWork

        ' The worker is needed only because calculateProgress takes it as an argument.
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)
        ' Progress is reset to zero before any work and reset again the same way after the last
        ' code.
        Call Me.calculateProgress(0, 0, 0, worker)

        ' Filled from dbUSType before the loop and used in both the centre query and the US radius
        ' query.
        Dim tableName As String = ""
        Dim i As Integer = 0
        Dim x As Integer = 0
        ' Holds every code already written when deduplicating. It is cleared only once, below, so
        ' duplicates are detected across all centres and across both the US and CA searches of the
        ' run.
        Dim tmpZIPList As New ArrayList

        Dim connCA As OleDbConnection
        Dim connUS As OleDbConnection
        ' Declared as Object so it can hold either the US or the CA connection. The OleDbCommand
        ' constructor and the Open and close calls on it are therefore late-bound.
        Dim conn As Object
        Dim connRadius As OleDbConnection
        Dim conCMD As OleDbCommand
        Dim command As OleDbCommand
        Dim rsTmp As OleDbDataReader
        Dim readerRadius As OleDbDataReader
        Dim radiusSQL As String

        Dim tmpDist As Decimal
        ' Filled for each radius row in whichever branch allowBusiness or allowPopulation selects,
        ' then written only where the matching doPopulation, doDemographics or doBusiness flag is
        ' set.
        Dim tmpPopulationEstimate As Integer
        Dim tmpAverageHouseValue As Integer
        Dim tmpWhite As Integer
        Dim tmpBlack As Integer
        Dim tmpAsian As Integer
        Dim tmpHispanic As Integer
        Dim tmpHawaiian As Integer
        Dim tmpIndian As Integer
        Dim tmpOther As Integer
        Dim tmpMale As Integer
        Dim tmpFemale As Integer
        Dim tmpHouseholds As Integer
        Dim tmpPersonsPerHousehold As Decimal
        Dim tmpIncome As Integer
        Dim tmpBusinessesNumber As Decimal
        Dim tmpDeliveryResidential As Decimal
        Dim tmpDeliveryBusiness As Decimal
        Dim tmpDeliveryTotal As Decimal
        Dim tmpMedianAge As Decimal
        Dim tmpGrowth As Decimal
        Dim tmpDistPopulation As Integer
        Dim tmpTotalPopulation As Integer

        Dim file As System.IO.StreamWriter

        Dim strZipsList As Array
        Dim str As String
        Dim strSQL As String

        ' Each export flag is an Object holding True or False, copied once from a checkbox so the
        ' loop does not read the controls again.
        Dim exportSingleCode As Object
        Dim exportDirectoryCode As Object
        Dim exportDedupCode As Object
        Dim exportZIPOnlyCode As Object
        Dim exportDocumentCode As Object
        Dim exportDataCode As Object

        ' miles_low and miles_high start as comma-stripped text and become Double once they pass
        ' the IsNumeric check.
        Dim miles_low As Object
        Dim miles_high As Object
        Dim exportFile As String
        Dim filename As Object
        ' A value of -1 means no population bound. It switches off both the heading text and the
        ' SQL filter for that side.
        Dim pop_low As Integer
        Dim pop_high As Integer
        Dim workingLat As Decimal
        Dim workingLong As Decimal
        Dim distLat As Decimal
        Dim distLong As Decimal
        Dim strInput As Object
        Dim exportDirectory As Object
        Dim countData As Integer
        Dim tmpString As String
        Dim populationInRange As Integer
        Dim tmpPostalCode As String
        Dim tmpPostalType As String
        Dim tmpZip As String
        Dim tmpCity As String
        Dim tmpState As String
        Dim tmpCounty As String
        Dim tmpAreaCode As String
        Dim tmpCountry As String
        Dim tmpDistLat As Decimal
        Dim tmpDistLong As Decimal
        Dim tmpDistExists As Boolean

        ' The list starts empty with zero capacity, so a new run never sees codes from an earlier
        ' run.
        tmpZIPList.Clear()
        tmpZIPList.Capacity = 0

        ' Commas are removed so a value typed as "1,000" is parsed as 1000.
        miles_low = Replace(Me.fldmMilesLow.Text, ",", "")
        miles_high = Replace(Me.fldmMilesHigh.Text, ",", "")

        strInput = Me.fldmZipCodes.Text
        ' CRLF must be replaced before a lone LF. Otherwise "a<CR><LF>b" would become "a<CR>,b",
        ' and the carriage return would survive the later Trim, which removes only spaces.
        strInput = Replace(Replace(strInput, vbCrLf, ","), vbLf, ",")

        ' Exactly one of the two modes is True. Single writes every centre into one file, and
        ' directory writes a separate file per centre.
        If Me.fldmExportSingle.Checked Then
            exportSingleCode = True
            exportDirectoryCode = False
        Else
            exportSingleCode = False
            exportDirectoryCode = True
        End If

        If Me.fldmDedup.Checked Then
            exportDedupCode = True
        Else
            exportDedupCode = False
        End If

        If Me.fldmZIPOnly.Checked Then
            exportZIPOnlyCode = True
        Else
            exportZIPOnlyCode = False
        End If

        If Me.fldmHeadingsDocument.Checked Then
            exportDocumentCode = True
        Else
            exportDocumentCode = False
        End If

        If Me.fldmHeadingsColumn.Checked Then
            exportDataCode = True
        Else
            exportDataCode = False
        End If

        exportDirectory = Me.fldmExportDir.Text

        ' Validation happens before any file or connection is created, so an invalid bound leaves
        ' nothing behind.
        If Not IsNumeric(miles_low) Then
            MessageBox.Show("Invalid value for low miles.")
            Exit Sub
        End If
        miles_low = CDbl(miles_low)

        If Not IsNumeric(miles_high) Then
            MessageBox.Show("Invalid value for high miles.")
            Exit Sub
        End If
        miles_high = CDbl(miles_high)

        ' IsNumeric is checked on the raw text, commas included, and the comma-free string is then
        ' converted implicitly to Integer. For example "25,000" becomes 25000, while blank or
        ' non-numeric text becomes -1.
        If IsNumeric(Me.fldmPopulationLow.Text) Then
            pop_low = Replace(Me.fldmPopulationLow.Text, ",", "")
        Else
            pop_low = -1
        End If

        If IsNumeric(Me.fldmPopulationHigh.Text) Then
            pop_high = Replace(Me.fldmPopulationHigh.Text, ",", "")
        Else
            pop_high = -1
        End If

        ' Every comma-separated piece, including empty ones, becomes an entry. Input "a,b," gives
        ' three entries, and all three are counted in the total reported below and passed through
        ' the loop.
        strZipsList = Split(strInput, ",")

        ' This is the only updateStatus call made with True. Every later call passes False.
        Call updateStatus("", True)
        ' The connection strings are stored in variables declared outside this method. The radius
        ' queries later open fresh connections from them for every centre row.
        connUSString = NewDatabaseSetConnectionString(pathUSDatabase)
        connUS = New OleDbConnection(connUSString)
        connCAString = NewDatabaseSetConnectionString(pathCADatabase)
        connCA = New OleDbConnection(connCAString)
        strSQL = ""

        ' dbUSType 3 selects the business table and 2 the deluxe table. Any other value falls back
        ' to the standard table.
        If dbUSType = 3 Then
            tableName = "ZipCodeDatabase_DELUXE_BUSINESS"
        ElseIf dbUSType = 2 Then
            tableName = "ZipCodeDatabase_DELUXE"
        Else
            tableName = "ZipCodeDatabase_STANDARD"
        End If
        ' Now() is turned into text in the current culture. Its slashes and colons are replaced
        ' with hyphens because Windows file names cannot contain them. With bounds 0 and 10 the
        ' name starts "Radius Export 0-10 ".
        filename = "Radius Export " & miles_low & "-" & miles_high & " " & Replace(Replace(Now(), "/", "-"), ":", "-") & ".csv"
        ' The directory text is joined to the file name without a separator, so it must already
        ' end with one for the file to be created inside that folder.
        exportFile = exportDirectory & filename

        If exportSingleCode Then
            Try
                ' File.Create makes the file or empties an existing one. The stream is closed at
                ' once so that writeData can open the file later. If creation fails, a message is
                ' shown but the loop still runs.
                Dim oStreamWriter As System.IO.FileStream = System.IO.File.Create(exportFile)
                oStreamWriter.Close()
                file = Nothing
            Catch ex As Exception
                MessageBox.Show("Error creating Output File." & vbCrLf & ex.ToString)
            End Try
        End If

        ' These banner lines are written to the status output only, not to the export file.
        Call Me.updateStatus("===================================================" & vbCrLf, False)
        Call Me.updateStatus("Processing " & strZipsList.Length & " ZIP Codes. Please wait as this process can take several minutes or an hour to complete depending on number of ZIP Codes and Radius." & vbCrLf, False)
        Call Me.updateStatus("===================================================" & vbCrLf & vbCrLf, False)

        ' Each pass handles one entered code, and every pass, skipped or not, ends at SkipFor.
        ' That label writes str and advances the progress bar.
        For x = 0 To strZipsList.Length - 1
            ' str collects all text for this code, including headings and rows from both the US
            ' and CA searches, until writeData is called.
            str = ""
            tmpPostalCode = Trim(strZipsList(x))
            ' The code is trimmed and passed through PostalCodeCorrect before its type is decided,
            ' so the heading, the SQL and the "From ZIP Code" column all use the corrected form.
            tmpPostalCode = PostalCodeCorrect(tmpPostalCode)


            ' An empty type marks an unknown code. "CA" selects the Canadian centre lookup, and
            ' any other non-empty type takes the US branch of the centre query below.
            tmpPostalType = PostalCodeType(tmpPostalCode)
            Call Me.updateStatus(x + 1 & ".) " & "Working on: " & tmpPostalCode, False)


            ' A skip jumps straight to SkipFor while str is still empty. No heading, header or
            ' rows are produced for that code.
            If tmpPostalType = "" Then
                Call Me.updateStatus(" --> Unknown Zip/Postal Code", False)
                GoTo SkipFor
            End If

            ' A code can be recognised as Canadian and still be skipped when no CA database path
            ' is configured. The same holds for US codes just below.
            If tmpPostalType = "CA" And pathCADatabase = "" Then
                Call Me.updateStatus(" --> Cannot Lookup in CA Postal Code Database", False)
                GoTo SkipFor
            End If
            If tmpPostalType = "US" And pathUSDatabase = "" Then
                Call Me.updateStatus(" --> Cannot Lookup in US Zip Code Database", False)
                GoTo SkipFor
            End If

            ' Directory mode names the file after the current code, with its own timestamp taken
            ' at the moment this code is reached.
            If exportDirectoryCode Then
                exportFile = exportDirectory & "Radius Export " & tmpPostalCode & " " & Replace(Replace(Now(), "/", "-"), ":", "-") & ".csv"

                'create the updated file
                Try
                    Dim oStreamWriter As System.IO.FileStream = System.IO.File.Create(exportFile)
                    oStreamWriter.Close()
                    Try
                        file.Close()
                    Catch exfc As Exception
                    End Try
                Catch ex As Exception
                    MessageBox.Show("Error creating Output File." & vbCrLf & ex.ToString)
                End Try

            Else
                Try
                    file.Close()
                Catch exfc As Exception
                End Try
            End If

            ' The heading sentence is repeated for every centre code, in both modes.
            If exportDocumentCode Then
                ' In single mode each later block starts with an extra line break, leaving a blank
                ' line between blocks in the shared file.
                If exportSingleCode And x > 0 Then
                    str = str & vbCrLf
                End If
                ' With bounds 0 and 10, the third code gives "3.) ZIP Codes Within 0 and 10 Miles
                ' of " followed by that code.
                str = str & x + 1 & ".)" & " ZIP Codes Within " & miles_low & " and " & miles_high & " Miles of " & tmpPostalCode
                ' Population limits appear in the heading only when population output is on and
                ' the bound is not -1. These are the same conditions that add them to the US
                ' radius SQL.
                If doPopulation And pop_low > -1 Then
                    str = str & " And Population >= " & pop_low
                End If
                If doPopulation And pop_high > -1 Then
                    str = str & " And Population <= " & pop_high
                End If
                str = str & vbCrLf
            End If

            ' The column header is also written once per centre code, so a single-mode file
            ' contains one header per block.
            If exportDataCode Then
                ' The one-column header is used only in single mode, because ZIP-only rows are
                ' produced only there. Directory mode always writes the full header and full rows.
                If exportSingleCode And exportZIPOnlyCode Then
                    str = str & "ZIP Code" & vbCrLf
                Else
                    ' The header has 8 fixed columns plus 10 for population, 4 for demographics
                    ' and 7 for business, so at most 29 columns. The data rows below emit their
                    ' fields under the same flags and in the same order.
                    str = str & "From ZIP Code,ZIP Code,City,State,Area Code,County,Country,Distance"
                    If doPopulation Then
                        str = str & ",Population"
                        str = str & ",White Population"
                        str = str & ",Black Population"
                        str = str & ",Hispanic Population"
                        str = str & ",Asian Population"
                        str = str & ",Hawaiian Population"
                        str = str & ",Indian Population"
                        str = str & ",Other Population"
                        str = str & ",Male Population"
                        str = str & ",Female Population"
                    End If

                    If doDemographics Then
                        str = str & ",Households Per ZIP Code"
                        str = str & ",Persons Per Household"
                        str = str & ",Average House Value"
                        str = str & ",Income Per Household"
                    End If

                    If doBusiness Then
                        str = str & ",# Business'"
                        str = str & ",Residential Mailboxes"
                        str = str & ",Business Mailboxes"
                        str = str & ",Total Delivery Receptacles"
                        str = str & ",Median Age"
                        str = str & ",Population Estimate"
                        str = str & ",Growth Rate"
                    End If
                    str = str & vbCrLf
                End If
            End If
            ' The centre query uses a different table and key column for each country. A single
            ' quote in the code is doubled so the literal stays closed, for example O'X becomes
            ' O''X.
            If tmpPostalType = "CA" Then
                strSQL = "SELECT TOP 1 * FROM PostalCodeDatabase WHERE PostalCode = '" & Replace(tmpPostalCode, "'", "''") & "'"
                conn = connCA
            Else
                strSQL = "SELECT TOP 1 * FROM " & tableName & " WHERE ZipCode = '" & Replace(tmpPostalCode, "'", "''") & "'"
                conn = connUS
            End If
            ' Only one connection is opened for the centre lookup. The radius searches use their
            ' own connRadius so both can be open at the same time.
            conCMD = New OleDbCommand(strSQL, conn)
            conCMD.CommandType = CommandType.Text

            Try
                conn.Open()
                rsTmp = conCMD.ExecuteReader()

                ' TOP 1 limits the centre query to one row, so this loop runs at most once. With
                ' no row the code is reported as invalid.
                If rsTmp.HasRows Then
                    Do While rsTmp.Read()
                        ' The centre coordinates are read once and reused for the bounding box and
                        ' for every distance calculation below.
                        workingLat = rsTmp.Item("Latitude")
                        workingLong = rsTmp.Item("Longitude")
                        ' Reset per center row; sums the population of rows within range.
                        populationInRange = 0

                        Try
                            ' On the first centre connRadius has never been assigned, so Dispose
                            ' throws and the empty catch swallows it. Later centres dispose the
                            ' connection left from the previous centre.
                            connRadius.Dispose()       'close the connection (if it was open)
                        Catch exrs As Exception
                        End Try
                        radiusSQL = ""

                        ' The box is sized by miles_high only. The inner bound miles_low is
                        ' applied later against the exact distance, because a box cannot exclude
                        ' its own centre area.
                        distLat = DistanceRangeLat(workingLat, workingLong, miles_high)
                        distLong = DistanceRangeLong(workingLat, workingLong, miles_high)

                        countData = 0

                        ' The US and CA searches each run whenever their database path is set,
                        ' whatever the centre's own type. A US centre near the border can
                        ' therefore also list Canadian codes, and the reverse.
                        If pathUSDatabase <> "" Then
                            connRadius = New OleDbConnection(connUSString)
                            ' Type 1 selects only the location columns. The other types select
                            ' every column so that the population, demographic and business fields
                            ' can be read later.
                            If dbUSType = 1 Then
                                radiusSQL = "SELECT DISTINCT Latitude, Longitude, ZipCode, City, State, County, AreaCode FROM " & tableName & " WHERE ZipCode <> ''"
                            Else
                                radiusSQL = "SELECT DISTINCT * FROM " & tableName & " WHERE ZipCode <> ''"
                            End If

                            ' Population bounds filter the US rows in SQL. The CA search has no
                            ' population filter.
                            If pop_low > -1 And doPopulation Then
                                radiusSQL = radiusSQL & " AND Population >= " & pop_low
                            End If
                            If pop_high > -1 And doPopulation Then
                                radiusSQL = radiusSQL & " AND Population <= " & pop_high
                            End If

                            ' Only rows whose City equals CityAliasName are returned.
                            radiusSQL = radiusSQL & " AND City = CityAliasName"

                            ' Str writes a point as the decimal separator whatever the locale. It is
                            ' named in full because the local str hides it.
                            radiusSQL = radiusSQL & " AND ("
                            ' The resulting condition has the form "Longitude <= ( lon +  d)".
                            ' Both values are pasted as text, so the box is evaluated by the
                            ' database.
                            radiusSQL = radiusSQL & "Longitude <= (" & Conversion.Str(workingLong) & " + " & Conversion.Str(distLong) & ")"
                            radiusSQL = radiusSQL & " AND "
                            radiusSQL = radiusSQL & "Longitude >= (" & Conversion.Str(workingLong) & " - " & Conversion.Str(distLong) & ")"
                            radiusSQL = radiusSQL & ")"

                            radiusSQL = radiusSQL & " AND ("
                            radiusSQL = radiusSQL & "Latitude <= (" & Conversion.Str(workingLat) & " + " & Conversion.Str(distLat) & ")"
                            radiusSQL = radiusSQL & " AND "
                            radiusSQL = radiusSQL & "Latitude >= (" & Conversion.Str(workingLat) & " - " & Conversion.Str(distLat) & ")"
                            radiusSQL = radiusSQL & ")"
                            ' Rows with a zero coordinate are excluded, so they never reach the
                            ' distance check.
                            radiusSQL = radiusSQL & " AND Longitude <> 0"
                            radiusSQL = radiusSQL & " AND Latitude <> 0"
                            ' Results are ordered by code, and rows are written in that order
                            ' within each country block.
                            radiusSQL = radiusSQL & " ORDER BY ZipCode ASC"

                            Call Me.updateStatus(" ", False)

                            command = New OleDbCommand(radiusSQL, connRadius)
                            command.CommandType = CommandType.Text
                            ' The radius query gets 60 seconds before it times out.
                            command.CommandTimeout = 60

                            Try
                                ' An OleDbException from opening or reading is caught below. It is
                                ' reported with the failing SQL, and the loop moves on to the CA
                                ' search.
                                connRadius.Open()
                                readerRadius = command.ExecuteReader()
                                If readerRadius.HasRows Then
                                    Do While readerRadius.Read()
                                        i = 0
                                        ' zipFound is re-initialised to False for every row
                                        ' because the declaration sits inside the loop.
                                        Dim zipFound As Boolean = False
                                        tmpDistLat = readerRadius.Item("Latitude")
                                        tmpDistLong = readerRadius.Item("Longitude")
                                        tmpZip = readerRadius.Item("ZipCode")
                                        tmpCity = readerRadius.Item("City")
                                        tmpState = readerRadius.Item("State")
                                        tmpCounty = readerRadius.Item("County")
                                        ' The country column is fixed to "US" for every row of
                                        ' this search.
                                        tmpCountry = "US"
                                        tmpAreaCode = readerRadius.Item("AreaCode")

                                        ' tmpDistPopulation feeds both the Population column and
                                        ' populationInRange. It is zero when population output is
                                        ' off.
                                        If doPopulation Then
                                            tmpDistPopulation = readerRadius.Item("Population")
                                        Else
                                            tmpDistPopulation = 0
                                        End If

                                        ' The exact distance from the centre is measured with unit
                                        ' "M" and compared against the mile bounds below.
                                        tmpDist = CDbl(DistanceCalc(workingLat, workingLong, tmpDistLat, tmpDistLong, "M"))

                                        ' The flag is cleared for every row, so the test below
                                        ' reduces to the distance range alone.
                                        tmpDistExists = False

                                        ' allowBusiness and allowPopulation decide which columns
                                        ' are read, while the do* flags decide which columns are
                                        ' written. allowBusiness reads every field.
                                        If allowBusiness Then
                                            tmpTotalPopulation = FormatNumber(readerRadius.Item("Population").ToString, 0)
                                            tmpWhite = FormatNumber(readerRadius.Item("WhitePopulation").ToString, 0)
                                            tmpBlack = FormatNumber(readerRadius.Item("BlackPopulation").ToString, 0)
                                            tmpHispanic = FormatNumber(readerRadius.Item("HispanicPopulation").ToString, 0)
                                            tmpAsian = FormatNumber(readerRadius.Item("AsianPopulation").ToString, 0)
                                            tmpHawaiian = FormatNumber(readerRadius.Item("HawaiianPopulation").ToString, 0)
                                            tmpIndian = FormatNumber(readerRadius.Item("IndianPopulation").ToString, 0)
                                            tmpOther = FormatNumber(readerRadius.Item("OtherPopulation").ToString, 0)
                                            tmpMale = FormatNumber(readerRadius.Item("MalePopulation").ToString, 0)
                                            tmpFemale = FormatNumber(readerRadius.Item("FemalePopulation").ToString, 0)
                                            tmpHouseholds = readerRadius.Item("HouseholdsPerZipcode").ToString
                                            tmpPersonsPerHousehold = readerRadius.Item("PersonsPerHousehold").ToString
                                            tmpAverageHouseValue = readerRadius.Item("AverageHouseValue").ToString
                                            tmpIncome = readerRadius.Item("IncomePerHousehold").ToString
                                            tmpBusinessesNumber = readerRadius.Item("NumberOfBusinesses").ToString
                                            tmpDeliveryResidential = readerRadius.Item("DeliveryResidential").ToString
                                            tmpDeliveryBusiness = readerRadius.Item("DeliveryBusiness").ToString
                                            tmpDeliveryTotal = readerRadius.Item("DeliveryTotal").ToString
                                            tmpMedianAge = readerRadius.Item("MedianAge").ToString
                                            tmpPopulationEstimate = readerRadius.Item("PopulationEstimate").ToString
                                            tmpGrowth = readerRadius.Item("GrowthIncreasePercentage").ToString
                                        ElseIf allowPopulation Then
                                            tmpTotalPopulation = FormatNumber(readerRadius.Item("Population").ToString, 0)
                                            tmpWhite = FormatNumber(readerRadius.Item("WhitePopulation").ToString, 0)
                                            tmpBlack = FormatNumber(readerRadius.Item("BlackPopulation").ToString, 0)
                                            tmpHispanic = FormatNumber(readerRadius.Item("HispanicPopulation").ToString, 0)
                                            tmpAsian = FormatNumber(readerRadius.Item("AsianPopulation").ToString, 0)
                                            tmpHawaiian = FormatNumber(readerRadius.Item("HawaiianPopulation").ToString, 0)
                                            tmpIndian = FormatNumber(readerRadius.Item("IndianPopulation").ToString, 0)
                                            tmpOther = FormatNumber(readerRadius.Item("OtherPopulation").ToString, 0)
                                            tmpMale = FormatNumber(readerRadius.Item("MalePopulation").ToString, 0)
                                            tmpFemale = FormatNumber(readerRadius.Item("FemalePopulation").ToString, 0)
                                            tmpHouseholds = readerRadius.Item("HouseholdsPerZipcode").ToString
                                            tmpPersonsPerHousehold = readerRadius.Item("PersonsPerHousehold").ToString
                                            tmpAverageHouseValue = readerRadius.Item("AverageHouseValue").ToString
                                            tmpIncome = readerRadius.Item("IncomePerHousehold").ToString
                                            tmpBusinessesNumber = 0
                                            tmpDeliveryResidential = 0
                                            tmpDeliveryBusiness = 0
                                            tmpDeliveryTotal = 0
                                        Else
                                            tmpTotalPopulation = 0
                                            tmpWhite = 0
                                            tmpBlack = 0
                                            tmpHispanic = 0
                                            tmpAsian = 0
                                            tmpHawaiian = 0
                                            tmpIndian = 0
                                            tmpOther = 0
                                            tmpMale = 0
                                            tmpFemale = 0
                                            tmpHouseholds = 0
                                            tmpPersonsPerHousehold = 0
                                            tmpAverageHouseValue = 0
                                            tmpIncome = 0
                                            tmpBusinessesNumber = 0
                                            tmpDeliveryResidential = 0
                                            tmpDeliveryBusiness = 0
                                            tmpDeliveryTotal = 0
                                            tmpMedianAge = 0
                                            tmpPopulationEstimate = 0
                                            tmpGrowth = 0
                                        End If

                                        ' Both ends are inclusive. With bounds 5 and 10, a code at
                                        ' 4.99 miles is dropped and codes at 5.00 and 10.00 are
                                        ' kept. The centre, at distance 0, is listed only when
                                        ' miles_low is 0.
                                        If (tmpDist >= miles_low And tmpDist <= miles_high) Or tmpDistExists Then
                                            countData = countData + 1
                                            populationInRange = populationInRange + tmpDistPopulation

                                            ' This is a linear scan of every code written so far
                                            ' in the run. Each in-range row therefore costs time
                                            ' proportional to the list size.
                                            If exportDedupCode Then
                                                For i = 0 To tmpZIPList.Count - 1
                                                    If tmpZIPList.Item(i) = tmpZip Then
                                                        zipFound = True
                                                        Exit For
                                                    End If
                                                Next
                                                ' A new code is recorded the first time it is in
                                                ' range. Later centres that reach it find it and, in
                                                ' single mode, skip it.
                                                If zipFound = False Then
                                                    tmpZIPList.Add(tmpZip)
                                                End If
                                            End If

                                            ' Deduplication and ZIP-only output take effect only
                                            ' in single mode. Directory mode writes every in-range
                                            ' row in full, though it still adds codes to the list.
                                            If exportSingleCode Then
                                                ' A duplicate writes no fields. The line break added
                                                ' after this block still gives it an empty line.
                                                If exportDedupCode And zipFound Then
                                                    'don't add anything
                                                Else
                                                    ' ZIP-only rows contain just the matched code,
                                                    ' matching the one-column header written in that
                                                    ' mode.
                                                    If exportZIPOnlyCode Then
                                                        str = str & tmpZip
                                                    Else
                                                        str = str & tmpPostalCode
                                                        str = str & "," & tmpZip
                                                        str = str & "," & tmpCity
                                                        str = str & "," & tmpState
                                                        str = str & "," & tmpAreaCode
                                                        str = str & "," & tmpCounty
                                                        str = str & "," & tmpCountry
                                                        ' The distance is written with two decimals, a
                                                        ' leading zero and no digit grouping, so 0.5 becomes
                                                        ' "0.50" and 1234.5 becomes "1234.50". Grouping
                                                        ' commas would split the CSV field.
                                                        str = str & "," & FormatNumber(tmpDist, 2, TriState.True, TriState.False, TriState.False)

                                                        If doPopulation Then
                                                            ' The population is written with no grouping, for
                                                            ' example 12345 stays "12345" rather than "12,345".
                                                            str = str & "," & FormatNumber(tmpDistPopulation, 0, , , TriState.False)
                                                            str = str & "," & tmpWhite
                                                            str = str & "," & tmpBlack
                                                            str = str & "," & tmpHispanic
                                                            str = str & "," & tmpAsian
                                                            str = str & "," & tmpHawaiian
                                                            str = str & "," & tmpIndian
                                                            str = str & "," & tmpOther
                                                            str = str & "," & tmpMale
                                                            str = str & "," & tmpFemale
                                                        End If

                                                        If doDemographics Then
                                                            str = str & "," & tmpHouseholds
                                                            str = str & "," & tmpPersonsPerHousehold
                                                            str = str & "," & tmpAverageHouseValue
                                                            str = str & "," & tmpIncome
                                                        End If
                                                        If doBusiness Then
                                                            str = str & "," & tmpBusinessesNumber
                                                            str = str & "," & tmpDeliveryResidential
                                                            str = str & "," & tmpDeliveryBusiness
                                                            str = str & "," & tmpDeliveryTotal
                                                            str = str & "," & tmpMedianAge
                                                            str = str & "," & tmpPopulationEstimate
                                                            str = str & "," & tmpGrowth
                                                        End If
                                                    End If
                                                End If
                                            Else
                                                ' Directory-mode rows always use the full column set
                                                ' in header order.
                                                str = str & tmpPostalCode
                                                str = str & "," & tmpZip
                                                str = str & "," & tmpCity
                                                str = str & "," & tmpState
                                                str = str & "," & tmpAreaCode
                                                str = str & "," & tmpCounty
                                                str = str & "," & tmpCountry
                                                str = str & "," & FormatNumber(tmpDist, 2, TriState.True, TriState.False, TriState.False)

                                                If doPopulation Then
                                                    str = str & "," & FormatNumber(tmpDistPopulation, 0, , , TriState.False)
                                                    str = str & "," & tmpWhite
                                                    str = str & "," & tmpBlack
                                                    str = str & "," & tmpHispanic
                                                    str = str & "," & tmpAsian
                                                    str = str & "," & tmpHawaiian
                                                    str = str & "," & tmpIndian
                                                    str = str & "," & tmpOther
                                                    str = str & "," & tmpMale
                                                    str = str & "," & tmpFemale
                                                End If

                                                If doDemographics Then
                                                    str = str & "," & tmpHouseholds
                                                    str = str & "," & tmpPersonsPerHousehold
                                                    str = str & "," & tmpAverageHouseValue
                                                    str = str & "," & tmpIncome
                                                End If
                                                If doBusiness Then
                                                    str = str & "," & tmpBusinessesNumber
                                                    str = str & "," & tmpDeliveryResidential
                                                    str = str & "," & tmpDeliveryBusiness
                                                    str = str & "," & tmpDeliveryTotal
                                                    str = str & "," & tmpMedianAge
                                                    str = str & "," & tmpPopulationEstimate
                                                    str = str & "," & tmpGrowth
                                                End If
                                            End If
                                            ' Every in-range row ends with a line break, whichever
                                            ' branch wrote it.
                                            str = str & vbCrLf
                                        End If
                                    Loop
                                End If
                            Catch exORS As OleDbException
                                ' The failing SQL is included in the status line, so the exact box
                                ' and filters can be checked.
                                Call Me.updateStatus(" [ERROR in US Radius Query] " & radiusSQL, False)
                            Finally
                                ' Closing in Finally releases the connection even after an error.
                                ' The same object is disposed at the start of the next centre row.
                                connRadius.Close()
                            End Try
                        End If

                        ' The CA search draws on the same centre coordinates and box sizes as the
                        ' US search, and its rows follow the US rows in str.
                        If pathCADatabase <> "" Then
                            connRadius = New OleDbConnection(connCAString)
                            ' The aliases give CA rows the same column names as US rows, so the
                            ' reader code below uses the same item names.
                            radiusSQL = "SELECT DISTINCT Latitude, Longitude, PostalCode AS ZipCode, City, Province AS State, AreaCode FROM PostalCodeDatabase WHERE PostalCode <> ''"
                            radiusSQL = radiusSQL & " AND ("
                            radiusSQL = radiusSQL & "Longitude <= (" & Conversion.Str(workingLong) & " + " & Conversion.Str(distLong) & ")"
                            radiusSQL = radiusSQL & " AND "
                            radiusSQL = radiusSQL & "Longitude >= (" & Conversion.Str(workingLong) & " - " & Conversion.Str(distLong) & ")"
                            radiusSQL = radiusSQL & ")"

                            radiusSQL = radiusSQL & " AND ("
                            radiusSQL = radiusSQL & "Latitude <= (" & Conversion.Str(workingLat) & " + " & Conversion.Str(distLat) & ")"
                            radiusSQL = radiusSQL & " AND "
                            radiusSQL = radiusSQL & "Latitude >= (" & Conversion.Str(workingLat) & " - " & Conversion.Str(distLat) & ")"
                            radiusSQL = radiusSQL & ")"
                            radiusSQL = radiusSQL & " AND Longitude <> 0"
                            radiusSQL = radiusSQL & " AND Latitude <> 0"
                            radiusSQL = radiusSQL & " ORDER BY PostalCode ASC"

                            Call Me.updateStatus(" ", False)

                            command = New OleDbCommand(radiusSQL, connRadius)
                            command.CommandType = CommandType.Text
                            command.CommandTimeout = 60
                            Try
                                connRadius.Open()
                                readerRadius = command.ExecuteReader()
                                If readerRadius.HasRows Then
                                    Do While readerRadius.Read()
                                        i = 0
                                        ' zipFound is reset per row here as in the US loop, and
                                        ' duplicate checks share the same run-wide list.
                                        Dim zipFound As Boolean = False
                                        tmpDistLat = readerRadius.Item("Latitude")
                                        tmpDistLong = readerRadius.Item("Longitude")
                                        tmpZip = readerRadius.Item("ZipCode")
                                        tmpCity = readerRadius.Item("City")
                                        tmpState = readerRadius.Item("State")
                                        ' CA rows have no county, and their country column is
                                        ' fixed to "CA".
                                        tmpCounty = ""
                                        tmpCountry = "CA"
                                        tmpAreaCode = readerRadius.Item("AreaCode")
                                        ' The CA table supplies no population, so the written
                                        ' value is 0 whenever population output is on. With it
                                        ' off, the US loop or the initial value has already left
                                        ' it at 0.
                                        If doPopulation Then
                                            tmpDistPopulation = 0
                                        End If
                                        ' The same distance measure and unit as the US search keep
                                        ' both country blocks on one scale.
                                        tmpDist = CDbl(DistanceCalc(workingLat, workingLong, tmpDistLat, tmpDistLong, "M"))
                                        tmpDistExists = False

                                        ' The range test and the counters work exactly as in the
                                        ' US loop.
                                        If (tmpDist >= miles_low And tmpDist <= miles_high) Or tmpDistExists Then
                                            countData = countData + 1
                                            populationInRange = populationInRange + tmpDistPopulation

                                            ' This deduplication is identical to the US loop, so a
                                            ' code in both result sets is written once in single
                                            ' mode.
                                            If exportDedupCode Then
                                                For i = 0 To tmpZIPList.Count - 1
                                                    If tmpZIPList.Item(i) = tmpZip Then
                                                        zipFound = True
                                                        Exit For
                                                    End If
                                                Next
                                                If zipFound = False Then
                                                    tmpZIPList.Add(tmpZip)
                                                End If
                                            End If

                                            ' The CA row layout mirrors the US row layout so
                                            ' columns line up under the shared header.
                                            If exportSingleCode Then
                                                If exportDedupCode And zipFound Then
                                                    'don't add anything
                                                Else
                                                    If exportZIPOnlyCode Then
                                                        str = str & tmpZip
                                                    Else
                                                        str = str & tmpPostalCode
                                                        str = str & "," & tmpZip
                                                        str = str & "," & tmpCity
                                                        str = str & "," & tmpState
                                                        str = str & "," & tmpAreaCode
                                                        str = str & "," & tmpCounty
                                                        str = str & "," & tmpCountry
                                                        str = str & "," & FormatNumber(tmpDist, 2, TriState.True, TriState.False, TriState.False)

                                                        If doPopulation Then
                                                            str = str & "," & FormatNumber(tmpDistPopulation, 0, , , TriState.False)
                                                            ' The nine empty fields stand in for the nine group
                                                            ' columns from White through Female, keeping the row
                                                            ' at the header's width.
                                                            str = str & ","
                                                            str = str & ","
                                                            str = str & ","
                                                            str = str & ","
                                                            str = str & ","
                                                            str = str & ","
                                                            str = str & ","
                                                            str = str & ","
                                                            str = str & ","
                                                        End If

                                                        If doDemographics Then
                                                            ' These four empty fields line up with the four
                                                            ' demographic header columns.
                                                            str = str & ","
                                                            str = str & ","
                                                            str = str & ","
                                                            str = str & ","
                                                        End If
                                                        If doBusiness Then
                                                            ' These seven empty fields line up with the seven
                                                            ' business header columns.
                                                            str = str & ","
                                                            str = str & ","
                                                            str = str & ","
                                                            str = str & ","
                                                            str = str & ","
                                                            str = str & ","
                                                            str = str & ","
                                                        End If
                                                    End If
                                                End If
                                            Else
                                                ' Directory-mode CA rows carry the same blanks as
                                                ' the single-mode branch, so the column count
                                                ' matches the full header.
                                                str = str & tmpPostalCode
                                                str = str & "," & tmpZip
                                                str = str & "," & tmpCity
                                                str = str & "," & tmpState
                                                str = str & "," & tmpAreaCode
                                                str = str & "," & tmpCounty
                                                str = str & "," & tmpCountry
                                                str = str & "," & FormatNumber(tmpDist, 2, TriState.True, TriState.False, TriState.False)
                                                If doPopulation Then
                                                    str = str & "," & FormatNumber(tmpDistPopulation, 0, , , TriState.False)
                                                    str = str & ","
                                                    str = str & ","
                                                    str = str & ","
                                                    str = str & ","
                                                    str = str & ","
                                                    str = str & ","
                                                    str = str & ","
                                                    str = str & ","
                                                    str = str & ","
                                                End If

                                                If doDemographics Then
                                                    str = str & ","
                                                    str = str & ","
                                                    str = str & ","
                                                    str = str & ","
                                                End If
                                                If doBusiness Then
                                                    str = str & ","
                                                    str = str & ","
                                                    str = str & ","
                                                    str = str & ","
                                                    str = str & ","
                                                    str = str & ","
                                                    str = str & ","
                                                End If
                                            End If
                                            ' Each in-range CA row ends its line here, as in the
                                            ' US loop.
                                            str = str & vbCrLf
                                        End If
                                    Loop
                                End If
                            Catch exORS As OleDbException
                                ' Unlike the US message, the failing SQL is not included here.
                                Call Me.updateStatus(" [ERROR in CA Radius Query] ", False)
                            Finally
                                connRadius.Close()
                            End Try
                        End If
                        ' "Done" is reported once both searches for this centre have finished,
                        ' whether or not they raised errors.
                        Call Me.updateStatus(" --> Done", False)

                    Loop
                Else
                    ' The code passed the type check but has no row in its centre table.
                    Call Me.updateStatus(" --> Invalid ZIP Code", False)

                End If
            Catch exSQL As OleDbException
                ' A failed centre lookup skips both radius searches for this code. Headings
                ' already built in str are still written at SkipFor.
                Call Me.updateStatus(" [ERROR Getting Center Point Data. Check database settings.] --> STOP", False)
            Finally
                ' The centre connection is closed whether the lookup succeeded, failed or found
                ' nothing.
                conn.close()
            End Try
' All paths for a code end here, including the early skips.
SkipFor:
            Call Me.updateStatus(vbCrLf, False)

            'log the results in the log and file as they are found along with messages for each zip.
            tmpString = str
            ' Single mode appends every block to the one file created before the loop. Directory
            ' mode uses the current code's file. A skipped code passes empty text, and exportFile
            ' still holds the previous name.
            Call Me.writeData(exportFile, tmpString)
            ' Progress is reported as codes finished out of the total entry count, empty entries
            ' included.
            Call Me.calculateProgress(strZipsList.Length, x + 1, -1, worker)
        Next
        ' The centre command is released once after the loop. Its connections were already closed
        ' in each pass.
        conCMD = Nothing
        Call Me.updateStatus(vbCrLf & "===================================================" & vbCrLf, False)
        Call Me.updateStatus("All Work Completed" & vbCrLf, False)
        ' filename is the range-based name built before the loop. In directory mode the per-code
        ' files created during the loop have different names.
        Call Me.updateStatus("File Name: " & filename & vbCrLf, False)
        Call Me.updateStatus("===================================================" & vbCrLf, False)
        ' The final reset mirrors the call at the start, leaving the progress display at zero
        ' after the run.
        Call Me.calculateProgress(0, 0, 0, worker)
    End Sub

End Class
