''' <summary>
''' Checks the form as a fresh install opens it, with no databases set. It must show its default
''' mile range and export option with no message, and its Help About box must show the title and
''' close on OK.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartsWithItsDefaults()
        Using driver As New FormDriver
            Assert.True(driver.Form.Visible)
            Assert.Equal("0", driver.Form.fldMilesLow.Text)
            Assert.Equal("50", driver.Form.fldMilesHigh.Text)
            Assert.True(driver.Form.fldmExportSingle.Checked)
            ' No database is set, yet opening the form gives no message.
            Assert.Empty(driver.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub HelpAboutShowsTheTitleAndOkClosesIt()
        Using driver As New FormDriver
            driver.Form.AboutVelneToRadiusFinderToolStripMenuItem.PerformClick()
            Dim about = Application.OpenForms.OfType(Of ZipCodeRadiusFinder.AboutBox1)().Single()
            Assert.Equal("About Contoso Radius Finder", about.Text)
            about.OKButton.PerformClick()
            ' OK must close the box, leaving none open.
            Assert.Empty(Application.OpenForms.OfType(Of ZipCodeRadiusFinder.AboutBox1)())
        End Using
    End Sub

End Class
