' Both buttons hide the form, leaving Rub empty or set to the trimmed GroupTOCombo2 text.
Namespace pricebook
Partial Public Class groupForm
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Rub = ""
        Me.Hide()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Whitespace-only text trims to empty, matching Button1's result.
        Rub = Trim(GroupTOCombo2.Text)
        Me.Hide()
    End Sub
End Class
End Namespace
