' Loads a stored sale into the point-of-sale form so it can be viewed. The header comes from
' binding form controls to a DataSet fetched for the sale code in TextBox1; line items and
' installments come through the shared reader field dr into the grids. Both header loaders run the
' same sequence: reset, fetch, bind, read the electronic-invoice flag and status, reset again,
' reformat the amount boxes, then call CargarDetalle, CargaFacturaCobrar, the payment sub-loads
' and CalcularVuelto. They share the fields dr, myDataSet, myDataSet2, cuentacuota and fechaPV.
' cuentacuota must be zeroed before CargaFacturaCobrar, which only increments it.
Imports System.Data.SqlClient
Imports WinPopup
Imports TxtMoneda.clsNumTexto
Imports FacturacionElectronica
Imports FacturacionElectronica.Configuracion
Imports BD
Imports SentPC
Imports FacturacionElectronica.VentaDE
Imports FacturacionElectronica.DevolucionDE

Namespace stock
Partial Public Class VentasPunto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes the sale code from the current row of dslocal through a binding on TextBox1, then
    ''' reloads the full record for that code. Unlike AsignarDataBindsBuscar, Label65 gets a
    ''' one-time copy of the sale number instead of a binding.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        'para resetear los texts
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        '///parte que asigna los text a datagrid
        Me.TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dslocal, "Table.codventa"))
        ' The previous DataSet is disposed and emptied before the field is pointed at the newly
        ' fetched one, so no binding added below can reach the old record.
        Me.dsMoverVentasPunto.Dispose()
        Me.dsMoverVentasPunto.Clear()
        ' TextBox1 already shows codventa from dslocal's current row, because a binding on a
        ' parented control pushes its value when it is added. Val turns that text into the code,
        ' so blank or non-numeric text looks up sale 0.
        Me.dsMoverVentasPunto = Me.sentVentasPunto.DsRecorrerDescripcionCopia(Val(Me.TextBox1.Text.Trim), EmpCodigo)
        ' Text/Tag pairs on one control are a repeated pattern: Text shows the visible number and
        ' Tag keeps the internal code. The same pairing is used for comprobante, moneda, vendedor,
        ' sucursal, vehiculo and chofer.
        Me.txtCliente.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.NUMCLIENTE"))
        Me.txtCliente.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentasPunto, "Table.CODCLIENTE"))
        Me.Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.NOMBRECLIENTE"))
        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.NUMTIPOCOMPRO"))
        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentasPunto, "Table.CODCOMPROBANTE"))
        Me.TextBox19.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.NUMTIPOCOMPRO"))
        Me.Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.DESCOMPROBANTE"))
        Me.Label64.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.DESCOMPROBANTE"))
        Me.TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.NUMVENTA"))
        ' A plain copy rather than a binding, so Label65 keeps the NUMVENTA of the row at this
        ' moment even if TextBox4 changes later.
        Me.Label65.Text = Me.TextBox4.Text
        Me.TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.FECHAVENTA"))
        Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.NUMMONEDA"))
        Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentasPunto, "Table.CODMONEDA"))
        Me.Label21.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.DESMONEDA"))

        ' Runs only once the currency number and code are bound, and before any amount box below
        ' receives its value.
        DecimalMoneda()
        DecimalCotizacion()

        Me.TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentasPunto, "Table.CODVENDEDOR"))
        Me.TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.NUMVENDEDOR"))
        Me.Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.DESVENDEDOR"))

        Me.TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.ESTADO"))
        Me.TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.COTIZACION1"))
        Me.TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.COTIZACION2"))

        Me.TxtMoneda7.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.TOTALEXENTA"))
        Me.TxtMoneda8.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.TOTALGRAVADA"))
        Me.TxtMoneda10.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.TOTALDESCUENTO"))
        Me.TxtMoneda11.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.TOTALIVA"))

        Me.TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.TIPOVENTA"))
        Me.TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.MODALIDADPAGO"))
        Me.TxtMoneda17.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.PORCENTAJEDESCUENTO"))
        Me.TxtMoneda25.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.IMPORTECOBRO"))
        Me.TxtMoneda27.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.VUELTO"))
        Me.TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.NUMSUCURSAL"))
        Me.TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentasPunto, "Table.CODSUCURSAL"))
        Me.Label31.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.DESSUCURSAL"))
        Me.TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.DIRENVIO"))
        Me.TxtMoneda31.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.GENTILEZA"))
        Me.TextBox21.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.NUMVEHICULO"))
        Me.TextBox21.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentasPunto, "Table.CODVEHICULO"))
        Me.Label70.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.DESVEHICULO"))
        Me.TextBox34.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.NUMCHOFER"))
        Me.TextBox34.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentasPunto, "Table.CODCHOFER"))
        Me.Label72.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.DESCHOFER"))
        Me.TextBox35.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.TRANSPORTISTA"))
        Me.TextBox36.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.RUCTRANSPORTISTA"))

        'Facturacion electronica'+++++++++++++++++++++++++++++++++
        Dim lblComprobanteDE As New Label With {
            .Enabled = True,
            .Parent = Me,
            .Visible = True
        }
        ' The temporary label gets Parent = Me so it shares the form's BindingContext; a control
        ' without one never receives a value from its binding. Its Tag then holds the electronico
        ' column of the current row.
        lblComprobanteDE.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentasPunto, "Table.electronico"))
        ' The electronic-invoice status line is shown only when electronico equals 1; any other
        ' value hides it.
        Me.lblDatoComprobanteDE.Visible = (lblComprobanteDE.Tag = 1)
        ' The status is looked up with the same Val-converted sale code used for the fetch above.
        Me.lblDatoComprobanteDE.Text = "Estado Comprobante Electronico: " + dSource.GetEstadoComprobante(Val(Me.TextBox1.Text.Trim), VentaDE.getDatosTabla)
        ' The label exists only to read electronico through a binding, so it is disposed as soon
        ' as the value has been taken.
        lblComprobanteDE.Dispose()
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

        LimpiarDatabinds()
        ' The reset runs a second time, after every bound value has been read into the controls.
        LimpiarDatabindsMoneda()

        ' Each amount box is passed its own text to reformat it. TxtMoneda9 and TxtMoneda12 are
        ' not bound in this method, so they are reformatted with whatever text they already hold.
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
        TxtMoneda31.TextoSQL(TxtMoneda31.Text)

        'carga detalle
        CargarDetalle()
        'carga cobros
        cuentacuota = 0
        ' CargaFacturaCobrar only adds to cuentacuota, so the counter must be zeroed just before
        ' the call. Otherwise installments from a previously loaded sale would be counted as well.
        CargaFacturaCobrar()
        ' cuentacuota is the number of installment rows read. For example, three rows give 3 and
        ' select RadioButton2, while a sale with no installment rows gives 0 and selects
        ' RadioButton1.
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If

        ' IvaPredeterminado runs only when CALCIVA is exactly 1.
        If CALCIVA = 1 Then IvaPredeterminado()

        ' CalcularVuelto comes last, after the payment forms, cheques, cards and credit notes have
        ' all been loaded.
        CargarFormaCobro()
        CargarCheque()
        CargarTarjeta()
        CargarNotaCredito()
        CalcularVuelto()
        GroupBox4.Enabled = False

    End Sub
    ''' <summary>
    ''' Same load as AsignarDataBinds, but without a source DataSet: the caller must already have
    ''' placed the sale code in TextBox1. Label65 is bound to NUMVENTA here instead of copied. The
    ''' parametro_busqueda argument is not read.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        'para resetear los texts
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        Me.dsMoverVentasPunto.Dispose()
        Me.dsMoverVentasPunto.Clear()
        ' TextBox1 is not rebound here, so Val reads whatever code the caller left there; empty or
        ' non-numeric text fetches sale 0.
        Me.dsMoverVentasPunto = Me.sentVentasPunto.DsRecorrerDescripcionCopia(Val(Me.TextBox1.Text.Trim), EmpCodigo)
        Me.txtCliente.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.NUMCLIENTE"))
        Me.txtCliente.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentasPunto, "Table.CODCLIENTE"))
        Me.Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.NOMBRECLIENTE"))
        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.NUMTIPOCOMPRO"))
        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentasPunto, "Table.CODCOMPROBANTE"))
        Me.TextBox19.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.NUMTIPOCOMPRO"))
        Me.Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.DESCOMPROBANTE"))
        Me.Label64.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.DESCOMPROBANTE"))
        Me.TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.NUMVENTA"))
        ' Bound rather than copied, so Label65 follows NUMVENTA of the current row.
        Me.Label65.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.NUMVENTA"))
        Me.TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.FECHAVENTA"))
        Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.NUMMONEDA"))
        Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentasPunto, "Table.CODMONEDA"))
        Me.Label21.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.DESMONEDA"))

        DecimalMoneda()
        DecimalCotizacion()

        Me.TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentasPunto, "Table.CODVENDEDOR"))
        Me.TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.NUMVENDEDOR"))
        Me.Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.DESVENDEDOR"))

        Me.TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.ESTADO"))
        Me.TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.COTIZACION1"))
        Me.TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.COTIZACION2"))

        Me.TxtMoneda7.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.TOTALEXENTA"))
        Me.TxtMoneda8.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.TOTALGRAVADA"))
        Me.TxtMoneda10.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.TOTALDESCUENTO"))
        Me.TxtMoneda11.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.TOTALIVA"))

        Me.TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.TIPOVENTA"))
        Me.TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.MODALIDADPAGO"))
        Me.TxtMoneda17.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.PORCENTAJEDESCUENTO"))
        Me.TxtMoneda25.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.IMPORTECOBRO"))
        Me.TxtMoneda27.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.VUELTO"))
        Me.TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.NUMSUCURSAL"))
        Me.TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentasPunto, "Table.CODSUCURSAL"))
        Me.Label31.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.DESSUCURSAL"))
        Me.TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.DIRENVIO"))
        Me.TxtMoneda31.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.GENTILEZA"))
        Me.TextBox21.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.NUMVEHICULO"))
        Me.TextBox21.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentasPunto, "Table.CODVEHICULO"))
        Me.Label70.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.DESVEHICULO"))
        Me.TextBox34.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.NUMCHOFER"))
        Me.TextBox34.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentasPunto, "Table.CODCHOFER"))
        Me.Label72.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.DESCHOFER"))
        Me.TextBox35.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.TRANSPORTISTA"))
        Me.TextBox36.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentasPunto, "Table.RUCTRANSPORTISTA"))

        'Facturacion electronica'+++++++++++++++++++++++++++++++++
        Dim lblDataBind As New Label With {
            .Enabled = True,
            .Parent = Me,
            .Visible = True
        }
        ' Parent = Me gives this throwaway label the form's BindingContext, which its binding
        ' needs before Tag receives the electronico value.
        lblDataBind.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentasPunto, "Table.electronico"))
        lblDatoComprobanteDE.Visible = (lblDataBind.Tag = 1)

        ' This status lookup uses VentaDE.getDatosTabla.
        lblDatoComprobanteDE.Text = "Estado Comprobante Electronico: " + dSource.GetEstadoComprobante(Val(Me.TextBox1.Text.Trim), VentaDE.getDatosTabla)
        lblDataBind.Dispose()
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++


        LimpiarDatabinds()
        ' Second reset, after the bound values have reached the controls; the amount boxes are
        ' then reformatted from their own text.
        LimpiarDatabindsMoneda()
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
        TxtMoneda31.TextoSQL(TxtMoneda31.Text)

        'carga detalle
        CargarDetalle()
        'carga cobros
        cuentacuota = 0
        ' cuentacuota was zeroed just above, so after this call it equals the number of
        ' installment rows for this sale.
        CargaFacturaCobrar()
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If

        If CALCIVA = 1 Then IvaPredeterminado()

        CargarFormaCobro()
        CargarCheque()
        CargarTarjeta()
        CargarNotaCredito()
        CalcularVuelto()
        GroupBox4.Enabled = False

    End Sub

    ''' <summary>
    ''' Reads the installment rows of the sale in TextBox1 one at a time into the entry controls. It
    ''' hands each row to MakeDataSetCobranza and clears the controls again. It adds to cuentacuota
    ''' without resetting it, so callers zero it first.
    ''' </summary>
    Public Sub CargaFacturaCobrar()
        myDataSet2 = New DataSet()
        ' dr is a form-level field also used by CargarDetalle. Each method closes it in its
        ' Finally block, so the two must run one after the other, never nested.
        dr = sentVentasPunto.drfaccob(Val(TextBox1.Text))
        LimpiaFormaPago()
        MakeTableFpago()
        Try
            While dr.Read
                ' Each row passes through the cuota, importe and vencimiento controls because
                ' MakeDataSetCobranza builds its row from the values in them.
                TxtMoneda16.Text = dr("cuota")
                TxtMoneda13.Text = dr("importe")
                TextBox25.Text = dr("vencimiento")
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                ' One count per row. For example, two installments leave cuentacuota at 2 if it
                ' started at 0.
                cuentacuota = cuentacuota + 1
                ' fechaPV keeps only the first row's vencimiento; later rows do not overwrite it.
                If cuentacuota = 1 Then
                    fechaPV = TextBox25.Text
                End If
                MakeDataSetCobranza()
                LimpiaFormaPago()
            End While
        Finally
            ' The reader is closed and the grid style applied even when reading a row throws.
            dr.Close()
            MakeDataStyleCobranza()
        End Try
    End Sub
    ''' <summary>
    ''' Reads the line items of the sale in TextBox1 into the entry controls one row at a time and
    ''' hands each to MakeDataSet. It then binds the grid and selects its last row, or clears the
    ''' grid when the sale has no items. Focus ends on cmdNuevo.
    ''' </summary>
    Public Sub CargarDetalle()
        limpiarDetalle()
        myDataSet = New DataSet()
        dr = sentVentasPunto.drDetalle(Val(TextBox1.Text))
        MakeTable()
        Try
            While dr.Read
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox10.Text = dr("DESPRODUCTO")
                Dim cantidad2 As Decimal
                Dim cantidad As Decimal
                Dim precio As Decimal


                ' Quantity and price are formatted by TextoSQL first and then read back from the
                ' box's Text, so the Decimal values come from the formatted text.
                TxtMoneda3.TextoSQL(dr("CANTIDADVENTA"))
                cantidad = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(dr("PRECIOVENTABRUTO"))
                precio = TxtMoneda4.Text
                ' The line total goes to TxtMoneda6 when the IVA column is above zero, otherwise
                ' to TxtMoneda5; the other box is set to 0. For example, price 1500 × quantity 2
                ' with IVA 10 puts 3000 in TxtMoneda6 and 0 in TxtMoneda5, while IVA 0 puts 3000
                ' in TxtMoneda5.
                If dr("IVA") > 0 Then
                    TxtMoneda5.Text = 0
                    cantidad2 = precio * cantidad
                    TxtMoneda6.TextoSQL(cantidad2)
                Else
                    cantidad2 = precio * cantidad
                    TxtMoneda5.TextoSQL(cantidad2)
                    TxtMoneda6.Text = 0
                End If
                ' Both boxes are converted back with TextoText, including the one just set to a
                ' plain 0.
                TxtMoneda5.TextoText(TxtMoneda5.Text)
                TxtMoneda6.TextoText(TxtMoneda6.Text)
                TextBox10.Tag = dr("CODMONEDA")
                TxtMoneda20.TextoSQL(dr("COHEFICIENTE"))
                TxtMoneda18.TextoSQL(dr("COSTOULTIMO"))
                TxtMoneda19.TextoSQL(dr("IVA"))
                ' The DESC column is written into both TxtMoneda32 and TxtMoneda21.
                TxtMoneda32.TextoSQL(dr("DESC"))
                TxtMoneda21.TextoSQL(dr("DESC"))
                TxtMoneda33.TextoSQL(dr("COSTOPROMEDIO"))
                ' Runs only after all of the row's values are in the controls, because the
                ' currency and coefficient it works from are set just above.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()

                ' MakeDataSet takes the row from the controls, so limpiarDetalle must come after
                ' it, never before.
                MakeDataSet()

                limpiarDetalle()
            End While
        Finally
            dr.Close()
            MakeDataStyle()
            Try
                ' Checks detVentasPunto after the whole read loop, so an empty sale takes the Else
                ' branch and leaves the grid with no source or styles.
                If detVentasPunto.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detVentasPunto")
                    Dim lastRow As DataGridCell
                    'Mueve el control de datos al renglón deseado.
                    Dim strColumnName As Integer
                    ' Despite its name, this holds a row index: the last row. For example, four
                    ' rows give index 3, selecting cell (3, 0).
                    strColumnName = detVentasPunto.Rows.Count - 1
                    lastRow = New DataGridCell(strColumnName, 0)
                    dgDetalle.CurrentCell = lastRow
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
        ' Runs after the grid is set up, whether or not there were rows.
        Me.cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' The button only delegates to Nuevo.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click

        Nuevo()


    End Sub

End Class
End Namespace
