' Adds a checkbox column headed "Seleccionar" to DataGridView1; the load handler and Consulta do
' nothing.
Namespace Stock
Partial Public Class Form3

    Private Sub Form3_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Sub CargarDataGrid()

        ' Each call appends another column, so repeated calls add duplicate checkbox columns.
        Dim chk As New DataGridViewCheckBoxColumn
        chk.HeaderText = "Seleccionar"
        DataGridView1.Columns.Add(chk)

    End Sub
    Sub Consulta()

    End Sub

End Class
End Namespace
