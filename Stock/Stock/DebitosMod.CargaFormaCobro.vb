' Loads an existing sale document into this debit form and fills its header, detail lines, pending
' installments and payment breakdown. Each loader replaces dsMoverVentas with a fresh query
' result, binds controls to its "Table" columns, then removes those bindings at once, so the
' controls keep plain copies of the first row's values. CargarDetalle and CargaFacturaCobrar read
' the sale code from TextBox1 and share the dr reader field, and cuentacuota must be reset before
' CargaFacturaCobrar runs. When no installment is pending, CAJAFACTURASCOBRADAS gives the receipt
' code that CargarFormaDeCobro uses to fill dtFormaCobro, dtCheque, dtTarjeta and dtNotaCredito.
Imports System.Data.OleDb
Namespace Stock
Partial Public Class DebitosMod
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the four payment tables, then replaces each with the sentVentas query result for
    ''' this receipt, so rows from an earlier receipt never mix in; Val turns a non-numeric code
    ''' into 0, and "45abc" gives 45.
    ''' </summary>
    Private Sub CargarFormaDeCobro(ByVal Codingreso As String)
        MakeTableFormaCobro()
        MakeTableCheque()
        MakeTableTarjeta()
        MakeTableNotaCredito()
        dtFormaCobro = sentVentas.DsRecorrerFormasCobro(Val(Codingreso))
        dtCheque = sentVentas.DsRecorrerCheque(Val(Codingreso))
        dtTarjeta = sentVentas.DsRecorrerTarjeta(Val(Codingreso))
        dtNotaCredito = sentVentas.DsRecorrerNotaCredito(Val(Codingreso))
        ' CLng(Val(...)) means only a whole number reaches the SQL text; "12.6" is rounded to 13.
        GroupBox10.Tag = sentFuncion.ConsultarDatoRapido("SELECT CODFORCOBRO FROM CAJAFORMACOBRO WHERE CODINGRESO = " & CLng(Val(Codingreso)))
        ' FCOBRO keeps the payment-method code read into the GroupBox10 tag, so the rest of the
        ' form can use it without reading the tag.
        FCOBRO = GroupBox10.Tag
        ' Code 1 selects RadioButton5, 2 selects RadioButton6 and 3 selects rbDeposito; any other
        ' value, including an empty result, leaves the three buttons unchanged.
        If GroupBox10.Tag = 1 Then
            RadioButton5.Checked = True
            RadioButton6.Checked = False
            rbDeposito.Checked = False
        ElseIf GroupBox10.Tag = 2 Then
            RadioButton5.Checked = False
            RadioButton6.Checked = True
            rbDeposito.Checked = False
        ElseIf GroupBox10.Tag = 3 Then
            RadioButton5.Checked = False
            RadioButton6.Checked = False
            rbDeposito.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Clears only the rows and keeps each table's columns, so the grids bound to them keep their
    ''' layout; all four tables must already exist.
    ''' </summary>
    Private Sub limpiarFormaCobro()
        dtFormaCobro.Rows.Clear()
        dtCheque.Rows.Clear()
        dtTarjeta.Rows.Clear()
        dtNotaCredito.Rows.Clear()
    End Sub
    ''' <summary>
    ''' Loads the sale with this code, limited to company EmpCodigo, into the header controls, then
    ''' loads its detail lines, installments and, if there are no installments, its payment
    ''' breakdown.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        ' Removes bindings left by the previous load, because binding a control property that is
        ' already bound throws an exception.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' Disposes and clears the old dataset before the reference is replaced by the new query
        ' result.
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(Val(parametro_busqueda), EmpCodigo)
        ' "Table.X" binds to column X of the table named "Table", the default name a data adapter
        ' gives the first table it fills. In each code pair the Text shows the visible number and
        ' the Tag holds the internal code.
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NOMBRECLIENTE"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMVENTA"))
        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.FECHAVENTA"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentas, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.DESMONEDA"))
        ' Runs only after TextBox6 and Label21 have received the loaded currency values.
        DecimalMoneda()
        DecimalCotizacion()
        TextBox20.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentas, "Table.CODRUTA"))
        TextBox20.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMRUTA"))
        Label36.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.DESRUTA"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.DESVENDEDOR"))
        TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.ESTADO"))
        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.TOTALIVA"))
        TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.TIPOVENTA"))
        TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.MODALIDADPAGO"))
        txtNumSucursal.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMSUCURSAL"))
        txtNumSucursal.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentas, "Table.CODSUCURSAL"))
        lblDescripSuc.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.DESSUCURSAL"))
        TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.DIRENVIO"))
        TxtMoneda27.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.COMISIONPROFESIONAL"))

        TextBox29.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMCLIENTEPROFESIONAL"))
        TextBox29.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentas, "Table.CODCLIENTEPROFESIONAL"))
        Label47.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NOMBRECLIENTEPROFESIONAL"))

        TextBox24.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMCONDICION"))
        TextBox24.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentas, "Table.CODCONDICION"))
        Label43.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.DESCONDICION"))

        TextBox21.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMLISTA"))
        TextBox21.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentas, "Table.CODLISTA"))
        Label39.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.DESLISTA"))

        TextBox23.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMCHOFER"))
        TextBox23.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentas, "Table.CODCHOFER"))
        Label41.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.DESCHOFER"))

        Label50.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.USUARIO"))
        lblPedido.DataBindings.Add(New Windows.Forms.Binding("Tag", Me.dsMoverVentas, "Table.CODPEDIDO"))
        lblPedido.DataBindings.Add(New Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMPEDIDO"))
        ' Unbinding right after binding leaves the loaded values in the controls as plain text, so
        ' later edits never write back to dsMoverVentas.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' Each amount box is reformatted from its own text; TxtMoneda9 and TxtMoneda12 were not
        ' bound above, so they are reformatted from whatever they held before.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        'CUOTAS PENDIENTE
        Call CargarDetalle()
        ' CargaFacturaCobrar adds one for each installment row and never resets the counter, so it
        ' must start at zero here.
        cuentacuota = 0
        Call CargaFacturaCobrar()
        ' If at least one installment was found, RadioButton2 is selected; otherwise RadioButton1
        ' is selected, and that choice decides whether the payment breakdown is looked up below.
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
        If RadioButton1.Checked = True Then
            ' Looks up the receipt code for the sale in TextBox1 within EmpCodigo; if it is not
            ' greater than zero, the payment tables are only emptied, so none stay from an earlier
            ' document.
            INGRESO = Principal.funcion.Descripcion_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & CLng(Val(TextBox1.Text)) & "----", "", EmpCodigo)
            If INGRESO > 0 Then
                limpiarFormaCobro()
                Call CargarFormaDeCobro(INGRESO)
            Else
                limpiarFormaCobro()
            End If
        End If
        Call IvaPredeterminado()
        Call saldocliente()
    End Sub
    ''' <summary>
    ''' Debit-screen version of the loader: it also clears the debit-specific bindings and P4, and
    ''' binds extra fields such as stamp number, WhatsApp, collector, city, RUC, neighbourhood,
    ''' exemption and call/collection hours. It does not call CargarDetalle, so detail lines are not
    ''' reloaded here.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar_Debitos(ByVal parametro_busqueda As Long)
        Dim VAL1, VAL2 As String
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        LimpiarDatabinds_Debito()
        limpiarP4()
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(Val(parametro_busqueda), EmpCodigo)
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NOMBRECLIENTE"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMVENTA"))
        ' A 13-character number is shown as 3-3-7 groups, so "0010020000123" becomes
        ' "001-002-0000123"; any other length is left as it is.
        If TextBox4.TextLength = 13 Then
            TextBox4.Text = TextBox4.Text.Substring(0, 3) & "-" & TextBox4.Text.Substring(3, 3) & "-" & TextBox4.Text.Substring(6, 7)
        End If
        TextBox45.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NROTIMBRADO"))
        Fecha1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.FECHAVENTA"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMMONEDA"))
        ' Binds both currency controls on one line; the Tag gets the internal currency code and
        ' Label21 the description.
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentas, "Table.CODMONEDA")) : Label21.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.DESMONEDA"))
        TxtWhatsapp.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.WHATSAPP"))
        DecimalMoneda()
        DecimalCotizacion()

        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.DESVENDEDOR"))
        TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.ESTADO"))
        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.TOTALIVA"))
        TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.TIPOVENTA"))
        TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.MODALIDADPAGO"))
        txtNumSucursal.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMSUCURSAL"))
        txtNumSucursal.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentas, "Table.CODSUCURSAL"))
        lblDescripSuc.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.DESSUCURSAL"))
        TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.DIRENVIO"))
        TxtMoneda27.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.COMISIONPROFESIONAL"))

        TextBox29.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMCLIENTEPROFESIONAL"))
        TextBox29.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentas, "Table.CODCLIENTEPROFESIONAL"))
        Label47.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NOMBRECLIENTEPROFESIONAL"))

        TextBox24.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMCONDICION"))
        TextBox24.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentas, "Table.CODCONDICION"))
        Label43.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.DESCONDICION"))

        TextBox21.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMLISTA"))
        TextBox21.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentas, "Table.CODLISTA"))
        Label39.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.DESLISTA"))

        Label50.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.USUARIO"))
        lblPedido.DataBindings.Add(New Windows.Forms.Binding("Tag", Me.dsMoverVentas, "Table.CODPEDIDO"))
        lblPedido.DataBindings.Add(New Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMPEDIDO"))
        TextBox31.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentas, "Table.CODCOBRADOR"))
        TextBox31.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMCOBRADOR"))
        Label90.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.DESCOBRADOR"))
        TextBox27.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentas, "Table.CODCIUDAD"))
        TextBox27.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMCIUDAD"))
        Label54.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.DESCIUDAD"))
        Label31.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.RUC"))
        Label57.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.CONDICIONVENTA"))
        Label56.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.BARRIO"))
        TextBox44.DataBindings.Add(New Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODSUCCOBRADOR"))
        TextBox44.DataBindings.Add(New Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMSUCURSALCOB"))
        Label140.DataBindings.Add(New Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESSUCURSALCOB"))

        ' CLIENTEEXENTO 1 selects RadioButton10 and 0 selects RadioButton9; any other value, such
        ' as an empty one, leaves both as they were.
        GroupBox14.DataBindings.Add(New Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CLIENTEEXENTO"))
        If GroupBox14.Tag = 1 Then
            RadioButton10.Checked = True
            RadioButton9.Checked = False
        ElseIf GroupBox14.Tag = 0 Then
            RadioButton10.Checked = False
            RadioButton9.Checked = True
        End If
        ' Builds the exempt-plus-taxed total from the displayed text. Dots are removed as
        ' thousands separators and the comma becomes a decimal point, because Val stops at the
        ' first character it cannot parse: "1.234,50" becomes "1234.50", which gives 1234.5
        ' instead of 1.234.
        VAL1 = TxtMoneda7.Text
        VAL2 = TxtMoneda8.Text
        VAL1 = VAL1.Replace(".", "") : VAL1 = VAL1.Replace(",", ".")
        VAL2 = VAL2.Replace(".", "") : VAL2 = VAL2.Replace(",", ".")
        ' With exempt "1.000,00" and taxed "2.500,00", TxtMoneda51 receives 3500.
        TxtMoneda51.Text = Val(VAL1) + Val(VAL2)
        ' The Validated handler is called directly with Nothing for sender and arguments, so it
        ' must not rely on either.
        Call TxtMoneda51_Validated(Nothing, Nothing)

        ' HORARIO 1 selects RadioButton7 and 2 selects RadioButton8; other values leave both
        ' unchanged.
        GroupBox13.DataBindings.Add(New Windows.Forms.Binding("Tag", dsMoverVentas, "Table.HORARIO"))
        If GroupBox13.Tag = 1 Then
            RadioButton7.Checked = True
            RadioButton8.Checked = False
        ElseIf GroupBox13.Tag = 2 Then
            RadioButton7.Checked = False
            RadioButton8.Checked = True
        End If

        TextBox35.DataBindings.Add(New Windows.Forms.Binding("Text", dsMoverVentas, "Table.LLAMAR"))
        TextBox36.DataBindings.Add(New Windows.Forms.Binding("Text", dsMoverVentas, "Table.LLAMARDESDE"))
        TextBox37.DataBindings.Add(New Windows.Forms.Binding("Text", dsMoverVentas, "Table.LLAMARHASTA"))
        TextBox38.DataBindings.Add(New Windows.Forms.Binding("Text", dsMoverVentas, "Table.COBRARDESDE"))
        TextBox39.DataBindings.Add(New Windows.Forms.Binding("Text", dsMoverVentas, "Table.COBRARHASTA"))

        ' Same unbind-then-reformat step as the other loader, done only after every field,
        ' including the call and collection hours, has been copied into its control.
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
        'CUOTAS PENDIENTE 
        cuentacuota = 0
        Call CargaFacturaCobrar()
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If

        ' When the form's Tag is 23, RadioButton1 is selected even if installments were found, so
        ' the payment-breakdown lookup below still runs.
        If Me.Tag = 23 Then
            RadioButton1.Checked = True
        End If
        If RadioButton1.Checked = True Then
            ' Same lookup as in AsignarDataBindsBuscar; the string result is compared with zero
            ' through Visual Basic's implicit conversion.
            Dim codIngreso As String = Principal.funcion.Descripcion_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & CLng(Val(TextBox1.Text)) & "----", "", EmpCodigo)
            If codIngreso > 0 Then
                limpiarFormaCobro()
                Call CargarFormaDeCobro(codIngreso)
            Else
                limpiarFormaCobro()
            End If
        End If
        Call IvaPredeterminado()
        Call saldocliente()
    End Sub
    ''' <summary>
    ''' Reads the pending installments for the sale in TextBox1 one row at a time: each row is
    ''' written into the entry controls, MakeDataSetCobranza appends them to the installment data,
    ''' and LimpiaFormaPago empties the controls for the next row. cuentacuota ends up one higher
    ''' for each row read.
    ''' </summary>
    Sub CargaFacturaCobrar()
        ' A new DataSet is created on each call, so installments from the previous document are
        ' not carried over.
        myDataSet2 = New DataSet
        dr = sentVentas.drfaccob(Val(TextBox1.Text))
        Call LimpiaFormaPago()
        Call MakeTableFpago()
        Try
            Do While dr.Read
                TxtMoneda16.Text = dr("cuota")
                TxtMoneda13.Text = dr("importe")
                TextBox25.Text = dr("vencimiento")
                Fecha2.Text = dr("vencimiento")
                ' The raw amount was assigned first, so it is reformatted here before
                ' MakeDataSetCobranza reads it.
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)

                cuentacuota = cuentacuota + 1
                ' Only the first row read sets fechaPV, so it holds the due date of whichever
                ' installment the query returns first.
                If cuentacuota = 1 Then fechaPV = TextBox25.Text

                Call MakeDataSetCobranza()
                Call LimpiaFormaPago()

            Loop
        Finally
            ' The reader is closed and the grid style applied even if a row fails, because dr is a
            ' shared field that CargarDetalle reuses for its own reader.
            dr.Close()
            Call MakeDataStyleCobranza()
        End Try
    End Sub
    ''' <summary>
    ''' Reads the sale's detail lines for the code in TextBox1, fills the entry controls for each
    ''' line and passes them to MakeDataSet, then binds the grid once all rows are read. Each line
    ''' total goes to the exempt or taxed column, depending on its iva value.
    ''' </summary>
    Sub CargarDetalle()
        Call limpiarDetalle()
        myDataSet = New DataSet
        dr = sentVentas.drDetalle(Val(TextBox1.Text))
        Call MakeTable()
        Try
            Do While dr.Read
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox10.Text = dr("DESPRODUCTO")
                TxtMoneda3.TextoSQL(dr("CANTIDADVENTA"))
                ' Quantity and price are read back from the formatted text, so their conversion to
                ' Decimal follows the current culture's number format.
                Dim cant As Decimal = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(dr("PRECIOVENTABRUTO"))
                Dim precio As Decimal = TxtMoneda4.Text
                ' A line with iva above zero counts as taxed: quantity 3 at price 1500 puts 4500
                ' in TxtMoneda6 and 0 in TxtMoneda5; with iva 0 the 4500 goes to TxtMoneda5
                ' instead.
                If dr("iva") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(precio * cant)
                Else
                    TxtMoneda5.TextoSQL(precio * cant)
                    TxtMoneda6.Text = 0
                End If

                ' The product's currency code is kept in TextBox10's Tag for the cotización calls
                ' below.
                TextBox10.Tag = dr("codmoneda")
                Call TxtMoneda18.TextoSQL(dr("costoultimo"))
                Call TxtMoneda28.TextoSQL(dr("costopromedio"))
                Call TxtMoneda19.TextoSQL(dr("IVA"))
                ' The DESC column fills both TxtMoneda29 and TxtMoneda21.
                Call TxtMoneda29.TextoSQL(dr("DESC"))
                Call TxtMoneda21.TextoSQL(dr("DESC"))
                ' TxtMoneda23 is not read from the row; its current text is only reformatted.
                Call TxtMoneda23.TextoSQL(TxtMoneda23.Text)
                Call TxtMoneda20.TextoSQL(dr("COHEFICIENTE"))
                Call TxtMoneda30.TextoSQL(dr("PORCENCOMI"))
                Call DecimalCotizacionProducto()
                Call CotizacionMonedaProducto()


                ' The order line number from LINEAPEDIDO goes with the current control values into
                ' the detail data, and the controls are then cleared for the next row.
                Call MakeDataSet(dr("LINEAPEDIDO"))
                Call limpiarDetalle()
            Loop
        Finally
            dr.Close()
            Call MakeDataStyle()
            Try
                ' The grid is bound only when at least one line was loaded; with no lines its
                ' styles and source are cleared, so nothing from the previous document is shown.
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.Tables("detVentas")
                    Dim row As Int32 = detVentas.Rows.Count - 1
                    Dim A As New DataGridCell(row, 0)
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
        ' Focus goes to the document-type field once the detail is loaded.
        TextBox3.Focus()
    End Sub

End Class
End Namespace
