' Sets up the distance form and filters a grid of locations by distance from a reference point. On
' load it fills demo sample values when the demo flag is set, sets a default 0 to 50 mile range
' and export options, and reads saved database paths and the export folder from application
' settings. It then calls the US and CA auto-load routines. The shared fields hold paths,
' connection strings and feature flags used across the class. doDistance passes each grid row's
' coordinates to DistanceCalc, which returns a great-circle distance; doDistance then labels rows
' inside the range and hides the rest.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '--------------------------------------------------------------------------
    ' Distance Calculator
    '----------------------------------------------------------------------

    Public Shared connectionString As String = ""
    Public Shared demo As Boolean = False

    Public Shared dbUSType As Integer = 0
    Public Shared dbCAType As Integer = 0



    Public Shared pathUSDatabase As String = ""
    Public Shared pathCADatabase As String = ""

    Public Shared connUSString As String = ""
    Public Shared connCAString As String = ""

    Public Shared mExportDir As String = ""

    Public Shared doPopulation As Boolean = False
    Public Shared doDemographics As Boolean = False
    Public Shared doBusiness As Boolean = False
    Public Shared allowPopulation As Boolean = False
    Public Shared allowDemographics As Boolean = False
    Public Shared allowBusiness As Boolean = False

    'Loads all start up settings for the form
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs first so demo sample values are set before the defaults; when demo is False it
        ' hides the demo label and menu item instead.
        Call Demo_DoDemoFunctions()

        Me.fldMilesLow.Text = "0"
        Me.fldMilesHigh.Text = "50"
        LinkLabel1.Visible = False

        Me.fldmExportSingle.Checked = True
        Me.fldmHeadingsDocument.Checked = True
        Me.fldmHeadingsColumn.Checked = True

        'Load settings
        Try
            Me.KeyPreview = True
            ' Settings are read only when IsSynchronized is True; otherwise the paths and export
            ' folder stay empty strings.
            If My.Settings.IsSynchronized = True Then
                pathUSDatabase = My.Settings.svUSDatabase
                pathCADatabase = My.Settings.svCADatabase

                mExportDir = My.Settings.svExportDir
                fldmExportDir.Text = mExportDir
            End If
        Catch ex As Exception
            ' A failure here only shows a message, and loading goes on to the auto-load calls.
            MessageBox.Show("Error loading saved database path. No action required." & vbCrLf & Err.ToString)
        End Try

        'Loads settings for preloading databases
        Call autoLoadDatabaseUS()
        ' Both auto-load routines run even when settings were not read, so the paths may still be
        ' empty.
        Call autoLoadDatabaseCA()
    End Sub

    'Handles demo versions
    Public Sub Demo_DoDemoFunctions()
        If demo = True Then
            fldZipCode.Text = "29904"
            fldmZipCodes.Text = "29902, 29904, 29914, 29920, 29941"
            dcZip1.Text = "29902"
            dcZip2.Text = "29941"
            dcZips.Text = "29902,29941" & vbCrLf & "29902,29904" & vbCrLf & _
                "29902,29914" & vbCrLf & "29902,29920" & vbCrLf & "29902,29941"

            DemoLabel.Visible = True
            DemoVersionToolStripMenuItem.Visible = True

        Else
            DemoLabel.Visible = False
            DemoVersionToolStripMenuItem.Visible = False
        End If
    End Sub


    'Distance Maps the DataGridView1
    Sub doDistance(ByVal ZipLatitude, ByVal ZipLongitude, ByVal LowMiles, ByVal HighMiles)
        Dim distanceCount As Integer = 0, curLat As Decimal, curLong As Decimal, curDistance As Decimal

        '-------------------------------------------------------------------------------------
        'COMPARE ZIPLATITUDE AND ZIPLONGITUDE TO THE LAT/LONG OF EACH ROW.
        'ROWS WITHIN THE RANGE GET THEIR DISTANCE, ALL OTHER ROWS ARE HIDDEN.
        '-------------------------------------------------------------------------------------
        Dim myRow As DataGridViewRow
        For Each myRow In Me.DataGridView1.Rows
            curLong = CDbl(myRow.Cells("Longitude").Value)
            curLat = CDbl(myRow.Cells("Latitude").Value)
            ' Prefixing "0" to the result's string form leaves the number unchanged, so 12.5
            ' becomes "012.5" and then 12.5. "M" takes the plain miles branch, since only K and N
            ' are converted.
            curDistance = CDbl("0" & DistanceCalc(ZipLatitude, ZipLongitude, curLat, curLong, "M"))

            ' Both bounds are exclusive. With 0 and 50, a row exactly 50 miles away is hidden. A
            ' row at distance 0 (the same point, or any zero coordinate) is hidden too.
            If curDistance > LowMiles And curDistance < HighMiles Then
                distanceCount = distanceCount + 1
                myRow.Cells("Distance").Value = FormatNumber(curDistance, 2)
            Else
                ' If hiding the row throws, the row stays visible and only shows its distance.
                Try
                    myRow.Visible = False
                Catch ex As Exception
                    myRow.Cells("Distance").Value = FormatNumber(curDistance, 2)
                End Try
            End If
        Next
    End Sub


    'Calculates distance given in miles between two points (zipcode centroids)
    Function DistanceCalc(ByVal Lat1, ByVal Lon1, ByVal Lat2, ByVal Lon2, ByVal UnitFlag)
        Dim Pi = 3.141592653589
        Dim d, La1, La2, Lo1, Lo2, Temp1, Temp2
        ' A non-numeric Lat1 returns 0, which doDistance treats as outside any range whose low
        ' bound is 0 or more.
        If Not IsNumeric(Lat1) Then
            DistanceCalc = 0
        ElseIf Lat1 = 0 Or Lon1 = 0 Or Lat2 = 0 Or Lon2 = 0 Then
            DistanceCalc = 0
        ElseIf Lat1 = Lat2 And Lon1 = Lon2 Then
            DistanceCalc = 0
        Else
            La1 = (Lat1 * Pi) / 180
            Lo1 = (Lon1 * Pi) / 180
            La2 = (Lat2 * Pi) / 180
            Lo2 = (Lon2 * Pi) / 180

            Temp1 = System.Math.Abs(Lo1 - Lo2)
            ' Temp2 is the cosine of the central angle, from the spherical law of cosines.
            Temp2 = Math.Sin(La1) * Math.Sin(La2) + Math.Cos(La1) * Math.Cos(La2) * Math.Cos(Temp1)
            ' Atan(-x/Sqrt(1-x²)) plus 2*Atan(1), which is π/2, equals Acos(x). For x=0 this gives
            ' 1.5708 radians, and times 3958.754 that is about 6218 miles.
            d = Math.Atan(-Temp2 / Math.Sqrt(-Temp2 * Temp2 + 1)) + 2 * Math.Atan(1)
            DistanceCalc = d * 3958.754

            ' Joining with "" turns Nothing into an empty string before UCase. Any flag other than
            ' K or N returns miles.
            If UCase("" & UnitFlag) = "K" Then
                'CONVERT TO KILOMETERS IF THAT FLAG IS PASSED
                Return CDbl(DistanceCalc * 1.609344)
            ElseIf UCase("" & UnitFlag) = "N" Then
                'CONVERT TO NAUTICAL MILES IF THAT FLAG IS PASSED
                Return CDbl(DistanceCalc * 0.8684)
            Else
                Return CDbl(DistanceCalc)
            End If
        End If
    End Function

End Class
