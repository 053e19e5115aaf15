' Imports balance-scale ticket lines into the sale detail. Each row returned by DsRecorrerBalanza
' is fed through the same form controls used for a manual entry, then the grid and import button
' are refreshed from detVentas.
Imports SentVentas

Namespace Stock
Partial Public Class VentasMinoristas2
    Inherits System.Windows.Forms.Form

    Private Sub CargarDetalle2(nroticket As String, fecha As String, hora As String)

        ' Fetches the ticket's rows for this company and branch into the form-level dt, replacing
        ' whatever it held.
        dt = sentVentas.DsRecorrerBalanza(nroticket, fecha, hora, Principal.EmpCodigo, codSucursalPertenece)

        If dt.Rows.Count > 0 Then
            For i As Integer = 0 To dt.Rows.Count - 1

                Dim descipcion As String = dt.Rows(i).Item("CODIGOBARRA")
                Dim iva As String = dt.Rows(i).Item("DESPRODUCTO")

                ' Each row fills the amount fields first, then sets the barcode, runs its
                ' validation handler and calls agregarDetalle.
                TxtMoneda35.Text = "0" 'cantidad
                TxtMoneda35.Tag = 0
                TxtMoneda3.Text = dt.Rows(i).Item("PESOTOTAL") 'precio
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda33.Text = "0"

                TextBox9.Text = descipcion.Trim 'codigo de barras
                TextBox9_Validated(Nothing, Nothing)
                agregarDetalle()

            Next
        End If

        ' Import stays enabled only while detVentas has no rows.
        If detVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = detVentas
            ' Places the cursor on the last row; for example, 3 rows gives cell (2, 0).
            Dim position As New DataGridCell(detVentas.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = position
            cmdImportacion.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            cmdImportacion.Enabled = True
        End If

        MakeDataStyle()
    End Sub
End Class
End Namespace
