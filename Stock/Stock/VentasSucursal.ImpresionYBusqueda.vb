' Runs the search, print and field-syncing side of the branch sales form. Paired radio buttons
' write 0 or 1 into TextBox11 and TextBox13, and those boxes' TextChanged handlers set the radio
' buttons back, so either side can drive the other. Arrow keys move focus between fields, and
' CargarVentasConfig loads StockNegativo and the other flags that the quantity check in
' TxtMoneda3_Validated reads. The search routines leave their result in shared fields such as
' Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas, which the callers read
' once the dialog closes.
Namespace Stock
Partial Public Class VentasSucursal
    Inherits System.Windows.Forms.Form

    Private Sub TextBox8_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox8.TextChanged
        ' Val gives 0 for empty or non-numeric text, so only a value of 1 checks CheckBox1. For
        ' example, "1" checks it, while "2" or "" unchecks it.
        If Val(TextBox8.Text.Trim) = 1 Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If
    End Sub
    Private Sub TxtMoneda17_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub

    Private Sub RadioButton3_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton3.CheckedChanged
        ' The flag can change only while saving is enabled and the detail grid has no rows.
        ' Writing TextBox11 raises TextBox11_TextChanged, which sets both radio buttons to match.
        ' Once rows exist, the warning appears only in the Grabar or GrabarMod modes, and the
        ' radio button is not set back here.
        If cmdGrabar.Enabled And detVentas.Rows.Count = 0 Then
            If RadioButton3.Checked = False Then
                TextBox11.Text = 0
            Else
                TextBox11.Text = 1
            End If
        Else
            If cmdGrabar.Enabled And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Works like RadioButton3 with the value inverted: checking writes 0 and unchecking writes 1.
    ''' Switching between the pair therefore leaves TextBox11 equal to the value of whichever button
    ''' ends up checked.
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If cmdGrabar.Enabled And detVentas.Rows.Count = 0 Then
            If RadioButton4.Checked = False Then
                TextBox11.Text = 1
            Else
                TextBox11.Text = 0
            End If
        Else
            If cmdGrabar.Enabled And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub
    Private Sub RadioButton1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton1.CheckedChanged
        ' RadioButton1 stands for TextBox13 = 0. Unchecking it clears the payment form held in
        ' TextBox28's text and Tag and in Label56. Checking it requires a payment form in
        ' TextBox28.Tag or TextBox2.Tag. If both are 0, it warns and sends focus to TextBox28.
        If cmdGrabar.Enabled = True Then
            If RadioButton1.Checked = False Then
                TextBox13.Text = 1
                TextBox28.Text = ""
                TextBox28.Tag = 0
                Label56.Text = ""

            Else
                TextBox13.Text = 0
                If TextBox28.Tag = 0 And TextBox2.Tag = 0 Then
                    Mensaje("DEBE INDICAR LA FORMA DE PAGO DEL CLIENTE!!!")
                    TextBox28.Enabled = True
                    TextBox28.Focus()
                Else
                End If
            End If
        Else

        End If
    End Sub
    Private Sub RadioButton2_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton2.CheckedChanged
        ' The reverse of RadioButton1. Checking writes 1 and clears the payment form. Unchecking
        ' writes 0, then warns if TextBox28.Tag is 0, or calls LimpiaFormaPago when a payment form
        ' is already set.
        If cmdGrabar.Enabled = True Then
            If RadioButton2.Checked = False Then
                TextBox13.Text = "0"
                If TextBox28.Tag = 0 Then
                    Mensaje("DEBE INDICAR LA FORMA DE PAGO DEL CLIENTE!!!")
                    TextBox28.Focus()
                Else
                    LimpiaFormaPago()

                End If
            Else
                TextBox13.Text = "1"
                TextBox28.Text = ""
                TextBox28.Tag = 0
                Label56.Text = ""
            End If

        Else

        End If
    End Sub
    Private Sub TextBox11_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox11.TextChanged
        ' Trimmed text equal to 1 selects RadioButton3, and anything else, including empty text,
        ' selects RadioButton4. Their CheckedChanged handlers write the same value back, so the
        ' exchange between box and buttons ends there.
        If Val(TextBox11.Text.Trim) = 1 Then
            RadioButton3.Checked = True
            RadioButton4.Checked = False
        Else
            RadioButton3.Checked = False
            RadioButton4.Checked = True
        End If
    End Sub
    Private Sub TextBox13_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox13.TextChanged
        ' A value of 1 selects RadioButton2, and any other text selects RadioButton1.
        If Val(TextBox13.Text) = 1 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
    End Sub

    Private Sub GroupBox7_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles GroupBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter (code 13) moves focus to TxtMoneda14. A null character is marked handled so it
        ' goes no further.
        If KeyAscii = 13 Then
            TxtMoneda14.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Sub CargarVentasConfig()
        ' Loads the company's sales flags. If several rows come back, the last row read wins. Any
        ' exception is caught and ignored, leaving the fields with their previous values.
        Try
            dr = sentVentas.BuscarConfiguracion(Principal.EmpCodigo)
            Try
                While dr.Read
                    VencimientoFactura = dr("VencimientoFactura")
                    PorcientoDescuento = dr("PorcientoDescuento")
                    ControlLimite = dr("ControlLimite")
                    ModificaPrecio = dr("ModificaPrecio")
                    StockNegativo = dr("StockNegativo")
                End While
            Catch ex As Exception
            Finally
                ' The shared reader dr is closed in Finally so a failed column read does not leave
                ' it open for the next method that assigns dr.
                dr.Close()
            End Try
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TxtMoneda5_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox24.Focus()
        End Select
    End Sub

    Private Sub NumericUpDown1_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown1.KeyDown
        ' Both arrows go to TextBox26.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox26.Focus()
            Case Keys.Down
                TextBox26.Focus()
        End Select
    End Sub
    Private Sub TextBox22_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown
        ' Both arrows go to NumericUpDown1.
        Select Case e.KeyCode
            Case Keys.Up
                NumericUpDown1.Focus()
            Case Keys.Down
                NumericUpDown1.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda3_Validated(sender As System.Object, e As System.EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If
        Dim cantidad As Decimal
        Dim suc As String
        Dim contador As Integer
        Dim c As Integer

        ' Picks the branch from RadioButton5 or RadioButton6. The code in c goes to
        ' Producto_Sucursal, and "001" or "002" goes to TextBox27 for the duplicate check. If
        ' neither button is checked, c stays 0 and TextBox27 keeps its current text.
        If RadioButton5.Checked = True Then
            c = 17
            TextBox27.Text = "001"
        Else
            If RadioButton6.Checked = True Then
                c = 18
                TextBox27.Text = "002"
            End If
        End If
        ' Rejects the product when a detail row already has the same code and the same branch
        ' while EstadoDetalle is 0. It clears the product and amount fields, refocuses TextBox9
        ' and stops before any stock or discount lookup. The two branches differ only in which
        ' radio button they test.
        For contador = 1 To detVentas.Rows.Count
            suc = detVentas.Rows(contador - 1).Item("SUC")
            If detVentas.Rows(contador - 1).Item("codigo") = TextBox9.Text And detVentas.Rows(contador - 1).Item("SUC") = TextBox27.Text And RadioButton5.Checked = True And EstadoDetalle = 0 Then
                MsgBox("Este producto ya fue ingresado 2 veces.Para esta sucursal")
                TextBox9.Text = ""
                TextBox10.Text = ""
                TxtMoneda3.Text = ""
                TxtMoneda4.Text = ""
                TxtMoneda5.Text = ""
                TxtMoneda6.Text = ""
                TextBox9.Focus()
                Exit Sub
            Else
                If detVentas.Rows(contador - 1).Item("codigo") = TextBox9.Text And suc = TextBox27.Text And RadioButton6.Checked = True And EstadoDetalle = 0 Then
                    MsgBox("Este producto ya fue ingresado 2 veces.Para esta sucursal")
                    TextBox9.Text = ""
                    TextBox10.Text = ""
                    TxtMoneda3.Text = ""
                    TxtMoneda4.Text = ""
                    TxtMoneda5.Text = ""
                    TxtMoneda6.Text = ""
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If
        Next

        ' Stock check for each returned row. With StockNegativo = 0, a quantity above stock warns,
        ' for example stock 5 with quantity 7. Stock of zero or less also warns. With negative
        ' stock allowed, an excess asks for confirmation, and a reply of "NO" or none refocuses
        ' TextBox9. No case here clears the fields or exits.
        dr = sentVentas.Producto_Sucursal(Val(TextBox9.Tag), c)
        Dim porcent As Decimal
        ' porcent holds the requested quantity, captured before the loop and used for the discount
        ' threshold below.
        porcent = TxtMoneda3.Text
        While dr.Read
            cantidad = dr("cantidad")
            If StockNegativo = 0 Then
                If cantidad > 0 Then
                    If TxtMoneda3.Text > cantidad Then
                        MsgBox("Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!")
                        TextBox9.Focus()
                    End If
                Else
                    MsgBox("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                    TextBox9.Focus()
                End If
            Else
                If TxtMoneda3.Text > cantidad Then
                    confirmarVentaMercaderiaSinStock()

                    If sino = "NO" Or sino = "" Then
                        TextBox9.Focus()
                    End If
                End If
            End If

        End While
        dr.Close()
        Dim existen As Decimal
        existen = sentFuncion.TraeImporte("CANTIDAD", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
        ' A discount is set only when the requested quantity reaches the CANTIDAD column of
        ' PRODUCTOS for this barcode. For example, with CANTIDAD 10, a quantity of 12 sets
        ' TxtMoneda29, while 8 leaves it unchanged.
        If porcent >= existen Then
            Dim porc As Decimal
            porc = sentFuncion.TraeImporte("porcencantidad", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)

            Dim porcentdescuento As String
            Dim codlinea, codrubro As Long
            Dim codfamilia As Long
            ' Family, line and rubro codes are looked up by barcode. The line's
            ' PORCENTAJEDESCUENTO is the default discount, and all three codes feed the promotion
            ' lookup.
            codfamilia = (Principal.funcion.Validar_Tabla("CODFAMILIA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, "")) 'buscar codlinea para mostrar su porcent de descuento en  este prod
            codlinea = (Principal.funcion.Validar_Tabla("CODLINEA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, ""))
            codrubro = (Principal.funcion.Validar_Tabla("CODRUBRO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, ""))
            porcentdescuento = (Principal.funcion.Descripcion_Tabla("PORCENTAJEDESCUENTO", "LINEA", "CODLINEA", codlinea, Principal.EmpCodigo)) ' buscar porcentaje y mostrar

            ' On a promotion day, any result from Promocion other than "0" sets promo to 1. This
            ' method never sets promo back to 0, so a later product still takes the promotion
            ' branch.
            If Principal.diapromo <> 0 Then
                porcentajeDescuentopromo = sentVentas.Promocion(codfamilia, codlinea, codrubro)

                If porcentajeDescuentopromo <> "0" Then
                    promo = 1
                Else

                End If
            Else

            End If
            ' promo 0 shows the line discount. Otherwise the promotion percentage is shown, and
            ' each value is then passed to TxtMoneda29.TextoSQL.
            If promo = 0 Then
                TxtMoneda29.Text = porcentdescuento
                TxtMoneda29.TextoSQL(TxtMoneda29.Text)
            Else

                TxtMoneda29.Text = porcentajeDescuentopromo
                porcentajeDescuentopromo = TxtMoneda29.Text
                TxtMoneda29.TextoSQL(TxtMoneda29.Text)
            End If
        End If

    End Sub

    Private Sub ImprimirComprobante()
        Dim remito As New frmMensaje

        ' Looks up the printer only when none is cached yet. The query uses the receipt type in
        ' TextBox3.Tag, the machine IP, the company and the branch. The last row wins, and the
        ' name stays in Principal.nomImpresora so later prints skip the lookup. Errors are
        ' ignored.
        If Principal.nomImpresora = "" Then
            Try
                dr = sentdetpc.Ultimo(TextBox3.Tag, Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)

                Try
                    While dr.Read
                        Principal.nomImpresora = dr("impresora")
                    End While
                Catch ex As Exception

                Finally
                    dr.Close()
                End Try

            Catch ex As Exception


            End Try
        End If
        ' If the lookup gave nothing, the user is told and nothing prints.
        If Principal.nomImpresora = "" Then
            Mensaje("No ha seleccionado una impresora")
            Exit Sub
        End If


        Impfactura(Principal.nomImpresora)
    End Sub

    ''' <summary>
    ''' Prints the sale whose number is in TextBox1 on the named printer. It uses the report named
    ''' by nombrereport and a dataset built from DsBalance.xsd.
    ''' </summary>
    Sub Impfactura(ByVal nomImpresora As String)
        Dim apppath, reportpath As String
        Dim objGeneral As New Funcion.Sistema
        Dim ObjInfo As New SentInformes.Informes
        apppath = objGeneral.AppPath(False)
        Dim print As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Try
            Dim carpeta As String

            ' If the application path ends in "bin", four characters ("\bin") are removed so the
            ' report and schema are read from the parent folder. For example, C:\App\bin becomes
            ' C:\App. A path shorter than three characters makes Substring throw, and with no
            ' Catch the error propagates.
            carpeta = apppath.Substring(apppath.Length - 3, 3)

            If carpeta = "bin" Then

                apppath = apppath.Substring(0, apppath.Length - 4)
            End If
        Finally

        End Try

        reportpath = apppath
        reportpath += "\" + nombrereport + ".rpt"
        print = New CrystalDecisions.CrystalReports.Engine.ReportDocument
        print.Load(reportpath)
        apppath += "\DsBalance.xsd"

        ' A form Tag of 1 selects the new-format data source. Any other value selects the
        ' continuous format, which also receives TxtMoneda10.TxtMonedaBase. CLng throws if
        ' TextBox1 is not numeric.
        If Tag = 1 Then
            print.SetDataSource(ObjInfo.impFacturaNuevoFormato(apppath, Principal.EmpCodigo, Principal.EmpDescripcion, Principal.SucCodigo, Principal.SucDescripcion, CLng(TextBox1.Text), canDecimales, cantidadLineas))
        Else
            print.SetDataSource(ObjInfo.impFacturaNuevoFormatoContinuo(apppath, Principal.EmpCodigo, Principal.EmpDescripcion, Principal.SucCodigo, Principal.SucDescripcion, CLng(TextBox1.Text), canDecimales, cantidadLineas, TxtMoneda10.TxtMonedaBase))
        End If

        print.PrintOptions.PrinterName = nomImpresora
        ' Prints one uncollated copy. Start and end pages of 0 tell Crystal Reports to print every
        ' page.
        print.PrintToPrinter(1, False, 0, 0)
        print.Close()
        print.Dispose()

    End Sub
    Private Sub cmdBuscar_Click(sender As System.Object, e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub
    ''' <summary>
    ''' Opens the product search, then binds TextBox9 to NUMCODIGO from the row set that
    ''' DsRecorrerTabla returns for the chosen key.
    ''' </summary>
    Sub buscar()
        Dim paraEliminar As New DataSet
        buscar_producto()
        ' Old bindings are cleared first, because Windows Forms throws when a second binding is
        ' added for the same Text property.
        TextBox9.DataBindings.Clear()
        paraEliminar.Dispose()
        paraEliminar.Clear()

        paraEliminar = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", _
                                "CODPRODUCTO", Campo_clave_tablas,
                                Principal.EmpCodigo)

        TextBox9.DataBindings.Add(New Binding("Text", paraEliminar, "Table.NUMCODIGO"))
    End Sub
    Sub buscar_producto()
        Dim frmBuscar As New BuscarCodigo
        Dim f As New Funcion.Funcion
        ' The key is reset to 0 so a cancelled dialog leaves 0 for callers to test. The Principal
        ' search fields are set before the dialog is shown.
        Campo_clave_tablas = 0
        Principal.CodigoBus = "P.CODPRODUCTO"
        Principal.DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        Principal.NumCodigoBus = "P.CODIGOBARRA"
        Principal.NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        frmBuscar.sentencia_where = "P.CODEMPRESA = "
        frmBuscar.Text = "Producto"
        frmBuscar.ShowDialog()
        If frmBuscar.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim parametros As parametros = frmBuscar.ResultadoBusqueda
            Campo_clave_tablas = parametros.CodBuscar
        End If
        frmBuscar.Dispose()
    End Sub
    ''' <summary>
    ''' Opens the active-product picker for the company. The Precio column is list 1's sale price
    ''' times the product's IVA coefficient, rounded to whole units. The stock columns give the sum
    ''' for the branch in txtNumSucursal.Tag and the sum over all branches.
    ''' </summary>
    Private Sub BuscarProductos()
        Dim cotizacion As String
        cotizacion = TxtMoneda1.Text
        ' Turns local text such as "1.234,5" into "1234.5" by dropping thousand dots and changing
        ' the decimal comma to a point.
        cotizacion = cotizacion.Replace(".", "")
        cotizacion = cotizacion.Replace(",", ".")
        If cotizacion = "0" Then cotizacion = "1"

        Dim pvg As String
        If Principal.CALCIVA = 0 Then
            pvg = TxtMoneda19.Text
        Else
            pvg = CDec(TxtMoneda22.Text)
        End If
        pvg = pvg.Replace(".", "")
        pvg = pvg.Replace(",", ".")

        pvg = NumeroSql(pvg)

        MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS PRO", _
                              "MAX(PRO.DESPRODUCTO)", _
                               "MAX(PRO.CODPRODUCTO)", _
                               "MAX(PRO.CODIGOBARRA)", _
                               "Buscar Producto", _
                               "PRO.PRODUCTOACTIVO = 1 AND PRO.CODEMPRESA = ", _
                                "PRO.CODPRODUCTO, PRO.CODIVA", "", _
                               "ISNULL(STR(ROUND((SELECT ISNULL(PR.PRECIOVENTA,0) FROM PRECIO PR WHERE PRO.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODLISTA = 1)*(SELECT ISNULL(I.COHEFICIENTE,1) FROM IVA I WHERE PRO.CODIVA = I.CODIVA),0),18,0),0)", "Precio", _
                               "ISNULL((SELECT STR(SUM(PS.CANTIDAD),18,0) FROM PRODUCTOSUCURSAL PS WHERE PRO.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = " & NumeroSql(Convert.ToString(txtNumSucursal.Tag, System.Globalization.CultureInfo.InvariantCulture)) & "),0)", "Cant. en Casa central", "ISNULL((SELECT STR(SUM(PS.CANTIDAD),18,0) FROM PRODUCTOSUCURSAL PS WHERE PRO.CODPRODUCTO = PS.CODPRODUCTO ),0)", "Cant. Gral.", "", "")
        ' A chosen key copies the barcode and description into the product fields.
        If Not Campo_clave_tablas = 0 Then
            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas
        End If

    End Sub

    ''' <summary>
    ''' Returns the value as invariant-culture decimal text, or "0" when the text does not parse, so
    ''' only a number is placed into SQL text. For example, "1234.50" gives "1234.50" and "abc"
    ''' gives "0".
    ''' </summary>
    Private Function NumeroSql(ByVal valor As String) As String
        Dim numero As Decimal
        If Decimal.TryParse(valor, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture, numero) Then
            Return numero.ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If
        Return "0"
    End Function

    Private Sub BuscarProductosUltimo()
        Dim cotizacion As String
        cotizacion = TxtMoneda1.Text
        cotizacion = cotizacion.Replace(".", "")
        cotizacion = cotizacion.Replace(",", ".")
        ' Here NumeroSql runs before the zero test, so unparseable text becomes "0" and then "1".
        ' For example, "7.350,5" becomes "7350.5".
        cotizacion = NumeroSql(cotizacion)
        If cotizacion = "0" Then cotizacion = "1"

        Dim pvg As String
        If Principal.CALCIVA = 0 Then
            pvg = TxtMoneda19.Text
        Else
            pvg = CDec(TxtMoneda22.Text)
        End If
        pvg = pvg.Replace(".", "")
        pvg = pvg.Replace(",", ".")

        pvg = NumeroSql(pvg)

        ' Lists products with stock summed over branches and prices for the client type in
        ' tipoprecio, with quotes doubled. When the price currency differs from TextBox6.Tag, the
        ' price is converted with dbo.fnUltimaCotizacion at the date in TextBox5, divided by
        ' cotizacion and raised by pvg percent. Otherwise it is only raised by pvg percent, for
        ' example 100 with pvg 10 gives 110. Both results are rounded to canDecimales.
        MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS P, PRODUCTOSUCURSAL PS, PRECIO PR, TIPOCLIENTE TC", _
                              "MAX(P.DESPRODUCTO)", _
                               "MAX(P.CODPRODUCTO)", _
                               "MAX(P.CODIGOBARRA)", _
                               "Buscar Productos", _
                               "P.CODPRODUCTO = PS.CODPRODUCTO AND " & _
                               "P.CODPRODUCTO = PR.CODPRODUCTO AND " & _
                               "PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE AND" &
                               " TC.NUMTIPOCLIENTE = '" & CStr(tipoprecio).Replace("'", "''") & "' AND P.CODEMPRESA =", _
                               "P.CODPRODUCTO", "", _
                               "LTRIM(STR(SUM(PS.CANTIDAD),18," & Principal.CANDECIMALESCANTIDAD & "))", "Cantidad", _
                               "CASE WHEN MAX(PR.CODMONEDA) <> " & NumeroSql(Convert.ToString(TextBox6.Tag, System.Globalization.CultureInfo.InvariantCulture)) & " " &
                               "THEN LTRIM(STR(ROUND((MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & Principal.EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & TextBox5.Text.Trim.Replace("'", "''") & "' AS DATETIME))/" & cotizacion & ") + " &
                               "(MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & Principal.EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & TextBox5.Text.Trim.Replace("'", "''") & "' AS DATETIME))/" & cotizacion & " * " & pvg & " /100)," & canDecimales & "),18," & canDecimales & ")) " &
                               "ELSE LTRIM(STR(MAX(PR.PRECIOVENTA) + (MAX(PR.PRECIOVENTA) * " & pvg & "/100),18," & canDecimales & ")) END ", "Precio " & StrConv(Label21.Text.Trim, VbStrConv.ProperCase, 0) & "", _
                               "", "", _
                               "", "")
        If Not Campo_clave_tablas = 0 Then
            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas


        End If

    End Sub


    Sub BuscarXNumero()
        ' Searches sales with ESTADO other than 5, showing date, voucher type, client, RUC and
        ' cédula.
        MdBuscador.Buscar_Tabla_Ultimo("VENTAS V INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE " &
                               "INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE",
                               "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)",
                               "V.CODVENTA", "V.NUMVENTA",
                               "Buscar Venta",
                               "V.ESTADO <> 5 AND V.CODEMPRESA = ",
                               "", "",
                               "TC.NUMTIPOCOMPRO", "Tipo Comprobante",
                               "RTRIM(C.APELLIDO)", "Cliente",
                               "ISNULL(C.RUC,'')", "RUC",
                               "ISNULL(C.NUMCEDULA,'')", "Cédula")
        ' When a sale is chosen, its key goes into TextBox1 and the form is bound to it.
        ' CargarDatos is set before CargarDetalle loads the lines, and the client balance is
        ' refreshed last.
        If Not Campo_clave_tablas = 0 Then

            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(TextBox1.Text)
            CargarDatos = True
            CargarDetalle()
            saldocliente()
        End If

    End Sub
    ''' <summary>
    ''' General form of buscar_producto. The caller supplies the table and columns, and the chosen
    ''' key is left in Campo_clave_tablas, or "0" if the dialog is cancelled.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim frmBuscar As New BuscarCodigo
        Dim f As New Funcion.Funcion

        Principal.CodigoBus = nombre_campo_codigo
        Principal.DescripcionBus = campo_para_busqueda
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.NombretablaBus = nombre_tabla

        Campo_clave_tablas = "0"
        frmBuscar.Text = nombre_tabla
        frmBuscar.ShowDialog()
        If frmBuscar.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim parametros As parametros = frmBuscar.ResultadoBusqueda
            Campo_clave_tablas = parametros.CodBuscar
        End If
        frmBuscar.Dispose()
    End Sub
End Class
End Namespace
