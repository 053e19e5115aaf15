' Cancels (annuls) the sales voucher loaded on the form. CmdAnular_Click first asks for an
' authorization through AccesoAutorizado and checks that the authorized user may use the "Ventas"
' module, then awaits Anular. Anular runs a fixed sequence of guards, and each one stops with a
' message. It asks for confirmation, and for electronic voucher types it cancels the electronic
' document through Cancelacion before anything local happens. Only then does sentVentas.Anular
' record the annulment, and on success the form is cleared and the grid is rebound to detVentas.
Option Compare Text

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Imports FacturacionElectronica
Imports VB = Microsoft.VisualBasic

Namespace stock
Partial Public Class VentaUnif2022
    Inherits System.Windows.Forms.Form

    Private Async Function Anular() As Task

        ' With no voucher code loaded the function does nothing, so the guards and the annulment
        ' always work on a loaded sale.
        If TxtCodventa.Text.Length > 0 Then 'Esto es más que nada por el tema de los perfiles que puden editar ciertos campos del comprobante

            Dim rowdetail As Integer = detVentas.Rows.Count
            ' Rows are read as i - 1 because the loop is 1-based. If the voucher date is earlier
            ' than the last inventory date of any detail product, DateTime.Compare returns a
            ' negative value and the whole annulment is refused.
            For i = 1 To rowdetail
                ' Cleared each pass so an empty result from fechaUltimoInventario means the
                ' product has no inventory date and is skipped.
                ultimoinventario = ""
                ultimoinventario = sentfuncion.fechaUltimoInventario(detVentas.Rows(i - 1).Item("codproducto"), TxtSucursal.Tag)

                If ultimoinventario <> "" Then
                    If DateTime.Compare(CDate(TxtFechaVenta.Text), CDate(ultimoinventario)) < 0 Then
                        Mensaje("Fecha de comprobante menor a fecha de ultimo inventario del producto " + detVentas.Rows(i - 1).Item("codigo") + "...!")
                        Exit Function

                    End If
                End If
            Next

            Dim varcodventa As Long = TxtCodventa.Text
            ' This and the following checks look up rows in another table that reference this
            ' sale. A result above zero means such a row exists, and the annulment stops. Their
            ' order decides which message the user sees first when several apply.
            If sentfuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & varcodventa & " ") > 0 Then
                Mensaje("Esta venta no se puede anular porque ya tiene cobros aplicados")
                Exit Function
            End If

            If sentfuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TxtCodventa.Text) * 1 & " ") > 0 Then
                Mensaje("Esta venta no se puede anular porque ya fue generado el asiento correspondiente")
                Exit Function
            End If

            If sentfuncion.Maximo("CODVENTA", "CONVENTAS WHERE CODVENTA = " & Val(TxtCodventa.Text) * 1 & " ") > 0 Then
                Mensaje("Esta venta no se puede anular porque ya fue generado en el libro de ventas")
                Exit Function
            End If

            If sentfuncion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TxtCodventa.Text) * 1 & " ") > 0 Then
                Mensaje("Esta venta no se puede anular porque ya fue ingresado en Caja")
                Exit Function
            End If

            If sentfuncion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TxtCodventa.Text) * 1 & " And CODCONVENTAS Is Not NULL ") > 0 Then
                Mensaje("Esta venta no se puede anular porque ya fue generado en el Libro de Ventas")
                Exit Function
            End If

            If sentfuncion.Maximo("CODVENTA", "VENTASENTREGA WHERE CODVENTA = " & Val(TxtCodventa.Text) * 1 & " ") > 0 Then
                Mensaje("Primero debe eliminar la entrega de mercaderias de esta venta")
                Exit Function
            End If

            ' A result of 1 from Validar_Tabla on ESTADO is taken to mean the sale is already
            ' annulled.
            If sentfuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TxtCodventa.Text, EmpCodigo, True) = 1 Then
                Mensaje("Esta venta ya está anulada")
                Exit Function
            End If

            If sentfuncion.Maximo("CODVENTA", "REPARTODETALLE WHERE CODVENTA = " & Val(TxtCodventa.Text) * 1 & " ") > 0 Then
                Mensaje("Primero debe eliminar el reparto de mercaderias de esta venta")
                Exit Function
            End If

            If sentfuncion.Maximo("CODVENTA", "ORDENPREPARACION WHERE CODVENTA = " & Val(TxtCodventa.Text) * 1 & " ") > 0 Then
                Mensaje("Primero debe eliminar la orden de preparacion de esta venta")
                Exit Function
            End If

            ' Only a Yes answer continues; for any other result the dialog is disposed after the
            ' If block.
            Dim msg As New frmMensaje
            msg.lblMensaje.Text = "Desea anular el Comprobante"
            msg.ShowDialog()
            If msg.DialogResult = Windows.Forms.DialogResult.Yes Then

                'Electronico
                Dim codcomprobante As Integer = CInt(sentfuncion.Descripcion_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA =" & varcodventa & " -----", 1, 1, True))
                ' A nonzero ELECTRONICO value is treated as True by the If below, so the
                ' electronic cancellation path runs only for those voucher types.
                Dim electronico As Integer = CInt(sentfuncion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, 1, True))
                If electronico Then

                    ' The CDC stored for this sale identifies the electronic document being
                    ' cancelled.
                    Dim codigoDE As String = sentfuncion.Descripcion_Tabla("CDC", "VENTASDE", "CODVENTA =" & varcodventa & " -----", 1, 1, True)

                    ' If the user leaves the reason dialog without Yes, both dialogs are disposed
                    ' and the function returns before any local change.
                    Dim frmMotivo As New frmMotivoCancelacion(0)
                    frmMotivo.ShowDialog()

                    If frmMotivo.DialogResult = DialogResult.Yes Then
                        ' The local annulment below is reached only when the electronic
                        ' cancellation returns True. The reason text and value come from the same
                        ' combo box, and the first three characters of the trimmed voucher number
                        ' are passed along.
                        If Await Cancelacion.AnularComprobante(codigoDE, frmMotivo.cbxMotivoSET.Text,
                                                        frmMotivo.cbxMotivoSET.SelectedValue, TxtNumVenta.Text.Trim.Substring(0, 3),
                                                           VentaDE.getDatosTabla()) Then

                            ' The cancellation mail runs on a separate task that is started but
                            ' not awaited. Any exception is caught inside it, so a mail failure
                            ' never changes the outcome of the annulment.
                            Dim trdAnula As New Task(
                                Sub()
                                    Try
                                        EnviarCorreoAnulacion(TxtCodventa.Text, codigoDE, VentaDE.getDatosTabla().codComprobanteSet)
                                    Catch ex As Exception

                                    End Try

                                End Sub)
                            trdAnula.Start()

                        Else
                            frmMotivo.Dispose()
                            msg.Dispose()
                            Exit Function
                        End If
                    Else
                        frmMotivo.Dispose()
                        msg.Dispose()
                        Exit Function
                    End If
                    frmMotivo.Dispose()

                End If

                ' Stock, collections and amounts are handed over as the form currently holds them,
                ' so the form must not be cleared before this call.
                If sentVentas.Anular(TxtCodventa.Text, TxtSucursal.Tag, detVentas, detCobranza, TxtTipoComprobante.Tag, EmpCodigo, TxtNumVenta.Text, _
                                     TxtMonedaPrincipal.Tag, TxtCotizacion1.TxtMonedaBase, TxtCotizacion2.TxtMonedaBase, TxtFechaVenta.Text, TxtCliente.Tag, LblCliente.Text, TxtTotalFactura.TxtMonedaBase, _
                                     UsuCodigo) = True Then
                    Mensaje("Comprobante anulado correctamente")
                    ' The form is reset only after a successful annulment, and the detail grid is
                    ' then rebound to detVentas.
                    CargarDatos = True
                    Limpiar()
                    LimpiarDetalle()
                    MakeDataStyleConColor()
                    DgDetalle.DataSource = detVentas
                Else
                    Mensaje("El registro no se ha anulado")
                End If
            End If
            msg.Dispose()

        End If
    End Function

    Private Async Sub CmdAnular_Click(sender As Object, e As EventArgs) Handles CmdAnular.Click

        ' Reset before authorization so a refused attempt leaves no user code from a previous run.
        UsuarioVenta = 0
        Using frm As New AccesoAutorizado
        frm.ShowDialog()

        ' A Tag of True on the authorization form means the credentials were accepted.
        If frm.Tag = True Then
            ModuloCodigo = "Ventas"
            ' The permission check uses the authorized user's code from TextBox1.Tag, which is
            ' also the value stored in UsuarioVenta.
            If sentfuncion.Entrar_OpciondeMenu(frm.TextBox1.Tag, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
                MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
                Exit Sub
            End If

            UsuarioVenta = frm.TextBox1.Tag
            ' Disabled before awaiting so a second click cannot start another annulment. Nothing
            ' in this handler enables it again.
            CmdAnular.Enabled = False
            Await Anular()
        Else
            MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
        End If
        End Using

    End Sub

End Class
End Namespace
