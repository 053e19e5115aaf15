' Sale-entry form logic for payment and tax toggles, arrow-key focus moves, stock and
' quantity-discount checks on the quantity field, loading sales settings, invoice printing through
' Crystal Reports, product and sale lookups, and a price suggestion. The radio buttons and the
' text boxes TextBox11 (payment) and TextBox13 (tax) mirror each other: a radio change writes a
' code into the box, and the box's TextChanged handler sets the radios back. Form-level state such
' as the reader dr, the answer sino, the cached printer name and the MdBuscador globals is shared
' across methods, so each search must set those globals before its dialog opens and read them
' after it closes.
Imports BD.Datos
Imports System.Data.SqlClient
Imports Stock.SentVentas
Imports Stock.ClsVarGlobal
Imports Stock.MdBuscador
Imports Stock.SentClientes
Imports Stock.sentPVenta
Imports Stock.sentServicio
Imports Stock.Varios
Imports Stock.Principal
Imports Stock.SentFuncion
Imports Stock.SentInventario
Imports Stock.SentProducto
Imports Stock.SentClientesCtacte
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports Stock.clsVariablesGlobales
Imports System.Transactions


Namespace Stock
Partial Public Class VentasFarmaciaManuales
    Inherits System.Windows.Forms.Form

    'VALIDA FORMA DE PAGO D
    Private Sub RadioButton4_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton4.CheckedChanged
        ' The payment mode can only be switched while saving is enabled and no detail rows exist;
        ' unchecked gives 1 (cash), checked gives 0 (credit), and TextBox11_TextChanged then syncs
        ' both radios.
        If cmdGrabar.Enabled And detVentas.Rows.Count = 0 Then
            If RadioButton4.Checked = False Then
                TextBox11.Text = 1 'Contado
            Else
                TextBox11.Text = 0 'a Crédito
            End If
        Else
            ' After detail rows are loaded, the user is only warned, and only when the save button
            ' shows one of the two save captions.
            If cmdGrabar.Enabled And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the tax code into TextBox13 so that TextBox13_TextChanged can sync the radio pair;
    ''' nothing happens while saving is disabled.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        If cmdGrabar.Enabled Then
            If RadioButton1.Checked = False Then
                TextBox13.Text = 1 'SIN IVA
            Else
                TextBox13.Text = 0 'CON IVA
            End If
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        If cmdGrabar.Enabled Then
            If RadioButton2.Checked = False Then
                TextBox13.Text = "0" 'Con Iva
                ' Leaving this option also clears the payment data through LimpiaFormaPago.
                LimpiaFormaPago()
            Else
                TextBox13.Text = "1" 'Sin Iva
            End If
        End If
    End Sub

    Private Sub TextBox11_TextChanged(sender As Object, e As EventArgs) Handles TextBox11.TextChanged

        ' Val turns empty or non-numeric text into 0, so anything but 1 selects the credit option.
        If Val(TextBox11.Text.Trim) = 1 Then 'Contado
            RadioButton3.Checked = True
            RadioButton4.Checked = False
        Else 'Credito
            RadioButton3.Checked = False
            RadioButton4.Checked = True
        End If
    End Sub

    Private Sub TextBox13_TextChanged(sender As Object, e As EventArgs) Handles TextBox13.TextChanged
        ' Only a value of exactly 1 selects RadioButton2; any other text, including empty, selects
        ' RadioButton1.
        If Val(TextBox13.Text) = 1 Then 'Sin Iva
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else 'Con Iva
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
    End Sub

    Private Sub GroupBox7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles GroupBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter jumps to TxtMoneda14, and a null character is swallowed.
        If KeyAscii = 13 Then TxtMoneda14.Focus()
        If KeyAscii = 0 Then e.Handled = 1
    End Sub

    ''' <summary>
    ''' Loads the company's sales settings into form-level fields; if several rows come back, the
    ''' last one wins, and on any error the fields keep their earlier values because every exception
    ''' is swallowed.
    ''' </summary>
    Public Sub CargarVentasConfig()
        Try
            dr = sentVentas.BuscarConfiguracion(EmpCodigo)
            Try
                Do While dr.Read
                    VencimientoFactura = dr.Item("VencimientoFactura")
                    PorcientoDescuento = dr.Item("PorcientoDescuento")
                    ControlLimite = dr.Item("ControlLimite")
                    ModificaPrecio = dr.Item("ModificaPrecio")
                    StockNegativo = dr.Item("StockNegativo")
                Loop
            Catch ex As Exception
            Finally
                ' The reader is closed in Finally, so a bad column still releases the connection
                ' before the next query reuses dr.
                dr.Close()
            End Try
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Up and Down arrows move focus between neighbouring fields, which gives the form vertical
    ''' keyboard navigation.
    ''' </summary>
    Private Sub TxtMoneda5_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox24.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Both arrow keys lead to the same field here.
    ''' </summary>
    Private Sub NumericUpDown1_KeyDown(sender As Object, e As KeyEventArgs) Handles NumericUpDown1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox26.Focus()
            Case Keys.Down
                TextBox26.Focus()
        End Select
    End Sub

    Private Sub TextBox22_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox22.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                NumericUpDown1.Focus()
            Case Keys.Down
                NumericUpDown1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Runs after the quantity is validated: empty becomes 0, and a negative value is reported with
    ''' focus sent back, but the checks below still run.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(sender As Object, e As EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If CDec(TxtMoneda3.Text) < 0 Then
            Mensaje("Cantidad no puede ser negativa...Verifique!!!")
            TxtMoneda3.Focus()
        End If
        Dim Cantidadexist, CanTotal As Decimal
        ' Stock is checked only when ProductoServicio returns non-zero for the item; otherwise
        ' CanTotal stays 0.
        If sentVentas.ProductoServicio(TextBox9.Tag) <> 0 Then
            dr = sentVentas.Producto_Sucursal(Val(TextBox9.Tag), txtNumSucursal.Tag)
            CanTotal = TxtMoneda3.Text
            Do While dr.Read
                Cantidadexist = dr.Item("cantidad")
                ' With StockNegativo = 0 the sale is blocked by a message when branch stock is
                ' zero or less, or below the quantity; otherwise exceeding stock only asks for
                ' confirmation, and a NO or empty answer returns focus to the code field.
                If StockNegativo = 0 Then
                    If Cantidadexist <= 0 Then
                        Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                        TextBox9.Focus()
                    Else
                        If TxtMoneda3.Text > Cantidadexist Then
                            Mensaje("Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!")
                            TextBox9.Focus()
                        End If
                    End If
                Else
                    If TxtMoneda3.Text > Cantidadexist Then
                        confirmarVentaMercaderiaSinStock()
                        If sino = "NO" Or sino = "" Then TextBox9.Focus()
                    End If
                End If
            Loop
        End If
        dr.Close()
        ' Quantity discount: the product's CANTIDAD is the minimum, and reaching it adds
        ' porcencantidad to the base porcen. Example: porcen 5, porcencantidad 3, minimum 10,
        ' quantity 12 gives 8; quantity 9 gives 5.
        Dim CantidadMinima As Decimal = sentFuncion.TraeImporte("CANTIDAD", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
        ' For services CanTotal is 0, so the extra percentage applies only when the stored minimum
        ' is zero or less.
        If CanTotal >= CantidadMinima Then
            Dim PorcenCantidad As Decimal = sentFuncion.TraeImporte("porcencantidad", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            TxtMoneda29.Text = porcen + PorcenCantidad
            TxtMoneda29.TextoSQL(TxtMoneda29.Text)
        Else
            TxtMoneda29.Text = porcen
            TxtMoneda29.TextoSQL(TxtMoneda29.Text)
        End If
    End Sub

    ''' <summary>
    ''' Asks before printing; the printer name is looked up only while nomImpresora is empty, so
    ''' after a successful lookup later prints reuse it.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim varImpresora As New frmMensaje
        varImpresora.lblMensaje.Text = "Desea imprimir este Comprobante"
        varImpresora.ShowDialog()
        If varImpresora.DialogResult = Windows.Forms.DialogResult.Yes Then
            sino = ""
            If nomImpresora = "" Then
                Try
                    ' Takes the printer from the last record matching the receipt type, this
                    ' machine's IP, the company and the branch; if several rows return, the last
                    ' one read is kept.
                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, txtNumSucursal.Tag)
                    Try
                        Do While dr.Read
                            nomImpresora = dr.Item("impresora")
                        Loop
                    Catch ex As Exception
                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception

                End Try
            End If

            ' An empty name here means either no record or a swallowed lookup error.
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Impfactura(nomImpresora)
            End If
        End If
        varImpresora.Dispose()
    End Sub

    ''' <summary>
    ''' Loads the report file named by nombrereport from the application folder, fills it from the
    ''' sale in TextBox1 and sends it to the given printer.
    ''' </summary>
    Public Sub Impfactura(nomImpresora As String)
        Dim appPath As String
        Dim Sistemas As New Funcion.Sistema
        Dim Reportes As New SentInformes.Informes
        appPath = Sistemas.AppPath(False)
        Dim descargas As String
        Dim RPDoc As ReportDocument
        Try
            Dim s As String
            ' A path ending in "bin" loses its last four characters, removing the separator too;
            ' for example "C:\App\bin" becomes "C:\App", so the .rpt and .xsd are read from the
            ' parent folder.
            s = appPath.Substring(appPath.Length - 3, 3)
            If s = "bin" Then
                appPath = appPath.Substring(0, appPath.Length - 4)

            End If
        Finally
        End Try
        descargas = appPath
        descargas = descargas & "\" & nombrereport & ".rpt"
        RPDoc = New CrystalDecisions.CrystalReports.Engine.ReportDocument()
        RPDoc.Load(descargas)

        appPath = appPath & "\DsBalance.xsd"
        ' Me.Tag = 1 selects the page-format data source; any other tag uses the continuous-form
        ' one, and both receive the same arguments.
        If Me.Tag = 1 Then 'Factura Formato Nuevo
            RPDoc.SetDataSource(Reportes.impFacturaNuevoFormato(appPath, EmpCodigo, EmpDescripcion, txtNumSucursal.Tag, SucDescripcion, TextBox1.Text, canDecimales, cantidadLineas))
        Else
            RPDoc.SetDataSource(Reportes.impFacturaNuevoFormatoContinuo(appPath, EmpCodigo, EmpDescripcion, txtNumSucursal.Tag, SucDescripcion, TextBox1.Text, canDecimales, cantidadLineas))
        End If

        RPDoc.PrintOptions.PrinterName = nomImpresora
        ' Prints one uncollated copy of all pages; the document is then closed and disposed so the
        ' report file is released.
        RPDoc.PrintToPrinter(1, False, 0, 0)
        RPDoc.Close()
        RPDoc.Dispose()
    End Sub

    ''' <summary>
    ''' Runs the product search dialog, then binds TextBox9 to the NUMCODIGO column of the row whose
    ''' CODPRODUCTO equals the chosen key.
    ''' </summary>
    Public Sub buscar()
        Dim dsCod As New DataSet
        buscar_producto()
        ' WinForms rejects a second binding on the same property, so the old binding must be
        ' cleared before the new one is added.
        TextBox9.DataBindings.Clear()
        dsCod.Dispose()
        dsCod.Clear()
        dsCod = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", MdBuscador.Campo_clave_tablas, EmpCodigo)
        TextBox9.DataBindings.Add(New Binding("Text", dsCod, "Table.NUMCODIGO"))
    End Sub

    ''' <summary>
    ''' The search dialog reads its columns and table from the shared MdBuscador fields, so they are
    ''' set first; Campo_clave_tablas is reset to 0 so that a cancelled dialog leaves 0.
    ''' </summary>
    Public Sub buscar_producto()
        Dim frmBuscarCodigo As New BuscarCodigo
        Dim fnc As New Funcion.Funcion
        MdBuscador.Campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        ' The filter ends in "= " with no value, so the company value has to be appended after it.
        frmBuscarCodigo.sentencia_where = "P.CODEMPRESA = " 'cadena obligatoria
        frmBuscarCodigo.Text = "Producto"
        frmBuscarCodigo.ShowDialog()
        If frmBuscarCodigo.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim oResultadoBusqueda As parametros = _
                frmBuscarCodigo.ResultadoBusqueda
            Campo_clave_tablas = oResultadoBusqueda.CodBuscar
        End If
        frmBuscarCodigo.Dispose()
    End Sub

    'BUSCA EN EL INVENTARIO
    Private Sub BuscarProductos()
        Dim Can_sumar, cond_iva As String
        Can_sumar = TxtMoneda1.Text
        Can_sumar = Can_sumar.Replace(".", "")
        Can_sumar = Can_sumar.Replace(",", ".")
        ' Only the exact string "0" is replaced by 1.
        If Can_sumar = "0" Then
            Can_sumar = "1"
        End If
        If CALCIVA = 0 Then
            cond_iva = TxtMoneda19.Text
        Else
            cond_iva = CDec(TxtMoneda22.Text)
        End If
        cond_iva = cond_iva.Replace(".", "")
        cond_iva = cond_iva.Replace(",", ".")

        MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS PRO",
                                       "MAX(PRO.DESPRODUCTO)",
                                       "MAX(PRO.CODPRODUCTO)",
                                       "MAX(PRO.CODIGOBARRA)",
                                       "Buscar Producto",
                                       "PRO.CODEMPRESA = ",
                                       "PRO.CODPRODUCTO",
                                       "",
                                       "ISNULL((SELECT STR(SUM(PS.CANTIDAD),18,0) FROM PRODUCTOSUCURSAL PS WHERE PRO.CODPRODUCTO = PS.CODPRODUCTO),0)", "Cantidad",
                                       "", "", "", "", "", "")
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox9.Text = MdBuscador.Campo_numero_tablas
            TextBox10.Text = MdBuscador.Campo_descripcion_tablas
        End If
    End Sub

    ''BUSCA EN EL INVENTARIO
    Private Sub BuscarProductosUltimo()
        Dim Can_sumar, cond_iva As String
        Can_sumar = TxtMoneda1.Text
        ' Converts the displayed number to a point-decimal string: dots (thousands) are dropped
        ' and commas become points, so "1.234,5" becomes "1234.5".
        Can_sumar = Can_sumar.Replace(".", "")
        Can_sumar = Can_sumar.Replace(",", ".")
        If Can_sumar = "0" Then
            Can_sumar = "1"
        End If
        ' The tax rate comes from TxtMoneda19 when CALCIVA = 0, otherwise from TxtMoneda22 after a
        ' round trip through Decimal.
        If CALCIVA = 0 Then
            cond_iva = TxtMoneda19.Text
        Else
            cond_iva = CDec(TxtMoneda22.Text)
        End If
        cond_iva = cond_iva.Replace(".", "")
        cond_iva = cond_iva.Replace(",", ".")
        ' Both values go into the SQL text, so they are normalised to invariant-culture form; text
        ' that is not a plain signed decimal makes NumeroSQL throw.
        Can_sumar = NumeroSQL(Can_sumar)
        cond_iva = NumeroSQL(cond_iva)

        MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS P, PRODUCTOSUCURSAL PS, PRECIO PR, TIPOCLIENTE TC",
                                       "MAX(P.DESPRODUCTO)",
                                       "MAX(P.CODPRODUCTO)",
                                       "MAX(P.CODIGOBARRA)",
                                       "Buscar Productos",
                                       "P.CODPRODUCTO = PS.CODPRODUCTO AND P.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE AND TC.NUMTIPOCLIENTE = '" & CStr(tipoprecio).Replace("'", "''") & "' AND P.CODEMPRESA =",
                                       "P.CODPRODUCTO",
                                       "",
                                       "LTRIM(STR(SUM(PS.CANTIDAD),18," & CANDECIMALESCANTIDAD & "))", "Cantidad",
                                       "CASE WHEN MAX(PR.CODMONEDA) <> " & TextBox6.Tag & " " &
                                       "THEN LTRIM(STR(ROUND((MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & TextBox5.Text.Trim.Replace("'", "''") & "' AS DATETIME))/" & Can_sumar & ") + " &
                                       "(MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & TextBox5.Text.Trim.Replace("'", "''") & "' AS DATETIME))/" & Can_sumar & " * " & cond_iva & " /100)," & canDecimales & "),18," & canDecimales & ")) " &
                                       "ELSE LTRIM(STR(MAX(PR.PRECIOVENTA) + (MAX(PR.PRECIOVENTA) * " & cond_iva & "/100),18," & canDecimales & ")) END ", "Precio " & StrConv(Label21.Text.Trim, VbStrConv.ProperCase) & "",
                                       "", "", "", "")
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox9.Text = MdBuscador.Campo_numero_tablas
            TextBox10.Text = MdBuscador.Campo_descripcion_tablas
        End If
    End Sub

    ''' <summary>
    ''' Parses with invariant culture allowing only a leading sign and a decimal point, so "1234.5"
    ''' passes but "1,234.5" throws; the result is printed back in invariant form.
    ''' </summary>
    Private Function NumeroSQL(ByVal valor As String) As String
        Dim numero As Decimal = Decimal.Parse(valor.Trim, System.Globalization.NumberStyles.AllowLeadingSign Or System.Globalization.NumberStyles.AllowDecimalPoint, System.Globalization.CultureInfo.InvariantCulture)
        Return numero.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Lists sales from the current year and the two before it, excluding state 5, read WITH
    ''' (NOLOCK) so the search does not wait on locks.
    ''' </summary>
    Public Sub BuscarXNumero()
        MdBuscador.Buscar_Tabla_Ultimo("VENTAS V WITH (NOLOCK) " & vbCrLf & _
                                             "INNER JOIN TIPOCOMPROBANTE TC WITH (NOLOCK) ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE " & vbCrLf & _
                                             "INNER JOIN CLIENTES C WITH (NOLOCK) ON V.CODCLIENTE = C.CODCLIENTE", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "V.CODVENTA", "V.NUMVENTA", "Buscar Venta", "YEAR(V.FECHAVENTA) >= (YEAR(GETDATE())-2) AND V.ESTADO <> 5 AND V.CODEMPRESA = ", "", "", "TC.NUMTIPOCOMPRO", "Tipo Comprobante", "RTRIM(C.APELLIDO)", "Cliente", "ISNULL(C.RUC,'')", "RUC", "ISNULL(C.NUMCEDULA,'')", "Cédula")
        ' After a selection the header is bound first, then CargarDatos is set before the detail
        ' and the client balance are loaded, in that order.
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(TextBox1.Text)
            CargarDatos = True
            CargarDetalle()
            saldocliente()
        End If
    End Sub

    ''' <summary>
    ''' General search: it fills the shared MdBuscador fields from the arguments and returns the
    ''' chosen key in Campo_clave_tablas, or 0 on cancel.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim frmBuscarCodigo As New BuscarCodigo
        Dim fnc As New Funcion.Funcion
        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        MdBuscador.Campo_clave_tablas = 0
        frmBuscarCodigo.Text = nombre_tabla
        frmBuscarCodigo.ShowDialog()
        If frmBuscarCodigo.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim oResultadoBusqueda As parametros = _
               frmBuscarCodigo.ResultadoBusqueda
            Campo_clave_tablas = oResultadoBusqueda.CodBuscar
        End If
        frmBuscarCodigo.Dispose()
    End Sub

    ''' <summary>
    ''' Picks the product price for the given list in up to five passes over its price rows, from
    ''' the most specific match to the loosest; the first pass with a match wins.
    ''' </summary>
    Public Sub SugerirPrecio(ByVal codigo As Long, ByVal CODIGO_LISTA As Long)
        Dim linea, salir_precio As Integer
        Dim codigo_lista_precio, item_producto_moneda As Long
        Dim precioventa, cantidad, can_cotizacion As Decimal
        Dim precio_venta As Decimal
        codigo_lista_precio = CODIGO_LISTA
        Dim dsVenta As DataSet

        dsVenta = SentVentas.PreciosProducto(codigo, EmpCodigo).DataSet

        detPrecio = dsVenta.Tables("Table")
        precio_venta = 0
        salir_precio = 1
        Dim variable As Decimal
        ' A match sets salir_precio to 6; the increment after the For loop then makes it 7, which
        ' ends the Do loop, and later rows in that pass match no Case. With no match in any pass,
        ' the price stays 0.
        Do
            For linea = 0 To detPrecio.Rows.Count - 1
                item_producto_moneda = detPrecio.Rows(linea)("codmoneda")
                ' These helpers are called with each row's currency, including rows that are not
                ' chosen.
                DecimalPrecio(item_producto_moneda)
                CotizacionMonedaPrecio(item_producto_moneda)
                ' txtPrecio is overwritten for every row read, so the chosen price is carried by
                ' precio_venta, not by txtPrecio.
                txtPrecio.Text = detPrecio.Rows(linea)("precioventa")
                precioventa = txtPrecio.Text
                variable = detPrecio.Rows(linea)("codlista")
                Select Case salir_precio
                    Case 1 ' LISTA PERO CON CODPRIORIDAD DE FORMA PAGO
                        ' Pass 1 requires the same list, the sale currency, the payment priority
                        ' from TextBox14 and this branch; pass 2 drops the branch condition.
                        If detPrecio.Rows(linea)("codlista") = codigo_lista_precio And detPrecio.Rows(linea)("codmoneda") = TextBox6.Tag And detPrecio.Rows(linea)("codprioridad") = TextBox14.Tag And detPrecio.Rows(linea)("CODSUCURSAL") = txtNumSucursal.Tag Then
                            txtPrecio.Text = detPrecio.Rows(linea)("precioventa")
                            precio_venta = txtPrecio.Text
                            salir_precio = 6
                        End If
                    Case 2 ' LISTA PERO CON CODPRIORIDAD DE FORMA PAGO SIN ANSUCURSAL
                        If detPrecio.Rows(linea)("CODLISTA") = codigo_lista_precio And detPrecio.Rows(linea)("codmoneda") = TextBox6.Tag And detPrecio.Rows(linea)("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(linea)("precioventa")
                            precio_venta = txtPrecio.Text
                            salir_precio = 6
                        End If
                    Case 3 ' LISTA PERO CON MONEDA LOCAL
                        If detPrecio.Rows(linea)("CODLISTA") = codigo_lista_precio And detPrecio.Rows(linea)("codmoneda") = TextBox15.Tag Then
                            cantidad = TxtMoneda1.Text
                            can_cotizacion = TxtMoneda2.Text
                            ' Passes 3 to 5 convert with the same formula, price times TxtMoneda2
                            ' divided by TxtMoneda1, adjusted to canDecimales; e.g. 10 × 7000 / 1
                            ' = 70000. A 0 in TxtMoneda1 raises DivideByZeroException.
                            txtPrecio.Text = sentFuncion.Ajuste(((precioventa * can_cotizacion) / cantidad), canDecimales)
                            precio_venta = txtPrecio.Text
                            salir_precio = 6
                        End If
                    Case 4 ' LISTA PERO CON MONEDA DOLAR
                        If detPrecio.Rows(linea)("CODLISTA") = codigo_lista_precio And detPrecio.Rows(linea)("codmoneda") = TextBox16.Tag Then
                            cantidad = TxtMoneda1.Text
                            can_cotizacion = TxtMoneda2.Text
                            txtPrecio.Text = sentFuncion.Ajuste(((precioventa * can_cotizacion) / cantidad), canDecimales)
                            precio_venta = txtPrecio.Text
                            salir_precio = 6
                        End If
                    Case 5 'CUALQUIER OTRA MONEDA
                        ' Pass 5 accepts the list in any currency.
                        If detPrecio.Rows(linea)("CODLISTA") = codigo_lista_precio Then
                            cantidad = TxtMoneda1.Text
                            can_cotizacion = TxtMoneda2.Text
                            txtPrecio.Text = sentFuncion.Ajuste(((precioventa * can_cotizacion) / cantidad), canDecimales)
                            precio_venta = txtPrecio.Text
                            salir_precio = 6
                        End If
                End Select
            Next
            salir_precio = salir_precio + 1
        Loop While salir_precio <= 5
        ' The chosen price is kept in precioventalista as well as shown in TxtMoneda4.
        precioventalista = precio_venta
        TxtMoneda4.Text = precio_venta
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
    End Sub
End Class
End Namespace
