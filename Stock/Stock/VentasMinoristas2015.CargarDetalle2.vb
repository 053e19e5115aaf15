' Loads the rows returned for a ticket number, date and time and pushes each one through the
' form's own entry path. For each row it fills the weight and barcode boxes, runs the barcode
' box's Validated handler, then calls agregarDetalle, so each row follows the same steps as a
' typed line. Afterwards the grid is bound to detVentas, and the import button is toggled by
' whether any lines exist. A focus handler blocks changing the customer once detail lines exist.
Imports Microsoft.Win32
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports Funcionalidades
Namespace Stock
Partial Public Class VentasMinoristas2015
    Inherits System.Windows.Forms.Form


    Private Sub CargarDetalle2(ByVal nroticket As String, ByVal fecha As String, ByVal hora As String)
        dt = sentVentas.DsRecorrerBalanza(nroticket, fecha, hora, EmpCodigo, codSucursalPertenece)
        If dt.Rows.Count > 0 Then
            For i = 0 To dt.Rows.Count - 1
                Dim cbarra As String = dt.Rows(i)!CODIGOBARRA
                Dim desproducto As String = dt.Rows(i)!DESPRODUCTO
                ' Both Text and Tag are reset to 0 before every row, so no value from the previous
                ' row reaches agregarDetalle.
                TxtMoneda35.Text = 0
                TxtMoneda35.Tag = 0
                TxtMoneda3.Text = dt.Rows(i)!PESOTOTAL
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda33.Text = dt.Rows(i)!PESOTOTAL
                TextBox9.Text = cbarra.Trim
                ' The Validated handler is called directly, with Nothing for sender and e, so the
                ' barcode is processed before agregarDetalle runs for this row.
                TextBox9_Validated(Nothing, Nothing)
                agregarDetalle()
            Next
        End If

        ' With 3 lines, the current cell becomes row 2, column 0, the last line. MakeDataStyle
        ' runs whichever branch is taken.
        If detVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = detVentas
            Dim row As Integer = detVentas.Rows.Count - 1
            Dim dgCell As New DataGridCell(row, 0)
            dgDetalle.CurrentCell = dgCell
            cmdImportacion.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            cmdImportacion.Enabled = True
        End If
        MakeDataStyle()
    End Sub


    Private Sub TextBox2_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.GotFocus
        ' Any detail line locks the customer, and focus is sent back to the barcode box.
        If detVentas.Rows.Count > 0 Then
            Mensaje("No se puede cambiar el cliente, porque la fatura tiene lineas de detalle", WinPopup1)
            TextBox9.Focus()
        Else

        End If
    End Sub

    Private Sub TextBox9_TextChanged(sender As Object, e As EventArgs) Handles TextBox9.TextChanged

    End Sub


    Private Sub TextBox19_TextChanged(sender As Object, e As EventArgs) Handles TextBox19.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub Fecha1_TextChanged(sender As Object, e As EventArgs) Handles Fecha1.TextChanged

    End Sub

    Private Sub TextBox4_Click(sender As Object, e As EventArgs) Handles TextBox4.Click

    End Sub

    Private Sub Label52_Click(sender As Object, e As EventArgs) Handles Label52.Click

    End Sub

    Private Sub TxtMoneda3_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

End Class
End Namespace
