' Manages one wholesale sale on this form: guarded deletion, record navigation, loading a sale
' into its controls, and totals for items and payments. dtCodigo holds the list of sale codes for
' the company, and the CargarDatos flag marks it for reload. VerificarDatos performs that reload
' before any position change, and Eliminar and Buscar set the flag. After a position change,
' AsignarDataBinds reads the current CODVENTA from TextBox1, fetches that sale's header into
' dtDescripcion, and fills the controls from it. It then reformats the amount boxes and loads the
' dependent grids. MakeTotales and the two cobranza routines recompute the displayed totals from
' detVentas, dtEnvase and detCobranza.
Imports System.Data
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class VentasSalonMayoristas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs every blocking check before asking for confirmation, and each failing check exits with
    ''' a message. The checks are the closing date, then rows referencing the sale in
    ''' FACTURAAFECTADA, FACTURAAFECTADARRHH or MOVIASIENTOMOVI, then a non-null CODCONVENTAS. An
    ''' empty TextBox1 returns at once.
    ''' </summary>
    Private Sub Eliminar()
        If TextBox1.Text.Trim.Length = 0 Then Exit Sub
        Dim estado As Integer
        Dim fecharegistro As Object

        ' Style 103 turns FECHAVENTA into day/month/year text, and ControlFechaCierre judges that
        ' text against the closing date.
        fecharegistro = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10),FECHAVENTA,103),'')", "VENTAS", "CODVENTA", Val(TextBox1.Text), EmpCodigo)

        If ControlFechaCierre(fecharegistro) = False Then
            Mensaje("No es posible eliminar, La fecha del Movimiento es menor a la Fecha de Cierre actual", WinPopup1)
            Exit Sub
        End If

        estado = funcion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", Val(TextBox1.Text), EmpCodigo) '2 Pedido, 1 Anulado ... por cada estado
        ' The annulled case only shows a message and does not exit, so the later checks and the
        ' deletion still run; estado is also handed to sentVentas.Eliminar.
        If estado = 1 Then
            Mensaje("Esta factura está anulada", WinPopup1)
        End If

        ' Maximo receives the table name with a WHERE clause appended, so a result above zero
        ' means at least one row references this sale.
        If funcion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados", WinPopup1)
            Exit Sub
        End If
        If funcion.Maximo("CODVENTA", "FACTURAAFECTADARRHH WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque fue generado en RRHH", WinPopup1)
            Exit Sub
        End If
        If funcion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente", WinPopup1)
            Exit Sub
        End If
        If funcion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue generado en el Libro de Ventas", WinPopup1)
            Exit Sub
        End If

        If MsgBox("¿Está seguro de eliminar este registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Venta") = MsgBoxResult.Yes Then
            ' Deletion happens only on Yes; the sale code, branch, detail and payment tables,
            ' currency, quotes, number, voucher type, user, date, amount to charge, client and
            ' state all go to sentVentas.Eliminar, which reports success as True.
            If sentVentas.Eliminar(Val(TextBox1.Text), TextBox17.Tag, detVentas, detCobranza, EmpCodigo, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox4.Text, TextBox3.Tag, UsuCodigo, Fecha1.FechaCadena, _
                              TxtMoneda12.TxtMonedaBase, TextBox2.Tag, estado, Nothing) = True Then

                Mensaje("Registro eliminado correctamente", WinPopup1)

                limpiar()
                ' Raising CargarDatos before VerificarDatos makes it reload dtCodigo, so the
                ' deleted code is gone from navigation and TextBox1 is rebound to the reloaded
                ' list.
                CargarDatos = True
                VerificarDatos()
                limpiarDetalle()
            Else
                Mensaje("El registro no se ha eliminado", WinPopup1)
            End If
        End If
        cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Each navigation routine first lets VerificarDatos apply any pending reload, so the position
    ''' always refers to the current dtCodigo.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Public Sub Siguiente()
        VerificarDatos()
        ' The CurrencyManager behind BindingContext clamps Position, so Siguiente on the last row
        ' or Anterior on the first stays where it is.
        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub
    Public Sub Anterior()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub
    Public Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    Public Sub Buscar()
        ' Shows at most 100 sales in the search dialog, leaving out ESTADO 5 and keeping only
        ' TIPOPRECIO 2, with the date in day/month/year form.
        Buscar_Tabla( _
            "VENTAS V " & _
            "INNER JOIN TIPOCOMPROBANTE T ON V.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
            "INNER JOIN CLIENTES CL ON V.CODCLIENTE = CL.CODCLIENTE" _
        , "RTRIM(T.NUMTIPOCOMPRO) + ' ' + RTRIM(V.NUMVENTA) + ' - ' + LTRIM(RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE))" _
         , "V.CODVENTA" _
         , "RTRIM(V.NUMVENTATIMBRADO)" _
         , "Buscar Venta" _
         , "V.ESTADO <> 5 AND TIPOPRECIO = 2 AND V.CODEMPRESA =" _
         , "" _
         , "" _
         , "CONVERT(VARCHAR(10), V.FECHAVENTA,103)", "Fecha", top:="100")
        ' Zero in Campo_clave_tablas means nothing was chosen. Otherwise the chosen sale is loaded
        ' directly rather than through a dtCodigo position, and CargarDatos makes the next
        ' navigation reload the list.
        If Campo_clave_tablas <> 0 Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Val(TextBox1.Text))
            CargarDatos = True
        End If
    End Sub
    Public Sub VerificarDatos()
        ' Only a set flag triggers the reload; the flag is cleared afterwards, so repeated
        ' navigation reuses the same dtCodigo.
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            ' The second argument 2 is passed as given; the first row of the new table becomes
            ' current and AsignarDataBinds loads it.
            dtCodigo = sentVentas.DsRecorrerCodigo(EmpCodigo, 2).Tables(0)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    Private Sub AsignarDataBinds()
        ' DataBindings.Add raises an error when a property is already bound, so the clearing calls
        ' run before the Add block; they run again after it, before the amounts are reformatted.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' TextBox1 takes CODVENTA from dtCodigo's current row; with no rows it stays empty, and
        ' the method returns with the other controls unchanged.
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODVENTA"))
        If TextBox1.Text.Trim.Length = 0 Then Exit Sub
        dtDescripcion = sentVentas.DsRecorrerDescripcion(Val(TextBox1.Text.Trim))


        TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        ' Called with Nothing for sender and arguments once the branch code is in TextBox17, so
        ' that handler must not rely on them.
        TextBox17_Validated(Nothing, Nothing)

        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))

        ' This lookup must follow the TextBox3 Tag binding because it embeds the comprobante code.
        ' The condition ends in IP, and IpMaquina is passed as the key value.
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP" & "", IpMaquina, EmpCodigo)
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENTA"))
        TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "NUMVENTATIMBRADO"))

        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAVENTA"))
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))
        CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADO"))

        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOVENTA"))

        ' MODALIDADPAGO goes into RadioButton1.Tag. Val yields 0 for 0 or non-numeric text and
        ' selects RadioButton1; any other value selects RadioButton2.
        RadioButton1.DataBindings.Add(New Binding("Tag", dtDescripcion, "MODALIDADPAGO"))
        If Val(RadioButton1.Tag) = 0 Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If

        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))

        ' Runs after TextBox6 receives the sale's currency and before any amount is bound.
        DecimalMoneda()
        DecimalCotizacion()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALIVA"))
        TxtMoneda17.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENTAJEDESCUENTO"))

        TxtMoneda25.DataBindings.Add(New Binding("Text", dtDescripcion, "IMPORTECOBRO"))
        TxtMoneda27.DataBindings.Add(New Binding("Text", dtDescripcion, "VUELTO"))

        TextBox18.DataBindings.Add(New Binding("Text", dtDescripcion, "DIRENVIO"))

        Label45.DataBindings.Add(New Binding("Text", dtDescripcion, "USUARIO"))

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' Each amount box is passed through TextoSQL with its own text. TxtMoneda9 and TxtMoneda12
        ' are not bound above, so they are reformatted from whatever they already hold.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)                                 'descuento
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)                                 'iva
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)                      'acreditar cobrar
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)                                 'importecobrado
        TxtMoneda27.TextoSQL(TxtMoneda27.Text)

        ' Fills the payment, budget, container and item grids for the loaded sale.
        CargaFacturaCobrar()
        CargaPresupuestoVenta()
        CargarEnvase()
        CargarDetalle(0)
    End Sub
    ''' <summary>
    ''' Must mirror AsignarDataBinds field for field, but it reads the code from TextBox1 as set by
    ''' Buscar and does not bind TextBox1 to dtCodigo. The old dtDescripcion rows are cleared before
    ''' the table is replaced.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Int64)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentVentas.DsRecorrerDescripcion(Val(TextBox1.Text.Trim))

        TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox17_Validated(Nothing, Nothing)

        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))

        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP" & "", IpMaquina, EmpCodigo)
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENTA"))
        TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "NUMVENTATIMBRADO"))

        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAVENTA"))
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))
        CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADO"))

        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOVENTA"))

        RadioButton1.DataBindings.Add(New Binding("Tag", dtDescripcion, "MODALIDADPAGO"))
        If Val(RadioButton1.Tag) = 0 Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If

        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))

        DecimalMoneda()

        DecimalCotizacion()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALIVA"))
        TxtMoneda17.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENTAJEDESCUENTO"))

        TxtMoneda25.DataBindings.Add(New Binding("Text", dtDescripcion, "IMPORTECOBRO"))
        TxtMoneda27.DataBindings.Add(New Binding("Text", dtDescripcion, "VUELTO"))

        TextBox18.DataBindings.Add(New Binding("Text", dtDescripcion, "DIRENVIO"))

        Label45.DataBindings.Add(New Binding("Text", dtDescripcion, "USUARIO"))
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)                                 'descuento
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)                                 'iva
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)                      'acreditar cobrar
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)                                 'importecobrado
        TxtMoneda27.TextoSQL(TxtMoneda27.Text)
        CargaFacturaCobrar()
        CargaPresupuestoVenta()
        CargarEnvase()
        CargarDetalle(0)
    End Sub
  
    ''' <summary>
    ''' Totals detVentas row by row, splits discounts into descuentogra for rows with Iva above zero
    ''' and descuentoexe otherwise, and subtracts container weight from the quantity. Example rows:
    ''' (Exenta 100, Gravada 0, Iva 0, Descuento 10) and (Exenta 0, Gravada 220, Iva 20, Descuento
    ''' 5). These give 320 in TxtMoneda9, 15 discount, descuentoexe 10, descuentogra 5, TxtMoneda12
    ''' 305, and a net gravada of 200 in TxtMoneda8.Tag.
    ''' </summary>
    Private Sub MakeTotales()
        Dim VALOR As Decimal
        Dim veces As Integer
        Dim fila As Integer
        Dim SinIva As Decimal
        Dim LivaSumador As Decimal
        Dim iva As Decimal
        Dim cadenaNOCOMA As String
        Dim cadenaNOCOMA2 As String
        Dim exenta As Decimal = 0
        Dim gravada As Decimal = 0
        Dim Lstotaldescuento As Decimal = 0
        Dim cantidadTotal As Decimal = 0
        veces = 1

        ' descuentogra and descuentoexe are fields and are reset here, so each call starts from
        ' zero.
        descuentogra = 0
        descuentoexe = 0
        For fila = 1 To detVentas.Rows.Count
            VALOR = detVentas.Rows(fila - 1).Item("Exenta")
            exenta += VALOR
            VALOR = detVentas.Rows(fila - 1).Item("Gravada")
            gravada += VALOR
            VALOR = detVentas.Rows(fila - 1).Item("Iva")
            iva += VALOR
            If detVentas.Rows(fila - 1).Item("Iva") > 0 Then
                descuentogra += CDec(detVentas.Rows(fila - 1).Item("Descuento"))
            Else
                descuentoexe += CDec(detVentas.Rows(fila - 1).Item("Descuento"))
            End If
            VALOR = detVentas.Rows(fila - 1).Item("Descuento")
            Lstotaldescuento += VALOR
            VALOR = detVentas.Rows(fila - 1).Item("cantidadBruta")
            cantidadTotal += VALOR
            VALOR = 0
        Next

        ' Only containers with ControlarPeso 0 are deducted; with cantidadBruta 50 and a container
        ' row of 4 at 0.5 weight, TxtMoneda34 shows 48.
        For fila = 0 To dtEnvase.Rows.Count - 1
            If CInt(dtEnvase.Rows(fila).Item("ControlarPeso")) = 0 Then
                cantidadTotal -= (CDec(dtEnvase.Rows(fila).Item("Cantidad")) * CDec(dtEnvase.Rows(fila).Item("Peso")))
            End If
        Next

        TxtMoneda10.TextoSQL(Lstotaldescuento)
        TxtMoneda9.TextoSQL(exenta + gravada)

        TxtMoneda7.TextoSQL(exenta)
        TxtMoneda8.TextoSQL(gravada)

        ' Rounding to canDecimales happens before the IVA is displayed and before it is subtracted
        ' from gravada.
        iva = Math.Round(iva, canDecimales)

        If veces = 0 Then
            TxtMoneda11.Text = iva
            LivaSumador = iva
        Else
            TxtMoneda11.Text = iva
            LivaSumador = iva
        End If

        TxtMoneda11.TextoSQL(LivaSumador)
        ' The Decimal becomes culture text without grouping, so with a comma decimal culture
        ' 1234,5 first loses any dots, then the comma becomes a dot, and Tag holds 1234.5 for SQL.
        cadenaNOCOMA = iva

        cadenaNOCOMA = cadenaNOCOMA.Replace(".", "")
        cadenaNOCOMA = cadenaNOCOMA.Replace(",", ".")
        TxtMoneda11.Tag = cadenaNOCOMA

        ' veces stays 1 throughout, so SinIva is gravada minus the rounded IVA.
        If veces = 1 Then
            SinIva = gravada - iva
        Else
            SinIva = gravada
        End If

        SinIva = Math.Round(SinIva, canDecimales)
        cadenaNOCOMA2 = SinIva
        cadenaNOCOMA2 = cadenaNOCOMA2.Replace(".", "")
        cadenaNOCOMA2 = cadenaNOCOMA2.Replace(",", ".")

        TxtMoneda8.Tag = cadenaNOCOMA2

        TxtMoneda34.TextoSQL(cantidadTotal)
        ' The amount to charge is exenta plus gravada minus all discounts, and the balance is
        ' recalculated only while cmdGrabar is enabled.
        TxtMoneda12.TextoSQL((exenta + gravada) - Lstotaldescuento)

        If cmdGrabar.Enabled = True Then
            CalcularSaldo()
        End If
    End Sub
    ''' <summary>
    ''' Sums Importe over detCobranza into TxtMoneda14, then converts the formatted texts of
    ''' TxtMoneda14 and TxtMoneda12 back to Decimal and compares them. A mismatch only warns and
    ''' moves focus to NumericUpDown1; nothing is blocked.
    ''' </summary>
    Private Sub MakeTotalesCobranza()

        Dim total As Decimal

        Dim fila As Integer

        Dim cadena As Decimal
        For fila = 1 To detCobranza.Rows.Count

            cadena = detCobranza.Rows(fila - 1).Item("Importe")
            total += cadena

        Next
        TxtMoneda14.Text = total
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)


        Dim importe As Decimal
        importe = TxtMoneda14.Text

        Dim Total1 As Decimal
        Total1 = TxtMoneda12.Text

        If importe <> Total1 Then
            Mensaje("la suma de los importes no coinciden con el total de la factura", WinPopup1)
            NumericUpDown1.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Computes the same payment sum without comparing it to the sale total, and formats it with
    ''' TextoText instead of TextoSQL.
    ''' </summary>
    Private Sub MakeTotalesCobranza2()
        Dim total As Decimal
        Dim fila As Integer
        For fila = 1 To detCobranza.Rows.Count
            total += detCobranza.Rows(fila - 1).Item("Importe")
        Next
        TxtMoneda14.Text = total
        TxtMoneda14.TextoText(TxtMoneda14.Text)
    End Sub
End Class
End Namespace
