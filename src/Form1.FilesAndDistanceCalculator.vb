' Part of Form1: small text-file and letter helpers, the handlers that keep the population,
' demographics and business flags and their controls in step, and a ZIP/postal distance
' calculator. For each pair of codes, a latitude and longitude are read from the US or Canadian
' OleDb database, passed to DistanceCalc for miles and kilometres, and the rounded results are
' bound to DataGridView2 by ShowDistances. The single-pair handler assigns connUSString and
' connCAString, and DistanceLookup, used by the multi-pair handler, reads them. The copy button
' puts the grid's selection on the clipboard with header text, because ShowDistances turns that
' mode on.
Imports System.IO
Imports System.Data.OleDb

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' True only for a single letter A to Z in either case, because the value is upper-cased first:
    ''' "q" becomes "Q" and matches, while "5" or "ab" reach Case Else and give False.
    ''' </summary>
    Function isChar(theChar)
        theChar = UCase(theChar)
        Select Case theChar
            Case "A", "B", "C", "D", "E"
                Return True
            Case "F", "G", "H", "I", "J"
                Return True
            Case "K", "L", "M", "N", "O"
                Return True
            Case "P", "Q", "R", "S", "T"
                Return True
            Case "U", "V", "W", "X", "Y"
                Return True
            Case "Z"
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Appends data to the file as ASCII, one byte at a time, and returns True once the stream is
    ''' closed.
    ''' </summary>
    Function writeDataNew(ByVal filepath, ByVal data)
        Dim stream As FileStream
        Try
            Dim enc As System.Text.Encoding = System.Text.Encoding.ASCII
            Dim intLength As Integer = enc.GetBytes(data).Length
            Dim aByte(intLength) As Byte
            ' Replaces the array declared above, so aByte holds exactly intLength bytes and the
            ' loop's upper bound matches it.
            aByte = enc.GetBytes(data)
            ' FileMode.Append creates the file when it does not exist and positions writes at its
            ' end.
            stream = New FileStream(filepath, FileMode.Append)
            For n As Long = 0 To intLength - 1

                stream.WriteByte(aByte(n))
            Next
            stream.Close()
        Catch ex As IOException
            ' Only an IOException is turned into False, and any other exception type reaches the
            ' caller.
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Appends data plus a newline as UTF-8 bytes. It returns True whenever it finishes, and a
    ''' failure to open or write the file is left to the caller as an exception.
    ''' </summary>
    Function writeData(ByVal filepath, ByVal data)
        data = data & vbNewLine
        Dim stream As New FileStream(filepath, FileMode.Append)
        Dim utf8 As New System.Text.UTF8Encoding()
        Dim formatdata() As Byte = utf8.GetBytes(data)
        stream.Write(formatdata, 0, formatdata.Length)
        stream.Close()

        Return True
    End Function


    Function FileExists(ByVal FileFullPath As String) As Boolean
        ' The empty-path check keeps an empty string away from the FileInfo constructor, which
        ' throws ArgumentException for one.
        If FileFullPath <> "" Then
            Dim fi As New System.IO.FileInfo(FileFullPath)
            Return fi.Exists
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Callers must pass a non-empty path, since the DirectoryInfo constructor throws on an empty
    ''' one.
    ''' </summary>
    Function FolderExists(ByVal FolderPath As String) As Boolean
        Dim dirInfo As New System.IO.DirectoryInfo(FolderPath)
        Return dirInfo.Exists

    End Function
