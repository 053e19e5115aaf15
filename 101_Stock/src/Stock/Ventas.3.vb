Imports Funcion
Imports SentVentas
Imports SentInformes

Namespace Stock
    Partial Public Class Ventas
        Inherits System.Windows.Forms.Form

#Region "DECLARACIONES"
#End Region

#Region "TEXTOS"
        Private Sub RadioButton4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            If cmdGrabar.Enabled = True And detVentas.Rows.Count = 0 Then 'si es modificacion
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

        Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs)
            If cmdGrabar.Enabled = True Then
                If RadioButton1.Checked = False Then
                    TextBox13.Text = 1
                Else
                    TextBox13.Text = 0
                End If
            End If
        End Sub

        Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs)
            If cmdGrabar.Enabled = True Then
                If RadioButton2.Checked = False Then
                    TextBox13.Text = "0"
                    LimpiaFormaPago()
                Else
                    Button1.Enabled = False
                    Button2.Enabled = False
                    TextBox13.Text = "1"
                    TextBox26.Focus()
                    CargarPrimerVencimiento()
                End If
            End If
        End Sub

        Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            If Val(TextBox11.Text.Trim()) = 1 Then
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
#End Region

#Region "GROUPBOX"
        Private Sub GroupBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
            Dim KeyAscii As Short = Asc(e.KeyChar)
            If KeyAscii = 13 Then
                TxtMoneda14.Focus()
            End If
            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End Sub
#End Region

        Public Sub CargarVentasConfig()
            Try 'LEER
                dr = sentVentas.BuscarConfiguracion(EmpCodigo)
                Try
                    While dr.Read()
                        VencimientoFactura = dr("VencimientoFactura")
                        PorcientoDescuento = dr("PorcientoDescuento")
                        ControlLimite = dr("ControlLimite")
                        ModificaPrecio = dr("ModificaPrecio")
                        StockNegativo = dr("StockNegativo")
                    End While
                Catch ex As Exception
                Finally
                    dr.Close()
                End Try

            Catch
            End Try
        End Sub

#Region "CAMPO DESCUENTOS"
        Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
            Select Case e.KeyCode
                Case Windows.Forms.Keys.Up
                    TxtMoneda4.Focus()
                Case Windows.Forms.Keys.Down
                    TxtMoneda6.Focus()
            End Select
        End Sub
#End Region

#Region "FECHAS"
        Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
            Select Case e.KeyCode
                Case Windows.Forms.Keys.Up
                    TextBox4.Focus()
                Case Windows.Forms.Keys.Down
                    TextBox24.Focus()
            End Select
        End Sub
#End Region

#Region "DESCUENTO"
        Private Sub NumericUpDown1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
            Select Case e.KeyCode
                Case Windows.Forms.Keys.Up
                    TextBox26.Focus()
                Case Windows.Forms.Keys.Down
                    TextBox26.Focus()
            End Select
        End Sub
#End Region

#Region "COTIZACION DE MONEDA"
        Private Sub TextBox22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
            Select Case e.KeyCode
                Case Windows.Forms.Keys.Up
                    NumericUpDown1.Focus()
                Case Windows.Forms.Keys.Down
                    NumericUpDown1.Focus()
            End Select
        End Sub
#End Region

