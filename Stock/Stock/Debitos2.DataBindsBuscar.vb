' Loads one stored sale into this form by its search value and the company code, then fills in its
' detail lines, installments and recorded payment. Each of the two loaders copies header fields
' from the dataset into controls through data bindings and clears the bindings afterwards. It then
' re-runs the amount fields through TextoSQL and calls the detail and installment readers. Those
' readers key on Val(TextBox1.Text), which nothing here binds, so TextBox1 must already hold the
' sale code. The routines share dsMoverVentas, dr, myDataSet, myDataSet2, cuentacuota and fechaPV
' with the rest of the form.
Namespace Stock
Partial Public Class Debitos2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the header of a plain sale from the row found for parametro_busqueda. The order
    ''' matters: clear, fetch, bind, clear again, reformat amounts, and only then load the detail,
    ''' installments and payment that depend on those fields.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        ' The clearing calls run before the old dataset is disposed, so the controls are reset
        ' before the variable is replaced.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        ' Every binding below uses the "Table." prefix, so the returned dataset must hold a table
        ' named Table. Each binding shows its current row.
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(Val(parametro_busqueda), Principal.EmpCodigo)
        ' Code fields carry the visible number in Text and the internal code in Tag, with the
        ' description in a neighbouring label.
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESMONEDA"))
        ' These calls sit after the currency bindings and before the quotation and total bindings.
        DecimalMoneda()
        DecimalCotizacion()
        TextBox20.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODRUTA"))
        TextBox20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMRUTA"))
        Label36.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESRUTA"))
        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))
        TextBox8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.ESTADO"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALIVA"))
        TextBox11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TIPOVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.MODALIDADPAGO"))
        TxtWhatsapp.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.WHATSAPP"))
        txtNumSucursal.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        txtNumSucursal.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        lblDescripSuc.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))
        TextBox18.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DIRENVIO"))
        TxtMoneda27.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COMISIONPROFESIONAL"))
        TextBox29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTEPROFESIONAL"))
        TextBox29.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTEPROFESIONAL"))
        Label47.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTEPROFESIONAL"))
        TextBox24.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCONDICION"))
        TextBox24.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCONDICION"))
        Label43.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCONDICION"))
        TextBox21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMLISTA"))
        TextBox21.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODLISTA"))
        Label39.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESLISTA"))
        TextBox23.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCHOFER"))
        TextBox23.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCHOFER"))
        Label41.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCHOFER"))
        Label50.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.USUARIO"))
        lblPedido.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODPEDIDO"))
        lblPedido.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMPEDIDO"))

        ' Runs a second time now that every field has received its value, so the controls are left
        ' with plain values and not tied to dsMoverVentas.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' Each amount field is passed its own current text so TextoSQL can reformat it. TxtMoneda9
        ' and TxtMoneda12 are included even though this method binds neither.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        Call CargarDetalle()
        ' CargaFacturaCobrar only adds to cuentacuota, so it must be reset here or a previous
        ' sale's count would carry over.
        cuentacuota = 0
        CargaFacturaCobrar()
        ' Any installment row selects RadioButton2. With none, RadioButton1 is chosen, and only
        ' that branch looks up a recorded payment.
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
        If RadioButton1.Checked = True Then
            Dim cob As String
            cob = Principal.funcion.Descripcion_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & CLng(Val(TextBox1.Text)) & "----", "", Principal.EmpCodigo)
            ' cob is a String compared numerically. A returned code above zero loads that payment;
            ' any other result only clears the payment area.
            If cob > 0 Then
                Call limpiarFormaCobro()
                'cargar la forma de cobro 
                CargarFormaDeCobro(cob)
            Else
                Call limpiarFormaCobro()
            End If
        End If
        ' Runs last, after the detail and installments are loaded.
        Call IvaPredeterminado()
        saldocliente()
    End Sub

    ''' <summary>
    ''' Same flow as AsignarDataBindsBuscar for a debit document. It also clears the debit-only
    ''' fields and binds bank, timbrado, collector, city, RUC, exempt-client and call-schedule data.
    ''' It loads lines through CargarDetalle_Debitos and derives a subtotal into TxtMoneda51.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar_Debitos(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' The extra clearing calls cover fields that only this loader binds.
        LimpiarDatabinds_Debito()
        limpiarP4()
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(Val(parametro_busqueda), Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTE"))
        txtbcocliente.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.BCO"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        TextBox45.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NROTIMBRADO"))
        ' This reads the value the binding just pushed into TextBox4. A 13-character number is
        ' split 3-3-7, so "0010010000123" becomes "001-001-0000123"; any other length is left as
        ' stored.
        If TextBox4.TextLength = 13 Then
            TextBox4.Text = TextBox4.Text.Substring(0, 3) & "-" & TextBox4.Text.Substring(3, 3) & "-" & TextBox4.Text.Substring(6, 7)

        End If
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))
        ' Fecha1 gets the same sale date as TextBox5.
        Fecha1.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESMONEDA"))
        DecimalMoneda()
        DecimalCotizacion()
        TextBox20.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODRUTA"))
        TextBox20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMRUTA"))
        Label36.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESRUTA"))
        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))
        TextBox8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.ESTADO"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION2"))
        TxtWhatsapp.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.WHATSAPP"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALIVA"))
        TextBox11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TIPOVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.MODALIDADPAGO"))
        txtNumSucursal.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        txtNumSucursal.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        lblDescripSuc.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))
        TextBox18.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DIRENVIO"))
        TxtMoneda27.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COMISIONPROFESIONAL"))
        TextBox29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTEPROFESIONAL"))
        TextBox29.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTEPROFESIONAL"))
        Label47.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTEPROFESIONAL"))
        TextBox24.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCONDICION"))
        TextBox24.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCONDICION"))
        Label43.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCONDICION"))
        TextBox21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMLISTA"))
        TextBox21.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODLISTA"))
        Label39.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESLISTA"))
        TextBox23.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCHOFER"))
        TextBox23.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCHOFER"))
        Label41.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCHOFER"))
        Label50.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.USUARIO"))
        lblPedido.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODPEDIDO"))
        lblPedido.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMPEDIDO"))

        TextBox31.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOBRADOR"))

        TextBox31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCOBRADOR"))
        Label90.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOBRADOR"))


        TextBox27.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCIUDAD"))
        TextBox27.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCIUDAD"))
        Label54.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCIUDAD"))

        lblCorreo.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.RUC"))

        Label57.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CONDICIONVENTA"))
        Label56.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.BARRIO"))

        TextBox44.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCCOBRADOR"))
        TextBox44.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSALCOB"))
        Label140.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSALCOB"))

        'Cliente Exento
        GroupBox14.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CLIENTEEXENTO"))

        ' The Tag holds CLIENTEEXENTO. 1 checks RadioButton10 and 0 checks RadioButton9; any other
        ' value leaves both radios as they were.
        If GroupBox14.Tag = 1 Then
            RadioButton10.Checked = True
            RadioButton9.Checked = False
        ElseIf GroupBox14.Tag = 0 Then
            RadioButton10.Checked = False
            RadioButton9.Checked = True
        End If

        ' Builds the subtotal from the displayed texts, which use "." for thousands and "," for
        ' decimals. Removing dots and then turning commas into dots gives text that Val reads. For
        ' example, "1.000,00" and "2.500,50" become 1000.00 + 2500.50 = 3500.5.
        Dim tt7, tt8 As String
        tt7 = TxtMoneda7.Text 'exentas
        tt8 = TxtMoneda8.Text 'gravadas
        tt7 = tt7.Replace(".", "")
        tt7 = tt7.Replace(",", ".")
        tt8 = tt8.Replace(".", "")
        tt8 = tt8.Replace(",", ".")
        TxtMoneda51.Text = Val(tt7) + Val(tt8)
        ' The handler is invoked directly with Nothing for sender and e, so it must not depend on
        ' either argument.
        TxtMoneda51_Validated(Nothing, Nothing)
        'Horarios de llamada
        GroupBox13.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.HORARIO"))
        ' HORARIO 1 checks RadioButton7 and 2 checks RadioButton8; other values leave both
        ' unchanged.
        If GroupBox13.Tag = 1 Then
            RadioButton7.Checked = True
            RadioButton8.Checked = False
        ElseIf GroupBox13.Tag = 2 Then
            RadioButton7.Checked = False
            RadioButton8.Checked = True
        End If
        TextBox35.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.LLAMAR"))
        TextBox36.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.LLAMARDESDE"))
        TextBox37.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.LLAMARHASTA"))
        TextBox38.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COBRARDESDE"))
        TextBox39.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COBRARHASTA"))

        ' The bindings are cleared only after the Tag tests and the TxtMoneda51 subtotal have read
        ' their bound values.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        ' Debit lines come from CargarDetalle_Debitos rather than CargarDetalle. The rest repeats
        ' the sale loader's installment, payment, VAT and balance steps.
        Call CargarDetalle_Debitos()
        cuentacuota = 0
        CargaFacturaCobrar()
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
        If RadioButton1.Checked = True Then
            Dim cob As String
            cob = Principal.funcion.Descripcion_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & CLng(Val(TextBox1.Text)) & "----", "", Principal.EmpCodigo)
            If cob > 0 Then
                Call limpiarFormaCobro()
                'cargar la forma de cobro 
                CargarFormaDeCobro(cob)
            Else
                Call limpiarFormaCobro()
            End If
        End If
        Call IvaPredeterminado()
        saldocliente()
    End Sub

    ''' <summary>
    ''' Reads the installments of the sale in TextBox1 into myDataSet2. Each row goes through the
    ''' payment fields, is counted in cuentacuota and is passed to MakeDataSetCobranza. The count is
    ''' not reset here, so callers zero cuentacuota first.
    ''' </summary>
    Public Sub CargaFacturaCobrar()
        myDataSet2 = New DataSet
        dr = sentVentas.drfaccob(Val(TextBox1.Text))
        ' Clears the payment fields and builds the table before the first row is read.
        LimpiaFormaPago()
        MakeTableFpago()
        Try
            While dr.Read()
                TxtMoneda16.Text = dr("cuota")
                TxtMoneda13.Text = dr("importe")
                TextBox25.Text = dr("vencimiento")
                Fecha2.Text = dr("vencimiento")
                ' Reformats the importe just written, before the row is recorded.
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                cuentacuota = cuentacuota + 1
                ' Only the first installment's due date is kept in fechaPV. With no rows, fechaPV
                ' is left unchanged.
                If cuentacuota = 1 Then
                    fechaPV = TextBox25.Text
                End If
                MakeDataSetCobranza()
                ' Clears the entry fields between rows so one installment does not leak into the
                ' next.
                LimpiaFormaPago()
            End While
        Finally

            ' Runs even if reading fails, so the reader is always closed and the grid style
            ' applied. The error itself still propagates to the caller.
            dr.Close()
            MakeDataStyleCobranza()
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds myDataSet from the detail lines of the sale in TextBox1. Each row is staged in the
    ''' entry fields, split into exempt or taxed amount, converted by the product's currency and
    ''' then added with MakeDataSet.
    ''' </summary>
    Public Sub CargarDetalle()
        limpiarDetalle()
        myDataSet = New DataSet
        dr = sentVentas.drDetalle(Val(TextBox1.Text))
        MakeTable()
        Try
            While dr.Read()
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox10.Text = dr("DESPRODUCTO")
                TxtMoneda3.TextoSQL(dr("CANTIDADVENTA"))
                ' Reads the quantity back from the formatted text, so it depends on TextoSQL
                ' producing text that converts to Decimal.
                Dim cant As Decimal = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(dr("PRECIOVENTABRUTO"))
                Dim pre As Decimal = TxtMoneda4.Text
                ' The line total goes to one of two columns. With price 10000, quantity 3 and iva
                ' 10, TxtMoneda6 gets 30000 and TxtMoneda5 gets 0; with iva 0 the values swap.
                If dr("iva") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(pre * cant)
                Else
                    TxtMoneda5.TextoSQL(pre * cant)
                    TxtMoneda6.Text = 0
                End If
                ' The product's currency code is kept in the description's Tag.
                TextBox10.Tag = dr("codmoneda")
                TxtMoneda18.TextoSQL(dr("costoultimo"))
                TxtMoneda28.TextoSQL(dr("costopromedio"))
                TxtMoneda19.TextoSQL(dr("IVA"))
                ' The same DESC value fills both TxtMoneda29 and TxtMoneda21.
                TxtMoneda29.TextoSQL(dr("DESC"))
                TxtMoneda21.TextoSQL(dr("DESC"))
                TxtMoneda23.TextoSQL(TxtMoneda23.Text)
                TxtMoneda20.TextoSQL(dr("COHEFICIENTE"))
                TxtMoneda30.TextoSQL(dr("PORCENCOMI"))
                ' These run after price, cost and quantity are set, just before the row is added,
                ' so they work on the current line's values.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                ' LINEAPEDIDO from the row is passed along with the staged fields.
                MakeDataSet(dr("LINEAPEDIDO"))
                limpiarDetalle()
            End While

        Finally
            ' Closes the reader and applies the grid style whether or not the loop finished.
            dr.Close()
            MakeDataStyle()

            Try
                ' With rows, the grid is bound to the detVentas table. With none, its styles and
                ' data source are removed so no previous sale's lines remain. Any error here is
                ' shown in a message box and not rethrown.
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.Tables("detVentas")
                    Dim fila As Integer = detVentas.Rows.Count - 1
                    Dim selectedFila As New DataGridCell(fila, 0)
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch exc As Exception
                MsgBox(exc.ToString)
            End Try

        End Try
        ' Focus moves to the voucher-type field once loading ends.
        TextBox3.Focus()


    End Sub


End Class
End Namespace
