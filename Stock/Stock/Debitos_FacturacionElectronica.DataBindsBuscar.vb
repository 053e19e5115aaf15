' Loads a stored sale or debit document into the form: the record is fetched by its key into
' dsMoverVentas, each column of that table is bound to a text box, label or group box tag, and
' then the line items, the installment schedule and, when there are no installments, the recorded
' cash payment are loaded. Both loading routines keep the same order: LimpiarDatabinds calls,
' fetch, bind, the LimpiarDatabinds calls again with reformatting of the money boxes, detail,
' installments, payment radio buttons, then IvaPredeterminado and saldocliente. CargarDetalle and
' CargaFacturaCobrar read the sale key from TextBox1.Text, so it must hold the sale code before
' either runs. The routines share form fields such as dr, cuentacuota, fechaPV and the two
' DataSets.
Imports System.Data.SqlClient
Imports System.Drawing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data
Imports Funcion.AccederDatos


Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "


    ''' <summary>
    ''' Shows the sale whose key is parametro_busqueda. The controls are filled from the first row
    ''' of the fetched table, and the grids and payment fields are refilled from the database.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        ' Windows Forms rejects a second Binding on the same control property, so these calls come
        ' before any of the Add calls below.
        Call LimpiarDatabinds()
        Call LimpiarDatabindsMoneda()
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()

        ' The new DataSet replaces the old one. Every binding below points at its table named
        ' Table, and a control takes the value of that table's current row as soon as its binding
        ' is added.
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(Val(parametro_busqueda), EmpCodigo)


        ' Lookup fields follow one pattern: the visible number goes to Text, the internal code
        ' goes to Tag, and the description goes to a separate label.
        txtCliente.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        txtCliente.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTE"))
        txtTipoComprobante.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        txtTipoComprobante.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENTA"))

        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMMONEDA"))

        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODMONEDA"))

        Label21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESMONEDA"))

        ' These run after the currency fields are bound, so the currency of the loaded record is
        ' already in TextBox6 when they run.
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



        ' The TextoSQL calls that follow pass each money box its own current text, which reformats
        ' the values the bindings brought in. TxtMoneda9 and TxtMoneda12 have no binding here, so
        ' they are reformatted from whatever they already held.
        Call LimpiarDatabinds()
        Call LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        ' The line items are read by the sale code in TextBox1, not by parametro_busqueda.
        Call CargarDetalle()

        ' CargaFacturaCobrar adds one to cuentacuota for each installment row and never resets it,
        ' so it must be zeroed here. Its first-row check that sets fechaPV also depends on this
        ' reset.
        cuentacuota = 0
        Call CargaFacturaCobrar()

        ' Any installment row selects RadioButton2 and none selects RadioButton1. For example, a
        ' sale with three installment rows leaves cuentacuota at 3 and checks RadioButton2.
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True

        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
        If RadioButton1.Checked = True Then

            ' Paso 1 - CONTROLO SI PASO POR LA CAJA
            Dim correlativo As String
            ' Looks up CODINGRESO in CAJAFACTURASCOBRADAS for this sale. The sale code is
            ' formatted with the invariant culture so it is written as plain digits in the
            ' condition.
            correlativo = funcion.Descripcion_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " + Val(TextBox1.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) + "----", "", EmpCodigo)
            ' correlativo is a String, so this comparison converts it to a number. A code above
            ' zero loads that payment, and otherwise the payment fields are only cleared.
            If correlativo > 0 Then
                Call limpiarFormaCobro()
                Call CargarFormaDeCobro(correlativo)
            Else
                limpiarFormaCobro()
            End If

        End If

        ' These run last, once the header, detail and payment data are all in the controls.
        Call IvaPredeterminado()

        Call saldocliente()


    End Sub

    ''' <summary>
    ''' Follows the same sequence as AsignarDataBindsBuscar for a debit document. It also binds the
    ''' bank, timbrado, order, cobrador, city, RUC, barrio, exempt-client and contact-schedule
    ''' fields, formats the document number, fills TxtMoneda51, and loads the lines through
    ''' CargarDetalle_Debitos.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar_Debitos(ByVal parametro_busqueda As Long)

        Call LimpiarDatabinds()
        Call LimpiarDatabindsMoneda()
        ' These extra calls cover the debit-only controls, which are bound again further down in
        ' this routine.
        Call LimpiarDatabinds_Debito()
        Call limpiarP4()

        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(Val(parametro_busqueda), EmpCodigo)

        txtCliente.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        txtCliente.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTE"))
        txtbcocliente.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.BCO"))

        txtTipoComprobante.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        txtTipoComprobante.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        txtTimbrado.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NROTIMBRADO"))
        ' A 13-character number is shown as 3-3-7 groups. For example, 0010020000123 becomes
        ' 001-002-0000123. Other lengths are left as read.
        If TextBox4.TextLength = 13 Then
            TextBox4.Text = TextBox4.Text.Substring(0, 3) & "-" & TextBox4.Text.Substring(3, 3) & "-" & TextBox4.Text.Substring(6, 7)
        End If
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))
        ' The sale date is bound twice, to TextBox5 and to Fecha1, so both show the same column.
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
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.OC"))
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
        'Paso 2 - RECUPERO COBRADOR Y SUCURSAL
        txtTipoComprobante1.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOBRADOR"))
        txtTipoComprobante1.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCOBRADOR"))

        Label90.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOBRADOR"))

        TextBox27.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCIUDAD"))
        TextBox27.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCIUDAD"))

        Label54.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCIUDAD"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.RUC"))
        Label57.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CONDICIONVENTA"))

        Label56.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.BARRIO"))

        txtSucursalCob.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCCOBRADOR"))
        txtSucursalCob.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSALCOB"))
        lblSucursalCob.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSALCOB"))

        ' The exempt-client flag is carried in the group box Tag and then mapped to the radio
        ' buttons.
        GroupBox14.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CLIENTEEXENTO"))

        ' A value of 1 checks RadioButton10 and 0 checks RadioButton9. Any other value leaves both
        ' radio buttons as they were.
        If GroupBox14.Tag = 1 Then
            RadioButton10.Checked = True
            RadioButton9.Checked = False
        Else
            If GroupBox14.Tag = 0 Then
                RadioButton10.Checked = False
                RadioButton9.Checked = True
            End If
        End If
        ' The exempt and taxed totals are read back as text so they can be added.
        Dim valor1, valor2 As String
        valor1 = TxtMoneda7.Text
        valor2 = TxtMoneda8.Text
        ' The thousands dots are removed and the decimal comma becomes a dot so that Val can parse
        ' the text. For example, 1.234,50 becomes 1234.50.
        valor1 = valor1.Replace(".", "")
        valor1 = valor1.Replace(",", ".")
        valor2 = valor2.Replace(".", "")
        valor2 = valor2.Replace(",", ".")
        ' Sets TxtMoneda51 to exempt plus taxed. For example, 1.000,00 and 2.500,50 give 3500.5.
        TxtMoneda51.Text = Val(valor1) + Val(valor2)
        ' The Validated handler is called directly because setting Text in code does not raise
        ' that event. The sender and event arguments are Nothing.
        TxtMoneda51_Validated(Nothing, Nothing)

        'Recuperando datos del horario del cliente
        '-----------------------------------------
        GroupBox13.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.HORARIO"))

        ' The client's schedule flag is 1 for RadioButton7 and 2 for RadioButton8. Any other value
        ' changes neither radio button.
        If GroupBox13.Tag = 1 Then
            RadioButton7.Checked = True
            RadioButton8.Checked = False
        Else
            If GroupBox13.Tag = 2 Then
                RadioButton7.Checked = False
                RadioButton8.Checked = True
            End If
        End If
        txtTipoComprobante5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.LLAMAR"))
        txtTipoComprobante6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.LLAMARDESDE"))
        txtTipoComprobante7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.LLAMARHASTA"))
        txtTipoComprobante8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COBRARDESDE"))
        txtTipoComprobante9.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COBRARHASTA"))

        ' As in AsignarDataBindsBuscar, the money boxes are reformatted from the text the bindings
        ' brought in, including the unbound TxtMoneda9 and TxtMoneda12.
        Call LimpiarDatabinds()
        Call LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        ' The debit document's lines are loaded by the debit-specific routine rather than by
        ' CargarDetalle.
        Call CargarDetalle_Debitos()

        ' Must be zero before CargaFacturaCobrar runs, because that routine only adds to the
        ' count.
        cuentacuota = 0
        Call CargaFacturaCobrar()

        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True

        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
        If RadioButton1.Checked = True Then
            ' Paso 1 - CONTROLO SI PASO POR LA CAJA
            Dim correlativo As String
            ' Uses the same cash lookup as AsignarDataBindsBuscar, keyed on the sale code in
            ' TextBox1.
            correlativo = funcion.Descripcion_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " + Val(TextBox1.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) + "----", "", EmpCodigo)
            If correlativo > 0 Then
                Call limpiarFormaCobro()
                Call CargarFormaDeCobro(correlativo)
            Else
                Call limpiarFormaCobro()
            End If

        End If

        Call IvaPredeterminado()

        Call saldocliente()

    End Sub



    ''' <summary>
    ''' Rebuilds the installment grid for the sale in TextBox1. Each row is staged in the form
    ''' controls, appended through MakeDataSetCobranza, and then cleared. cuentacuota counts the
    ''' rows, and the caller must zero it first.
    ''' </summary>
    Public Sub CargaFacturaCobrar()

        ' A fresh DataSet is created on every call, so installments from a previously shown sale
        ' are not kept.
        myDataSet2 = New DataSet ' Crea el ds

        ' dr is a form-level reader shared with CargarDetalle. It is closed in the Finally block
        ' before anything else uses it.
        dr = sentVentas.drfaccob(Val(TextBox1.Text))
        Call LimpiaFormaPago()
        ' The table is prepared before the loop so that each row read can be appended to it.
        Call MakeTableFpago()
        Try
            Do While dr.Read()
                TxtMoneda16.Text = dr("cuota")
                TxtMoneda13.Text = dr("importe")
                TextBox25.Text = dr("vencimiento")
                Fecha2.Text = dr("vencimiento")
                ' Reformats the importe value that was just assigned as raw text.
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)

                cuentacuota = cuentacuota + 1
                ' Only the first row stores its due date in fechaPV, which relies on the caller
                ' having zeroed cuentacuota.
                If cuentacuota = 1 Then
                    fechaPV = TextBox25.Text
                End If

                ' MakeDataSetCobranza is called while this row's values are still in the controls,
                ' and LimpiaFormaPago clears them afterwards for the next row.
                Call MakeDataSetCobranza()
                Call LimpiaFormaPago()
            Loop
        Finally
            ' Runs even if a row fails, so the reader is closed and the grid style is applied. Any
            ' exception still propagates to the caller afterwards.
            dr.Close() ' Cierra el data reader
            Call MakeDataStyleCobranza()
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the line-item grid for the sale in TextBox1 through the same staging pattern. Each
    ''' row fills the form controls, MakeDataSet appends it, and limpiarDetalle clears the controls.
    ''' </summary>
    Public Sub CargarDetalle()

        Call limpiarDetalle()

        myDataSet = New DataSet ' Crea el ds
        dr = sentVentas.drDetalle(Val(TextBox1.Text))
        Call MakeTable()

        Try
            Do While dr.Read()
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox10.Text = dr("DESPRODUCTO")
                ' Quantity and price are first formatted through TextoSQL and then read back from
                ' Text into Decimals. The line amount is therefore computed from the formatted
                ' values.
                TxtMoneda3.TextoSQL(dr("CANTIDADVENTA"))
                Dim des, can As Decimal
                can = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(dr("PRECIOVENTABRUTO"))
                des = TxtMoneda4.Text
                ' Taxed lines put the amount in TxtMoneda6 and exempt lines put it in TxtMoneda5,
                ' with the other box set to 0. For example, quantity 3 at 1000 with iva 10 gives
                ' TxtMoneda6 = 3000 and TxtMoneda5 = 0.
                If dr("iva") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(des * can)
                Else
                    TxtMoneda5.TextoSQL(des * can)
                    TxtMoneda6.Text = 0
                End If
                TextBox10.Tag = dr("codmoneda")
                TxtMoneda18.TextoSQL(dr("costoultimo"))
                TxtMoneda28.TextoSQL(dr("costopromedio"))
                TxtMoneda19.TextoSQL(dr("IVA"))
                ' The same DESC column fills both TxtMoneda29 and TxtMoneda21.
                TxtMoneda29.TextoSQL(dr("DESC"))
                TxtMoneda21.TextoSQL(dr("DESC"))
                ' TxtMoneda23 is reformatted from its own text rather than from a column of the
                ' row.
                TxtMoneda23.TextoSQL(TxtMoneda23.Text)
                TxtMoneda20.TextoSQL(dr("COHEFICIENTE"))
                TxtMoneda30.TextoSQL(dr("PORCENCOMI"))
                Call DecimalCotizacionProducto()
                Call CotizacionMonedaProducto()
                ' Runs after the currency conversion calls, so the row is appended with the values
                ' those calls leave in the controls. LINEAPEDIDO is passed from the reader because
                ' there is no control for it.
                Call MakeDataSet(dr("LINEAPEDIDO"))
                Call limpiarDetalle()
            Loop
        Finally
            ' The reader is closed whether or not the loop succeeded, and the grid style is
            ' applied before the data source is set.
            dr.Close() ' Cierra el data reader
            Call MakeDataStyle()
            Try ' atrapa el error y mensaje de error
                ' With rows, the grid shows the detVentas table. With none, its styles and data
                ' source are cleared so that no lines from a previous sale stay visible.
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detVentas")
                    Dim cRows As Integer = detVentas.Rows.Count - 1
                    Dim cc As DataGridCell = New DataGridCell(cRows, 0)
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing

                End If
            Catch ex As Exception
                ' Only errors from binding the grid are caught and shown here. Errors from reading
                ' rows reach the caller.
                MsgBox(ex.ToString)
            End Try
        End Try
        ' Focus returns to the document type field once loading ends.
        txtTipoComprobante.Focus()
    End Sub

#End Region


End Class

End Namespace
