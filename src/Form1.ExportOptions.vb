' Keeps the form's export options in step with what the user enters. Changing the multiple or
' single export choice turns the dedup, ZIP-only and both headings controls off or on. Every edit
' of the export folder text is copied into the stored setting. Both population fields are checked
' and given digit grouping as the user types.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub fldmExportMultiple_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fldmExportMultiple.CheckedChanged

        ' This runs on any change of the check state, not only when the control becomes checked,
        ' so the four controls end up in whatever state the last handler of this pair to fire has
        ' set.
        fldmDedup.Enabled = False
        fldmZIPOnly.Enabled = False
        fldmHeadingsDocument.Enabled = False
        fldmHeadingsColumn.Enabled = False

    End Sub

    Private Sub fldmExportSingle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fldmExportSingle.CheckedChanged

        fldmDedup.Enabled = True
        fldmZIPOnly.Enabled = True
        fldmHeadingsDocument.Enabled = True
        fldmHeadingsColumn.Enabled = True

    End Sub

    Private Sub fldmExportDir_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fldmExportDir.TextChanged

        My.Settings.svExportDir = fldmExportDir.Text

    End Sub

    Private Sub fldmPopulationHigh_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fldmPopulationHigh.TextChanged

        ' Empty text skips both the warning and the formatting, so the field can be cleared.
        ' Non-numeric text only shows a message and stays as typed.
        If fldmPopulationHigh.Text <> "0" And fldmPopulationHigh.Text <> "" And Not IsNumeric(fldmPopulationHigh.Text) Then

            MessageBox.Show("The population values muct be numeric.")

        ElseIf fldmPopulationHigh.Text = "" Then

        Else

            ' Assigning Text raises TextChanged again. The formatted value, e.g. "1234" to
            ' "1,234", still passes IsNumeric and formats to itself, so the second pass changes
            ' nothing. The last argument turns on digit grouping. The caret goes back to the end,
            ' where typing goes on.
            fldmPopulationHigh.Text = FormatNumber(fldmPopulationHigh.Text, 0, TriState.True, TriState.False, TriState.True)
            fldmPopulationHigh.SelectionStart = fldmPopulationHigh.Text.Length

        End If

    End Sub

    Private Sub fldmPopulationLow_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fldmPopulationLow.TextChanged

        If fldmPopulationLow.Text <> "0" And fldmPopulationLow.Text <> "" And Not IsNumeric(fldmPopulationLow.Text) Then

            MessageBox.Show("The population values muct be numeric.")

        ElseIf fldmPopulationLow.Text = "" Then

        Else

            ' This uses the same formatting as the high field, so its second TextChanged pass also
            ' leaves the value unchanged.
            fldmPopulationLow.Text = FormatNumber(fldmPopulationLow.Text, 0, TriState.True, TriState.False, TriState.True)
            fldmPopulationLow.SelectionStart = fldmPopulationLow.Text.Length

        End If

    End Sub

End Class
