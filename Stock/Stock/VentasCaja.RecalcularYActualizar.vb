' Recalculates the lines of a sale held in detVentas from current list prices, applies the
' discount percentage from TxtMoneda17, and recomputes net price, tax and taxable amount for each
' line, rebuilding the totals after every line. cmdRecalcular_Click runs RecalcularFac, then
' ActualizarCaja, which reloads the first payment row of dtFormaCobro into the payment fields and
' adds it again, and then Grabar. Both recalculation routines first scan the lines and cancel the
' discount when a line's product state is OFE. The rest of the class handles printing, quote
' lookup, the electronic document dialog and editing the shipping address of a saved sale.
Namespace stock
Partial Public Class VentasCaja
    Inherits System.Windows.Forms.Form


    Private Sub TxtMoneda4_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    Private Sub TxtMoneda3_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    ''' <summary>
    ''' Requires a saved sale, whose number is in TextBox1. It clears the printer name and sets the
    ''' report name before calling ImprimirComprobante, which runs with those values.
    ''' </summary>
    Private Sub CmdLx350_Click(sender As System.Object, e As System.EventArgs)
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            Principal.nomImpresora = ""
            nombrereport = "impFacturaNuevoFormato"
            ImprimirComprobante()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same guard as CmdLx350_Click, but selects the 350 report and calls
    ''' ImprimirComprobante350.
    ''' </summary>
    Private Sub Cmd350_Click(sender As System.Object, e As System.EventArgs) Handles Cmd350.Click
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            Principal.nomImpresora = ""
            nombrereport = "impFacturaNuevoFormato350"
            ImprimirComprobante350()
        End If
    End Sub

    Private Sub cmdPresupuesto_Click(sender As System.Object, e As System.EventArgs) Handles cmdPresupuesto.Click
        BuscarPresupuestoXNumero()
    End Sub

    ''' <summary>
    ''' The order matters: the lines are repriced first, the payment is reloaded only when TextBox13
    ''' reads zero, and Grabar runs in every case, even when no payment was reloaded.
    ''' </summary>
    Private Sub cmdRecalcular_Click(sender As System.Object, e As System.EventArgs)
        MsgBox("Se actualizaran los precios de acuerdo a la lista de precio actual", vbInformation + vbOKOnly, "ATENCIÓN")
        RecalcularFac()
        If TextBox13.Text = 0 Then    ' el importe debe ser cero
            ActualizarCaja()
        End If
        Grabar()
    End Sub

    ''' <summary>
    ''' Reprices every line of detVentas through verPrecio with listaprecio, then applies porcen as
    ''' a discount and recomputes tax and taxable amount. It does nothing when the table has no
    ''' rows.
    ''' </summary>
    Private Sub RecalcularFac()
        Dim precio As Decimal
        Dim precioBase As Decimal
        Dim cantidad, desc, gravada As Decimal
        Dim precioneto, importeIVA As Decimal
        Dim codproducto As Int64
        Dim linea As Integer
        Dim codestadoproducto As Int64
        Dim ok As Boolean
        Dim cotizacion As Decimal
        ' An empty discount box becomes 0, so the assignment to porcen below does not have to
        ' convert empty text.
        If TxtMoneda17.Text.Length = 0 Then
            TxtMoneda17.Text = 0
        End If
        porcen = TxtMoneda17.Text
        If detVentas.Rows.Count > 0 Then
            ok = True
            ' The scan stops at the first offer line. ok stays False, so the warning is shown
            ' after repricing.
            For linea = 0 To detVentas.Rows.Count - 1
                codestadoproducto = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", CStr(detVentas.Rows(linea).Item("codproducto")), CStr(Principal.EmpCodigo))
                'Chequear que si el producto incluye oferta no pueda aplicar descuentos...
                ' An offer product with any discount above 0 leaves every line without discount.
                If porcen > 0 And sentFuncion.Descripcion_Tabla("NUMESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", CStr(codestadoproducto), Principal.EmpCodigo) = "OFE" Then
                    ok = False
                    porcen = 0
                    Exit For
                End If
            Next
            For linea = 0 To detVentas.Rows.Count - 1
                codproducto = detVentas.Rows(linea).Item("codproducto")

                codestadoproducto = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", CStr(codproducto), CStr(Principal.EmpCodigo))

                ' preciofactura is not declared in this method, so the value used below is the
                ' form-level one as it stands after verPrecio and CotizacionMonedaProducto.
                verPrecio(codproducto, listaprecio)


                codmoneda = TextBox6.Tag
                CotizacionMonedaProducto()

                ' Reads the iva value stored for this sale and product. That value becomes the
                ' rate when Principal.CALCIVA is 0.
                TxtMoneda19.Text = sentFuncion.ExecuteScalar("select iva from VENTASDETALLE where CODVENTA = " + CStr(CLng(Val(TextBox1.Text))) + " AND CODPRODUCTO = " + CStr(codproducto) + " ")


                'Desglozar iva de precio FACTURACION CONTADO...
                If CDbl(TextBox11.Text) = 1 Then
                    precioBase = preciofactura
                    If CDbl(Principal.CALCIVA) = 0 Then
                        cotizacion = CDec(TxtMoneda19.Text)
                    Else
                        cotizacion = CDec(TxtMoneda22.Text)
                    End If
                    ' Adds the rate as a percentage. A base of 100 with a rate of 10 gives 110,
                    ' which is then rounded to canDecimales.
                    preciofactura = precioBase + (precioBase * cotizacion / 100)
                    preciofactura = Math.Round(preciofactura, canDecimales)

                End If


                ' When the new invoice price equals the price held in precio, the line keeps that
                ' price as its gross price and the loop goes on.
                If precio <> preciofactura Then
                    TxtMoneda4.Text = precio
                    TxtMoneda4.TextoSQL(TxtMoneda4.Text)

                    precio = preciofactura
                    detVentas.Rows(linea).Item("precioventabruto") = precio
                Else
                    detVentas.Rows(linea).Item("precioventabruto") = preciofactura
                End If
                cantidad = detVentas.Rows(linea).Item("cantidad")
                precio = detVentas.Rows(linea).Item("precioventabruto")


                ' This is the per-unit discount. A price of 110 with porcen 10 gives 11, so
                ' precioventaneto becomes 99. With cantidad 2, Descuento is 22, and it is left
                ' unrounded here, unlike in ACTUALIZAR.
                precioneto = precio * porcen / 100
                precioneto = Math.Round(precioneto, canDecimales)
                desc = cantidad * precio * porcen / 100

                detVentas.Rows(linea).Item("PorDesc") = porcen

                detVentas.Rows(linea).Item("Descuento") = desc

                detVentas.Rows(linea).Item("precioventaneto") = detVentas.Rows(linea).Item("precioventabruto") - precioneto

                If detVentas.Rows(linea).Item("iva") > 0 Then ' recalculo el iva
                    ' For cash invoices the net price includes tax, so the tax is divided out. 99
                    ' with poriva 10 gives 99 / 1.1 = 90, and the tax for cantidad 2 is 2 * 90 *
                    ' 10 / 100 = 18.
                    If CDbl(TextBox11.Text) = 1 Then
                        detVentas.Rows(linea).Item("precioventaneto") = Math.Round(detVentas.Rows(linea).Item("precioventaneto") / ((100 + detVentas.Rows(linea).Item("poriva")) / 100), canDecimales)
                    End If
                    importeIVA = cantidad * detVentas.Rows(linea).Item("precioventaneto") * detVentas.Rows(linea).Item("poriva") / 100
                    detVentas.Rows(linea).Item("iva") = importeIVA
                End If


                ' The taxable amount uses the gross price less the discount, before any tax split:
                ' 2 * (110 - 11) = 198.
                gravada = cantidad * (precio - (precio * porcen / 100))
                detVentas.Rows(linea).Item("Gravada") = Math.Round(gravada, canDecimales)


                ' Totals are rebuilt after each line, so once the loop ends they reflect every
                ' line.
                MakeTotales()
            Next

            ' When an offer blocked the discount, the lines have already been recomputed with
            ' porcen 0. The box is then cleared and focused for the user.
            If ok = False Then
                Mensaje("No puede otorgar descuentos, hay productos en oferta")
                porcen = 0
                TxtMoneda17.Text = ""
                TxtMoneda17.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the same flow as RecalcularFac, with three differences. Prices come from
    ''' SugerirPrecio through precioventalista, and every line's gross price is overwritten. The
    ''' stored tax rate is not read again, so TxtMoneda19 keeps whatever it held.
    ''' </summary>
    Private Sub ACTUALIZAR()
        Dim precio As Decimal
        Dim preciofactura As Decimal
        Dim cantidad, desc, gravada As Decimal
        Dim precioneto, importeIVA As Decimal
        Dim codproducto As Int64
        Dim linea As Integer
        Dim codestadoproducto As Int64
        Dim ok As Boolean
        Dim cotizacion As Decimal
        If TxtMoneda17.Text.Length = 0 Then
            TxtMoneda17.Text = 0
        End If
        porcen = TxtMoneda17.Text
        If detVentas.Rows.Count > 0 Then
            ok = True
            For linea = 0 To detVentas.Rows.Count - 1
                codproducto = detVentas.Rows(linea).Item("codproducto")
                codestadoproducto = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", CStr(codproducto), CStr(Principal.EmpCodigo))

                'Chequear que si el producto incluye oferta no pueda aplicar descuentos...
                If sentFuncion.Descripcion_Tabla("NUMESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", CStr(codestadoproducto), Principal.EmpCodigo) = "OFE" Then
                    If porcen > 0 Then
                        ok = False
                        porcen = 0
                        Exit For
                    End If
                End If
            Next
            For linea = 0 To detVentas.Rows.Count - 1
                codproducto = detVentas.Rows(linea).Item("codproducto")

                SugerirPrecio(codproducto, listaprecio)


                codmoneda = TextBox6.Tag
                CotizacionMonedaProducto()
                'Desglozar iva de precio FACTURACION CONTADO...
                If CDbl(TextBox11.Text) = 1 Then
                    precio = precioventalista
                    If CDbl(Principal.CALCIVA) = 0 Then
                        cotizacion = CDec(TxtMoneda19.Text)
                    Else
                        cotizacion = TxtMoneda22.Text
                    End If
                    ' For cash billing the list price is raised by the rate. Otherwise the list
                    ' price is used unchanged.
                    preciofactura = precio + (precio * cotizacion / 100)
                    preciofactura = Math.Round(preciofactura, canDecimales)
                Else
                    preciofactura = precioventalista
                End If


                cantidad = detVentas.Rows(linea).Item("cantidad")
                ' Uses the same discount arithmetic as RecalcularFac, except that Descuento is
                ' rounded to canDecimales here.
                precioneto = preciofactura * porcen / 100
                precioneto = Math.Round(precioneto, canDecimales)
                desc = cantidad * preciofactura * porcen / 100
                desc = Math.Round(desc, canDecimales)

                detVentas.Rows(linea).Item("precioventabruto") = preciofactura
                detVentas.Rows(linea).Item("PorDesc") = porcen
                detVentas.Rows(linea).Item("Descuento") = desc


                detVentas.Rows(linea).Item("precioventaneto") = detVentas.Rows(linea).Item("precioventabruto") - precioneto

                If detVentas.Rows(linea).Item("iva") > 0 Then ' recalculo el iva
                    If CDbl(TextBox11.Text) = 1 Then

                        detVentas.Rows(linea).Item("precioventaneto") = Math.Round(detVentas.Rows(linea).Item("precioventaneto") / ((100 + detVentas.Rows(linea).Item("poriva")) / 100), canDecimales)

                    End If
                    importeIVA = cantidad * detVentas.Rows(linea).Item("precioventaneto") * detVentas.Rows(linea).Item("poriva") / 100
                    detVentas.Rows(linea).Item("iva") = importeIVA
                End If


                gravada = cantidad * (preciofactura - (preciofactura * porcen / 100))
                gravada = Math.Round(gravada, canDecimales)
                detVentas.Rows(linea).Item("Gravada") = Math.Round(gravada, canDecimales)


                MakeTotales()
            Next

            If ok = False Then
                Mensaje("No puede otorgar descuentos, hay productos en oferta")
                porcen = 0
                TxtMoneda17.Text = ""
                TxtMoneda17.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reloads the first payment row of dtFormaCobro into the payment editor and takes that row's
    ''' amount back out of importeIngresado. In Finally, it adds the payment again and closes the
    ''' payment editor.
    ''' </summary>
    Private Sub ActualizarCaja()

        Dim i As Int32
        Dim fallo As Boolean

        ' lineaCobro is forced to 1 first. i keeps that value so the Catch can restore it after
        ' lineaCobro is set to 0.
        lineaCobro = 1

        Try

            ' When a payment is already being edited, only the grid row at lineaCobro is selected
            ' and the fields are left as they are.
            If modificarFormaCobro = True Then
                dgFormaCobro.Select(lineaCobro)
            Else
                i = lineaCobro
                lineaCobro = 0
                dgFormaCobro.Select(0)
                ' Setting this flag marks a row as under edit, so a later call takes the branch
                ' above.
                modificarFormaCobro = True

                'Llenamos los campos de la forma de cobro de la linea seleccionada...
                TextBox23.Tag = dtFormaCobro.Rows(0).Item("CodForCobro")
                TextBox23.Text = dtFormaCobro.Rows(0).Item("FormaCobro")
                Label58.Text = sentFuncion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "CODFORCOBRO", TextBox23.Tag, Principal.EmpCodigo)
                TextBox24.Tag = dtFormaCobro.Rows(0).Item("CodMoneda")
                TextBox24.Text = dtFormaCobro.Rows(0).Item("Moneda")
                Label55.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", TextBox24.Tag, Principal.EmpCodigo)
                TxtMoneda35.TextoSQL(CDec(dtFormaCobro.Rows(0).Item("Cotizacion1")))
                TxtMoneda34.TextoSQL(CDec(dtFormaCobro.Rows(0).Item("Cotizacion2")))
                TxtMoneda33.TextoSQL(CDec(dtFormaCobro.Rows(0).Item("ImporteFormaCobro")))

                'Guardamos en memoria las variables...
                codForCobro = TextBox23.Tag
                FormaCobro = TextBox23.Text.Trim

                codmoneda = TextBox24.Tag
                Moneda = TextBox24.Text.Trim

                cotizacion1.TextoSQL(CDec(TxtMoneda35.Text))
                cotizacion2.TextoSQL(CDec(TxtMoneda34.Text))

                'Seteamos el tipo de moneda de cobro

                DecimalMonedaCobro()
                importeFormaCobro.TextoSQL(CDec(TxtMoneda33.Text))

                'Actualizamos el importe para el vuelto
                importeIngresado = importeIngresado - Math.Round((CDec(importeFormaCobro.Text) * CDec(cotizacion1.Text)) / CDec(TxtMoneda1.Text), canDecimalesRedondeo)

                CalcularVuelto()
                TxtMoneda38.TextoSQL(importeIngresado)


                ' This compares the text trimmed, as the Select in Finally does.
                Select Case TextBox23.Text.Trim
                    Case "CHE"
                        SeleccionaCheque()
                        modificarCheque = True
                    Case "TAR"
                        SeleccionaTarjeta()
                        modificarTarjeta = True
                    Case "NC"
                        SeleccionaNotaCredito()
                        modificarNotaCredito = True
                End Select
                cmdEliminaFormaCobro.Enabled = True

            End If
        Catch ex As Exception
            ' On failure the earlier row index is restored, and fallo keeps the payment from being
            ' added below. Finally still runs.
            lineaCobro = i
            fallo = True
            MsgBox(ex.ToString)
        Finally
            'Limpiamos los datos para que se cargue la nueva forma de cobro...
            TxtMoneda33.Focus()

            ' Finally runs whether or not the Try failed. The amount box takes TxtMoneda12's value
            ' before AgregarFormaCobro is reached.
            TxtMoneda33.Text = TxtMoneda12.Text
            Select Case TextBox23.Text.Trim
                Case "CHE"
                    TabControl1.SelectedTab = TabPage3
                    TextBox31.Focus()
                    TextBox26.Tag = TextBox2.Tag
                    TextBox26.Text = Label19.Text
                    ' For cheques, the holder comes from TextBox2 and Label19, and the state is
                    ' the ESTADOCHEQUE row with PRIORIDAD 1.
                    TextBox30.Tag = sentFuncion.Descripcion_Tabla("CODESTADO", "ESTADOCHEQUE", "PRIORIDAD", 1, Principal.EmpCodigo)
                    TextBox30.Text = sentFuncion.Descripcion_Tabla("NUMESTADO", "ESTADOCHEQUE", "CODESTADO", TextBox30.Tag, Principal.EmpCodigo)
                    Label63.Text = sentFuncion.Descripcion_Tabla("DESESTADO", "ESTADOCHEQUE", "CODESTADO", TextBox30.Tag, Principal.EmpCodigo)
                Case "TAR"
                    ' The card and credit note tabs open only when their number box is still
                    ' empty.
                    If TextBox33.Text.Trim = "" Then
                        TabControl1.SelectedTab = TabPage4
                        TextBox33.Focus()
                    End If
                Case "NC"
                    If TextBox34.Text.Trim = "" Then
                        TabControl1.SelectedTab = TabPage5
                        TextBox34.Focus()
                    End If
                ' Any other payment type clears the cheque, card and credit note details.
                Case Else
                    LimpiarCheque()
                    LimpiarTarjeta()
                    LimpiarNotaCredito()
                    cmdAceptaFormaCobro.Focus()
            End Select

            ' This is skipped after an exception, so a failed reload adds no payment. The editor
            ' is closed either way.
            If Not fallo Then AgregarFormaCobro()

            cmdSalirFormaCobro_Click(Nothing, Nothing)

        End Try


    End Sub

    Private Sub TextBox21_GotFocus(sender As System.Object, e As System.EventArgs) Handles TextBox21.GotFocus
        ' Passes True when entering the box and False when leaving it.
        MoverLinea(sender, True)

    End Sub

    Private Sub TextBox21_LostFocus(sender As System.Object, e As System.EventArgs) Handles TextBox21.LostFocus
        MoverLinea(sender, False)

    End Sub

    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub dgDetalle_Navigate(sender As Object, ne As NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    Private Sub TextBox9_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub


    Private Sub TextBox2_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox5_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox5_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox5.Validating

    End Sub

    Private Sub GroupBox1_Enter(sender As System.Object, e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub TopLeftColor_Click(sender As System.Object, e As System.EventArgs) Handles TopLeftColor.Click

    End Sub

    Private Sub LinkLabel1_Click(sender As System.Object, e As System.EventArgs) Handles LinkLabel1.Click
        ' Needs a saved sale number. Val turns the text into the number passed to the dialog,
        ' which is disposed once closed.
        If TextBox1.Text = "" Then Exit Sub
        Dim documento As New FacturacionElectronica.DatosComprobanteDE(Val(TextBox1.Text), FacturacionElectronica.VentaDE.getDatosTabla, Principal.UsuCodigo, Principal.EmpCodigo, Principal.NumSistemas)
        documento.ShowDialog()
        documento.Dispose()
    End Sub

    Private Sub TextBox18_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox18.Validated
        ' solo actualizo el campo si esta habilitada la modificación del mismo y si ha cambiado lo que tiene el textbox con el valor cargado
        Dim Err As String
        ' Acts only when the trimmed text differs from the loaded DIRENVIO and the modify button
        ' is both visible and enabled.
        If DIRENVIO <> TextBox18.Text.Trim And cmdModificar.Visible And cmdModificar.Enabled = True Then
            Dim confirmacion As New frmMensaje
            confirmacion.lblMensaje.Text = "¿Desea modificar la dirección de envío?"
            confirmacion.ShowDialog()
            If confirmacion.DialogResult = Windows.Forms.DialogResult.Yes Then
                ' Single quotes are doubled so the address fits inside the SQL literal. A
                ' non-empty result from ExecuteScalar is taken as failure.
                Err = sentFuncion.ExecuteScalar("UPDATE VENTAS SET DIRENVIO = '" & Replace(TextBox18.Text.Trim, "'", "''") & "' WHERE CODVENTA = " & CStr(CLng(Val(TextBox1.Text))) & "")
                If Err <> "" Then
                    Mensaje("No se ha podido modificar el campo")
                Else
                    Mensaje("Campo Modificado")
                End If
            End If
            confirmacion.Dispose()
        End If
    End Sub
End Class
End Namespace
