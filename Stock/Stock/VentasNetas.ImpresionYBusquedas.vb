Option Compare Text

Imports System.Data.SqlClient
Imports System.Globalization

Namespace stock
Partial Public Class VentasNetas
    Inherits System.Windows.Forms.Form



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
            Catch
            Finally
                dr.Close()
            End Try
        Catch
        End Try
    End Sub

    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()

            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()

            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub NumericUpDown1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox22.Focus()

            Case Keys.Down
                TextBox22.Focus()
        End Select
    End Sub

    Private Sub TextBox22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                NumericUpDown1.Focus()

            Case Keys.Down
                NumericUpDown1.Focus()
        End Select
    End Sub


    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        Dim existenciaProducto As Decimal
        Dim existenciaProductoSucursal As Decimal

        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If

        dr = sentVentas.Producto_Sucursal(Val(TextBox9.Tag), TextBox17.Tag)

        Dim cantidad As Decimal
        cantidad = CDec(TxtMoneda3.Text)


        If cantidad <= 0 Then
            Mensaje("Verifique la cantidad debe ser mayor a 0 ")
            TxtMoneda3.Focus()
            dr.Close()
            Exit Sub
        End If

        existenciaProductoSucursal = sentVentas.ExistenciaTotalProducto(TextBox9.Tag, EmpCodigo)
        If actualizaStockTxt.Text = "1" Then
            While dr.Read
                existenciaProducto = dr.Item("cantidad")
                If StockNegativo = 0 Then
                    If existenciaProducto <= 0 Then
                        Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                        TextBox9.Focus()
                    Else
                        If TxtMoneda3.Text > existenciaProducto Then
                            Mensaje("Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!")
                            TextBox9.Focus()
                        End If
                    End If
                Else
                    If TxtMoneda3.Text > existenciaProductoSucursal Then

                        confirmarVentaMercaderiaSinStock2(existenciaProductoSucursal)
                        If sino = "SI" Or sino = "" Then
                            If TextBox9.Tag > 0 And EstadoDetalle = 0 Then
                                verexistencias(TextBox9.Tag)
                            End If
                        End If
                    End If
                    If TxtMoneda3.Text > existenciaProducto And TxtMoneda3.Text <= existenciaProductoSucursal Then
                        confirmarVentaMercaderiaSinStockParcial(existenciaProducto, existenciaProductoSucursal)

                        If sino = "SI" Or sino = "" Then

                            If TextBox9.Tag > 0 And EstadoDetalle = 0 Then
                                verexistencias(TextBox9.Tag)
                            End If
                        Else
                            limpiarDetalle()
                            TextBox9.Focus()

                        End If

                    End If
                End If
            End While
        End If
        dr.Close()
    End Sub


    Private Sub ImprimirComprobante()
        Dim frmmj As New frmMensaje
        frmmj.lblMensaje.Text = "Desea imprimir este Comprobante"

        frmmj.ShowDialog()

        If frmmj.DialogResult = Windows.Forms.DialogResult.Yes Then

            sino = ""
            If porcen > 0 Then
                confirmarImpresiondescuento()
            End If
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        Do While dr.Read
                            nomImpresora = dr.Item("impresora")
                        Loop
                    Catch
                    Finally
                        dr.Close()
                    End Try
                Catch
                End Try
            End If


            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Impfactura(nomImpresora)
            End If
        End If
        frmmj.Dispose()
    End Sub

    Public Sub Impfactura(ByVal nomImpresora As String)
        Dim Sistema As New Funcion.Sistema
        Dim informes As New SentInformes.Informes
        Dim path As String = Sistema.AppPath(False)
        Try
            Dim carpeta As String = path.Substring(path.Length - 3, 3)
            If carpeta = "bin" Then
                path = path.Substring(0, path.Length - 4)
            End If
        Finally
        End Try
        Dim pathreport As String = path
        pathreport = pathreport & "\" & nombrereport & ".rpt"
        Dim rptdocument As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        rptdocument.Load(pathreport)
        path = path + "\DsBalance.xsd"

        rptdocument.SetDataSource(informes.ImpfacturaPelrevikNETO(path, EmpCodigo, EmpDescripcion, _
                                           SucCodigo, SucDescripcion, TextBox1.Text, canDecimales, TextBox22.Text, sino))

        rptdocument.PrintOptions.PrinterName = nomImpresora
        rptdocument.PrintToPrinter(1, False, 0, 0)
        rptdocument.Close()
        rptdocument.Dispose()
    End Sub


    Private Sub TxtMoneda17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda17.Validated
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Then
                If TxtMoneda17.Text.Length = 0 Then
                    TxtMoneda17.Text = 0
                End If
                porcen = CDec(TxtMoneda17.Text)
                If TxtMoneda17.Text > 100 Then
                    Mensaje("El descuento a conceder no puede exceder el 100 % !! ")
                    TxtMoneda17.Focus()
                    Exit Sub
                End If

                autorizadescu = 1
                If tipoprecio = 1 Then

                    If porcen > sentautorizacion.MaximoDescuento(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo) Then
                        sentautorizacion.Solicitud_NUEVA_Condicion(IpMaquina, EmpCodigo, SucCodigo, TextBox20.Tag, TextBox2.Tag, UsuCodigo, TxtMoneda12.TxtMonedaBase, TxtMoneda17.Text, 0, 0, True)
                        Mensaje("UD. necesita autorización para realizar este Descuento")
                        TxtMoneda17.Focus()
                        Exit Sub
                    End If

                Else
                    If porcen > PorcientoDescuento + sentautorizacion.MaximoDescuento(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo) Then
                        sentautorizacion.Solicitud_NUEVA_Condicion(IpMaquina, EmpCodigo, SucCodigo, TextBox20.Tag, TextBox2.Tag, UsuCodigo, TxtMoneda12.TxtMonedaBase, TxtMoneda17.Text, 0, 0, True)
                        Mensaje("UD. necesita autorización para realizar este Descuento")
                        TxtMoneda17.Focus()
                        Exit Sub
                    End If
                End If

                If detVentas.Rows.Count > 0 Then
                    Dim codigoproducto As Long
                    Dim estado As Long
                    Dim descuento As Decimal
                    Dim cantidad As Decimal
                    Dim precioventa As Decimal
                    Dim porIva As Decimal
                    Dim neto As Decimal
                    Dim montoais As Decimal
                    Dim montoiva As Decimal
                    Dim costo As Decimal
                    Dim costomasiva As Decimal
                    Dim Ofe As Boolean = True
                    Dim previo As DataTable = detVentas.Copy()

                    For i As Integer = 0 To detVentas.Rows.Count - 1
                        codigoproducto = detVentas.Rows(i)("codproducto")
                        estado = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", CStr(CStr(codigoproducto)), CStr(EmpCodigo), True)
                        If sentFuncion.Descripcion_Tabla("NUMESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", CStr(estado), EmpCodigo, True) = "OFE" Then
                            If porcen > 0 Then
                                Ofe = False
                                Exit For
                            End If
                        End If

                        cantidad = CDec(detVentas.Rows(i)("cantidad"))
                        precioventa = CDec(detVentas.Rows(i)("precioventabruto"))

                        montoais = CDec(precioventa * porcen / 100)
                        montoais = sentFuncion.Ajuste(montoais, canDecimales)

                        descuento = CDec(cantidad * precioventa * porcen / 100)
                        descuento = Math.Round(descuento, canDecimales)

                        detVentas.Rows(i)("PorDesc") = porcen
                        detVentas.Rows(i)("Descuento") = descuento
                        detVentas.Rows(i)("precioventaneto") = detVentas.Rows(i)("precioventabruto") - montoais

                        precionetociva = sentFuncion.Ajuste(detVentas.Rows(i)("precioventabruto") - montoais, canDecimales)
                        detVentas.Rows(i)("gravadabruta") = sentFuncion.Ajuste(cantidad * precionetociva, canDecimales)

                        TxtMoneda6.Text = detVentas.Rows(i)("gravadabruta")
                        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
                        TxtMoneda3.Text = precionetociva
                        TxtMoneda3.TextoSQL(TxtMoneda3.Text)

                        detVentas.Rows(i)("precioventanetoiva") = TxtMoneda3.Text
                        detVentas.Rows(i)("gravadabruta") = TxtMoneda6.Text
                        TxtMoneda6.Text = 0
                        TxtMoneda3.Text = ""
                        If detVentas.Rows(i)("poriva") > 0 Then
                            If TextBox11.Text = 1 Then
                                neto = Math.Round(detVentas.Rows(i)("precioventaneto") / ((100 + detVentas.Rows(i)("poriva")) / 100), canDecimales)
                                detVentas.Rows(i)("precioventaneto") = neto
                            End If
                            montoiva = CDec((cantidad * detVentas.Rows(i)("precioventaneto") * detVentas.Rows(i)("poriva")) / 100)
                            If montoiva <= 0 Then
                                montoiva = montoiva
                            End If
                            detVentas.Rows(i)("iva") = montoiva
                        End If


                        porIva = CDec(detVentas.Rows(i)("PorIva"))
                        costo = CDec(detVentas.Rows(i)("Costopromedio"))
                        costomasiva = CDec(costo + ((costo * porIva) / 100))
                        costomasiva = sentFuncion.Ajuste(costomasiva, canDecimales)
                        If precionetociva < costomasiva Then
                            mensajecosto()
                            If sino = "NO" Or sino = "" Then
                                TextBox10.Text = ""

                                TxtMoneda4.Text = ""
                                TextBox9.Focus()
                                RestaurarDescuento(previo)
                                Exit Sub
                            End If
                        End If

                        MakeTotales()
                    Next
                    If Ofe = False Then
                        RestaurarDescuento(previo)
                        Mensaje("No puede otorgar descuentos, hay productos en oferta")
                        porcen = 0
                        TxtMoneda17.Text = ""
                        TxtMoneda17.Focus()
                    End If
                Else

                End If
            Else

            End If
        End If
    End Sub

    Private Sub RestaurarDescuento(ByVal previo As DataTable)
        For Each col As String In New String() {"PorDesc", "Descuento", "precioventaneto", "gravadabruta", "precioventanetoiva", "iva"}
            For k As Integer = 0 To detVentas.Rows.Count - 1
                detVentas.Rows(k)(col) = previo.Rows(k)(col)
            Next
        Next
        MakeTotales()
    End Sub

    Private Sub cmdBuscar_Click(sender As Object, e As EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub

    Public Sub buscar()
        Dim dsbuscarprod As New DataSet

        buscar_producto()

        TextBox9.DataBindings.Clear()
        dsbuscarprod.Dispose()
        dsbuscarprod.Clear()
        dsbuscarprod = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
        TextBox9.DataBindings.Add(New Binding("Text", dsbuscarprod, "Table.NUMCODIGO"))

    End Sub

    Public Sub buscar_producto()
        Dim frmBuscador As New BuscarCodigo
        Dim sent As New Funcion.Funcion

        Campo_clave_tablas = 0

        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"


        With frmBuscador
            .sentencia_where = "P.CODEMPRESA = "
            .Text = "Producto"
            .ShowDialog()
            If .DialogResult = Windows.Forms.DialogResult.OK Then
                Dim dato As parametros = .ResultadoBusqueda
                Campo_clave_tablas = dato.CodBuscar
            End If
        End With
        frmBuscador.Dispose()
    End Sub

    Private Sub BuscarProductos()
        Dim canImp As String
        canImp = TxtMoneda1.Text

        canImp = canImp.Replace(".", "")
        canImp = canImp.Replace(",", ".")

        If canImp = "0" Then
            canImp = "1"
        End If
        canImp = Decimal.Parse(canImp, NumberStyles.Number, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)


        Dim porc As String
        If CALCIVA = 0 Then
            porc = TxtMoneda19.Text
        Else
            porc = CStr(CDec(TxtMoneda22.Text))
        End If
        porc = porc.Replace(".", "")
        porc = porc.Replace(",", ".")
        porc = Decimal.Parse(porc, NumberStyles.Number, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)

        Dim fechaCotizacion As String = TextBox5.Text.Trim.Replace("'", "''")

        Buscar_Tabla_Ultimo("PRODUCTOS P LEFT OUTER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO LEFT OUTER JOIN PRECIO PR ON P.CODPRODUCTO = PR.CODPRODUCTO LEFT OUTER JOIN TIPOCLIENTE TC ON PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE", "MAX(P.DESPRODUCTO)", "MAX(P.CODPRODUCTO)", "MAX(P.CODIGOBARRA)", "Buscar Productos", " TC.NUMTIPOCLIENTE = '" & tipoprecio & "' AND P.CODEMPRESA =", "P.CODPRODUCTO", "", "ISNULL(LTRIM(STR(SUM(PS.CANTIDAD),18," & CANDECIMALESCANTIDAD & ")),'0')", "Cantidad", _
                            "CASE WHEN MAX(PR.CODMONEDA) <> " & TextBox6.Tag & " THEN LTRIM(STR(ROUND((MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & fechaCotizacion & "' AS DATETIME))/" & canImp & ") + (MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & fechaCotizacion & "' AS DATETIME))/" & canImp & " * " & porc & " /100)," & canDecimales & "),18," & canDecimales & ")) " & _
                            "ELSE LTRIM(STR(MAX(PR.PRECIOVENTA) + (MAX(PR.PRECIOVENTA) * " & porc & "/100),18," & canDecimales & ")) END ", "Precio " & StrConv(Label21.Text.Trim, vbProperCase), "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas
        End If
    End Sub
    Public Sub BuscarXNumero()

        Dim frmBuscador As New BuscarCodigo
        Dim sent As New Funcion.Funcion

        Buscar_Tabla_Ultimo("VENTAS V", "(RTRIM(V.NUMVENTA) + ' - ' + CASE MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)", "CODVENTA", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "Buscar Ventas", "V.ESTADO <> 5 AND tipoventaneta=1 /* AND V.tipoprecio = " & tipoprecio & " AND v.codventa not in (select prs.codventas from presupuestoventas prs where prs.codventas is not null)*/ AND V.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> "0" Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If

    End Sub

    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim frmBuscador As New BuscarCodigo
        Dim sent As New Funcion.Funcion
        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        Campo_clave_tablas = "0"

        With frmBuscador
            .Text = nombre_tabla
            .ShowDialog()
            If .DialogResult = Windows.Forms.DialogResult.OK Then
                Dim dato As parametros = .ResultadoBusqueda
                Campo_clave_tablas = dato.CodBuscar
            End If
        End With
        frmBuscador.Dispose()
    End Sub

End Class
End Namespace
