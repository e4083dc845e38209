Public Class AboutBox1
    Inherits System.Windows.Forms.Form

    Friend WithEvents OKButton As New System.Windows.Forms.Button
    Friend WithEvents TextBoxDescription As New System.Windows.Forms.TextBox

    'Shows the program's title, version, copyright, company and description from the assembly
    Public Sub New()
        Dim lines() As String = {My.Application.Info.Title, _
            String.Format("Version {0}", My.Application.Info.Version.ToString), _
            My.Application.Info.Copyright, My.Application.Info.CompanyName}
        ' Labels stack 24 pixels apart from y 12; the fourth lands at 12 + 24 × 3 = 84, so the
        ' description box at 108 sits just below it.
        For i As Integer = 0 To lines.Length - 1
            Me.Controls.Add(New System.Windows.Forms.Label With {.Text = lines(i), .AutoSize = True, _
                .Location = New System.Drawing.Point(12, 12 + 24 * i)})
        Next
        Me.TextBoxDescription.Multiline = True
        Me.TextBoxDescription.ReadOnly = True
        Me.TextBoxDescription.Text = My.Application.Info.Description
        Me.TextBoxDescription.SetBounds(12, 108, 336, 60)
        Me.OKButton.Text = "&OK"
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OKButton.SetBounds(273, 180, 75, 23)
        Me.Controls.Add(Me.TextBoxDescription)
        Me.Controls.Add(Me.OKButton)
        Me.AcceptButton = Me.OKButton
        Me.ClientSize = New System.Drawing.Size(360, 215)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = String.Format("About {0}", My.Application.Info.Title)
    End Sub

    ''' <summary>
    ''' Close is needed when the box is shown modelessly with Show, where the button's DialogResult
    ''' alone does not close the form.
    ''' </summary>
    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class
