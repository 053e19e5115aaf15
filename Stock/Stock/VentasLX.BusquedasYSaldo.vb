' Provides the sales form's product, sale, sale-history and branch lookups, its suggested-price
' and client-balance calculations, and its window settings. Lookups hand a table, columns, filters
' and display expressions to MdBuscador, then copy the key, number and description it leaves
' behind into the form's text boxes. SugerirPrecio reads price rows for a product and picks one by
' decreasing specificity. The two balance routines sum rows from SentSaldoCliente into the shared
' totalsaldo field before writing TxtMoneda25. Search results pass through shared MdBuscador and
' Principal fields, so callers read them right after each search returns.
Imports System.Xml
Imports System.IO
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class VentasLX
    Inherits System.Windows.Forms.Form

    Private Sub BuscarProductos()

        Dim txt As String

        ' The exchange-rate text is turned from local format into a dot-decimal number, e.g.
        ' "7.000,50" becomes "7000.50". Only the exact text "0" is changed to "1".
        txt = TxtMoneda1.Text
        txt = txt.Replace(".", "")
        txt = txt.Replace(",", ".")
        If txt = "0" Then
            txt = "1"
        End If
        Dim clacula As String
        ' When CALCIVA is 0 the percentage comes from TxtMoneda19, otherwise from TxtMoneda22;
        ' both go through the same separator swap.
        If Principal.CALCIVA = 0 Then
            clacula = TxtMoneda19.Text
        Else
            clacula = CDec(TxtMoneda22.Text)
        End If
        clacula = clacula.Replace(".", "")
        clacula = clacula.Replace(",", ".")
        ' The listed price is list 1's PRECIOVENTA multiplied by the product's IVA coefficient and
        ' rounded to whole units. The two quantity columns are the stock in the branch held in
        ' txtNumSucursal.Tag and the stock summed over all branches.
        MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS PRO", "MAX(PRO.DESPRODUCTO)", "MAX(PRO.CODPRODUCTO)", "MAX(PRO.CODIGOBARRA)", "Buscar Producto", "PRO.PRODUCTOACTIVO = 1 AND PRO.CODEMPRESA = ", "PRO.CODPRODUCTO, PRO.CODIVA", "", "ISNULL(STR(ROUND((SELECT ISNULL(PR.PRECIOVENTA,0) FROM PRECIO PR WHERE PRO.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODLISTA = 1)*(SELECT ISNULL(I.COHEFICIENTE,1) FROM IVA I WHERE PRO.CODIVA = I.CODIVA),0),18,0),0)", "Precio", "ISNULL((SELECT STR(SUM(PS.CANTIDAD),18,0) FROM PRODUCTOSUCURSAL PS WHERE PRO.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = " & txtNumSucursal.Tag & "),0)", "Cant. en Casa central", "ISNULL((SELECT STR(SUM(PS.CANTIDAD),18,0) FROM PRODUCTOSUCURSAL PS WHERE PRO.CODPRODUCTO = PS.CODPRODUCTO ),0)", "Cant. Gral.", "", "")

        ' A key of 0 means nothing was picked, so the product boxes keep their previous values.
        If Not MdBuscador.Campo_clave_tablas = 0 Then
            TextBox9.Text = MdBuscador.Campo_numero_tablas
            TextBox10.Text = MdBuscador.Campo_descripcion_tablas
        End If
    End Sub

    Private Sub BuscarProductosUltimo()

        Dim txt As String
        txt = TxtMoneda1.Text
        txt = txt.Replace(".", "")
        txt = txt.Replace(",", ".")
        If txt = "0" Then
            txt = "1"
        End If
        Dim clacula As String
        If Principal.CALCIVA = 0 Then
            clacula = TxtMoneda19.Text
        Else
            clacula = CDec(TxtMoneda22.Text)
        End If
        clacula = clacula.Replace(".", "")
        clacula = clacula.Replace(",", ".")
        ' NumeroSQL re-parses both values so that only formatted decimals are concatenated into
        ' the price expression below.
        txt = NumeroSQL(txt)
        clacula = NumeroSQL(clacula)
        ' Apostrophes are doubled so the date text stays inside its SQL literal.
        Dim fechaSQL As String = TextBox5.Text.Trim().Replace("'", "''")
        ' Rows are limited to prices of the client type in tipoprecio. When the price currency
        ' differs from TextBox6.Tag, the price is converted with the latest rate up to the sale
        ' date, divided by txt, and increased by clacula percent. For example, price 10, rate
        ' 7000, txt 7000 and clacula 10 give 10 + 1 = 11. A price already in the sale currency
        ' only gets the percentage added. Results are rounded to canDecimales.
        MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS P, PRODUCTOSUCURSAL PS, PRECIO PR, TIPOCLIENTE TC", "MAX(P.DESPRODUCTO)", "MAX(P.CODPRODUCTO)", "MAX(P.CODIGOBARRA)", "Buscar Productos", "P.CODPRODUCTO = PS.CODPRODUCTO AND P.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE AND TC.NUMTIPOCLIENTE = '" & tipoprecio & "' AND P.CODEMPRESA =", "P.CODPRODUCTO", "", "LTRIM(STR(SUM(PS.CANTIDAD),18," & Principal.CANDECIMALESCANTIDAD & "))", "Cantidad", _
                                     "CASE WHEN MAX(PR.CODMONEDA) <> " & TextBox6.Tag & " " & _
                                     "THEN LTRIM(STR(ROUND((MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & Principal.EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & fechaSQL & "' AS DATETIME))/" & txt & ") + " & _
                                     "(MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & Principal.EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & fechaSQL & "' AS DATETIME))/" & txt & " * " & _
                                     clacula & " /100)," & canDecimales & "),18," & canDecimales & ")) " & _
                                     "ELSE LTRIM(STR(MAX(PR.PRECIOVENTA) + (MAX(PR.PRECIOVENTA) * " & clacula & "/100),18," & canDecimales & ")) END ", _
                                     "Precio " & StrConv(Label21.Text.Trim(), VbStrConv.ProperCase), "", "", "", "")

        If Not MdBuscador.Campo_clave_tablas = 0 Then
            TextBox9.Text = MdBuscador.Campo_numero_tablas
            TextBox10.Text = MdBuscador.Campo_descripcion_tablas
        End If
    End Sub

    ''' <summary>
    ''' Parses with invariant culture, so "1234.50" comes back as "1234.50". Text that is not a
    ''' number throws instead of reaching the query.
    ''' </summary>
    Private Function NumeroSQL(ByVal valor As String) As String
        Return Decimal.Parse(valor, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    Public Sub BuscarHistorial()

        ' Runs only once a client is chosen, i.e. TextBox2.Tag is non-zero.
        If TextBox2.Tag <> 0 Then
            ' Lists the client's sold items, excluding sales with ESTADO 5, one row per sale,
            ' product and date, newest first. When a discount factor is stored, the price shown is
            ' the gross price multiplied by it; otherwise it is the gross price.
            MdBuscador.Buscar_Tabla_OrderBy("CLIENTES C INNER JOIN VENTAS VD ON VD.CODCLIENTE=C.CODCLIENTE INNER JOIN VENTASDETALLE V ON VD.CODVENTA=V.CODVENTA INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON I.CODIVA = P.CODIVA ", "MAX(ISNULL(RTRIM(P.DESPRODUCTO),''))", "V.CODVENTA", "CONVERT(VARCHAR(10),VD.FECHAVENTA,103)", "Ver Historial del Cliente", "VD.ESTADO <> 5 AND VD.CODCLIENTE= " & TextBox2.Tag & "  AND VD.CODEMPRESA = ", "V.CODVENTA,V.CODPRODUCTO,VD.FECHAVENTA", "CAST(VD.FECHAVENTA AS DATE) DESC", "", "MAX(RTRIM(P.CODIGOBARRA))", "Codigo Producto", "STR(MAX(V.CANTIDADVENTA))", "Cantidad", "CASE WHEN MAX(V.[DESC])<>0 THEN STR(MAX(V.PRECIOVENTABRUTO)*MAX(V.[DESC])) ELSE STR(MAX(V.PRECIOVENTABRUTO)) END", "Precio", "(MAX(VD.NUMVENTA))", "Nro. Factura")

        End If

    End Sub

    Public Sub BuscarXNumero()
        ' Searches non-cancelled sales (ESTADO not 5) and shows voucher type, client surname, RUC
        ' and ID number.
        MdBuscador.Buscar_Tabla_Ultimo("VENTAS V INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "V.CODVENTA", "V.NUMVENTA", "Buscar Venta", "V.ESTADO <> 5 AND V.CODEMPRESA = ", "", "", "TC.NUMTIPOCOMPRO", "Tipo Comprobante", "RTRIM(C.APELLIDO)", "Cliente", "ISNULL(C.RUC,'')", "RUC", "ISNULL(C.NUMCEDULA,'')", "Cédula")

        If Not MdBuscador.Campo_clave_tablas = 0 Then
            ' The chosen CODVENTA loads the sale. CargarDatos is set before CargarDetalle, and the
            ' client balance is recalculated last.
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(TextBox1.Text)
            CargarDatos = True
            CargarDetalle()
            saldocliente()
        End If
    End Sub

    ''' <summary>
    ''' Search settings travel through shared Principal fields rather than arguments to the
    ''' BuscarCodigo dialog.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim BuscarCodigo As New BuscarCodigo
        Dim funcion As New Funcion.Funcion
        Principal.CodigoBus = nombre_campo_codigo
        Principal.DescripcionBus = campo_para_busqueda
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.NombretablaBus = nombre_tabla
        ' The key is reset to 0 first, so a cancelled dialog leaves 0, which callers treat as
        ' "nothing chosen".
        MdBuscador.Campo_clave_tablas = "0"
        BuscarCodigo.Text = nombre_tabla
        BuscarCodigo.ShowDialog()
        If BuscarCodigo.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim ValorDevuelto As parametros = BuscarCodigo.ResultadoBusqueda
            MdBuscador.Campo_clave_tablas = ValorDevuelto.CodBuscar
        End If
        BuscarCodigo.Dispose()
    End Sub

    ''' <summary>
    ''' Fills TxtMoneda4 with the suggested price of product codigo for price list CODIGO_LISTA.
    ''' </summary>
    Sub SugerirPrecio(ByVal codigo As Long, ByVal CODIGO_LISTA As Long)
        Dim c, pos, a As Integer
        Dim codiproducto As Long
        Dim costoiva, preciom2, precio2, calculoiva, porldiva, precio As Decimal
        Dim prioridad, deprecio As Decimal
        Dim codigolista As Long = CODIGO_LISTA
        Dim codigomoneda As Long
        Dim valorprecio As Decimal = 0
        prioridad = 0
        Dim ds As DataSet
        ds = sentVentas.Producto_Precio(codigo, Principal.EmpCodigo, Principal.SucCodigo)
        detPrecio = ds.Tables("Table")
        deprecio = 0
        pos = 1
        ' Up to five passes are made over the price rows, each less specific than the last. Pass 1
        ' needs list, sale currency (TextBox6.Tag) and priority (TextBox14.Tag). Pass 2 needs list
        ' and sale currency. Passes 3 and 4 need the list plus the currency in TextBox15.Tag or
        ' TextBox16.Tag. Pass 5 needs only the list. A match sets pos to 5, so the following
        ' increment ends the loop.
        While pos <= 5
            For c = 0 To detPrecio.Rows.Count - 1
                codigomoneda = detPrecio.Rows(c).Item("codmoneda")
                DecimalPrecio(codigomoneda)
                CotizacionMonedaPrecio(codigomoneda)
                txtPrecio.Text = detPrecio.Rows(c).Item("precioventa")
                ' costoiva is taken from the current row before it is tested, so the conversions
                ' in passes 3 to 5 use the matching row's own price.
                costoiva = CDec(txtPrecio.Text)
                Dim codigolis As Decimal = detPrecio.Rows(c).Item("codlista")
                Select Case pos
                    Case 1
                        If detPrecio.Rows(c).Item("codlista") = codigolista And detPrecio.Rows(c).Item("codmoneda") = TextBox6.Tag And detPrecio.Rows(c).Item("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(c).Item("precioventa")
                            deprecio = CDec(txtPrecio.Text)
                            pos = 5
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(c).Item("CODLISTA") = codigolista And detPrecio.Rows(c).Item("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(c).Item("precioventa")
                            deprecio = CDec(txtPrecio.Text)
                            pos = 5
                            Exit For
                        End If
                    Case 3
                        If detPrecio.Rows(c).Item("CODLISTA") = codigolista And detPrecio.Rows(c).Item("codmoneda") = TextBox15.Tag Then
                            Dim valor As Decimal = TxtMoneda1.Text
                            Dim valor1 As Decimal = TxtMoneda24.Text
                            ' The price is converted as price × TxtMoneda24 / TxtMoneda1 and
                            ' rounded by Ajuste to canDecimales. For example, 5 × 7000 / 1 gives
                            ' 35000.
                            txtPrecio.Text = sentFuncion.Ajuste((costoiva * valor1) / valor, canDecimales)
                            deprecio = CDec(txtPrecio.Text)
                            pos = 5
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(c).Item("CODLISTA") = codigolista And detPrecio.Rows(c).Item("codmoneda") = TextBox16.Tag Then
                            Dim valor As Decimal = TxtMoneda1.Text
                            Dim valor1 As Decimal = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste((costoiva * valor1) / valor, canDecimales)
                            deprecio = CDec(txtPrecio.Text)
                            pos = 5
                            Exit For
                        End If
                    Case 5
                        ' This pass has no Exit For, so if several rows of the list match, the
                        ' last one wins.
                        If detPrecio.Rows(c).Item("CODLISTA") = codigolista Then
                            Dim valor As Decimal = TxtMoneda1.Text
                            Dim valor1 As Decimal = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste((costoiva * valor1) / valor, canDecimales)
                            deprecio = CDec(txtPrecio.Text)
                            pos = 5
                        End If
                End Select
            Next
            pos = pos + 1
        End While

        ' If no row matched in any pass, deprecio stays 0. precioventalista keeps the list price
        ' without the credit surcharge.
        precioventalista = deprecio
        Dim precionota As Decimal
        precionota = 0
        precionota = (deprecio * Principal.PORCENRECARGOCREDITO) / 100
        ' The credit surcharge is added only when RadioButton2 is checked and lblPedido.Tag is 0.
        ' For example, 100 with a 10 percent PORCENRECARGOCREDITO gives 110.
        If RadioButton2.Checked = True And lblPedido.Tag = 0 Then
            TxtMoneda4.Text = deprecio + precionota
        Else
            TxtMoneda4.Text = deprecio
        End If
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
    End Sub

    Private Sub saldoclienteSoloFacturayPagare()
        totalsaldo = 0
        ' Each open invoice balance is converted with its cotizacion1 before summing, e.g. saldo
        ' 100 at 7000 adds 700000.
        dr = SentSaldoCliente.SaldoFactura(TextBox2.Tag, Principal.EmpCodigo)
        While dr.Read
            totalsaldo = totalsaldo + (dr.Item("saldo") * dr.Item("cotizacion1"))
        End While

        dr.Close()
        ' Promissory-note balances are added to the same running total after the invoice reader is
        ' closed.
        dr = SentSaldoCliente.SaldoPagare(TextBox2.Tag, Principal.EmpCodigo)
        While dr.Read
            totalsaldo = totalsaldo + (dr.Item("saldo") * dr.Item("cotizacion1"))
        End While

        dr.Close()
        ' Bindings are cleared so that the bound value does not replace the computed total.
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda25.Text = totalsaldo
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
    End Sub

    Private Sub saldocliente()
        totalsaldo = 0
        totalcheques = 0
        dr = SentSaldoCliente.SaldoCliente(TextBox2.Tag, Principal.EmpCodigo, TextBox5.Text)
        Dim FechaVencimientoFact, FechaVencimientoPagare As String
        Dim CuentaFactura, CuentaPagare As Integer
        ' Amounts are summed over all rows. The due dates and counts are overwritten on each row,
        ' so only the last row's values are kept.
        While dr.Read
            totalsaldo = totalsaldo + dr.Item("saldocliente")
            totalcheques = totalcheques + dr.Item("saldocheque")
            FechaVencimientoFact = dr.Item("vencimientofactura")
            FechaVencimientoPagare = dr.Item("vencimientopagare")
            CuentaFactura = dr.Item("cuentafactura")
            CuentaPagare = dr.Item("cuentapagare")
        End While

        dr.Close()
        ' minimafecha becomes the earlier of the note and invoice due dates. When both counts are
        ' 0 it is left as it was.
        If CuentaPagare > 0 Then
            minimafecha = FechaVencimientoPagare
        End If
        If CuentaFactura > 0 Then
            If Not minimafecha = "" Then
                If CDate(FechaVencimientoFact) < CDate(minimafecha) Then
                    minimafecha = FechaVencimientoFact
                End If
            Else
                minimafecha = FechaVencimientoFact
            End If
        End If
        TxtMoneda25.DataBindings.Clear()
        ' Shows the available credit, e.g. limit 1000, balance 300 and cheques 200 give 500.
        TxtMoneda25.Text = LimiteCredito - totalsaldo - totalcheques
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        TxtMoneda35.DataBindings.Clear()
        TxtMoneda35.Text = totalcheques
        TxtMoneda35.TextoSQL(TxtMoneda35.Text)
    End Sub

    Private Sub txtNumSucursal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursal.KeyPress
        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)
        Dim strValidContents As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        ' Keys outside the allowed set are turned into 0 and swallowed at the end of the handler.
        If InStr(strValidContents, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If

            ' "*" opens the branch search, but not while the box is read-only. A pick fills the
            ' code in Tag, the branch number in Text and the description in the label; a cancel
            ' clears all three.
            If KeyAscii = 42 And txtNumSucursal.ReadOnly = False Then
                buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
                If MdBuscador.Campo_clave_tablas = 0 Then
                    txtNumSucursal.Tag = 0
                    txtNumSucursal.Text = ""
                    lblDescripSuc.Text = ""
                Else
                    txtNumSucursal.Tag = MdBuscador.Campo_clave_tablas
                    txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                    lblDescripSuc.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                End If
                ' Marked handled so the "*" itself is not typed into the box.
                e.Handled = True
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtNumSucursal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursal.KeyDown
        ' Up and Down arrows move focus to the previous and next fields.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox23.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub txtNumSucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursal.Validated
        ' Checked only while saving is enabled, and skipped for an empty box.
        If cmdGrabar.Enabled Then
            If txtNumSucursal.Text.Length = 0 Then
                Exit Sub
            End If
            lblDescripSuc.Text = ""
            ' Tag receives the branch code matching the typed number, or 0 when none exists, which
            ' keeps focus here.
            txtNumSucursal.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, Principal.EmpCodigo, "")
            If txtNumSucursal.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                txtNumSucursal.Focus()
            Else
                lblDescripSuc.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, Principal.EmpCodigo)
                ' Looks up the parent branch and its number. A result of 0 (no parent) falls back
                ' to this branch's own number.
                codSucursalPertenece = sentFuncion.Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", txtNumSucursal.Tag, Principal.EmpCodigo, "")
                numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursalPertenece, Principal.EmpCodigo)
                If numSucursalPertenece = 0 Then
                    numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", txtNumSucursal.Tag, Principal.EmpCodigo)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly and applies the "add" entries under
    ''' configuration/Usuario.
    ''' </summary>
    Public Sub Configuraciones()
        Dim Ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim XMLlocation As String = Ensamblado.Location
        Dim directory As String = XMLlocation
        directory = System.IO.Path.GetDirectoryName(XMLlocation)
        Dim fileoop As New System.IO.FileInfo(directory & "\ElriVo.xml")
        Dim xmldoc As New XmlDocument()
        xmldoc.Load(fileoop.FullName)
        Dim Optionsnode As XmlNode
        For Each Optionsnode In xmldoc("configuration")("Usuario")
            If (Optionsnode.Name = "add") Then
                If (Optionsnode.Attributes.GetNamedItem("key").Value = "Ventas") Then
                    ' A Ventas value of "1" maximizes the form; any other value restores it to
                    ' normal size.
                    If (Optionsnode.Attributes.GetNamedItem("value").Value = "1") Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If (Optionsnode.Attributes.GetNamedItem("key").Value = "VentasColor1") Then
                    ' The gradient colours are looked up by colour name with Color.FromName.
                    TopLeftColor.Color = System.Drawing.Color.FromName(Optionsnode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If (Optionsnode.Attributes.GetNamedItem("key").Value = "VentasColor2") Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(Optionsnode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
End Class
End Namespace