#Region "CANTIDAD"
        Private Sub TxtMoneda3_Validated(sender As Object, e As EventArgs)

            If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0

            dr = sentVentas.Producto_Sucursal(Val(TextBox9.Tag), txtNumSucursal.Tag)

            Dim canvend As Decimal
            Dim cantcargada As Decimal = TxtMoneda3.Text
            While dr.Read()
                canvend = dr("cantidad")

                'unMantis(#0000055)
                If StockNegativo = 0 Then
                    If canvend <= 0 Then
                        Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                        TextBox9.Focus()
                        If propesable Then
                            estadoStock = True
                        End If
                    Else
                        If TxtMoneda3.Text > canvend Then
                            Mensaje("Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!")
                            TextBox9.Focus()
                            If propesable Then
                                estadoStock = True
                            End If
                        End If
                    End If
                Else
                    If TxtMoneda3.Text > canvend Then
                        'unMantis(#0000065)
                        confirmarVentaMercaderiaSinStock()
                        If Me.sino = "NO" Or Me.sino = "" Then
                            TextBox9.Focus()
                        End If


                    End If
                End If
            End While
            dr.Close()
            Dim porcencant As Decimal = sentFuncion.TraeImporte("CANTIDAD", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            If cantcargada >= porcencant Then
                Dim Cantidad = sentFuncion.TraeImporte("porcencantidad", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
                TxtMoneda29.Text = porcen + Cantidad
                TxtMoneda29.TextoSQL(TxtMoneda29.Text)

            End If

            If TxtMoneda3.Text > 0 Then
                CalcularCantidadParaPromo(TxtMoneda3.Text, TextBox9.Tag, TextBox21.Tag, TextBox5.Text)
            End If

        End Sub

#End Region


#Region "COMPROBANTE"

        Private Sub ImprimirComprobante()
            Dim imprimir As New frmMensaje
            imprimir.lblMensaje.Text = "Desea imprimir este Comprobante"
            imprimir.ShowDialog()

            If imprimir.DialogResult = Windows.Forms.DialogResult.Yes Then
                sino = ""
                If nomImpresora = "" Then

                    Try 'otra impresora
                        dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                        Try
                            While dr.Read
                                nomImpresora = dr("impresora")
                            End While
                        Catch ex As Exception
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
            imprimir.Dispose()
        End Sub

        Private Sub ImprimirComprobante(ByVal codcomprobante As Integer)
            Dim ticket As Boolean = Principal.funcion.ExecuteScalar("SELECT CASE WHEN (SELECT COUNT(*) FROM VENTASCONFIG WHERE RANGOTICKET = " & CStr(codcomprobante) & ") > 0 THEN 1 ELSE 0 END AS ESTICKET")

            Dim valor As String = "1"

            If ticket = True Or valor = "1" Then

                nomImpresora = Principal.funcion.ExecuteScalar("SELECT RTRIM(LTRIM(IMPRESORA)) AS IMPRESORA FROM DETPC WHERE CODSUCURSAL = " & SucCodigo & " AND [IP] = '" & IpMaquina & "' AND CODCOMPROBANTE = " & CStr(codcomprobante))

                Dim desCobrador As String = Principal.funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, Principal.EmpCodigo)
                TextBox1.Tag = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo) 'Luego de insertar la Ultima Factura se traer el codigo

                Dim puertolocal As String = puertoTicket
                Dim timbradoDetpc As String = Principal.funcion.ExecuteScalar("SELECT NROTIMBRADO FROM DETPC WHERE CODSUCURSAL = " & SucCodigo & " AND IP = '" & IpMaquina & "' AND CODCOMPROBANTE = " & TextBox3.Tag)
                Dim validez As String = Principal.funcion.ExecuteScalar("SELECT VALIDEZ FROM DETPC WHERE CODSUCURSAL = " & SucCodigo & " AND IP = '" & IpMaquina & "' AND CODCOMPROBANTE = " & TextBox3.Tag)

                Principal.informe.ImprimirTicket_NUEVO(nomImpresora, TextBox1.Text, SucCodigo, desCobrador, canDecimales, EmpCodigo, vuelto, "", puertolocal, NroTimbrado, "", timbradoDetpc, validez, "")
            Else
                'unMantis#0000019
                Dim imprimir As New frmMensaje
                imprimir.lblMensaje.Text = "Desea imprimir este Comprobante"
                imprimir.ShowDialog()

                If imprimir.DialogResult = Windows.Forms.DialogResult.Yes Then
                    sino = ""
                    If nomImpresora = "" Then

                        Try 'otra impresora
                            dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                            Try
                                While dr.Read
                                    nomImpresora = dr("impresora")
                                End While
                            Catch ex As Exception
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
                imprimir.Dispose()

            End If
        End Sub

        Public Sub Impfactura(nomImpresora As String)

            Dim aux As String
            Dim mPath As String
            Dim Sistema As New Funcion.Sistema
            Dim informe As New SentInformes.Informes

            aux = Sistema.AppPath(False)
            Try
                Dim carpeta As String = aux.Substring(aux.Length - 3, 3)
                If carpeta = "bin" Then
                    aux = aux.Substring(0, aux.Length - 4)

                End If
            Finally

            End Try


            mPath = aux
            mPath = mPath + "\" + nombrereport + ".rpt"


            Dim rp As New CrystalDecisions.CrystalReports.Engine.ReportDocument()
            rp.Load(mPath)

            aux = aux + "\DsInforme.xsd"


            If Me.Tag = 1 Then 'si esta guardar
                rp.SetDataSource(informe.impFacturaNuevoFormato(aux, EmpCodigo, Principal.EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales, cantidadLineas))
            Else
                rp.SetDataSource(informe.impFacturaNuevoFormatoContinuo_NUEVO(aux, EmpCodigo, Principal.EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales, cantidadLineas))

            End If

            rp.PrintOptions.PrinterName = nomImpresora
            rp.PrintToPrinter(1, False, 0, 0)



        End Sub
