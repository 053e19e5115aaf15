' Voids a sale chosen by the number typed in TextBox1, but only for users whose UsuNivel is 1. The
' sale is first checked against applied collections, accounting entries, cash receipts, the sales
' ledger, its own ESTADO and returns, and the first check that matches shows its reason and stops.
' If none match, the user must confirm before sentVentas.Anular runs with the form's current
' values. On success the form is cleared and the detail grid is bound again.
Imports Funcion.Funcion
Imports SentVentas.Ventas
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class VentasSucursal
    Inherits System.Windows.Forms.Form

    Private Sub Anular()
        'Verificamos los permisos
        If UsuNivel = 1 Then
            If TextBox1.Text.Length > 0 Then

                Dim NumCap As Long
                ' Val reads only the leading digits, so "125x" becomes 125 and text with no
                ' leading digits becomes 0.
                NumCap = Val(Me.TextBox1.Text)

                ' A result above zero from Maximo is taken to mean a blocking row exists for this
                ' sale.
                If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & NumCap & " ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque ya tiene cobros aplicados")
                    Exit Sub
                End If

                If sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque ya fue generado el asiento correspondiente")
                    Exit Sub
                End If


                If sentFuncion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque ya fue ingresado en Caja")
                    Exit Sub
                End If

                If sentFuncion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque ya fue generado en el Libro de Ventas")
                    Exit Sub
                End If

                ' This check passes the raw text rather than the Val result, and a return of 1 is
                ' read as already voided.
                If sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo, "") = 1 Then
                    Mensaje("Esta venta ya está anulada")
                    Exit Sub
                End If

                If sentFuncion.Maximo("CODVENTA", "DEVOLUCION WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque tiene aplicada una devolución")
                    Exit Sub
                End If

                Dim Cancelar As New frmMensaje
                Cancelar.lblMensaje.Text = "Desea anular el Comprobante"
                Cancelar.ShowDialog()

                If Cancelar.DialogResult = Windows.Forms.DialogResult.Yes Then

                    ' A return of True is the only outcome counted as success, and any other
                    ' result shows the failure message.
                    If sentVentas.Anular(Val(TextBox1.Text), txtNumSucursal.Tag, detVentas, detCobranza, Me.TextBox3.Tag, EmpCodigo, Me.TextBox4.Text, Me.TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox5.Text, TextBox2.Tag, Label19.Text, TxtMoneda12.TxtMonedaBase, Principal.UsuCodigo, 0) = True Then
                        Mensaje("Comprobante anulado correctamente")
                        CargarDatos = True
                        Me.limpiar()

                        Me.limpiarDetalle()
                        Me.MakeDataStyle()
                        ' The grid is rebound after clearing so it shows the detVentas table of
                        ' myDataSet again.
                        Me.dgDetalle.DataSource = myDataSet.tables("detVentas")
                    Else
                        Mensaje("El registro no se ha anulado")
                    End If
                End If
                ' The dialog is disposed whether or not the user confirmed.
                Cancelar.Dispose()
            End If
        Else
            MsgBox("No posee privilegios necesarios en el Sistema para Anular esta Venta. Comuníquese con el Administrador de Sistema. Gracias!!", MsgBoxStyle.Critical, "Error de Permiso")
        End If
    End Sub

End Class
End Namespace
