''' <summary>
''' Checks that search and distance results are copied to the clipboard as tab-separated text with a
''' header row, and that the demo's About menu shows one message. Each test drives Form1 through
''' FormDriver and runs a search before clicking a copy command. The clipboard is cleared before
''' each copy, so text from an earlier copy cannot satisfy the asserts.
''' </summary>
Public Class CopyAndMenuTests

    Private Shared Function Copied(ByVal copy As ToolStripItem) As String
        ' Cleared first so that text left by an earlier copy cannot make a command that copies
        ' nothing pass.
        Clipboard.Clear()
        copy.PerformClick()
        Return Clipboard.GetText()
    End Function

    <Fact>
    Public Sub CopyPutsTheResultsWithTheirHeadersOnTheClipboard()
        Using driver As New FormDriver(SampleData.USDatabase)
            driver.Form.fldZipCode.Text = "29941"
            ' Searching 0 to 8 miles from 29941 brings in 29906 at 7.85 miles and the centre
            ' itself at 0.00.
            driver.Form.fldMilesHigh.Text = "8"
            driver.Form.btnSearch.PerformClick()
            Clipboard.Clear()
            driver.Form.btnCopy.PerformClick()
            Dim text = Clipboard.GetText()
            ' Columns are joined by tabs in display order, with the header line first.
            Assert.Contains("Distance" & vbTab & "ZIP Code" & vbTab & "City" & vbTab & "State" & vbTab & "Area Code" & vbTab & "County" & vbTab & "Country", text)
            Assert.Contains("7.85" & vbTab & "29906" & vbTab & "Beaufort" & vbTab & "SC" & vbTab & "843" & vbTab & "Beaufort" & vbTab & "US", text)
            Assert.Contains("0.00" & vbTab & "29941" & vbTab & "Sheldon", text)
            ' CopyToolStripMenuItem and ToolStripMenuItem1 must copy exactly the same text as the
            ' button.
            Assert.Equal(text, Copied(driver.Form.CopyToolStripMenuItem))
            Assert.Equal(text, Copied(driver.Form.ToolStripMenuItem1))
        End Using
    End Sub

    <Fact>
    Public Sub DistanceCopyPutsTheRowsWithTheirHeadersOnTheClipboard()
        Using driver As New FormDriver(SampleData.USDatabase)
            driver.Form.TabControl1.SelectedTab = driver.Form.TabPage4
            ' Two pairs, one per line, give two data rows under the header.
            driver.Form.dcZips.Text = "29902,29941" & vbLf & "29902,29904"
            driver.Form.btnDistanceMulti.PerformClick()
            Clipboard.Clear()
            driver.Form.btnDistanceCopy.PerformClick()
            Dim text = Clipboard.GetText()
            Assert.Contains("From ZIP" & vbTab & "To ZIP" & vbTab & "Distance (Miles)" & vbTab & "Distance (Km)", text)
            Assert.Contains("29902" & vbTab & "29941" & vbTab & "11.75" & vbTab & "18.91", text)
            Assert.Contains("29902" & vbTab & "29904" & vbTab & "3.45" & vbTab & "5.56", text)
        End Using
    End Sub

    <Fact>
    Public Sub AboutTheDemoTellsWhatTheDemoIs()
        Using driver As New FormDriver(SampleData.USDatabase)
            driver.Form.AboutTheDemoToolStripMenuItem.PerformClick()
            ' Single fails the test unless exactly one message box was shown.
            Assert.Contains("trial database with sample data", driver.Messages.Single())
        End Using
    End Sub

End Class
