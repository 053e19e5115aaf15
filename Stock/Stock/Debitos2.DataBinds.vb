' Loads a sale or debit into the Debitos2 form. A sale code is read from a bound dataset, the full
' row is fetched again through sentVentas into dsMoverVentas, and its columns are bound to the
' form's controls, with Text carrying the visible number and Tag the internal code. After every
' field is bound, LimpiarDatabinds and LimpiarDatabindsMoneda run again and each amount box is
' passed its own text through TextoSQL. Both loaders then reset cuentacuota and call
' CargaFacturaCobrar to choose between RadioButton1 and RadioButton2. In the RadioButton1 case
' they look up a CODINGRESO for the sale and either load or just empty the four payment tables
' dtFormaCobro, dtCheque, dtTarjeta and dtNotaCredito. AsignarDataBindsBuscar_Mod only recomputes
' the total in TxtMoneda51 for a given search value.
Imports Entidades
Imports System.Math
Imports Funcion.Funciones
Namespace Stock
Partial Public Class Debitos2
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Shows the sale whose codventa is current in dslocal. Earlier bindings are cleared first
    ''' because DataBindings.Add throws when a property already has a binding, so running this again
    ''' for another row depends on that clearing.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' TextBox1 receives the current row's codventa and is the key for the lookup two steps
        ' below, which reads its Text right after this binding.
        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.codventa"))


        ' The previous dataset is disposed and emptied before the variable is pointed at the fresh
        ' one returned by DsRecorrerDescripcion.
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()


        ' Val turns the trimmed text into a number, so an empty TextBox1 gives 0 and text such as
        ' "125abc" gives 125. The lookup is also limited to Principal.EmpCodigo.
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(Val(TextBox1.Text.Trim()), Principal.EmpCodigo)

        ' For each lookup field, Text shows the user-facing number and Tag holds the internal
        ' code, while the label beside it shows the description.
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

        ' These run only after TextBox6 has received the currency number and code of the new row.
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
        ' The two exchange rates and four totals are bound to TxtMoneda boxes; TxtMoneda9 and
        ' TxtMoneda12 receive no binding in this method.
        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALIVA"))
        TextBox11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TIPOVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.MODALIDADPAGO"))
        ' nuevo sucursal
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



        'Carga columnas de databind

        LimpiarDatabinds()
        ' Bindings are cleared again only after every field has been bound, and the steps below
        ' read the text the controls hold at this point.
        LimpiarDatabindsMoneda()
        ' Each amount box is handed its own current text through TextoSQL, including TxtMoneda9
        ' and TxtMoneda12, which this method never binds.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        CargarDetalle()
        ' cuentacuota is zeroed before CargaFacturaCobrar so the check below reflects only this
        ' call. A positive count selects RadioButton2; zero or less selects RadioButton1.
        cuentacuota = 0
        CargaFacturaCobrar()
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True

        Else

            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
        ' Only the RadioButton1 case looks for a recorded payment in CAJAFACTURASCOBRADAS.
        If RadioButton1.Checked = True Then
            Dim codingreso As String
            ' The sale code goes through Val and then CLng, so an empty TextBox1 becomes 0. For a
            ' code of 1520 the condition passed is "CODVENTA = 1520----". The string result is
            ' compared with 0 through Visual Basic's implicit conversion.
            codingreso = Principal.funcion.Descripcion_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & CLng(Val(TextBox1.Text)) & "----", "", Principal.EmpCodigo)
            ' The payment tables are emptied in both branches and are filled again only when a
            ' positive CODINGRESO was found.
            If codingreso > 0 Then
                limpiarFormaCobro()
                CargarFormaDeCobro(codingreso)
            Else
                limpiarFormaCobro()
            End If

        End If
        ' These run last, once the bound values and payment tables are in place.
        IvaPredeterminado()
        saldocliente()
    End Sub

    ''' <summary>
    ''' Debit variant of AsignarDataBinds. It also runs LimpiarDatabinds_Debito and limpiarP4 first,
    ''' and it binds further columns such as BCO, NROTIMBRADO, the COBRADOR, CIUDAD and SUCURSALCOB
    ''' lookups, CLIENTEEXENTO, HORARIO and the LLAMAR and COBRAR ranges. It loads its detail
    ''' through CargarDetalle_Debitos.
    ''' </summary>
    Private Sub AsignarDataBinds_Debitos(ByVal dslocal As DataSet)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        LimpiarDatabinds_Debito()
        limpiarP4()

        ' The sale code is taken from the current row of the form's dsRecorrer.
        TextBox1.DataBindings.Add(New Binding("Text", dsRecorrer, "Table.codventa"))


        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()

        ' The lookup depends on TextBox1 already holding the code pushed by the dsRecorrer binding
        ' just above.
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(Val(TextBox1.Text.Trim()), Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTE"))
        txtbcocliente.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.BCO"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENTA"))

        ' A 13-character sale number is shown with dashes after the third and sixth characters.
        ' For example, 0010020001234 becomes 001-002-0001234, which is 15 characters long, and the
        ' check at the end of this method tests for that length.
        If TextBox4.TextLength = 13 Then
            TextBox4.Text = TextBox4.Text.Substring(0, 3) & "-" & TextBox4.Text.Substring(3, 3) & "-" & TextBox4.Text.Substring(6, TextBox4.TextLength - 6)
        End If


        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))
        ' FECHAVENTA is bound to both TextBox5 and Fecha1.
        Fecha1.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))
        TextBox45.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NROTIMBRADO"))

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

        ' nuevo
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

        Label57.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CONDICIONVENTA"))
        Label56.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.BARRIO"))

        TextBox44.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCCOBRADOR"))
        TextBox44.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSALCOB"))
        Label140.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSALCOB"))

        ' CLIENTEEXENTO travels through the group box Tag. A value of 1 selects RadioButton10, 0
        ' selects RadioButton9, and any other value leaves both radios as they were.
        GroupBox14.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CLIENTEEXENTO"))

        If GroupBox14.Tag = 1 Then
            RadioButton10.Checked = True
            RadioButton9.Checked = False

        ElseIf GroupBox14.Tag = 0 Then
            RadioButton10.Checked = False
            RadioButton9.Checked = True

        End If
        ' The same three totals are also bound to the plain boxes TextBox47, TextBox48 and
        ' TextBox49.
        TextBox47.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALEXENTA"))
        TextBox48.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALGRAVADA"))

        TextBox49.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALIVA"))
        ' The total is rebuilt from the displayed text. Thousands dots are removed and the decimal
        ' comma is turned into a dot, so that Val, which only accepts a dot as decimal point, can
        ' read each value. For example, 1.000,00 + 2.000,00 + 200,00 gives 3200.
        Dim Exenta As String = TxtMoneda7.Text
        Dim gravada As String = TxtMoneda8.Text
        Dim Iva As String = TxtMoneda11.Text

        Exenta = Exenta.Replace(".", "")
        Exenta = Exenta.Replace(",", ".")
        gravada = gravada.Replace(".", "")
        gravada = gravada.Replace(",", ".")
        Iva = Iva.Replace(".", "")
        Iva = Iva.Replace(",", ".")
        ' The numeric sum is converted to text on assignment, then formatted through TextoText. It
        ' is then run through the Validated handler with Nothing for sender and arguments, the
        ' same handler that runs when the user leaves the box.
        TxtMoneda51.Text = (Val(Exenta) + Val(gravada) + Val(Iva))
        TxtMoneda51.TextoText(TxtMoneda51.Text)
        TxtMoneda51_Validated(Nothing, Nothing)

        ' HORARIO follows the same pattern: 1 selects RadioButton7, 2 selects RadioButton8, and
        ' other values change neither.
        GroupBox13.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.HORARIO"))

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

        'Carga columnas de databind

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
        CargarDetalle_Debitos()
        cuentacuota = 0
        'Verificar si tiene cuota 
        CargaFacturaCobrar()
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True

        Else

            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
        If RadioButton1.Checked = True Then

            ' An empty sale code is replaced by 0 before the CODINGRESO lookup.
            If TextBox1.Text = "" Then
                TextBox1.Text = 0
            End If

            Dim codingreso As String
            codingreso = Principal.funcion.Descripcion_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & CLng(Val(TextBox1.Text)) & "----", "", Principal.EmpCodigo)
            If codingreso > 0 Then
                limpiarFormaCobro()
                CargarFormaDeCobro(codingreso)
            Else
                limpiarFormaCobro()
            End If

        End If
        IvaPredeterminado()
        saldocliente()
        ' Detail rows from Cargar_DetVentas are loaded only for a 15-character sale number, which
        ' includes a 13-character one that received dashes above.
        If TextBox4.TextLength = 15 Then
            Cargar_DetVentas()
        End If
    End Sub
    ''' <summary>
    ''' Recomputes only the TxtMoneda51 total for the sale found by parametro_busqueda. The three
    ''' totals are bound just long enough to read their text, and all bindings are cleared again at
    ''' the end.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar_Mod(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        LimpiarDatabinds_Debito()

        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        dsMoverVentas = sentVentas.DsRecorrerDescripcion_Mod(Val(parametro_busqueda), Principal.EmpCodigo)

        TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALGRAVADA"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALIVA"))
        ' The amounts are converted exactly as in AsignarDataBinds_Debitos: dots are dropped and
        ' the comma becomes the decimal point before Val reads them.
        Dim Exenta As String = TxtMoneda7.Text
        Dim gravada As String = TxtMoneda8.Text
        Dim Iva As String = TxtMoneda11.Text

        Exenta = Exenta.Replace(".", "")
        Exenta = Exenta.Replace(",", ".")
        gravada = gravada.Replace(".", "")
        gravada = gravada.Replace(",", ".")
        Iva = Iva.Replace(".", "")
        Iva = Iva.Replace(",", ".")

        ' TextBox4 is not rebound here, so its length comes from the sale already on screen. A
        ' length of 13 or 15 includes IVA in the total, and any other length leaves it out. With
        ' exenta 0, gravada 1.000 and IVA 100, the result is 1100 or 1000.
        If TextBox4.TextLength = 15 Or TextBox4.TextLength = 13 Then

            TxtMoneda51.Text = (Val(Exenta) + Val(gravada) + Val(Iva))

        Else

            TxtMoneda51.Text = (Val(Exenta) + Val(gravada))

        End If

        ' As in the debit loader, the sum is formatted and passed through the Validated handler.
        TxtMoneda51.TextoText(TxtMoneda51.Text)
        TxtMoneda51_Validated(Nothing, Nothing)

        ' Clearing all three binding groups leaves TxtMoneda7, 8 and 11 unbound once the total has
        ' been taken.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        LimpiarDatabinds_Debito()

    End Sub
    ''' <summary>
    ''' Rebuilds the four payment tables through the MakeTable methods, then points each variable at
    ''' the table sentVentas returns for the CODINGRESO, which is turned into a number with Val.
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
    ''' Empties the rows of the four payment tables. Each table must already exist, because calling
    ''' Rows.Clear on a table that is Nothing throws NullReferenceException.
    ''' </summary>
    Private Sub limpiarFormaCobro()
        dtFormaCobro.Rows.Clear()
        dtCheque.Rows.Clear()
        dtTarjeta.Rows.Clear()
        dtNotaCredito.Rows.Clear()
    End Sub
End Class
End Namespace