#End Region

#Region "BUSQUEDA"

        Private Sub cmdBuscar_Click(sender As System.Object, e As System.EventArgs)
            BuscarXNumero()
        End Sub

#End Region

#Region "BUSCAR"
        Public Sub buscar()
            Dim DsLocal As New DataSet
            buscar_producto()
            TextBox9.DataBindings.Clear()
            DsLocal.Dispose()
            DsLocal.Clear()
            DsLocal = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
            TextBox9.DataBindings.Add(New Binding("Text", DsLocal, "Table.NUMCODIGO"))
        End Sub

        Public Sub buscar_producto()
            Dim buscar As New BuscarCodigo
            Dim Funciones As New Funcion.Funcion

            Campo_clave_tablas = 0
            CodigoBus = "P.CODPRODUCTO"
            DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
            NumCodigoBus = "P.CODIGOBARRA"
            NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
            buscar.sentencia_where = "P.CODEMPRESA = "
            buscar.Text = "Producto"
            buscar.ShowDialog()
            If buscar.DialogResult = System.Windows.Forms.DialogResult.OK Then
                Dim resultado = buscar.ResultadoBusqueda()
                Campo_clave_tablas = resultado.CodBuscar
            End If
            buscar.Dispose()
        End Sub
#End Region

#Region "TRAER PRODUCTOS"
        Private Sub BuscarProductos()
            Dim vcantidad As String = TxtMoneda1.Text

            vcantidad = vcantidad.Replace(".", "")
            vcantidad = vcantidad.Replace(",", ".")

            If vcantidad = "0" Then
                vcantidad = "1"
            End If

            Dim vIva As String
            If CALCIVA = 0 Then
                vIva = TxtMoneda19.Text
            Else
                vIva = CDec(TxtMoneda22.Text)
            End If


            vIva = vIva.Replace(".", "")
            vIva = vIva.Replace(",", ".")

            MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS PRO", "MAX(PRO.DESPRODUCTO)", "MAX(PRO.CODPRODUCTO)", "MAX(PRO.CODIGOBARRA)", "Buscar Producto", "PRO.PRODUCTOACTIVO = 1 AND PRO.CODEMPRESA = ", "PRO.CODPRODUCTO", "", "ISNULL((SELECT STR(SUM(PS.CANTIDAD),18,0) FROM PRODUCTOSUCURSAL PS WHERE PRO.CODPRODUCTO = PS.CODPRODUCTO),0)", "Cantidad", "", "", "", "", "", "")


            If Campo_clave_tablas <> 0 Then
                TextBox9.Text = Campo_numero_tablas
                TextBox10.Text = Campo_descripcion_tablas
            End If


        End Sub

        Private Sub BuscarProductosUltimo()
            Dim vcantidad As String = TxtMoneda1.Text

            vcantidad = vcantidad.Replace(".", "")
            vcantidad = vcantidad.Replace(",", ".")

            If vcantidad = "0" Then
                vcantidad = "1"
            End If

            Dim vIva As String
            If CALCIVA = 0 Then
                vIva = TxtMoneda19.Text
            Else
                vIva = CDec(TxtMoneda22.Text)
            End If


            vIva = vIva.Replace(".", "")
            vIva = vIva.Replace(",", ".")

            MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS P, PRODUCTOSUCURSAL PS, PRECIO PR, TIPOCLIENTE TC", "MAX(P.DESPRODUCTO)", "MAX(P.CODPRODUCTO)", "MAX(P.CODIGOBARRA)", "Buscar Productos", "P.CODPRODUCTO = PS.CODPRODUCTO AND P.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE AND TC.NUMTIPOCLIENTE = '" & tipoprecio & "' AND P.CODEMPRESA =", "P.CODPRODUCTO", "", "LTRIM(STR(SUM(PS.CANTIDAD),18," & CANDECIMALESCANTIDAD & "))", "Cantidad", "CASE WHEN MAX(PR.CODMONEDA) <> " & TextBox6.Tag & " THEN LTRIM(STR(ROUND((MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & TextBox5.Text.Trim.Replace("'", "''") & "' AS DATETIME))/" & vcantidad & ") + (MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & TextBox5.Text.Trim.Replace("'", "''") & "' AS DATETIME))/" & vcantidad & " * " & vIva & " /100)," & canDecimales & "),18," & canDecimales & ")) ELSE LTRIM(STR(MAX(PR.PRECIOVENTA) + (MAX(PR.PRECIOVENTA) * " & vIva & "/100),18," & canDecimales & ")) END ", "Precio " & StrConv(Label21.Text.Trim, VbStrConv.ProperCase), "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox9.Text = Campo_numero_tablas
                TextBox10.Text = Campo_descripcion_tablas
            End If
        End Sub

