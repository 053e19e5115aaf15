' Loads one sale into the form's controls. Each control is bound to a column of a per-sale
' dataset, dsMoverVentas, which is fetched by the sale code. LimpiarDatabinds and
' LimpiarDatabindsMoneda run before any binding is added and again once all are added, and the
' code after that second call works from the values the controls now hold. It reformats the money
' boxes, loads the detail lines and counts installments to choose between the credit and cash
' radio buttons. For credit, it looks up the sale's collection record and fills dtFormaCobro,
' dtCheque, dtTarjeta and dtNotaCredito from it.
Imports Funcion
Imports Reportes
Imports System.Data.SqlClient
Imports System.Math
Imports BD.Database
Imports LibPrintTicket
Imports FacturacionElectronica
Imports System.Security.Cryptography
Imports System.Net.Mail

Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes the sale code from the current row of dslocal. That code, read back from TextBox1
    ''' right after binding, is the key used to fetch the sale's full description into
    ''' dsMoverVentas, which every later binding uses.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        'Asignamos DataBinds
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.codventa"))
        ' The previous sale's dataset is disposed and emptied before it is replaced. Val turns a
        ' blank or non-numeric code into 0 before the query runs.
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), EmpCodigo)
        ' Paired bindings follow one pattern: Text shows the visible number and Tag keeps the
        ' internal code used by lookups.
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
        ' These run after the currency columns are bound and before the amount columns, so
        ' anything they read from the currency boxes already belongs to this sale.
        DecimalMoneda()
        DecimalCotizacion()

        TextBox20.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODRUTA"))
        TextBox20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMRUTA"))
        Label36.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESRUTA"))
        TxtWhatsapp.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.WHATSAPP"))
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

        ' The controls are bound by this point, and the statements below read their Text values,
        ' not the dataset.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        'Asignamos Decimal, Moneda

        Me.TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        ' Each money box is passed its own current text. TxtMoneda9 and TxtMoneda12 get no binding
        ' in this method, so they are passed whatever text they already hold.
        Me.TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Me.TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        Me.TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        Me.TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        Me.TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        Me.TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        Me.TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        'Detalle(codventa)


        CargarDetalle()
        ' CargaFacturaCobrar sets cuentacuota, and the test below reads it as a count. The reset
        ' keeps the count from an earlier sale out of this decision.
        cuentacuota = 0
        CargaFacturaCobrar()
        ' A positive count checks RadioButton2 and leaves RadioButton1 clear. A count of zero does
        ' the opposite.
        If cuentacuota > 0 Then
            RadioButton1.Checked = False 'RadioCredito
            RadioButton2.Checked = True ' RadioContado
        Else
            RadioButton1.Checked = True 'RadioCredito
            RadioButton2.Checked = False ' RadioContado
        End If
        ''''*******Carga en la grilla AsignarFacturas la factura cargada
        If RadioButton1.Checked Then
            ' Looks up CODINGRESO in CAJAFACTURASCOBRADAS with a condition built from the sale
            ' code. CLng(Val(...)) makes sure the code is inserted as a whole number.
            Dim aux As String = funcion.Descripcion_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & CLng(Val(TextBox1.Text)) & "----", "", EmpCodigo)
            ' aux is a string compared with a number, so VB converts it numerically. A positive
            ' code reloads the payment tables, and any other result only clears them.
            If aux > 0 Then
                limpiarFormaCobro()
                CargarFormaDeCobro(aux)
            Else
                limpiarFormaCobro()
            End If

        End If

        ' Run last, after every field and payment table for this sale is in place.
        IvaPredeterminado()
        saldocliente()
    End Sub
    ''' <summary>
    ''' Debit variant of the loader. It takes the sale code from dsRecorrer's current row, also
    ''' clears the debit-specific bindings and limpiarP4, binds extra fields, sets two radio groups
    ''' from tag values, computes a grand total and may load the detail of the sale.
    ''' </summary>
    Private Sub AsignarDataBinds_Debitos(ByVal dslocal As DataSet)
        'Asignamos DataBinds
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        LimpiarDatabinds_Debito()
        limpiarP4()
        TextBox1.DataBindings.Add(New Binding("Text", dsRecorrer, "Table.codventa"))
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), EmpCodigo)
        txtCliente.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        txtCliente.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTE"))
        txtTipoComprobante.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        txtTipoComprobante.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))
        txtbcocliente.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.BCO"))

        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        ' A 13-character sale number is split 3-3-rest with dashes. For example, "0010020000123"
        ' becomes "001" + "-" + "002" + "-" + "0000123", which is 15 characters and so passes the
        ' length test at the end of this method.
        If TextBox4.TextLength = 13 Then
            TextBox4.Text = TextBox4.Text.Substring(0, 3) + "-" + TextBox4.Text.Substring(3, 3) + "-" + TextBox4.Text.Substring(6, TextBox4.TextLength - 6)
        End If

        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))
        ' The same date column feeds both TextBox5 and the Fecha1 control.
        Fecha1.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))
        txtTimbrado.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NROTIMBRADO"))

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
        TxtWhatsapp.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.WHATSAPP"))
        TextBox8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.ESTADO"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION2"))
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

        ' GroupBox14's Tag carries the CLIENTEEXENTO flag so the radio pair can be set from it.
        GroupBox14.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CLIENTEEXENTO"))

        ' A value of 1 checks RadioButton10 and a value of 0 checks RadioButton9. Any other value
        ' leaves both buttons as they were.
        If GroupBox14.Tag = 1 Then
            RadioButton10.Checked = True
            RadioButton9.Checked = False
        ElseIf GroupBox14.Tag = 0 Then
            RadioButton10.Checked = False
            RadioButton9.Checked = True
        End If

        ' The same three totals are also shown in TextBox47, TextBox48 and TextBox49.
        TextBox47.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALEXENTA"))
        TextBox48.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALGRAVADA"))
        TextBox49.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALIVA"))

        ' The amounts are formatted with "." for thousands and "," for decimals, and Val stops at
        ' the first character it cannot parse. "1.234,50" would give 1.234, but after removing
        ' dots and turning the comma into a dot it reads "1234.50", which gives 1234.5.
        Dim nro1, nro2, nro3 As String
        nro1 = TxtMoneda7.Text
        nro2 = TxtMoneda8.Text
        nro3 = TxtMoneda11.Text
        nro1 = nro1.Replace(".", "")
        nro1 = nro1.Replace(",", ".")
        nro2 = nro2.Replace(".", "")
        nro2 = nro2.Replace(",", ".")
        nro3 = nro3.Replace(".", "")
        nro3 = nro3.Replace(",", ".")
        ' Grand total is exempt plus taxed plus IVA. For example, 0 + 1234.5 + 123.45 gives
        ' 1357.95, which TextoText then formats.
        TxtMoneda51.Text = Val(nro1) + Val(nro2) + Val(nro3)
        TxtMoneda51.TextoText(TxtMoneda51.Text)
        ' The validation handler is called directly with Nothing for sender and e, so it runs
        ' without a real event.
        TxtMoneda51_Validated(Nothing, Nothing)

        ' HORARIO is kept in GroupBox13's Tag. A value of 1 checks RadioButton7 and a value of 2
        ' checks RadioButton8, and any other value leaves both unchanged.
        GroupBox13.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.HORARIO"))
        If GroupBox13.Tag = 1 Then
            RadioButton7.Checked = True
            RadioButton8.Checked = False
        ElseIf GroupBox13.Tag = 2 Then
            RadioButton7.Checked = False
            RadioButton8.Checked = True
        End If

        txtTipoComprobante5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.LLAMAR"))
        txtTipoComprobante6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.LLAMARDESDE"))
        txtTipoComprobante7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.LLAMARHASTA"))
        txtTipoComprobante8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COBRARDESDE"))
        txtTipoComprobante9.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COBRARHASTA"))

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        'Asignamos Decimal, Moneda

        Me.TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Me.TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Me.TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        Me.TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        Me.TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        Me.TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        Me.TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        Me.TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        'Detalle(codventa)


        CargarDetalle_Debitos()
        cuentacuota = 0
        CargaFacturaCobrar()
        If cuentacuota > 0 Then
            RadioButton1.Checked = False 'RadioCredito
            RadioButton2.Checked = True ' RadioContado
        Else
            RadioButton1.Checked = True 'RadioCredito
            RadioButton2.Checked = False ' RadioContado
        End If
        ''''*******Carga en la grilla AsignarFacturas la factura cargada
        If RadioButton1.Checked Then
            ' A blank sale code is set to 0 so the lookup condition below is always built from a
            ' number.
            If TextBox1.Text = "" Then
                TextBox1.Text = 0
            End If
            Dim aux As String = funcion.Descripcion_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & CLng(Val(TextBox1.Text)) & "----", "", EmpCodigo)
            If aux > 0 Then
                limpiarFormaCobro()
                CargarFormaDeCobro(aux)
            Else
                limpiarFormaCobro()
            End If

        End If

        IvaPredeterminado()
        saldocliente()
        ' Only 15-character sale numbers load the extra detail, including a 13-digit number given
        ' dashes earlier in this method.
        If TextBox4.TextLength = 15 Then
            Cargar_DetVentas()
        End If
    End Sub
    ''' <summary>
    ''' Search variant. It fetches a sale by parametro_busqueda with DsRecorrerDescripcion_Mod and
    ''' binds only the three totals needed to compute TxtMoneda51, then clears the bindings again.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar_Mod(ByVal parametro_busqueda As Long)
        'Asignamos DataBinds
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        LimpiarDatabinds_Debito()

        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        dsMoverVentas = sentVentas.DsRecorrerDescripcion_Mod(Val(parametro_busqueda), EmpCodigo)

        TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALGRAVADA"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALIVA"))
        Dim nro1, nro2, nro3 As String
        nro1 = TxtMoneda7.Text
        nro2 = TxtMoneda8.Text
        nro3 = TxtMoneda11.Text
        ' Same conversion as in the debit loader: thousands dots are dropped and the decimal comma
        ' becomes a dot so Val reads the whole amount.
        nro1 = nro1.Replace(".", "")
        nro1 = nro1.Replace(",", ".")
        nro2 = nro2.Replace(".", "")
        nro2 = nro2.Replace(",", ".")
        nro3 = nro3.Replace(".", "")
        nro3 = nro3.Replace(",", ".")
        ' TextBox4 is not rebound here, so its length comes from the sale already on screen. A 13-
        ' or 15-character number adds IVA to the total, and any other length sums only exempt and
        ' taxed amounts.
        If TextBox4.TextLength = 15 Or TextBox4.TextLength = 13 Then
            TxtMoneda51.Text = Val(nro1) + Val(nro2) + Val(nro3)
        Else
            TxtMoneda51.Text = Val(nro1) + Val(nro2)
        End If
        TxtMoneda51.TextoText(TxtMoneda51.Text)
        TxtMoneda51_Validated(Nothing, Nothing)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        LimpiarDatabinds_Debito()
    End Sub
    ''' <summary>
    ''' The four tables are built first and then assigned from queries keyed by the collection code.
    ''' Val turns a non-numeric code into 0.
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
    End Sub


    ''' <summary>
    ''' Empties the rows of the four payment tables while keeping their columns, so a sale without a
    ''' collection record shows no payment lines. The four tables must already exist when this runs.
    ''' </summary>
    Private Sub limpiarFormaCobro()
        dtFormaCobro.Rows.Clear()

        dtCheque.Rows.Clear()
        dtTarjeta.Rows.Clear()
        dtNotaCredito.Rows.Clear()
    End Sub
End Class
End Namespace
