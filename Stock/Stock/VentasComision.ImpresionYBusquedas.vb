Namespace Stock
Partial Public Class VentasComision

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If cmdGrabar.Enabled And detVentas.Rows.Count = 0 Then
            If RadioButton4.Checked = False Then
                TextBox11.Text = 1
            Else
                TextBox11.Text = 0
            End If
        Else
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If cmdGrabar.Enabled = True Then
            If RadioButton1.Checked = False Then
                TextBox13.Text = 1
            Else
                TextBox13.Text = 0
            End If
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If cmdGrabar.Enabled = True Then
            If RadioButton2.Checked = False Then
                TextBox13.Text = "0"
                LimpiaFormaPago()
            Else
                TextBox13.Text = "1"
            End If
        End If
    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Val(TextBox11.Text.Trim) = 1 Then
            RadioButton3.Checked = True
            RadioButton4.Checked = False
        Else
            RadioButton3.Checked = False
            RadioButton4.Checked = True
        End If
    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Val(TextBox13.Text) = 1 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
    End Sub

    Private Sub GroupBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Int16
        tecla = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            TxtMoneda14.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Public Sub CargarVentasConfig()
        Try
            dr = sentVentas.BuscarConfiguracion(Principal.EmpCodigo)
            Try
                While dr.Read
                    VencimientoFactura = dr.Item("VencimientoFactura")
                    PorcientoDescuento = dr.Item("PorcientoDescuento")
                    ControlLimite = dr.Item("ControlLimite")
                    ModificaPrecio = dr.Item("ModificaPrecio")
                    StockNegativo = dr.Item("StockNegativo")
                End While
            Catch

            Finally
                dr.Close()
            End Try

        Catch

        End Try
    End Sub

    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda6.Focus()
            Case Keys.Up
                TxtMoneda4.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Down
                Me.TextBox24.Focus()
            Case Keys.Up
                Me.TextBox4.Focus()
        End Select
    End Sub

    Private Sub NumericUpDown1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Down
                Me.TextBox26.Focus()
            Case Keys.Up
                Me.TextBox26.Focus()
        End Select
    End Sub

    Private Sub TextBox22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Down
                Me.NumericUpDown1.Focus()
            Case Keys.Up
                Me.NumericUpDown1.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If
        Dim valorcant As Decimal
        Dim valorventa As Decimal

        dr = sentVentas.Producto_Sucursal(Val(Me.TextBox9.Tag), Me.TextBox17.Tag)
        valorcant = Me.TxtMoneda3.Text
        While dr.Read
            valorventa = dr.Item("cantidad")
            If StockNegativo = 0 Then
                If valorventa <= 0 Then
                    Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                    Me.TextBox9.Focus()
                Else
                    If Me.TxtMoneda3.Text > valorventa Then
                        Mensaje("Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!")
                        Me.TextBox9.Focus()
                    End If
                End If
            Else
                If Me.TxtMoneda3.Text > valorventa Then
                    confirmarVentaMercaderiaSinStock()
                    If sino = "NO" Or sino = "" Then
                        Me.TextBox9.Focus()
                    End If
                End If
            End If
        End While
        dr.Close()
        Dim CantidadCambio As Decimal
        CantidadCambio = sentFuncion.TraeImporte("CANTIDAD", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, Principal.EmpCodigo)
        If valorcant >= CantidadCambio Then
            Dim porcencantidad As Decimal
            porcencantidad = sentFuncion.TraeImporte("porcencantidad", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, Principal.EmpCodigo)
            Me.TxtMoneda29.Text = porcen + porcencantidad
            Me.TxtMoneda29.TextoSQL(Me.TxtMoneda29.Text)
        End If

    End Sub

    Private Sub ImprimirComprobante()
        Dim frmMensaje1 As New frmMensaje
        frmMensaje1.lblMensaje.Text = "Desea imprimir este Comprobante"
        frmMensaje1.ShowDialog()
        If frmMensaje1.DialogResult = Windows.Forms.DialogResult.Yes Then
            sino = ""
            If Principal.nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(Me.TextBox3.Tag, Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
                    Try
                        While dr.Read
                            Principal.nomImpresora = dr.Item("impresora")
                        End While
                    Catch

                    Finally
                        dr.Close()
                    End Try

                Catch

                End Try
            End If
            If Principal.nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Impfactura(Principal.nomImpresora)
            End If
        End If
        frmMensaje1.Dispose()
    End Sub

    Public Sub Impfactura(nomImpresora As String)
        Dim CSistema As New Funcion.Sistema
        Dim Cinfo As New SentInformes.Informes
        Dim rutaAplicacion, rptImprimir As String
        rutaAplicacion = CSistema.AppPath(False)
        Try
            Dim carpeta As String = rutaAplicacion.Substring(rutaAplicacion.Length - 3, 3)
            If carpeta = "bin" Then
                rutaAplicacion = rutaAplicacion.Substring(0, rutaAplicacion.Length - 4)
            End If
        Finally
        End Try
        rptImprimir = rutaAplicacion
        rptImprimir = rptImprimir & "\" & nombrereport & ".rpt"
        Dim rptDoc As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        rptDoc.Load(rptImprimir)
        rutaAplicacion = rutaAplicacion + "\DsInforme.xsd"
        If Me.Tag = 1 Then
            rptDoc.SetDataSource(Cinfo.impFacturaNuevoFormato(rutaAplicacion, Principal.EmpCodigo, Principal.EmpDescripcion, Principal.SucCodigo, Principal.SucDescripcion, Me.TextBox1.Text, canDecimales, cantidadLineas))
        Else
            rptDoc.SetDataSource(Cinfo.impFacturaNuevoFormatoContinuo(rutaAplicacion, Principal.EmpCodigo, Principal.EmpDescripcion, Principal.SucCodigo, Principal.SucDescripcion, Me.TextBox1.Text, canDecimales, cantidadLineas))
        End If

        rptDoc.PrintOptions.PrinterName = nomImpresora
        rptDoc.PrintToPrinter(1, False, 0, 0)
        rptDoc.Close()
        rptDoc.Dispose()
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        BuscarXNumero()
    End Sub

    Public Sub buscar()
        Dim ds As New DataSet
        buscar_producto()
        Me.TextBox9.DataBindings.Clear()
        ds.Dispose()
        ds.Clear()
        ds = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, Principal.EmpCodigo)
        Me.TextBox9.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
    End Sub
    Public Sub buscar_producto()
        Dim b1 As New BuscarCodigo
        Dim f As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        b1.sentencia_where = "P.CODEMPRESA = "
        b1.Text = "Producto"
        b1.ShowDialog()
        If b1.DialogResult = Windows.Forms.DialogResult.OK Then
            With b1.ResultadoBusqueda
                Campo_clave_tablas = .CodBuscar
            End With
        End If
        b1.Dispose()
    End Sub
    Private Sub BuscarProductos()
        Dim cantidad As String = Me.TxtMoneda1.Text
        Dim precioventa As String
        cantidad = cantidad.Replace(".", "")
        cantidad = cantidad.Replace(",", ".")
        If cantidad = "0" Then
            cantidad = "1"
        End If
        If CALCIVA = 0 Then
            precioventa = Me.TxtMoneda19.Text
        Else
            precioventa = CDec(Me.TxtMoneda22.Text)
        End If
        precioventa = precioventa.Replace(".", "")
        precioventa = precioventa.Replace(",", ".")

        MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS PRO", "MAX(PRO.DESPRODUCTO)", "MAX(PRO.CODPRODUCTO)", "MAX(PRO.CODIGOBARRA)", "Buscar Producto", "PRO.PRODUCTOACTIVO = 1 AND PRO.CODEMPRESA = ", "PRO.CODPRODUCTO", "", "ISNULL((SELECT STR(SUM(PS.CANTIDAD),18,0) FROM PRODUCTOSUCURSAL PS WHERE PRO.CODPRODUCTO = PS.CODPRODUCTO),0)", "Cantidad", "", "", "", "", "", "")
        If MdBuscador.Campo_clave_tablas <> 0 Then
            Me.TextBox9.Text = MdBuscador.Campo_numero_tablas
            Me.TextBox10.Text = MdBuscador.Campo_descripcion_tablas
        End If
    End Sub
    Private Function NumeroInvariante(ByVal texto As String) As String
        Dim valor As Decimal
        If Not Decimal.TryParse(texto, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, valor) Then
            valor = 0
        End If
        Return valor.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function
    Private Sub BuscarProductosUltimo()
        Dim cantidad As String = Me.TxtMoneda1.Text
        Dim precioventa As String
        cantidad = cantidad.Replace(".", "")
        cantidad = cantidad.Replace(",", ".")
        cantidad = NumeroInvariante(cantidad)
        If cantidad = "0" Then
            cantidad = "1"
        End If
        If CALCIVA = 0 Then
            precioventa = Me.TxtMoneda19.Text
        Else
            precioventa = CDec(Me.TxtMoneda22.Text)
        End If
        precioventa = precioventa.Replace(".", "")
        precioventa = precioventa.Replace(",", ".")
        precioventa = NumeroInvariante(precioventa)

        MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS P, PRODUCTOSUCURSAL PS, PRECIO PR, TIPOCLIENTE TC", "MAX(P.DESPRODUCTO)", "MAX(P.CODPRODUCTO)", "MAX(P.CODIGOBARRA)", "Buscar Productos", "P.CODPRODUCTO = PS.CODPRODUCTO AND P.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE AND TC.NUMTIPOCLIENTE = '" & tipoprecio & "' AND P.CODEMPRESA =", "P.CODPRODUCTO", "", "LTRIM(STR(SUM(PS.CANTIDAD),18," & CANDECIMALESCANTIDAD & "))", "Cantidad", "CASE WHEN MAX(PR.CODMONEDA) <> " & TextBox6.Tag & " " & "THEN LTRIM(STR(ROUND((MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & Principal.EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & TextBox5.Text.Trim.Replace("'", "''") & "' AS DATETIME))/" & cantidad & ") + " & "(MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & Principal.EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & TextBox5.Text.Trim.Replace("'", "''") & "' AS DATETIME))/" & cantidad & " * " & precioventa & " /100)," & canDecimales & "),18," & canDecimales & ")) " & "ELSE LTRIM(STR(MAX(PR.PRECIOVENTA) + (MAX(PR.PRECIOVENTA) * " & precioventa & "/100),18," & canDecimales & ")) END ", "Precio " & StrConv(Me.Label21.Text.Trim, vbProperCase) & "", "", "", "", "")
        If MdBuscador.Campo_clave_tablas <> 0 Then
            Me.TextBox9.Text = MdBuscador.Campo_numero_tablas
            Me.TextBox10.Text = MdBuscador.Campo_descripcion_tablas
        End If
    End Sub
    Public Sub BuscarXNumero()
        MdBuscador.Buscar_Tabla_Ultimo("VENTAS V INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "V.CODVENTA", "V.NUMVENTA", "Buscar Venta", "V.ESTADO <> 5 AND V.CODEMPRESA = ", "", "", "TC.NUMTIPOCOMPRO", "Tipo Comprobante", "RTRIM(C.APELLIDO)", "Cliente", "ISNULL(C.RUC,'')", "RUC", "ISNULL(C.NUMCEDULA,'')", "Cédula")
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(TextBox1.Text)
            CargarDatos = True
            CargarDetalle()
            saldocliente()
        End If
    End Sub
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim b1 As New BuscarCodigo
        Dim f As New Funcion.Funcion
        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        MdBuscador.Campo_clave_tablas = "0"
        b1.Text = nombre_tabla
        b1.ShowDialog()
        If b1.DialogResult = Windows.Forms.DialogResult.OK Then
            With b1.ResultadoBusqueda
                Campo_clave_tablas = .CodBuscar
            End With
        End If
        b1.Dispose()
    End Sub
    Public Sub SugerirPrecio(codigo As Long, CODIGO_LISTA As Long)
        Dim Datos As DataSet
        Dim i, j As Integer
        Dim precioX As Decimal
        Dim valorpre As Decimal
        Dim codlista As Long
        Dim codmoneda As Long
        Dim Canaux As Decimal
        precioX = 0
        codlista = CODIGO_LISTA
        Datos = sentVentas.Producto_Precio(codigo, Principal.EmpCodigo, Principal.SucCodigo)
        detPrecio = Datos.Tables("Table")
        j = 1
        Do
            For i = 0 To (detPrecio.Rows.Count - 1)
                codmoneda = detPrecio.Rows(i).Item("codmoneda")
                Me.DecimalPrecio(codmoneda)
                Me.CotizacionMonedaPrecio(codmoneda)
                Me.txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                valorpre = Me.txtPrecio.Text
                Canaux = detPrecio.Rows(i).Item("codlista")

                Select Case j
                    Case 1
                        If detPrecio.Rows(i).Item("codlista") = codlista And detPrecio.Rows(i).Item("codmoneda") = Me.TextBox6.Tag And detPrecio.Rows(i).Item("codprioridad") = Me.TextBox14.Tag Then
                            Me.txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            precioX = Me.txtPrecio.Text
                            j = 5
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(i).Item("CODLISTA") = codlista And detPrecio.Rows(i).Item("codmoneda") = Me.TextBox6.Tag Then
                            Me.txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            precioX = Me.txtPrecio.Text
                            j = 5
                            Exit For
                        End If
                    Case 3
                        If detPrecio.Rows(i).Item("CODLISTA") = codlista And detPrecio.Rows(i).Item("codmoneda") = Me.TextBox15.Tag Then
                            Dim cotizacionventadolar As Decimal
                            Dim cotizacion2 As Decimal
                            cotizacionventadolar = Me.TxtMoneda1.Text
                            cotizacion2 = Me.TxtMoneda24.Text
                            Me.txtPrecio.Text = sentFuncion.Ajuste((valorpre * cotizacion2) / cotizacionventadolar, canDecimales)
                            precioX = Me.txtPrecio.Text
                            j = 5
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(i).Item("CODLISTA") = codlista And detPrecio.Rows(i).Item("codmoneda") = Me.TextBox16.Tag Then
                            Dim cotizacionventadolar As Decimal
                            Dim cotizacion2 As Decimal
                            cotizacionventadolar = Me.TxtMoneda1.Text
                            cotizacion2 = Me.TxtMoneda24.Text
                            Me.txtPrecio.Text = sentFuncion.Ajuste((valorpre * cotizacion2) / cotizacionventadolar, canDecimales)
                            precioX = Me.txtPrecio.Text
                            j = 5
                            Exit For
                        End If
                    Case 5
                        If detPrecio.Rows(i).Item("CODLISTA") = codlista Then
                            Dim cotizacionventadolar As Decimal
                            Dim cotizacion2 As Decimal
                            cotizacionventadolar = Me.TxtMoneda1.Text
                            cotizacion2 = Me.TxtMoneda24.Text
                            Me.txtPrecio.Text = sentFuncion.Ajuste((valorpre * cotizacion2) / cotizacionventadolar, canDecimales)
                            precioX = Me.txtPrecio.Text
                            j = 5
                        End If
                End Select
            Next
            j = j + 1
        Loop While j <= 5
        precioventalista = precioX
        Me.TxtMoneda4.Text = precioX
        TxtMoneda4.TextoSQL(Me.TxtMoneda4.Text)
    End Sub

    Private Sub saldoclienteSoloFacturayPagare()
        totalsaldo = 0
        'traer el total de la factura a credito
        dr = Me.SentSaldoCliente.SaldoFactura(Me.TextBox2.Tag, Principal.EmpCodigo)
        While dr.Read
            totalsaldo = totalsaldo + (dr.Item("saldo") * dr.Item("cotizacion1"))
        End While
        dr.Close()

        dr = Me.SentSaldoCliente.SaldoPagare(Me.TextBox2.Tag, Principal.EmpCodigo)
        While dr.Read
            totalsaldo = totalsaldo + (dr.Item("saldo") * dr.Item("cotizacion1"))
        End While
        dr.Close()
        Me.TxtMoneda25.DataBindings.Clear()
        Me.TxtMoneda25.Text = totalsaldo
        TxtMoneda25.TextoSQL(Me.TxtMoneda25.Text)
    End Sub

End Class
End Namespace
