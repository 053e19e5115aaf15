' Lists pending shipments for EmpCodigo. The table is fetched when the form loads and bound to the
' grid through a DataView, and a click on any cell selects that row.
Namespace Stock
Partial Public Class frmPendientesDeEnvios
    Dim SentPendientesDeEnvio As New SentPendientesEnvios.PendientesEnvios
    Dim dtResultado
    Private dtPendientes As New DataTable

    Private Sub frmPendientesDeEnvios_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CargarDatos()
    End Sub
    Private Sub CargarDatos()
        dtPendientes.Rows.Clear()
        dtPendientes = SentPendientesDeEnvio.CargarPendientes(EmpCodigo)

        Me.dgResultados.DataSource = New DataView(dtPendientes)
    End Sub

    Private Sub dgResultados_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgResultados.CellClick
        ' Header clicks report index -1, so they are skipped.
        If (e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0) Then
            dgResultados.Rows.Item(e.RowIndex).Selected = True
        End If
    End Sub
End Class
End Namespace
