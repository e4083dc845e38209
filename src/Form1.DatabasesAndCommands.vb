' Lets the user pick US and Canadian Access databases, opens them automatically at startup and
' reads their tier from the file name, then runs the searches, copies, exports and menu commands
' on the main form. autoLoadDatabaseUS and autoLoadDatabaseCA share one pattern. Take the stored
' path, or failing that the first known file name found in the startup folder. Set the tier from
' keywords in that path. Build the Jet connection string and show the path. The browse buttons and
' btnSaveSettings store a path in the shared path fields and then call the matching loader, so the
' loader always reads the newest path. The multi-export button only checks the form's inputs and
' starts BackgroundWorkerMultiple. Progress comes back through calculateProgress and
' ProgressChanged, and status text reaches the UI thread through SetText.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ' a group of variables that are super global

    ' START ///////////////   BACKGROUND WORKER
    Private Sub BackgroundWorkerMultiple_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorkerMultiple.ProgressChanged
        ' ProgressChanged is raised on the thread that started the worker, so the bar can be set
        ' directly. calculateProgress sends 100 once onStep reaches totalSteps.
        ProgressBar1.Value = e.ProgressPercentage
    End Sub
    Private Sub BackgroundWorkerMultiple_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorkerMultiple.RunWorkerCompleted
        ' this is done when the SQL is finished executing
    End Sub
    ' END //////////////   BACKGROUND WORKER

    Private Function autoLoadDatabaseUS()
        ' Returns True on every path, even when no database is found. Any error while reading the
        ' tier is shown, and the method still goes on to build the connection string.
        Try
            ' With a stored path, the tier comes from the first keyword found, checked without
            ' case in the order BUSINESS, DELUXE, STANDARD, TRIAL. For "...DELUXE-BUSINESS.mdb",
            ' BUSINESS is checked first, so dbUSType becomes 3. If no keyword matches, dbUSType
            ' and the allow flags keep their old values.
            If pathUSDatabase <> "" Then
                ' If the stored file is missing, the tier is left as it is. The connection string
                ' below is still built from this path.
                If FileExists(pathUSDatabase) = True Then
                    ' string exists, file exists on disk, open DB
                    If InStr(pathUSDatabase, "BUSINESS", CompareMethod.Text) Then
                        ' The tiers map to features as follows: 3 enables population, demographics
                        ' and business, 2 enables population and demographics, and 1 enables none.
                        ' demo ends False for all three.
                        dbUSType = 3
                        demo = True
                        allowPopulation = True
                        allowDemographics = True
                        allowBusiness = True
                        demo = False
                    ElseIf InStr(pathUSDatabase, "DELUXE", CompareMethod.Text) Then
                        dbUSType = 2
                        demo = True
                        allowPopulation = True
                        allowDemographics = True
                        allowBusiness = False
                        demo = False
                    ElseIf InStr(pathUSDatabase, "STANDARD", CompareMethod.Text) Then
                        dbUSType = 1
                        demo = True
                        allowPopulation = False
                        allowDemographics = False
                        allowBusiness = False
                        demo = False
                    ElseIf InStr(pathUSDatabase, "TRIAL", CompareMethod.Text) Then
                        ' TRIAL gets the same type and flags as BUSINESS, but demo stays True.
                        dbUSType = 3
                        allowPopulation = True
                        allowDemographics = True
                        allowBusiness = True
                        demo = True
                    End If

                Else

                End If
            Else
                ' no path stored, check to see if a database has been installed prior
                If FileExists(Application.StartupPath + "\zip-codes-database-DELUXE-BUSINESS.mdb") = True Then
                    ' With no stored path, the startup folder is searched for the known file names
                    ' in a fixed order, and the first one found wins. A BUSINESS install is
                    ' therefore chosen over DELUXE, STANDARD or TRIAL when several are present.
                    pathUSDatabase = (Application.StartupPath + "\zip-codes-database-DELUXE-BUSINESS.mdb")
                    dbUSType = 3
                    allowPopulation = True
                    allowDemographics = True
                    allowBusiness = True
                    demo = False
                    Try
                        ' The found path is written to settings only when IsSynchronized reports
                        ' True. Any failure while saving is swallowed, so a settings error never
                        ' stops the database from loading.
                        If My.Settings.IsSynchronized = True Then
                            My.Settings.svUSDatabase = pathUSDatabase
                            My.Settings.Save()
                        End If
                    Catch ex As Exception

                    End Try
                ElseIf FileExists(Application.StartupPath + "\zip-codes-database-DELUXE.mdb") = True Then
                    pathUSDatabase = (Application.StartupPath + "\zip-codes-database-DELUXE.mdb")
                    dbUSType = 2
                    allowPopulation = True
                    allowDemographics = True
                    allowBusiness = False
                    demo = False
                    Try
                        If My.Settings.IsSynchronized = True Then
                            My.Settings.svUSDatabase = pathUSDatabase
                            My.Settings.Save()
                        End If
                    Catch ex As Exception

                    End Try
                ElseIf FileExists(Application.StartupPath + "\zip-codes-database-STANDARD.mdb") = True Then
                    pathUSDatabase = (Application.StartupPath + "\zip-codes-database-STANDARD.mdb")
                    dbUSType = 1
                    allowPopulation = False
                    allowDemographics = False
                    allowBusiness = False
                    demo = False
                    Try
                        If My.Settings.IsSynchronized = True Then
                            My.Settings.svUSDatabase = pathUSDatabase
                            My.Settings.Save()
                        End If
                    Catch ex As Exception

                    End Try
                ElseIf FileExists(Application.StartupPath + "\zip-codes-database-TRIAL.mdb") = True Then
                    pathUSDatabase = (Application.StartupPath + "\zip-codes-database-TRIAL.mdb")
                    dbUSType = 3
                    allowPopulation = True
                    allowDemographics = True
                    allowBusiness = True
                    demo = True
                    Try
                        If My.Settings.IsSynchronized = True Then
                            My.Settings.svUSDatabase = pathUSDatabase
                            My.Settings.Save()
                        End If
                    Catch ex As Exception

                    End Try
                Else

                End If

            End If
        Catch ex As Exception
            ' The error is only shown. The code after this Try still runs with whatever the path
            ' and tier were set to.
            MessageBox.Show("There has been an error connecting to the database." & vbCrLf & ex.Message)
        End Try

        ' An empty path leaves connUSString and the text box unchanged from any earlier load.
        If pathUSDatabase = "" Then

        Else
            connUSString = NewDatabaseSetConnectionString(pathUSDatabase)
            txtUSDatabase.Text = pathUSDatabase
        End If

        ' doPopulation is only read here. The two population range fields on the multi-export tab
        ' follow it.
        If doPopulation = True Then
            fldmPopulationLow.Enabled = True
            fldmPopulationHigh.Enabled = True
        Else
            fldmPopulationLow.Enabled = False
            fldmPopulationHigh.Enabled = False
        End If
        ' These two calls run every time, including when no database was found.
        cbShow()
        Demo_DoDemoFunctions()
        Return True
    End Function
    ''' <summary>
    ''' Mirrors autoLoadDatabaseUS for the Canadian database, but it only sets dbCAType. It has no
    ''' feature flags, no demo handling, no TRIAL name and no follow-up calls. Errors are swallowed
    ''' without a message.
    ''' </summary>
    Private Function autoLoadDatabaseCA()
        Try
            If pathCADatabase <> "" Then
                If FileExists(pathCADatabase) = True Then
                    ' string exists, file exists on disk, open DB
                    If InStr(pathCADatabase, "BUSINESS", CompareMethod.Text) Then
                        dbCAType = 3

                    ElseIf InStr(pathCADatabase, "DELUXE", CompareMethod.Text) Then
                        dbCAType = 2

                    ElseIf InStr(pathCADatabase, "STANDARD", CompareMethod.Text) Then
                        dbCAType = 1

                    End If

                Else

                End If
            Else
                ' no path stored, check to see if a database has been installed prior
                If FileExists(Application.StartupPath + "\canada-postal-code-database-BUSINESS.mdb") = True Then
                    pathCADatabase = (Application.StartupPath + "\canada-postal-code-database-BUSINESS.mdb")
                    dbCAType = 3
                    Try
                        If My.Settings.IsSynchronized = True Then
                            My.Settings.svCADatabase = pathCADatabase
                            My.Settings.Save()
                        End If
                    Catch ex As Exception

                    End Try
                ElseIf FileExists(Application.StartupPath + "\canada-postal-code-database-DELUXE.mdb") = True Then
                    pathCADatabase = (Application.StartupPath + "\canada-postal-code-database-DELUXE.mdb")
                    dbCAType = 2
                    Try
                        If My.Settings.IsSynchronized = True Then
                            My.Settings.svCADatabase = pathCADatabase
                            My.Settings.Save()
                        End If
                    Catch ex As Exception

                    End Try

                ElseIf FileExists(Application.StartupPath + "\canada-postal-code-database-STANDARD.mdb") = True Then
                    pathCADatabase = (Application.StartupPath + "\canada-postal-code-database-STANDARD.mdb")
                    dbCAType = 1
                    Try
                        If My.Settings.IsSynchronized = True Then
                            My.Settings.svCADatabase = pathCADatabase
                            My.Settings.Save()
                        End If
                    Catch ex As Exception

                    End Try
                Else

                End If

            End If
        Catch ex As Exception

        End Try
        If pathCADatabase = "" Then

        Else
            connCAString = NewDatabaseSetConnectionString(pathCADatabase)
            txtCADatabase.Text = pathCADatabase
        End If
        Return True
    End Function

    ''' <summary>
    ''' Uses the Jet 4.0 OLE DB provider for .mdb files and appends the path unquoted. For example,
    ''' "C:\data\x.mdb" gives "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=C:\data\x.mdb".
    ''' </summary>
    Private Function NewDatabaseSetConnectionString(ByVal path)
        Return ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & path)
    End Function

    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        SingleSearchWork()
    End Sub

    Private Sub btnCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        CopyDataGrid()
    End Sub

    ''' <summary>
    ''' Any existing .mdb can be chosen. The path is assigned to settings here but not saved.
    ''' autoLoadDatabaseUS then reads the tier from keywords in the chosen name.
    ''' </summary>
    Private Sub btnUSDatabase_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUSDatabase.Click
        Try
            Try
                OpenFileDialog1.SupportMultiDottedExtensions = True
                OpenFileDialog1.Title = "Open Database"
                ' Clearing FileName stops the dialog from opening with the previous choice already
                ' filled in.
                OpenFileDialog1.FileName = ""
                OpenFileDialog1.Filter = "Access Database (*.mdb)|*.mdb"
                OpenFileDialog1.DefaultExt = ".mdb"
                OpenFileDialog1.AddExtension = True
                Dim result As DialogResult
                Dim searchvalue As String

                result = OpenFileDialog1.ShowDialog()
                If result = DialogResult.OK Then
                    searchvalue = OpenFileDialog1.FileName
                    ' The file is checked again after the dialog, so a name typed by hand that
                    ' does not exist is rejected before it replaces pathUSDatabase.
                    If FileExists(searchvalue) = False Then
                        MessageBox.Show("Invalid Path to Database")
                    Else
                        pathUSDatabase = searchvalue

                        My.Settings.svUSDatabase = pathUSDatabase

                        autoLoadDatabaseUS()


                    End If

                End If
            Catch ex As Exception
                MessageBox.Show("Could not connect to file: " & ex.Message)
            End Try
        Finally
        End Try
        ' This runs even when the dialog is cancelled. After a successful pick it runs a second
        ' time, because autoLoadDatabaseUS also calls it.
        Demo_DoDemoFunctions()
    End Sub

    ''' <summary>
    ''' The Canadian counterpart of btnUSDatabase_Click. It sets pathCADatabase and calls
    ''' autoLoadDatabaseCA, with no demo call afterwards.
    ''' </summary>
    Private Sub btnCADatabase_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCADatabase.Click
        Try
            Try
                OpenFileDialog1.SupportMultiDottedExtensions = True
                OpenFileDialog1.Title = "Open Database"
                OpenFileDialog1.FileName = ""
                OpenFileDialog1.Filter = "Access Database (*.mdb)|*.mdb"
                OpenFileDialog1.DefaultExt = ".mdb"
                OpenFileDialog1.AddExtension = True
                Dim result As DialogResult
                Dim searchvalue As String

                result = OpenFileDialog1.ShowDialog()
                If result = DialogResult.OK Then
                    searchvalue = OpenFileDialog1.FileName
                    If FileExists(searchvalue) = False Then
                        MessageBox.Show("Invalid Path to Database")
                    Else
                        pathCADatabase = searchvalue

                        My.Settings.svCADatabase = pathCADatabase

                        autoLoadDatabaseCA()


                    End If

                End If
            Catch ex As Exception
                MessageBox.Show("Could not connect to file: " & ex.Message)
            End Try
        Finally
        End Try

    End Sub

    ' START ///////////////   MULTI-EXPORT TOOL
    Private Sub btnmBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnmBrowse.Click

        ' Create a new instance of the FolderBrowserDialog class and set its
        ' description and RootFolder properties.
        Dim fbdSelectFolder As New System.Windows.Forms.FolderBrowserDialog()
        fbdSelectFolder.Description = "Please select a folder for the export data."
        ' No new folders can be made from the dialog, so only an existing folder can be chosen.
        ' btnmGenerate_Click still checks that the folder exists, because the text box can be
        ' edited by hand.
        fbdSelectFolder.ShowNewFolderButton = False
        fbdSelectFolder.RootFolder = System.Environment.SpecialFolder.Desktop

        ' Display the top level of the file system, including the Desktop for 
        ' the current user. 
        fbdSelectFolder.SelectedPath = My.Computer.FileSystem.SpecialDirectories.Desktop

        ' Display the FolderBrowserDialog. Do not proceed with any code in the 
        ' following code block if the DialogResult was not "OK".
        If fbdSelectFolder.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' The SelectedPath property returns the selected folder.
            fldmExportDir.Text = fbdSelectFolder.SelectedPath
        End If

    End Sub

    ''' <summary>
    ''' Checks the multi-export inputs and starts BackgroundWorkerMultiple. None of these locals are
    ''' passed to RunWorkerAsync. The only change that leaves this method is the trailing backslash
    ''' written back to fldmExportDir.Text.
    ''' </summary>
    Private Sub btnmGenerate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnmGenerate.Click
        Dim tempLow As Object = fldmMilesLow.Text
        Dim tempHigh As Object = fldmMilesHigh.Text
        Dim tempZipCodes As Object = fldmZipCodes.Text
        Dim tempExportDir As Object
        Dim tempExportSingle As Object
        Dim tempExportMultiple As Object
        If fldmExportSingle.Checked = True Then
            tempExportSingle = True
            tempExportMultiple = False
        Else
            tempExportSingle = False
            tempExportMultiple = True
        End If

        Dim tempDedup As Object
        If fldmDedup.Checked = True Then
            tempDedup = True
        Else
            tempDedup = False
        End If
        Dim tempZipOnly As Object
        If fldmZIPOnly.Checked = True Then
            tempZipOnly = True
        Else
            tempZipOnly = False
        End If
        Dim tempPopulationHigh As Integer
        Dim tempPopulationLow As Integer
        ' Population text that is not numeric becomes -1. Numeric text is converted to Integer, so
        ' "12.5" becomes 12 by banker's rounding. A value beyond the Integer range throws here,
        ' outside any handler.
        If IsNumeric(fldmPopulationLow.Text) Then
            tempPopulationLow = fldmPopulationLow.Text
        Else
            tempPopulationLow = -1
        End If
        If IsNumeric(fldmPopulationHigh.Text) Then
            tempPopulationHigh = fldmPopulationHigh.Text
        Else
            tempPopulationHigh = -1
        End If

        ' Concatenating with "" makes sure a String is compared below.
        tempExportDir = "" & fldmExportDir.Text
        If tempExportDir <> "" Then
            ' A backslash is added to the end when missing, and the text box is updated. For
            ' example, "C:\Exports" becomes "C:\Exports\".
            If tempExportDir.Substring(Len(tempExportDir) - 1, 1) <> "\" Then
                tempExportDir = tempExportDir & "\"
                fldmExportDir.Text = tempExportDir
            End If
        End If

        ' Only the first failing check is reported. Low and high must both be numeric, and equal
        ' values are rejected. For example, low "10" with high "5" gives the second message.
        If Not IsNumeric(tempLow) Or Not IsNumeric(tempHigh) Then
            MessageBox.Show("ERROR: The miles must be numeric values.")
        ElseIf CDbl(tempLow) >= CDbl(tempHigh) Then
            MessageBox.Show("ERROR: The high miles must be greater than the low miles.")
        ElseIf tempExportDir = "" Then
            MessageBox.Show("ERROR: An export directory must be chosen.")
        ElseIf Not FolderExists(tempExportDir) Then
            MessageBox.Show("ERROR: Export directory does not exist. Please create it.")
        ElseIf tempZipCodes = "" Then
            MessageBox.Show("ERROR: No ZIP Codes entered to do radius searches on.")
        ElseIf BackgroundWorkerMultiple.IsBusy Then
            MessageBox.Show("Already working on Multiple ZIP Code Radius Searches. Please wait...")
        Else
            BackgroundWorkerMultiple.RunWorkerAsync()
        End If

    End Sub
    ' END //////////////   MULTI-EXPORT TOOL

    Private Sub btnSaveSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveSettings.Click
        ' The US path is handled first. A non-empty path that does not exist exits before the
        ' Canadian path is looked at. An empty path is accepted and saved, and autoLoadDatabaseUS
        ' then searches the startup folder.
        pathUSDatabase = txtUSDatabase.Text
        If Not FileExists(pathUSDatabase) And pathUSDatabase <> "" Then
            MessageBox.Show("Invalid path to US Database. Please try again.")
            Exit Sub
        Else
            My.Settings.svUSDatabase = pathUSDatabase
            My.Settings.Save()
            autoLoadDatabaseUS()
            Demo_DoDemoFunctions()
        End If
        ' This is reached only when the US path passed. A bad Canadian path exits after the US
        ' settings have already been saved.
        pathCADatabase = txtCADatabase.Text
        If Not FileExists(pathCADatabase) And pathCADatabase <> "" Then
            MessageBox.Show("Invalid path to CA Database. Please try again.")
            Exit Sub
        Else
            My.Settings.svCADatabase = pathCADatabase
            My.Settings.Save()
            autoLoadDatabaseCA()
            My.Settings.Save()
        End If
    End Sub
    ' START ///////////////  EXPORT COPY
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        TabControl1.SelectedTab = TabPage3
    End Sub

    ''' <summary>
    ''' Both menu items share the same copy as btnCopy.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click, CopyToolStripMenuItem.Click
        CopyDataGrid()
    End Sub
    ' END //////////////  EXPORT COPY
    ' START ///////////////   TOOL-STRIP
    ' Tool Strip Menu Functions
    Private Sub AboutVelneToRadiusFinderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutVelneToRadiusFinderToolStripMenuItem.Click
        ' Each click opens a new, non-modal About box.
        Dim AboutBox1 As New AboutBox1
        AboutBox1.Show()
    End Sub


    Private Sub TechnicalSupportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TechnicalSupportToolStripMenuItem.Click
        ' Process.Start with a web address opens it in the default browser.
        System.Diagnostics.Process.Start("http://www.support.example/")
    End Sub

    ''' <summary>
    ''' Also handles clicks on the DemoLabel link.
    ''' </summary>
    Private Sub PurchaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PurchaseToolStripMenuItem.Click, DemoLabel.LinkClicked
        System.Diagnostics.Process.Start("http://www.support.example/purchase")
    End Sub

    Private Sub HowToVideoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HowToVideoToolStripMenuItem.Click
        System.Diagnostics.Process.Start("http://www.support.example/how-to-video")
    End Sub

    Private Sub AboutTheDemoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutTheDemoToolStripMenuItem.Click
        ' Text shown from the demo menu.
        MessageBox.Show("This demo runs on a trial database with sample data. Its sample codes are filled in on every tab." & vbCrLf & _
            "The full database can be purchased from the Demo Version menu.")
    End Sub

    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        ' Closing the form ends the application when this is the startup form.
        Me.Close()
    End Sub
    ' END //////////////  TOOL-STRIP


    Private Sub calculateProgress(ByVal totalSteps As Long, ByVal onStep As Long, ByVal exactValue As Double, ByVal worker As Object)
        ' Pass an exactValue above -1 to report it directly. Pass -1 to compute the percentage
        ' from the step counts. worker is late-bound and needs ReportProgress(Integer, Object). A
        ' BackgroundWorker throws unless WorkerReportsProgress is True, and this first branch is
        ' not inside the Try.
        If exactValue > -1 Then
            worker.ReportProgress(exactValue, exactValue & "%")
        Else
            Dim calculatedProgressNumber As Double
            calculatedProgressNumber = 0.0
            ' PERCENT
            If (onStep >= totalSteps) Then
                ' Checking onStep >= totalSteps first also avoids dividing by zero. For example,
                ' totalSteps 0 with onStep 0 reports 100.
                calculatedProgressNumber = 100
            Else
                ' For onStep 1 and totalSteps 3, FormatNumber gives "33.33", which is converted
                ' back to 33.33. ReportProgress then rounds it to 33 for the bar.
                calculatedProgressNumber = FormatNumber((onStep / totalSteps) * 100, 2, TriState.False, TriState.False, TriState.True)
            End If
            ' UPDATE
            Try
                worker.ReportProgress(calculatedProgressNumber, calculatedProgressNumber & "%")
            Catch ex As Exception
                ' A failed report is shown to the user and not rethrown, so the caller's loop
                ' keeps going.
                MessageBox.Show("Error updating progress to " & calculatedProgressNumber & "." & vbCrLf & vbCrLf & ex.ToString)
            End Try
        End If

    End Sub
    ' START ///////////////   STATUS BOX UPDATE
    Public Function updateStatus(ByVal newText As String, ByVal clear As Boolean) As Boolean
        ' An empty newText clears the status box. Any other text is appended. The call is safe
        ' from the worker thread because SetText marshals itself.
        SetText(newText)
        Return True
    End Function
    Private Delegate Sub SetTextCallback(ByVal [text] As String)
    Private Sub SetText(ByVal text As String)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If StatusBox.InvokeRequired Then
            ' From a non-UI thread, Invoke runs SetText again on the UI thread and waits for it.
            ' That second call takes the Else branch.
            Dim d As New SetTextCallback(AddressOf SetText)
            Me.Invoke(d, New Object() {[text]})
        Else
            ' Empty text resets the box. Other text is appended, and the caret moves to the end so
            ' the newest line is scrolled into view. Each append copies the whole existing text.
            If text = "" Then
                StatusBox.Text = [text]
                StatusBox.ScrollToCaret()
            Else
                StatusBox.Text = StatusBox.Text + [text]
                StatusBox.SelectionLength = 0
                StatusBox.SelectionStart = StatusBox.Text.Length
                StatusBox.ScrollToCaret()
            End If
        End If
    End Sub
    ' END //////////////   STATUS BOX UPDATE

    Private Function CopyDataGrid()
        ' When exactly one cell is selected, the whole grid is selected so that the copy takes
        ' every row. A selection of several cells is kept as it is.
        If DataGridView1.HasChildren = True Then
            If DataGridView1.SelectedCells.Count = 0 Then

            ElseIf DataGridView1.SelectedCells.Count = 1 Then
                DataGridView1.Focus()
                DataGridView1.SelectAll()
            Else
                DataGridView1.Focus()

            End If
        End If
        ' What the grid's own Ctrl+C copies: the selected cells with their header text. With no cells
        ' selected there is nothing to copy.
        Dim content As DataObject = DataGridView1.GetClipboardContent()
        If content IsNot Nothing Then Clipboard.SetDataObject(content)

        ' Always returns True, whether or not anything was copied.
        Return True
    End Function

End Class
