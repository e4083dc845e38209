''' <summary>
''' Checks the database settings page. A saved trial database path switches the form into demo mode
''' with sample inputs, and a later form reads it back. Paths to missing files each give a message
''' and leave the saved settings empty.
''' </summary>
Public Class DatabaseSettingsTests

    <Fact>
    Public Sub TrialDatabaseSavedInSettingsTurnsOnDemoModeAndIsLoadedAgain()
        Using driver As New FormDriver
            ' The driver has cleared Form1's shared demo flag and no database is set, so the label
            ' starts hidden.
            Assert.False(driver.Form.DemoLabel.Visible)
            driver.Form.ToolStripMenuItem2.PerformClick()
            driver.Form.txtUSDatabase.Text = SampleData.USDatabase
            ' Saving with the trial database turns on demo mode at once and fills the search and
            ' distance boxes with sample codes.
            driver.Form.btnSaveSettings.PerformClick()
            Assert.Equal(SampleData.USDatabase, FormDriver.Settings.svUSDatabase)
            Assert.True(driver.Form.DemoLabel.Visible)
            Assert.Equal("29904", driver.Form.fldZipCode.Text)
            Assert.Equal("29902,29941", driver.Form.dcZips.Lines(0))
            ' With this database the population, demographics and business boxes are all enabled.
            Assert.True(driver.Form.cbShowPopulation.Enabled And driver.Form.cbShowDemographics.Enabled And driver.Form.cbShowBusiness.Enabled)
        End Using
        ' keepSettings stops the driver from overwriting the saved paths while shared state is
        ' still reset, so the new form must read demo mode back from the settings.
        Using driver As New FormDriver(keepSettings:=True)
            Assert.Equal(SampleData.USDatabase, driver.Form.txtUSDatabase.Text)
            Assert.True(driver.Form.DemoLabel.Visible)
            Assert.True(driver.Form.cbShowBusiness2.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub PathToNoFileGivesItsMessageAndIsNotSaved()
        Using driver As New FormDriver
            driver.Form.ToolStripMenuItem2.PerformClick()
            ' The folder "none" does not exist, so no file can be found at this path.
            driver.Form.txtUSDatabase.Text = IO.Path.Combine(SampleData.Folder, "none", "zip-codes-database-TRIAL.mdb")
            driver.Form.btnSaveSettings.PerformClick()
            ' The US path is emptied so that the second save gives only the CA message.
            driver.Form.txtUSDatabase.Text = ""
            driver.Form.txtCADatabase.Text = IO.Path.Combine(SampleData.Folder, "none.mdb")
            driver.Form.btnSaveSettings.PerformClick()
            Assert.Equal({"Invalid path to US Database. Please try again.", "Invalid path to CA Database. Please try again."}, driver.Messages)
            ' The driver began with empty settings, and they stay empty because neither path was
            ' saved.
            Assert.Equal("", FormDriver.Settings.svUSDatabase)
            Assert.Equal("", FormDriver.Settings.svCADatabase)
        End Using
    End Sub

End Class
