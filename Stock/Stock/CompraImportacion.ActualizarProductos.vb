' Saves the percentage typed in TxtMoneda40 for one expense-product line of the import purchase
' form. The value goes into row Linea_7 of detGastoProductos and into the first detProductos row
' with the same CodGasto and CodProducto. The line selection is then cleared, the grid is rebound,
' and AgregarNuevoProducto is called.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Namespace Stock
Partial Public Class CompraImportacion
    Inherits System.Windows.Forms.Form

#Region "Variable"
#End Region

    Private Sub cmdCargarProductos_Click(sender As Object, e As EventArgs)
        AgregarGastoProducto()
    End Sub

    Private Sub ActualizarDatosProductos()
        Dim Y As Object

        ' Runs only when TextBox20.Tag is a nonzero number; Val returns 0 for empty or non-numeric
        ' text.
        If Val(TextBox20.Tag) <> 0 Then

            If TxtMoneda40.Text = "" Then
                TxtMoneda40.Text = 0
            End If

            ''INGRESAR PORCENTAJE AL GASTO

            detGastoProductos.Rows(Linea_7 - 1).Item("Porcentaje") = TxtMoneda40.Text

            ''INGRESAR PORCENTAJE AL PRODUCTO GASTO

            For Y = 0 To detProductos.Rows.Count - 1

                ' Linea_7 counts from 1, hence Linea_7 - 1; Exit For updates only the first match.
                If detProductos.Rows(Y).Item("CodGasto") = detGastoProductos.Rows(Linea_7 - 1).Item("CodGasto") And detProductos.Rows(Y).Item("CodProducto") = detGastoProductos.Rows(Linea_7 - 1).Item("CodProducto") Then


                    detProductos.Rows(Y).Item("Porcentaje") = TxtMoneda40.Text
                    Exit For
                End If


            Next


            ' Resetting these ends the edit of the selected line.
            Linea_7 = 0
            EstadoDetalle7 = 0

            dgProductos.UnSelect(dgProductos.CurrentRowIndex)


            If detGastoProductos.Rows.Count <> 0 Then
                dgProductos.DataSource = detGastoProductos
                ' Selects the last row, so with 3 rows the current cell is (2, 0).
                Dim fila As Integer = detGastoProductos.Rows.Count - 1
                Dim NewCell = New DataGridCell(fila, 0)
                dgProductos.CurrentCell = NewCell

            Else
                dgProductos.TableStyles.Clear()
                dgProductos.DataSource = Nothing
            End If

            AgregarNuevoProducto()

            TextBox16.Focus()
        End If
    End Sub

    Private Sub TxtMoneda40_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim valor As Short
        valor = Asc(e.KeyChar)

        ' Enter (13) moves focus to pbActualizarProducto; NUL (0) is discarded.
        If valor = 13 Then
            pbActualizarProducto.Focus()
        End If
        If valor = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Panel4_Paint(sender As Object, e As PaintEventArgs)

    End Sub



End Class
End Namespace
