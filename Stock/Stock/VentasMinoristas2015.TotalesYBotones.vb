' Loads a stored sale into the form, recalculates the invoice and instalment totals, chooses a
' suggested price for a product and wires the toolbar and panel buttons to the form's own
' routines. AsignarDataBindsBuscar fills dtDescripcion and binds it to the header controls only
' long enough to copy values, then removes every binding. MakeTotales sums detVentas and dtEnvase
' into the total fields, and while cmdGrabar is enabled it calls CalcularSaldo, which reads the
' net total it just wrote. The two MakeTotalesCobranza routines total detCobranza, and
' btAceptar_Click checks that total against the invoice total. The form-level fields DescuentoGra,
' descuentoexe, RetornarPrioridad, txtPrecio and detPrecio carry results out of these routines.
Imports JalreNix.Clases
Imports JalreNix.Extensiones
Namespace Stock
Partial Public Class VentasMinoristas2015
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes the sale number from TextBox1, not from its parameter, reads that sale's header into
    ''' dtDescripcion and copies each column into the controls through bindings. It ends by loading
    ''' payments, budget, containers and detail lines for the same sale.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)


        ' A property can hold only one binding, and adding a second binding to it throws, so
        ' bindings left by an earlier search must be removed first.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        '//////////traer datos de la venta

        dtDescripcion.Rows.Clear()
        ' Val returns 0 for text that is not numeric, so a blank or non-numeric TextBox1 queries
        ' sale number 0.
        dtDescripcion = sentVentas.DsRecorrerDescripcion(CLng(Val(TextBox1.Text.Trim)))

        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label31.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSUCURSAL"))

        ' Called straight after the branch bindings, so it runs with the loaded branch in
        ' TextBox17 before any other field is bound.
        TextBox17_Validated(Nothing, Nothing)

        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCLIENTE"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NOMBRECLIENTE"))

        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCOMPROBANTE"))

        ' TextBox3.Tag is concatenated into the condition text, so it must already hold
        ' CODCOMPROBANTE from the binding above; moving this line earlier would put an empty or
        ' stale code into the condition.
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMVENTA"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "NUMVENTATIMBRADO"))
        TextBox20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NROTIMBRADO"))

        Fecha1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHAVENTA"))

        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESVENDEDOR"))

        CheckBox1.DataBindings.Add(New System.Windows.Forms.Binding("Checked", dtDescripcion, "ESTADO"))

        TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TIPOVENTA"))

        RadioButton1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "MODALIDADPAGO"))

        ' MODALIDADPAGO 0 selects RadioButton1, and any other value selects RadioButton2.
        If Val(RadioButton1.Tag) = 0 Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If

        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODMONEDA"))

        DecimalMoneda()
        DecimalCotizacion()


        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALIVA"))
        TxtMoneda17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "PORCENTAJEDESCUENTO"))
        TxtMoneda25.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "IMPORTECOBRO"))
        TxtMoneda27.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "VUELTO"))

        TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DIRENVIO"))
        Label45.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "USUARIO"))
        Label51.DataBindings.Add(New System.Windows.Forms.Binding("TAG", dtDescripcion, "CODTICKET"))

        ' A positive CODTICKET shows the label as "Ticket Nro: " followed by the highest NUMTICKET
        ' in VENTASBALANZA for that code; otherwise the label is hidden.
        If Label51.Tag > 0 Then
            Label51.Text = funcion.Descripcion_Tabla("MAX(NUMTICKET)", "VENTASBALANZA", "CODTICKET", Label51.Tag, EmpCodigo)
            Label51.Text = "Ticket Nro: " & Label51.Text
            Label51.Visible = True
        Else
            Label51.Visible = False
        End If



        ' Removing the bindings here leaves the values already pushed into the controls, so
        ' editing the controls no longer writes back into dtDescripcion.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' Passes each amount field's current text back through TextoSQL, including TxtMoneda9 and
        ' TxtMoneda12, which were not bound above and keep whatever they held before.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        TxtMoneda27.TextoSQL(TxtMoneda27.Text)


        '/////////////////////Carga Cobranzas////////////////////////////

        CargaFacturaCobrar()
        CargaPresupuestoVenta()
        CargarEnvase()
        CargarDetalle(0)

    End Sub


    ''' <summary>
    ''' Sums the sale lines in detVentas and writes exempt, taxed, IVA, discount, gross quantity and
    ''' net totals. Example: lines (Exenta 50, Gravada 0, Iva 0, Descuento 2) and (0, 110, 10, 5)
    ''' give Exenta 50, Gravada 110, IVA 10, DescuentoGra 5, descuentoexe 2, TxtMoneda9 160,
    ''' TxtMoneda12 153 and a taxed base of 100.
    ''' </summary>
    Private Sub MakeTotales()

        Dim control As Integer
        Dim Exenta As Decimal
        Dim Gravada As Decimal
        Dim Iva10 As Decimal
        Dim Iva2 As Decimal
        Dim gravadaSuma As Decimal
        Dim i As Integer
        Dim valor As Decimal
        Dim vali As String
        Dim Descuento As Decimal
        Dim CantidadBruta As Decimal
        ' control is set to 1 and not changed in this routine, so both IVA branches below write
        ' the same value and gravadaSuma is always Gravada minus IVA.
        control = 1

        ' These are form-level accumulators, so they are reset before each recalculation to avoid
        ' adding onto the previous totals.
        DescuentoGra = 0
        descuentoexe = 0

        Dim vsalir As Integer

        vsalir = detVentas.Rows.Count

        i = 1
        ' Counts from 1 and reads Rows(i - 1); with no rows the loop does not run and every total
        ' stays 0.
        Do Until i > vsalir
            valor = detVentas.Rows(i - 1).Item("Exenta")
            Exenta = Exenta + valor
            valor = detVentas.Rows(i - 1).Item("Gravada")
            Gravada = Gravada + valor
            valor = detVentas.Rows(i - 1).Item("Iva")
            Iva10 = Iva10 + valor
            ' A line's discount goes to the taxed discount when its IVA is above zero, and to the
            ' exempt discount otherwise.
            If detVentas.Rows(i - 1).Item("Iva") > 0 Then
                DescuentoGra = DescuentoGra + CDec(detVentas.Rows(i - 1).Item("Descuento"))
            Else
                descuentoexe = descuentoexe + CDec(detVentas.Rows(i - 1).Item("Descuento"))
            End If
            valor = detVentas.Rows(i - 1).Item("Descuento")
            Descuento = Descuento + valor

            valor = detVentas.Rows(i - 1).Item("cantidadBruta")
            CantidadBruta = CantidadBruta + valor

            valor = 0
            i = i + 1
        Loop


        ' For containers with ControlarPeso 0, Cantidad times Peso is taken off the gross
        ' quantity; 3 containers of 0.5 remove 1.5.
        For i = 0 To dtEnvase.Rows.Count - 1

            If CInt(dtEnvase.Rows(i).Item("ControlarPeso")) = 0 Then
                CantidadBruta = CantidadBruta - (CDec(dtEnvase.Rows(i).Item("Cantidad")) * CDec(dtEnvase.Rows(i).Item("Peso")))
            End If
        Next i

        TxtMoneda10.TextoSQL(Descuento)

        TxtMoneda9.TextoSQL(Exenta + Gravada)

        TxtMoneda7.TextoSQL(Exenta)
        TxtMoneda8.TextoSQL(Gravada)

        Iva10 = Math.Round(Iva10, canDecimales)
        If control = 0 Then
            TxtMoneda11.Text = Iva10
            Iva2 = Iva10
        Else
            TxtMoneda11.Text = Iva10
            Iva2 = Iva10
        End If

        TxtMoneda11.TextoSQL(Iva2)

        ' Converting the Decimal to text uses the current culture; removing dots and turning
        ' commas into dots gives a dot-decimal string, e.g. "1234,5" becomes "1234.5" under a
        ' comma-decimal culture.
        vali = Iva10
        vali = vali.Replace(".", "")
        vali = vali.Replace(",", ".")
        Me.TxtMoneda11.Tag = vali




        If control = 1 Then
            gravadaSuma = Gravada - Iva10
        Else
            gravadaSuma = Gravada
        End If
        gravadaSuma = Math.Round(gravadaSuma, canDecimales)


        vali = gravadaSuma
        vali = vali.Replace(".", "")
        vali = vali.Replace(",", ".")
        Me.TxtMoneda8.Tag = vali

        TxtMoneda34.TextoSQL(CantidadBruta)

        ' Written before CalcularSaldo runs, because CalcularSaldo reads TxtMoneda12 as the
        ' invoice total.
        TxtMoneda12.TextoSQL(Exenta + Gravada - Descuento)

        ' The credit balance is only recomputed while the form is in edit mode.
        If cmdGrabar.Enabled = True Then Me.CalcularSaldo()

    End Sub

    ''' <summary>
    ''' Totals the Importe of every instalment into TxtMoneda14 and warns when that total differs
    ''' from the invoice total in TxtMoneda12. Both fields are converted from their text, so each
    ''' must hold text that converts to a Decimal.
    ''' </summary>
    Private Sub MakeTotalesCobranza()

        Dim ImporteTotal As Decimal
        Dim cant2 As Integer
        Dim valor As Decimal

        For cant2 = 1 To detCobranza.Rows.Count

            valor = detCobranza.Rows(cant2 - 1).Item("Importe")
            ImporteTotal = ImporteTotal + valor

        Next


        TxtMoneda14.Text = ImporteTotal

        TxtMoneda14.TextoSQL(TxtMoneda14.Text)

        Dim dImporteCuotas As Decimal
        Dim dImporteFactura As Decimal

        dImporteCuotas = TxtMoneda14.Text

        dImporteFactura = TxtMoneda12.Text

        If dImporteCuotas <> dImporteFactura Then

            mensaje("la suma de los importes no coinciden con el total de la factura", WinPopup1)
            NumericUpDown1.Focus()

        End If

    End Sub


    ''' <summary>
    ''' Produces the same instalment total as MakeTotalesCobranza, but uses TextoText and does no
    ''' comparison or warning.
    ''' </summary>
    Private Sub MakeTotalesCobranza2()

        Dim ImporteTotal As Decimal
        Dim cant2 As Integer


        For cant2 = 1 To detCobranza.Rows.Count

            ImporteTotal += detCobranza.Rows(cant2 - 1).Item("Importe")

        Next


        TxtMoneda14.Text = ImporteTotal

        TxtMoneda14.TextoText(TxtMoneda14.Text)

    End Sub
    ''' <summary>
    ''' Resolves the price list's branch (the branch itself when CODSUCURSALPERTENECE is "0",
    ''' otherwise the branch it belongs to) and then tries six match rules, from strictest to
    ''' loosest. Each rule needs the client type. Rule 1 also needs the sale's currency and the
    ''' priority, rule 2 the priority in any currency, rule 3 the sale's currency, rule 4 the
    ''' currency in TextBox15, rule 5 the currency in TextBox16, and rule 6 nothing more. Rules 2
    ''' and 4 to 6 convert the price as PRECIOVENTA × TxtMoneda24 / TxtMoneda1, for example 10 × 5 /
    ''' 2 = 25.
    ''' </summary>
    Public Function SugerirPrecio(ByVal CodProducto As Long, ByVal CodSucursal As Long, ByVal CodPrioridad As Long, ByVal TipoCliente As Long) As Decimal
        Dim mCodSucursal As Long
        Dim vCodSucursalPertenece As String
        Dim fila As Integer
        Dim Opcion As Integer

        vCodSucursalPertenece = funcion.Descripcion_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", CodSucursal, EmpCodigo)

        mCodSucursal = 0

        If vCodSucursalPertenece = "0" Then
            mCodSucursal = CodSucursal
        Else
            mCodSucursal = vCodSucursalPertenece
        End If

        detPrecio = sentVentas.ProductoPrecio(CodProducto, EmpCodigo, mCodSucursal)

        RetornarPrioridad = 0

        ' With no price rows, every pass below finds nothing, so the function returns this zero.
        If detPrecio.Rows.Count = 0 Then txtPrecio.TextoSQL(0)

        Opcion = 1
        Do

            For fila = 0 To detPrecio.Rows.Count - 1

                Me.DecimalPrecio(detPrecio.Rows(fila).Item("CODMONEDA"))
                Me.CotizacionMonedaPrecio(detPrecio.Rows(fila).Item("CODMONEDA"))
                ' Reset for each row, so after a pass it holds the priority of the matching row or
                ' 0.
                RetornarPrioridad = 0

                Select Case Opcion

                    Case 1
                        If detPrecio.Rows(fila).Item("CODTIPOCLIENTE") = TipoCliente And detPrecio.Rows(fila).Item("CODMONEDA") = TextBox6.Tag And detPrecio.Rows(fila).Item("CODPRIORIDAD") = CodPrioridad Then
                            txtPrecio.TextoSQL(CDec(detPrecio.Rows(fila).Item("PRECIOVENTA")))
                            RetornarPrioridad = detPrecio.Rows(fila).Item("CODPRIORIDAD")
                            ' Setting 7 and then adding 1 at the end of the pass gives 8, which
                            ' ends the Do loop after the first match.
                            Opcion = 7
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(fila).Item("CODTIPOCLIENTE") = TipoCliente And detPrecio.Rows(fila).Item("CODPRIORIDAD") = CodPrioridad Then
                            txtPrecio.TextoSQL((CDec(detPrecio.Rows(fila).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text))
                            RetornarPrioridad = detPrecio.Rows(fila).Item("CODPRIORIDAD")
                            Opcion = 7
                            Exit For
                        End If


                    Case 3
                        If detPrecio.Rows(fila).Item("CODTIPOCLIENTE") = TipoCliente And detPrecio.Rows(fila).Item("CODMONEDA") = TextBox6.Tag Then
                            txtPrecio.TextoSQL(CDec(detPrecio.Rows(fila).Item("PRECIOVENTA")))
                            RetornarPrioridad = detPrecio.Rows(fila).Item("CODPRIORIDAD")
                            Opcion = 7
                            Exit For
                        End If


                    Case 4
                        If detPrecio.Rows(fila).Item("CODTIPOCLIENTE") = TipoCliente And detPrecio.Rows(fila).Item("CODMONEDA") = TextBox15.Tag Then
                            txtPrecio.TextoSQL((CDec(detPrecio.Rows(fila).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text))
                            RetornarPrioridad = detPrecio.Rows(fila).Item("CODPRIORIDAD")
                            Opcion = 7
                            Exit For
                        End If


                    Case 5
                        If detPrecio.Rows(fila).Item("CODTIPOCLIENTE") = TipoCliente And detPrecio.Rows(fila).Item("CODMONEDA") = TextBox16.Tag Then
                            txtPrecio.TextoSQL((CDec(detPrecio.Rows(fila).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text))
                            RetornarPrioridad = detPrecio.Rows(fila).Item("CODPRIORIDAD")
                            Opcion = 7
                            Exit For
                        End If
                    Case 6
                        If detPrecio.Rows(fila).Item("CODTIPOCLIENTE") = TipoCliente Then
                            txtPrecio.TextoSQL((CDec(detPrecio.Rows(fila).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text))
                            RetornarPrioridad = detPrecio.Rows(fila).Item("CODPRIORIDAD")
                            Opcion = 7
                            Exit For
                        End If
                    Case Else
                        ' Reached only in the seventh pass, when none of the six rules matched. It
                        ' has no Exit For, so each row overwrites the price and the last row's
                        ' converted price and priority are kept.
                        txtPrecio.TextoSQL((CDec(detPrecio.Rows(fila).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text)) / CDec(TxtMoneda1.Text))
                        RetornarPrioridad = detPrecio.Rows(fila).Item("CODPRIORIDAD")
                End Select
            Next


            Opcion = Opcion + 1
        Loop While Opcion <= 7

        ' The formatted text of txtPrecio is converted back to Decimal as the return value.
        Return txtPrecio.Text

    End Function

    ''' <summary>
    ''' For clients other than CLIENTESGENERALES, shows the credit limit, the current balance, this
    ''' invoice in local currency (TxtMoneda12 × TxtMoneda1) and the credit left. Example: limit
    ''' 1000, balance 300, total 50 at rate 2 gives 100 and leaves 600. A non-numeric total counts
    ''' as 0, and general clients get zeros in all four fields.
    ''' </summary>
    Private Sub CalcularSaldo()

        Dim aa As Decimal


        If TextBox2.Tag <> CLIENTESGENERALES Then

            TxtMoneda36.TextoSQL(LimiteCredito)
            TxtMoneda37.TextoSQL(saldo)
            If IsNumeric(TxtMoneda12.Text) Then


                TxtMoneda38.TextoSQL(CDec(TxtMoneda12.Text) * CDec(TxtMoneda1.Text))

                aa = CDec(TxtMoneda12.Text) * CDec(TxtMoneda1.Text)

                TxtMoneda39.TextoSQL(LimiteCredito - (saldo + aa))
            Else


                TxtMoneda38.TextoSQL(0)
                TxtMoneda39.TextoSQL(LimiteCredito - saldo)
            End If
        Else

            TxtMoneda36.TextoSQL(0)
            TxtMoneda37.TextoSQL(0)
            TxtMoneda38.TextoSQL(0)
            TxtMoneda39.TextoSQL(0)

        End If

    End Sub


    ''' <summary>
    ''' The record toolbar buttons only forward to the form's routines of the same name.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub


    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        Imprimir()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub


    ''' <summary>
    ''' Sets the marker text "linea" in txtFocus before focusing it, the same marker scheme that
    ''' textfocus2_GotFocus uses.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub
    ''' <summary>
    ''' For a sale that is already loaded (TextBox1 not empty) the payment panel simply closes. For
    ''' a new sale, any instalments must add up to the invoice total, otherwise the panel stays open
    ''' with focus on TextBox22. With no instalments, RadioButton1 is selected again.
    ''' </summary>
    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptar.Click

        If TextBox1.Text <> "" Then
            Panel1.Visible = False
            HabilitarPaneles()
        Else
            If detCobranza.Rows.Count > 0 Then

                If CDec(TxtMoneda14.Text) <> CDec(TxtMoneda12.Text) Then

                    Dim sMensaje As String = "El Total de Cuota debe ser igual al Total de Factura"
                    mensaje(sMensaje, WinPopup1)

                    TextBox22.Focus()
                    Exit Sub

                End If
            Else
                RadioButton1.Checked = True
            End If
            Panel1.Visible = False
            HabilitarPaneles()
            cmdGrabar.Focus()

        End If

    End Sub

    ''' <summary>
    ''' With instalments present, asks whether to discard them. Yes clears the payment data and
    ''' resets RadioButton1 and EstadoDetalle2, while No keeps the panel open. With no instalments,
    ''' the panel just closes.
    ''' </summary>
    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click

        If detCobranza.Rows.Count > 0 Then

            If MsgBox("¿Desea eliminar las cuotas que fueron generadas?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Venta") = MsgBoxResult.Yes Then
                TextBox22.Text = ""

                Panel1.Visible = False
                HabilitarPaneles()
                LimpiaFormaPago()
                Limpiardetallepago()
                RadioButton1.Checked = True
                EstadoDetalle2 = 0
            Else
                TextBox22.Focus()
                Exit Sub
            End If
        Else
            RadioButton1.Checked = True
            Panel1.Visible = False
            HabilitarPaneles()
        End If


        TextBox9.Focus()

    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub


    ''' <summary>
    ''' Reacts to marker text. "linea" adds a new instalment and changes the marker, and because the
    ''' second test reads the new text, the same call goes on to run agregarcuotas and move focus to
    ''' TxtMoneda16.
    ''' </summary>
    Private Sub textfocus2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles textfocus2.GotFocus
        If textfocus2.Text = "linea" Then
            agregarNuevaCuota()
            textfocus2.Text = "agregarcuotas()"
            textfocus2.Focus()
        End If

        If textfocus2.Text = "agregarcuotas()" Then
            agregarcuotas()
            TxtMoneda16.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Scrolling the grid moves focus away from it: to TextBox9 while editing, otherwise to
    ''' cmdNuevo.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If Me.cmdGrabar.Enabled = True Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    Private Sub GroupBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox4.Click

    End Sub


    ''' <summary>
    ''' Disables the other panels and shows Panel4 with a new budget entry;
    ''' cmdAceptarPresupuestoVenta_Click reverses this.
    ''' </summary>
    Private Sub CargarPresupuestoVenta_Click(sender As Object, e As EventArgs)

        DeshabilitarPaneles()
        Panel4.Visible = True
        AgregarNuevoPresupuesto()

    End Sub

    ''' <summary>
    ''' After closing the budget panel, focus goes to TextBox9 when no sale number is loaded,
    ''' otherwise to cmdNuevo.
    ''' </summary>
    Private Sub cmdAceptarPresupuestoVenta_Click(sender As Object, e As EventArgs) Handles cmdAceptarPresupuesto.Click

        HabilitarPaneles()
        Panel4.Visible = False
        If TextBox1.Text = "" Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If


    End Sub

End Class
End Namespace
