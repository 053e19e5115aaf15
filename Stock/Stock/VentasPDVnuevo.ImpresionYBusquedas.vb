' Handles the sale form's cash/credit and related option toggles, keyboard navigation, stock and
' wholesale checks on quantity entry, invoice printing, product and sale searches, and price
' suggestion from price lists. The radio buttons and hidden text boxes mirror each other:
' CheckedChanged handlers write 0/1 into TextBox11 or TextBox13, and those boxes' TextChanged
' handlers set the radio buttons back. Searches fill shared MdBuscador and Principal fields, which
' the callers then read to fill the product or sale controls. The shared reader dr is reused by
' several methods here, and each closes it after reading.
Imports Funcion.Funcion
Imports System.Data.OleDb
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class VentasPDVnuevo
    Inherits System.Windows.Forms.Form

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        ' The choice can only change while saving is enabled and no detail row is loaded;
        ' TextBox11 gets 1 when RadioButton4 is cleared and 0 when it is checked, and
        ' TextBox11_TextChanged then syncs RadioButton3/4 from that value.
        If cmdGrabar.Enabled = True And detVentas.Rows.Count = 0 Then
            If RadioButton4.Checked = False Then
                TextBox11.Text = 1
            Else
                TextBox11.Text = 0
            End If
        Else
            ' Once detail rows exist in a save or save-changes mode, only a warning is shown and
            ' TextBox11 keeps its previous value.
            If cmdGrabar.Enabled = True And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        ' TextBox13 gets 1 when RadioButton1 is cleared; this matches the "1" that RadioButton2's
        ' handler writes when it becomes checked, so both handlers of the pair agree.
        If cmdGrabar.Enabled = True Then
            If RadioButton1.Checked = False Then
                TextBox13.Text = 1
            Else
                TextBox13.Text = 0
            End If
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If cmdGrabar.Enabled = True Then
            ' Clearing RadioButton2 switches the sale to the "CON" condition: TextBox13 becomes
            ' "0", payment entries are reset and Button1/Button2 are re-enabled.
            If RadioButton2.Checked = False Then
                TextBox13.Text = "0"
                TextBox24.Text = "CON"
                ' The Validated handler is called directly with Nothing for sender and e, so that
                ' handler must not rely on either argument.
                TextBox24_Validated(Nothing, Nothing)
                LimpiaFormaPago()
                Button1.Enabled = True
                Button2.Enabled = True
            Else
                ' Checking RadioButton2 switches to "CRE": both buttons are disabled, focus moves
                ' to TextBox26 and the first due date is loaded.
                Button1.Enabled = False
                Button2.Enabled = False
                TextBox13.Text = "1"
                TextBox24.Text = "CRE"
                TextBox24_Validated(Nothing, Nothing)
                TextBox26.Focus()
                CargarPrimerVencimiento()
            End If
        End If
    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        ' A value of 1 selects RadioButton3; any other value, including empty text, which Val
        ' reads as 0, selects RadioButton4.
        If Val(TextBox11.Text.Trim) = 1 Then
            RadioButton3.Checked = True
            RadioButton4.Checked = False
        Else
            RadioButton3.Checked = False
            RadioButton4.Checked = True

        End If
    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        ' A value of 1 marks the credit option (RadioButton2); anything else marks RadioButton1.
        If Val(TextBox13.Text) = 1 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
    End Sub


    Private Sub GroupBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GroupBox7.KeyPress
        ' Enter (code 13) moves focus to TxtMoneda14; a null character (code 0) is marked handled
        ' so it is not processed further.
        Dim Value As Short = Asc(e.KeyChar)
        If Value = 13 Then
            TxtMoneda14.Focus()
        End If

        If Value = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Loads the company's sale settings into form fields; if several rows come back, the last
    ''' row's values remain, and any error is swallowed so the fields keep whatever they held
    ''' before.
    ''' </summary>
    Sub CargarVentasConfig()
        Try
            dr = sentVentas.BuscarConfiguracion(Principal.EmpCodigo)
            Try

                While dr.Read
                    VencimientoFactura = (dr.Item("VencimientoFactura"))
                    PorcientoDescuento = (dr.Item("PorcientoDescuento"))
                    ControlLimite = dr.Item("ControlLimite")
                    ModificaPrecio = dr.Item("ModificaPrecio")
                    StockNegativo = dr.Item("StockNegativo")
                End While
            Catch ex As Exception
            Finally
                ' Closing in Finally frees the shared reader even when a column read fails, so
                ' later methods can reuse dr.
                dr.Close()
            End Try
        Catch ex As Exception
        End Try
    End Sub


    Private Sub TxtMoneda5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox24.Focus()
        End Select
    End Sub

    Private Sub NumericUpDown1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox26.Focus()
            Case Keys.Down
                TextBox26.Focus()
        End Select
    End Sub


    Private Sub TextBox22_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                NumericUpDown1.Focus()
            Case Keys.Down
                NumericUpDown1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Checks stock for the entered quantity, then applies the wholesale discount and the package
    ''' count.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        Dim CantidadActual As Decimal
        Dim cantidad As Decimal
        Dim CantidadxPorcen As Decimal
        ' An empty quantity is set to 0 so the Decimal conversion below does not fail.
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0

        dr = sentVentas.Producto_Sucursal(Val(TextBox9.Tag), txtNumSucursal.Tag)
        'DEFINIDAD O CONTROLA STOCK 
        cantidad = TxtMoneda3.Text

        While dr.Read
            CantidadActual = dr.Item("cantidad")
            ' Stock is only enforced when StockNegativo is 0: a stock of zero or less, or a
            ' quantity above the stock, shows a warning and moves focus to the product code, but
            ' the quantity is kept.
            If StockNegativo = 0 Then
                If CantidadActual <= 0 Then
                    Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                    TextBox9.Focus()
                Else
                    If TxtMoneda3.Text > CantidadActual Then
                        Mensaje("Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!")
                        TextBox9.Focus()
                    End If
                End If
            End If
        End While
        dr.Close()

        Dim Cantidad_Mayorista As Decimal
        Cantidad_Mayorista = sentFuncion.TraeImporte("CANTIDAD", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)

        ' When the quantity reaches the product's CANTIDAD threshold, the product's porcencantidad
        ' is added to the base percentage, e.g. porcen 5 and porcencantidad 3 give 8.
        If cantidad >= Cantidad_Mayorista Then
            Dim PorcenCantidad As Decimal

            PorcenCantidad = sentFuncion.TraeImporte("porcencantidad", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            TxtMoneda29.Text = porcen + PorcenCantidad
            TxtMoneda29.TextoSQL(TxtMoneda29.Text)
        End If

        ' With CantidadPaquete 12 and a quantity of 24, TxtMoneda32 shows 2 packages; a package
        ' size of 0 skips the division.
        If CantidadPaquete > 0 Then
            TxtMoneda32.Text = TxtMoneda3.Text / CantidadPaquete
            TxtMoneda32.TextoSQL(TxtMoneda32.Text)
        End If

    End Sub


    ''' <summary>
    ''' Asks for confirmation, resolves the printer name, then prints through Impfactura.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim form As New frmMensaje
        form.lblMensaje.Text = "¿Desea imprimir este Comprobante?"
        form.ShowDialog()
        If form.DialogResult = Windows.Forms.DialogResult.Yes Then

            ' The printer is looked up only when none is cached in Principal.nomImpresora; once
            ' found it stays set for later prints from this form.
            If Principal.nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
                    Try

                        While dr.Read
                            ' If several rows are returned, the last row's printer name is used.
                            Principal.nomImpresora = dr.Item("impresora")
                        End While
                    Catch ex As Exception
                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception
                End Try
            End If

            If Principal.nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Impfactura(Principal.nomImpresora)
            End If

        End If
        form.Dispose()
    End Sub

    ''' <summary>
    ''' Prints the invoice report for the sale number in TextBox1 on the given printer.
    ''' </summary>
    Sub Impfactura(ByVal nomImpresora As String)

        Dim usr As New Funcion.Sistema
        Dim obj As New SentInformes.Informes
        Dim cadena As String
        Dim cadena3 As String


        cadena = usr.AppPath(False)
        Try
            Dim nombrereporte As String
            ' If the application path ends in "bin", the last four characters are removed, e.g.
            ' "C:\App\bin" becomes "C:\App", so the report and schema files are looked for in the
            ' parent folder.
            nombrereporte = cadena.Substring(cadena.Length() - 3, 3)
            If nombrereporte = "bin" Then
                cadena = cadena.Substring(0, cadena.Length() - 4)
            End If
        Finally
        End Try
        cadena3 = cadena
        ' The report file name comes from the nombrereport field, not from the local nombrereporte
        ' used above.
        cadena3 = cadena3 + "\" + nombrereport + ".rpt"

        Dim rpt As CrystalDecisions.CrystalReports.Engine.ReportDocument

        rpt = New impFacturaNuevoFormato2023

        ' Load replaces the report definition of the typed instance with the .rpt file found on
        ' disk.
        rpt.Load(cadena3)


        ' The dataset schema file is expected in the same folder as the report file.
        cadena = cadena + "\DsInforme.xsd"

        rpt.SetDataSource(obj.impFacturaNuevoFormatoContinuo_NUEVO(cadena,  _
                          Principal.EmpCodigo, Principal.SucCodigo, TextBox1.Text, canDecimales, cantidadLineas))

        rpt.PrintOptions.PrinterName = nomImpresora
        ' Start and end page 0 print all pages of the report.
        rpt.PrintToPrinter(0, False, 0, 0)
        rpt.Close()
        rpt.Dispose()

    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub
    ''' <summary>
    ''' Opens the product search and binds TextBox9's Text to the NUMCODIGO column of the row found
    ''' for the selected key.
    ''' </summary>
    Sub buscar()
        Dim trae_Datos As New DataSet
        buscar_producto()
        ' Existing bindings are removed first, because adding a second binding for the Text
        ' property would throw.
        TextBox9.DataBindings.Clear()

        'Traemos los datos a los controles
        trae_Datos.Dispose()
        trae_Datos.Clear()
        trae_Datos = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
        TextBox9.DataBindings.Add(New Binding("Text", trae_Datos, "Table.NUMCODIGO"))
    End Sub
    ''' <summary>
    ''' Fills the shared Principal search settings for products joined to their line, then opens the
    ''' search dialog.
    ''' </summary>
    Sub buscar_producto()

        Dim buscar As New BuscarCodigo

        Dim func As New Funcion.Funcion

        ' The key is reset to 0 first, so a cancelled dialog leaves 0 and callers can tell that
        ' nothing was chosen.
        MdBuscador.Campo_clave_tablas = 0
        Principal.CodigoBus = "P.CODPRODUCTO"
        Principal.DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        Principal.NumCodigoBus = "P.CODIGOBARRA"
        Principal.NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"

        buscar.sentencia_where = "P.CODEMPRESA = "
        buscar.Text = "Producto"

        buscar.ShowDialog()

        If buscar.DialogResult = DialogResult.OK Then

            Dim fila As New parametros
            fila = buscar.ResultadoBusqueda
            MdBuscador.Campo_clave_tablas = fila.CodBuscar

        End If
        buscar.Dispose()

    End Sub

    ''' <summary>
    ''' Opens a grouped product search whose extra columns depend on the VISUALIZASTOCK flag of the
    ''' current cobrador.
    ''' </summary>
    Private Sub BuscarProductosPrecio()
        Dim cadena As String
        Dim cadena2 As String
        ' Converts display numbers to invariant form, e.g. "1.234,56" becomes "1234.56"; a value
        ' of "0" becomes "1".
        cadena = TxtMoneda1.Text
        cadena = cadena.Replace(".", "")
        cadena = cadena.Replace(",", ".")
        If cadena = "0" Then cadena = "1"
        If Principal.CALCIVA = 0 Then
            cadena2 = TxtMoneda19.Text
        Else
            cadena2 = CDec(TxtMoneda22.Text)
        End If

        cadena2 = cadena2.Replace(".", "")
        cadena2 = cadena2.Replace(",", ".")

        ' With the flag at 0 only prices are listed; otherwise stock and package quantities are
        ' added. Package price is PRECIOVENTA plus IVA, e.g. 100 at 10% gives 110; unit price
        ' divides that by STOCKPAQUETE (1 if null or 0), so 110 / 12 gives 9.17 at two decimals.
        If sentFuncion.Validar_Tabla("VISUALIZASTOCK", "COBRADOR", "CODCOBRADOR", Principal.CodCobrador, Principal.EmpCodigo) = 0 Then
            Buscar_Tabla_Ultimo(" PRODUCTOS P INNER JOIN IVA I ON I.CODIVA = P.CODIVA " & _
                        "LEFT OUTER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO " & _
                        " LEFT OUTER JOIN PRECIO PR ON P.CODPRODUCTO = PR.CODPRODUCTO " & _
                   " /*LEFT OUTER JOIN TIPOCLIENTE TC ON PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE*/", "MAX(P.DESPRODUCTO)", "MAX(P.CODPRODUCTO)", " MAX (P.CODIGOBARRA)", "Buscar Productos", " P.PRODUCTOACTIVO = 1 /*AND PR.CODLISTA = " & TextBox21.Tag & "*/ " & vbCrLf & _
                      " AND P.CODEMPRESA =", "P.CODPRODUCTO", "", " LTRIM(STR(MAX(PR.PRECIOVENTA) + (MAX(PR.PRECIOVENTA) * MAX(I.PORCENTAJEIVA) /100),18," & canDecimales & ")) ", "Precio Paquete", " CAST(LTRIM(STR(MAX(PR.PRECIOVENTA) + (MAX(PR.PRECIOVENTA) * MAX(I.PORCENTAJEIVA) /100),18," & canDecimales & ")/IIF((ISNULL(MAX(STOCKPAQUETE), 0)) = 0, 1, MAX(STOCKPAQUETE))) AS NUMERIC(18," & canDecimales & "))", "Precio Unitario", "", "", "", "")
        Else
            Buscar_Tabla_Ultimo(" PRODUCTOS P INNER JOIN IVA I ON I.CODIVA = P.CODIVA " & _
                                       "LEFT OUTER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO " & _
                                       " LEFT OUTER JOIN PRECIO PR ON P.CODPRODUCTO = PR.CODPRODUCTO " & _
                                  " /*LEFT OUTER JOIN TIPOCLIENTE TC ON PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE*/", "MAX(P.DESPRODUCTO)", "MAX(P.CODPRODUCTO)", " MAX (P.CODIGOBARRA)", "Buscar Productos", " P.PRODUCTOACTIVO = 1 /*AND PR.CODLISTA = " & TextBox21.Tag & "*/ " & vbCrLf & _
                                         " AND P.CODEMPRESA =", "P.CODPRODUCTO", "", "ISNULL(LTRIM(STR(MAX(PS.CANTIDAD),18," & Principal.CANDECIMALESCANTIDAD & ")),'0')", " Cantidad", " CASE WHEN ISNULL(MAX(P.STOCKPAQUETE),0) <> 0 THEN CAST(ISNULL(LTRIM(MAX(PS.CANTIDAD)),'0') / MAX(P.STOCKPAQUETE) AS DECIMAL(18,2)) ELSE 0 END ", " Cantidad Paquete", " LTRIM(STR(MAX(PR.PRECIOVENTA) + (MAX(PR.PRECIOVENTA) * MAX(I.PORCENTAJEIVA) /100),18," & canDecimales & ")) ", "Precio Paquete", " CAST(LTRIM(STR(MAX(PR.PRECIOVENTA) + (MAX(PR.PRECIOVENTA) * MAX(I.PORCENTAJEIVA) /100),18," & canDecimales & ")/IIF((ISNULL(MAX(STOCKPAQUETE), 0)) = 0, 1, MAX(STOCKPAQUETE))) AS NUMERIC(18," & canDecimales & "))", "Precio Unitario")
        End If


        ' A nonzero key means a product was chosen, so its barcode and description are copied into
        ' TextBox9 and TextBox10.
        If Not MdBuscador.Campo_clave_tablas = 0 Then
            TextBox9.Text = MdBuscador.Campo_numero_tablas
            TextBox10.Text = MdBuscador.Campo_descripcion_tablas
        End If

    End Sub


    ''' <summary>
    ''' Searches active products showing their stock summed over all branches through a correlated
    ''' subquery.
    ''' </summary>
    Private Sub BuscarProductosx()
        Dim cadena As String
        Dim cadena2 As String
        cadena = TxtMoneda1.Text
        cadena = cadena.Replace(".", "")
        cadena = cadena.Replace(",", ".")
        If cadena = "0" Then cadena = "1"
        If Principal.CALCIVA = 0 Then
            cadena2 = TxtMoneda19.Text
        Else
            cadena2 = CDec(TxtMoneda22.Text)
        End If

        cadena2 = cadena2.Replace(".", "")
        cadena2 = cadena2.Replace(",", ".")

        Buscar_Tabla_Ultimo("PRODUCTOS PRO", "MAX(PRO.DESPRODUCTO)", "MAX(PRO.CODPRODUCTO)", "MAX(PRO.CODIGOBARRA)", "Buscar Producto", "PRO.PRODUCTOACTIVO = 1 AND PRO.CODEMPRESA = ", "PRO.CODPRODUCTO", "", "ISNULL((SELECT STR(SUM(PS.CANTIDAD),18,0) FROM PRODUCTOSUCURSAL PS WHERE PRO.CODPRODUCTO = PS.CODPRODUCTO),0)", "Cantidad", "", "", "", "", "", "")

        If Not MdBuscador.Campo_clave_tablas = 0 Then
            TextBox9.Text = MdBuscador.Campo_numero_tablas
            TextBox10.Text = MdBuscador.Campo_descripcion_tablas
        End If

    End Sub
    ''' <summary>
    ''' Runs no search; it only copies the last search result into the product controls when a key
    ''' is set.
    ''' </summary>
    Private Sub BuscarProductosUltimo()
        Dim cadena As String
        Dim cadena2 As String
        cadena = TxtMoneda1.Text
        cadena = cadena.Replace(".", "")
        cadena = cadena.Replace(",", ".")
        If cadena = "0" Then cadena = "1"
        If Principal.CALCIVA = 0 Then
            cadena2 = TxtMoneda19.Text
        Else
            cadena2 = CDec(TxtMoneda22.Text)
        End If

        cadena2 = cadena2.Replace(".", "")
        cadena2 = cadena2.Replace(",", ".")

        If Not MdBuscador.Campo_clave_tablas = 0 Then
            TextBox9.Text = MdBuscador.Campo_numero_tablas
            TextBox10.Text = MdBuscador.Campo_descripcion_tablas

        End If

    End Sub

    ''' <summary>
    ''' Searches sales whose ESTADO is not 5, showing date, voucher type, client, RUC and ID number.
    ''' </summary>
    Sub BuscarXNumero()

        MdBuscador.Buscar_Tabla_Ultimo("VENTAS V INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE",
                                       "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "V.CODVENTA", "V.NUMVENTA", "Buscar Venta", "V.ESTADO <> 5 AND V.CODEMPRESA = ", "", "", "TC.NUMTIPOCOMPRO", "Tipo Comprobante", "RTRIM(C.APELLIDO)", "Cliente", "ISNULL(C.RUC,'')", "RUC", "ISNULL(C.NUMCEDULA,'')", "Cédula")

        ' On a selection the sale key goes into TextBox1, the bindings are set from it, and
        ' CargarDatos is set before the detail and the client balance are loaded.
        If Not MdBuscador.Campo_clave_tablas = 0 Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(TextBox1.Text)
            CargarDatos = True
            CargarDetalle()
            saldocliente()
        End If


    End Sub

    ''' <summary>
    ''' Generic lookup: stores the given table and column names in the shared search settings, opens
    ''' the dialog and leaves the chosen key, or 0 if none, in MdBuscador.Campo_clave_tablas.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)

        Dim buscar As New BuscarCodigo

        Dim func As New Funcion.Funcion

        Principal.CodigoBus = nombre_campo_codigo
        Principal.DescripcionBus = campo_para_busqueda
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.NombretablaBus = nombre_tabla

        MdBuscador.Campo_clave_tablas = "0"
        buscar.Text = nombre_tabla
        buscar.ShowDialog()

        If buscar.DialogResult = DialogResult.OK Then

            Dim fila As New parametros
            fila = buscar.ResultadoBusqueda
            MdBuscador.Campo_clave_tablas = fila.CodBuscar

        End If
        buscar.Dispose()

    End Sub

    ''' <summary>
    ''' Suggests a sale price for the product from its price rows, trying five rules in order of
    ''' preference and writing the result to TxtMoneda4 and precioventalista.
    ''' </summary>
    Sub SugerirPrecio(ByVal codigo As Long, ByVal CODIGO_LISTA As Long)
        Dim i As Integer
        Dim x As Integer
        Dim precio_lista As Decimal
        Dim precio As Decimal
        Dim codigoprecio As Long
        Dim porcentaje As Decimal
        ' Despite its name, codigo_monedaCS holds the price list code passed in.
        Dim codigo_monedaCS As Long = CODIGO_LISTA
        Dim ds As DataSet = sentVentas.Producto_Precio(codigo,  Principal.EmpCodigo, Principal.SucCodigo)
        detPrecio = ds.Tables("Table")

        precio_lista = 0

        ' Pass 1 needs list, currency TextBox6.Tag and priority TextBox14.Tag; pass 2 list and
        ' TextBox6.Tag; passes 3 and 4 list and currency TextBox15.Tag or TextBox16.Tag; pass 5
        ' only the list. A match sets x to 5, so the outer loop ends after the current pass.
        For x = 1 To 5
            'recorrera por fila y por condicion los precios
            For i = 0 To detPrecio.Rows.Count - 1

                codigoprecio = detPrecio.Rows(i).Item("codmoneda")
                DecimalPrecio(codigoprecio)
                CotizacionMonedaPrecio(codigoprecio)
                ' Each row's price is read back through txtPrecio.Text into precio before its rule
                ' is tested.
                txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                precio = txtPrecio.Text
                Dim cod_lista As Decimal = detPrecio.Rows(i).Item("codlista")

                Select Case x
                    Case 1

                        If detPrecio.Rows(i).Item("codlista") = codigo_monedaCS And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag And detPrecio.Rows(i).Item("codprioridad") = TextBox14.Tag Then

                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            precio_lista = txtPrecio.Text
                            ' Setting x to 5 and leaving the rows ends the search with this
                            ' price.
                            x = 5
                            Exit For
                        End If

                    Case 2
                        If detPrecio.Rows(i).Item("CODLISTA") = codigo_monedaCS And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            precio_lista = txtPrecio.Text
                            x = 5
                            Exit For
                        End If
                    Case 3

                        If detPrecio.Rows(i).Item("CODLISTA") = codigo_monedaCS And detPrecio.Rows(i).Item("codmoneda") = TextBox15.Tag Then
                            Dim cotizacion As Decimal = TxtMoneda1.Text
                            Dim cotizacionvalor As Decimal = TxtMoneda24.Text

                            ' Converts the price using the two rates, e.g. precio 100, TxtMoneda24
                            ' 2 and TxtMoneda1 4 give 50, rounded by Ajuste to canDecimales.
                            txtPrecio.Text = sentFuncion.Ajuste(precio * cotizacionvalor / cotizacion, canDecimales)
                            precio_lista = txtPrecio.Text
                            x = 5
                            Exit For
                        End If
                    Case 4

                        If detPrecio.Rows(i).Item("CODLISTA") = codigo_monedaCS And detPrecio.Rows(i).Item("codmoneda") = TextBox16.Tag Then
                            Dim cotizacion As Decimal = TxtMoneda1.Text
                            Dim cotizacionvalor As Decimal = TxtMoneda24.Text

                            txtPrecio.Text = sentFuncion.Ajuste(precio * cotizacionvalor / cotizacion, canDecimales)
                            precio_lista = txtPrecio.Text
                            x = 5
                            Exit For
                        End If

                    Case 5

                        ' Pass 5 does not leave the row loop, so when several rows match, the last
                        ' one's converted price is kept.
                        If detPrecio.Rows(i).Item("CODLISTA") = codigo_monedaCS Then
                            Dim cotizacion As Decimal = TxtMoneda1.Text
                            Dim cotizacionvalor As Decimal = TxtMoneda24.Text

                            txtPrecio.Text = sentFuncion.Ajuste(precio * cotizacionvalor / cotizacion, canDecimales)
                            precio_lista = txtPrecio.Text
                            x = 5
                        End If

                End Select

            Next
        Next

        ' If no rule matches, precio_lista stays 0 and TxtMoneda4 shows 0.
        precioventalista = precio_lista

        TxtMoneda4.Text = precio_lista
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)

    End Sub


End Class
End Namespace
