' Prepares the electronic fixed-asset sale form for a new invoice, for modifying a saved one, or
' for voiding one. Nuevo clears the form and resolves the branch, user, price permission, date,
' VAT, currency and electronic voucher type. It then resets the counters and the payment tables.
' Modificar and Anular both refuse a sale that already has rows in FACTURAAFECTADA. Anular also
' checks accounting, cash, sales book, status and returns before confirming and calling
' sentVentas.Anular.
Namespace Stock
Partial Public Class VentasActivoFijoFE

    Inherits System.Windows.Forms.Form

    Private Sub Nuevo()
        limpiar()
        limpiarDetalle()

        ' A user whose branch has no parent keeps their own branch and can edit it. Otherwise the
        ' parent branch is shown and the field is locked read-only.
        If Principal.SucCodigoPertenece = "NULL" Then
            txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
            txtNumSucursal.Tag = Principal.SucCodigo
        Else
            txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigoPertenece, Principal.EmpCodigo)
            txtNumSucursal.Tag = Principal.SucCodigoPertenece
            txtNumSucursal.ReadOnly = True
        End If

        ' The description is looked up by the number just placed in the field, so it matches
        ' whichever branch was chosen above.
        lblDescripSuc.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, Principal.EmpCodigo)

        numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigoPertenece, Principal.EmpCodigo)

        If numSucursalPertenece = 0 Then
            numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
        End If


        ' Reads the parent branch code from the user's branch row and converts it to a branch
        ' number. A result of 0 falls back to the user's own branch number.
        codSucursalPertenece = sentFuncion.Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
        numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursalPertenece, Principal.EmpCodigo)

        If numSucursalPertenece = 0 Then
            numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
        End If

        Label50.Text = sentFuncion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", Principal.UsuCodigo, Principal.EmpCodigo)


        CargarVentasConfig()
        ' The price field is editable only when ModificaPrecio is nonzero after the sales
        ' configuration has been loaded.
        If ModificaPrecio = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If

        ' The server date is filled in only when the field is empty, so a date already entered is
        ' kept.
        If TextBox5.Text = "" Then
            TextBox5.Text = sentFuncion.FunFechaServidor
        End If

        IvaPredeterminado()
        MonedaPredeterminada()

        ' The whole filter goes in the key-column argument and ends with a SQL line-comment
        ' marker, so the database ignores anything that follows it on that line.
        TextBox3.Text = Principal.funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", _
"VENTAS = 1" & _
" AND ELECTRONICO = 1" & _
" AND CODCOMPROBANTESET = " & FacturacionElectronica.VentaDE.getDatosTabla.codComprobanteSet & " --", 0, Principal.EmpCodigo)

        ' Runs the voucher-type validation handler directly, so the type's dependent data loads as
        ' if the user had left the field.
        TextBox3_Validated(Nothing, Nothing)

        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"
        TextBox8.Text = 0
        Estado = 0
        TextBox11.Text = 1
        TextBox13.Text = 0
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        TextBox24.Text = "CON"

        CheckBox1.Enabled = False
        RadioButton1.Checked = True
        RadioButton1.Enabled = False
        RadioButton2.Enabled = False

        ' Emptying the payment tables keeps cheques, cards, credit notes and payment forms from
        ' one sale out of the next.
        dtCheque.Rows.Clear()
        dtTarjeta.Rows.Clear()
        dtNotaCredito.Rows.Clear()
        dtFormaCobro.Rows.Clear()
        txtSucursalCob.Focus()
    End Sub

    Private Sub MonedaPredeterminada()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            ' Reads the bound Tag right after binding. A missing row or a failed Long conversion
            ' lands in the empty Catch, which skips MonedaCotizacion.
            codmoneda = CType(TextBox6.Tag, Long)
            MonedaCotizacion()
        Catch
        Finally
            ' Finally runs whether or not binding succeeded, so the warning appears whenever no
            ' currency number ends up in TextBox6.
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub Modificar()
        Dim codventa As Long
        ' The code is taken by implicit conversion from the text, so non-numeric text throws here.
        codventa = TextBox1.Text


        ' Maximo returns the largest matching CODVENTA, so any value above 0 means the sale
        ' already has applied collections.
        If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & codventa & " ") > 0 Then
            Mensaje("Esta venta no se puede modificar porque ya tiene cobros aplicados")
            Exit Sub
        End If

        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Desea modificar el Comprobante"
        msg.ShowDialog()

        ' Only a Yes answer enters modification mode. The caption "&GrabarMod." replaces the
        ' "&Grabar" set by Nuevo.
        If msg.DialogResult = DialogResult.Yes Then
            DeshabilitarBotones()
            cmdGrabar.Text = "&GrabarMod."
        End If

        msg.Dispose()
    End Sub

    Private Sub Anular()

        ' Only users at level 1 may void a sale.
        If Principal.UsuNivel = 1 Then
            ' An empty code returns without any message.
            If TextBox1.Text.Length > 0 Then
                Dim codVenta As Long
                codVenta = TextBox1.Text

                ' The checks run in order, and the first one that matches shows its reason and
                ' leaves without asking.
                If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & codVenta & " ") > 0 Then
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

                ' An ESTADO of 1 marks the sale as already voided.
                If sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo) = 1 Then
                    Mensaje("Esta venta ya está anulada")
                    Exit Sub
                End If

                If sentFuncion.Maximo("CODVENTA", "DEVOLUCION WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque tiene aplicada una devolución")
                    Exit Sub
                End If

                Dim msg As New frmMensaje
                msg.lblMensaje.Text = "Desea anular el Comprobante"
                msg.ShowDialog()
                If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
                    ' Passes the branch, the detail and collection tables, the voucher type,
                    ' currency, totals, date and user to the voiding routine.
                    If sentVentas.Anular(Val(TextBox1.Text), txtNumSucursal.Tag, detVentas, detCobranza, TextBox3.Tag, Principal.EmpCodigo, TextBox4.Text, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox5.Text, TextBox2.Tag, Label19.Text, TxtMoneda12.TxtMonedaBase, Principal.UsuCodigo) Then
                        Mensaje("Comprobante anulado correctamente")
                        ' After a successful void the form is cleared, and the grid is rebound to
                        ' the emptied detVentas table.
                        CargarDatos = True
                        limpiar()
                        limpiarDetalle()
                        MakeDataStyle()
                        dgDetalle.DataSource = myDataSet.Tables("detVentas")
                    Else
                        Mensaje("El registro no se ha anulado")
                    End If
                End If

                ' The dialog is disposed whether the answer was Yes or No.
                msg.Dispose()
            End If
        Else
            MsgBox("No posee privilegios necesarios en el Sistema para Anular esta Venta. Comuníquese con el Administrador de Sistema. Gracias!!", MsgBoxStyle.Critical, "Error de Permiso")
        End If
    End Sub

End Class
End Namespace
