' When the form opens, it loads the table that CargarPendientes returns for EmpCodigo and shows it
' in dgPendientes through a DataView. Clicking any cell of a data row selects that whole row.
Imports SentPendientesDeEnvio

Namespace Stock
Partial Public Class frmPendientesDeEnvio

    Dim SentPendientesDeEnvio As New PendientesEnvios
    Dim dtResultado
    Dim dtPendientes As New DataTable

    Private Sub frmPendientesDeEnvios_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        CargarDatos()

    End Sub

    Private Sub CargarDatos()
        dtPendientes.Rows.Clear()
        dtPendientes = SentPendientesDeEnvio.CargarPendientes(EmpCodigo)

        dgPendientes.DataSource = New DataView(dtPendientes)
    End Sub

    Private Sub dgPendientes_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgPendientes.CellClick
        ' Header clicks report an index of -1, so these checks skip both the column headers and
        ' the row headers.
        If e.RowIndex >= 0 Then
            If (e.ColumnIndex >= 0) Then
                dgPendientes.Rows(e.RowIndex).Selected = True
            End If
        End If

    End Sub
End Class
End Namespace