#Region "Various Sub Routines"
    ''' <summary>
    ''' This box and cbShowPopulation2 write the same doPopulation flag, so whichever changed last
    ''' decides it. The boxes themselves are not kept in sync.
    ''' </summary>
    Private Sub cbShowPopulation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbShowPopulation.CheckedChanged
        If cbShowPopulation.Checked Then
            doPopulation = True
        Else
            doPopulation = False
        End If

    End Sub

    ''' <summary>
    ''' Shares doDemographics with cbShowDemographics2, and the last change wins.
    ''' </summary>
    Private Sub cbShowDemographics_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbShowDemographics.CheckedChanged
        If cbShowDemographics.Checked Then
            doDemographics = True
        Else
            doDemographics = False
        End If
    End Sub

    ''' <summary>
    ''' Shares doBusiness with cbShowBusiness2, and the last change wins.
    ''' </summary>
    Private Sub cbShowBusiness_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbShowBusiness.CheckedChanged
        If cbShowBusiness.Checked Then
            doBusiness = True
        Else
            doBusiness = False
        End If
    End Sub

    Private Sub cbShowPopulation2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbShowPopulation2.CheckedChanged
        If cbShowPopulation2.Checked Then
            doPopulation = True
        Else
            doPopulation = False
        End If

    End Sub

    Private Sub cbShowDemographics2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbShowDemographics2.CheckedChanged
        If cbShowDemographics2.Checked Then
            doDemographics = True
        Else
            doDemographics = False
        End If

    End Sub

    Private Sub cbShowBusiness2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbShowBusiness2.CheckedChanged
        If cbShowBusiness2.Checked Then
            doBusiness = True
        Else
            doBusiness = False
        End If

    End Sub

    ''' <summary>
    ''' Enables or disables both copies of each checkbox from the allow flags, and the population
    ''' flag also gates the low and high population fields. Checked states and the do flags are left
    ''' as they are, so a disabled box keeps its last value.
    ''' </summary>
    Private Sub cbShow()
        Select Case (allowPopulation)
            Case True
                cbShowPopulation.Enabled = True
                cbShowPopulation2.Enabled = True
                fldmPopulationLow.Enabled = True
                fldmPopulationHigh.Enabled = True

            Case Else
                cbShowPopulation.Enabled = False
                cbShowPopulation2.Enabled = False
                fldmPopulationLow.Enabled = False
                fldmPopulationHigh.Enabled = False
        End Select

        Select Case (allowDemographics)
            Case True
                cbShowDemographics.Enabled = True
                cbShowDemographics2.Enabled = True

            Case Else
                cbShowDemographics.Enabled = False
                cbShowDemographics2.Enabled = False
        End Select

        Select Case (allowBusiness)
            Case True
                cbShowBusiness.Enabled = True
                cbShowBusiness2.Enabled = True

            Case Else
                cbShowBusiness.Enabled = False
                cbShowBusiness2.Enabled = False
        End Select
    End Sub

#End Region

    Private Sub btnDistanceCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDistanceCopy.Click
        If DataGridView2.HasChildren Then
            ' With no cell selected, nothing is done here, GetClipboardContent returns Nothing,
            ' and the clipboard is left unchanged.
            If DataGridView2.SelectedCells.Count = 0 Then
            ElseIf DataGridView2.SelectedCells.Count = 1 Then
                ' A single selected cell is widened to the whole table, so one click followed by
                ' Copy copies every row.
                DataGridView2.Focus()
                DataGridView2.SelectAll()
            Else
                DataGridView2.Focus()
            End If
        End If
        ' What the grid's own Ctrl+C copies: the selected cells, with the header text because of the
        ' ClipboardCopyMode set when results are shown.
        Dim content As DataObject = DataGridView2.GetClipboardContent()
        If content IsNot Nothing Then Clipboard.SetDataObject(content)
    End Sub

    ''' <summary>
    ''' Checks run in order: From code, To code, then the US database path when either code is US,
    ''' then the Canadian path when either is CA. Only the first failing check is reported.
    ''' </summary>
    Private Sub btnDistanceSingle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDistanceSingle.Click
        Dim zipCode1 As String = dcZip1.Text
        Dim zipCode2 As String = dcZip2.Text
        Dim countryType1 As String = PostalCodeType(zipCode1)
        Dim countryType2 As String = PostalCodeType(zipCode2)

        If Not isValidPostalCode(zipCode1) Then
            MessageBox.Show("Missing From ZIP Code.")
        ElseIf Not isValidPostalCode(zipCode2) Then
            MessageBox.Show("Missing To ZIP Code.")
        ElseIf (countryType1 = "US" Or countryType2 = "US") And pathUSDatabase = "" Then
            MessageBox.Show("Cannot lookup US ZIP Codes. No US Database has been set. Please review your database settings.")
        ElseIf (countryType1 = "CA" Or countryType2 = "CA") And pathCADatabase = "" Then
            MessageBox.Show("Cannot lookup Canadian Postal Codes. No Canadian Database has been set. Please review your database settings.")
        Else
            ' Both connection strings are built and kept in fields even when one path is empty,
            ' and DistanceLookup later reuses them.
            connUSString = (NewDatabaseSetConnectionString(pathUSDatabase))
            Dim connUS As New OleDbConnection(connUSString)

            connCAString = (NewDatabaseSetConnectionString(pathCADatabase))
            Dim connCA As New OleDbConnection(connCAString)

            Dim strSQL As String = ""
            Dim tableName As String

            ' dbUSType picks the US table: 3 gives the deluxe business table, 2 the deluxe table,
            ' and any other value the standard one. Canadian codes always use PostalCodeDatabase.
            If dbUSType = 3 Then
                tableName = "ZipCodeDatabase_DELUXE_BUSINESS"
            ElseIf dbUSType = 2 Then
                tableName = "ZipCodeDatabase_DELUXE"
            Else
                tableName = "ZipCodeDatabase_STANDARD"
            End If

            Dim dbLatitude1 As Decimal
            Dim dbLongitude1 As Decimal
            Dim dbLatitude2 As Decimal
            Dim dbLongitude2 As Decimal
            Dim dbConnection As Object

            ' Any type other than "CA" is looked up in the US table.
            If countryType1 = "CA" Then
                strSQL = "SELECT TOP 1 * FROM PostalCodeDatabase WHERE PostalCode = ?"
                dbConnection = connCA
            Else
                strSQL = "SELECT TOP 1 * FROM " & tableName & " WHERE ZipCode = ?"
                dbConnection = connUS
            End If

            Dim dbCmd As New OleDbCommand(strSQL, dbConnection)
            dbCmd.CommandType = CommandType.Text ' Set the type of the query 
            ' OleDb binds parameters by position to the ? marker, so the name "@Code" is not what
            ' matches it.
            dbCmd.Parameters.AddWithValue("@Code", zipCode1)
            Dim dbReader As OleDbDataReader
            Try
                dbConnection.Open()  'Open the connection
                dbReader = dbCmd.ExecuteReader
                If dbReader.HasRows Then
                    ' With TOP 1 this loop reads at most one row.
                    Do While dbReader.Read()  'loop thru the records
                        dbLatitude1 = CDbl(dbReader("Latitude"))
                        dbLongitude1 = CDbl(dbReader("Longitude"))
                    Loop
                Else
                    MessageBox.Show("From ZIP Code is Invalid.")
                    ' Returning inside Try still runs the Finally block, so the connection is
                    ' closed.
                    Return
                End If
            Catch ex As OleDb.OleDbException
                MessageBox.Show("Error getting From ZIP Code data from the database. Stopping.")
                Return
            Finally
                dbConnection.close()
            End Try

            If countryType2 = "CA" Then
                strSQL = "SELECT TOP 1 * FROM PostalCodeDatabase WHERE PostalCode = ?"
                dbConnection = connCA
            Else
                strSQL = "SELECT TOP 1 * FROM " & tableName & " WHERE ZipCode = ?"
                dbConnection = connUS
            End If

            dbCmd = New OleDbCommand(strSQL, dbConnection)
            dbCmd.CommandType = CommandType.Text ' Set the type of the query 
            dbCmd.Parameters.AddWithValue("@Code", zipCode2)
            Try
                dbConnection.Open()  'Open the connection
                dbReader = dbCmd.ExecuteReader
                If dbReader.HasRows Then
                    Do While dbReader.Read()  'loop thru the records
                        dbLatitude2 = CDbl(dbReader("Latitude"))
                        dbLongitude2 = CDbl(dbReader("Longitude"))
                    Loop
                Else
                    MessageBox.Show("To ZIP Code is Invalid.")
                    Return
                End If
            Catch ex As OleDb.OleDbException
                MessageBox.Show("Error getting To ZIP Code data from the database. Stopping.")
                Return
            Finally
                dbConnection.close()
            End Try

            ' Both distances are rounded to two decimals, and the text is then converted to
            ' Decimal, in the column order below.
            Dim distanceMiles As Decimal = FormatNumber(CDbl(DistanceCalc(dbLatitude1, dbLongitude1, dbLatitude2, dbLongitude2, "M")), 2, TriState.False, TriState.False)
            ' Kilometres keep the leading digit and group thousands, so 1234.567 becomes
            ' "1,234.57", which the conversion to Decimal reads back as 1234.57 when the culture's
            ' group separator is a comma. Miles drop the leading zero, so 0.456 becomes ".46" and
            ' then 0.46.
            Dim distanceKm As Decimal = FormatNumber(CDbl(DistanceCalc(dbLatitude1, dbLongitude1, dbLatitude2, dbLongitude2, "K")), 2, TriState.True, TriState.True, TriState.True)

            ' A single pair is shown as a one-row table.
            ShowDistances({New Object() {zipCode1, zipCode2, distanceMiles, distanceKm}})
        End If
    End Sub

    ''' <summary>
    ''' Shows one row per pair in DataGridView2: From ZIP, To ZIP, Distance (Miles) and Distance (Km).
    ''' </summary>
    Private Sub ShowDistances(ByVal rows As IEnumerable(Of Object()))
        ' Header text is included on copy, which the copy button relies on.
        DataGridView2.ClipboardCopyMode =
    DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Dim List As New DataTable("ZIPCodes")
        ' These column names are also used to set the widths below, so a rename must be made in
        ' both places.
        List.Columns.Add("From ZIP", Type.GetType("System.String"))
        List.Columns.Add("To ZIP", Type.GetType("System.String"))
        List.Columns.Add("Distance (Miles)", Type.GetType("System.Decimal"))
        List.Columns.Add("Distance (Km)", Type.GetType("System.Decimal"))

        For Each row As Object() In rows
            ' Each row must hold four values in column order: two code strings, then miles and
            ' kilometres as Decimal. An empty list gives a grid with headers only.
            List.Rows.Add(row)
        Next
        ' Binding a new table replaces the previous result.
        Dim bs As New BindingSource
        bs.DataSource = List
        DataGridView2.DataSource = bs

        ' The grid generates its columns from the bound table, so they are found by the table's
        ' column names.
        DataGridView2.Columns("From ZIP").Width = 80
        DataGridView2.Columns("To ZIP").Width = 80
        DataGridView2.Columns("Distance (Miles)").Width = 135
        DataGridView2.Columns("Distance (Km)").Width = 135

        DataGridView2.Update()
    End Sub

    Private Sub btnDistanceMulti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDistanceMulti.Click
        Dim tableName As String
        If dbUSType = 3 Then
            tableName = "ZipCodeDatabase_DELUXE_BUSINESS"
        ElseIf dbUSType = 2 Then
            tableName = "ZipCodeDatabase_DELUXE"
        Else
            tableName = "ZipCodeDatabase_STANDARD"
        End If

        Dim rows As New List(Of Object())
        ' All four variables are Decimal. They are reused from line to line, but a row is added
        ' only when both lookups succeed, so a stale value from an earlier line never reaches a
        ' result.
        Dim dbLatitude1, dbLongitude1, dbLatitude2, dbLongitude2 As Decimal
        ' One pair a line, "from,to". The demo fills the box with CRLF, a typed Enter may give LF.
        Try
            ' Converting CRLF to LF before splitting lets both line endings work: "a,b" CRLF "c,d"
            ' yields two lines.
            For Each line As String In Split(Replace(dcZips.Text, vbCrLf, vbLf), vbLf)
                ' Appending a comma guarantees at least two parts, so a line "12345" gives an
                ' empty To code and the "Missing To" message instead of an index error.
                Dim zipCodes() As String = Split(line & ",", ",")
                Dim zipCode1 As String = Trim(zipCodes(0))
                Dim zipCode2 As String = Trim(zipCodes(1))
                ' Blank lines, including the one after a final newline, are skipped silently.
                If Trim(line) = "" Then
                ElseIf Not isValidPostalCode(zipCode1) Then
                    MessageBox.Show("Missing From ZIP Code: " & line)
                ElseIf Not isValidPostalCode(zipCode2) Then
                    MessageBox.Show("Missing To ZIP Code: " & line)
                ElseIf (PostalCodeType(zipCode1) = "US" Or PostalCodeType(zipCode2) = "US") And pathUSDatabase = "" Then
                    MessageBox.Show("Cannot lookup US ZIP Codes. No US Database has been set. Please review your database settings.")
                    ' Stops reading further lines, but the rows collected so far are still shown.
                    Exit For
                ElseIf (PostalCodeType(zipCode1) = "CA" Or PostalCodeType(zipCode2) = "CA") And pathCADatabase = "" Then
                    MessageBox.Show("Cannot lookup Canadian Postal Codes. No Canadian Database has been set. Please review your database settings.")
                    Exit For
                ElseIf Not DistanceLookup(zipCode1, tableName, dbLatitude1, dbLongitude1) Then
                    ' An unknown code shows a message and moves on to the next line.
                    MessageBox.Show("From ZIP Code is Invalid: " & line)
                ElseIf Not DistanceLookup(zipCode2, tableName, dbLatitude2, dbLongitude2) Then
                    MessageBox.Show("To ZIP Code is Invalid: " & line)
                Else
                    ' Rounded as the Single Distance Calculator rounds them.
                    rows.Add(New Object() {zipCode1, zipCode2,
                        CDec(FormatNumber(CDbl(DistanceCalc(dbLatitude1, dbLongitude1, dbLatitude2, dbLongitude2, "M")), 2, TriState.False, TriState.False)),
                        CDec(FormatNumber(CDbl(DistanceCalc(dbLatitude1, dbLongitude1, dbLatitude2, dbLongitude2, "K")), 2, TriState.True, TriState.True, TriState.True))})
                End If
            Next
        Catch ex As OleDb.OleDbException
            ' A database error throws away the rows collected so far and leaves the grid
            ' unchanged.
            MessageBox.Show("Error getting ZIP Code data from the database. Stopping.")
            Return
        End Try
        ShowDistances(rows)
    End Sub

    ''' <summary>
    ''' Reads a code's latitude and longitude from its country's database. False when it is not there.
    ''' </summary>
    Private Function DistanceLookup(ByVal zipCode As String, ByVal tableName As String, ByRef latitude As Decimal, ByRef longitude As Decimal) As Boolean
        ' Starts with the US connection and table, then switches both to Canadian when the code is
        ' CA, in which case tableName is not used.
        Dim dbConnection As New OleDbConnection(connUSString)
        Dim strSQL As String = "SELECT TOP 1 Latitude, Longitude FROM " & tableName & " WHERE ZipCode = ?"
        If PostalCodeType(zipCode) = "CA" Then
            dbConnection = New OleDbConnection(connCAString)
            strSQL = "SELECT TOP 1 Latitude, Longitude FROM PostalCodeDatabase WHERE PostalCode = ?"
        End If
        Dim dbCmd As New OleDbCommand(strSQL, dbConnection)
        dbCmd.Parameters.AddWithValue("@Code", zipCode)
        Try
            dbConnection.Open()
            Dim dbReader As OleDbDataReader = dbCmd.ExecuteReader
            ' Read is False when no row matches, so the function returns False and leaves latitude
            ' and longitude untouched.
            DistanceLookup = dbReader.Read()
            If DistanceLookup Then
                ' The value is read as Double and then stored into the Decimal ByRef argument.
                latitude = CDbl(dbReader("Latitude"))
                longitude = CDbl(dbReader("Longitude"))
            End If
            dbReader.Close()
        Finally
            ' With no Catch here, an OleDbException reaches the caller's handler after the
            ' connection is closed.
            dbConnection.Close()
        End Try
    End Function

End Class