#End Region

#Region "BUSCAR XNUMERO"
        Public Sub BuscarXNumero()
            MdBuscador.Buscar_Tabla_Ultimo("VENTAS V INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "V.CODVENTA", "V.NUMVENTA", "Buscar Venta", "V.ESTADO <> 5 AND V.CODEMPRESA = ", "", "", "TC.NUMTIPOCOMPRO", "Tipo Comprobante", "RTRIM(C.APELLIDO)", "Cliente", "ISNULL(C.RUC,'')", "RUC", "ISNULL(C.NUMCEDULA,'')", "Cédula")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Text = Campo_clave_tablas
                AsignarDataBindsBuscar(TextBox1.Text)
                CargarDatos = True
                CargarDetalle()
                saldocliente()

            End If
        End Sub
#End Region

#Region "Buscar tablas"

        Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
            Dim buscar As New BuscarCodigo
            Dim Funciones As New Funcion.Funcion
            CodigoBus = nombre_campo_codigo
            DescripcionBus = campo_para_busqueda
            NumCodigoBus = nombre_campo_numcodigo
            NombretablaBus = nombre_tabla
            Campo_clave_tablas = "0"
            buscar.Text = nombre_tabla
            buscar.ShowDialog()


            If buscar.DialogResult = System.Windows.Forms.DialogResult.OK Then
                Dim resultado = buscar.ResultadoBusqueda()
                Campo_clave_tablas = resultado.CodBuscar
            End If
            buscar.Dispose()
        End Sub

#End Region


    End Class
End Namespace
