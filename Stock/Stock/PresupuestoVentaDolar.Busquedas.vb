Option Compare Text
Imports Funcion.Extencion_de_clases
Imports CrystalDecisions.CrystalReports.Engine
Namespace stock
Partial Public Class PresupuestoVentaDolar
    Inherits System.Windows.Forms.Form

    Private Sub RadioButton3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged

        If cmdGrabar.Enabled = True And detPresupuestoVentas.Rows.Count = 0 Then
            If RadioButton3.Checked Then
                TextBox11.Text = 1
            Else
                TextBox11.Text = 0
            End If

        Else
            If cmdGrabar.Enabled And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detPresupuestoVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If

    End Sub


    Private Sub RadioButton4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged

        If cmdGrabar.Enabled = True And detPresupuestoVentas.Rows.Count = 0 Then
            If RadioButton4.Checked Then
                TextBox11.Text = 0
            Else
                TextBox11.Text = 1
            End If

        Else
            If cmdGrabar.Enabled And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detPresupuestoVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If

    End Sub


    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If cmdGrabar.Enabled = True Then
            If RadioButton1.Checked = False Then
                TextBox13.Text = 1
            Else
                TextBox13.Text = 0
            End If
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If cmdGrabar.Enabled = True Then
            If RadioButton2.Checked = False Then
                TextBox13.Text = "0"
            Else
                TextBox13.Text = "1"
            End If
        End If
    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        If Val(TextBox11.Text.Trim) = 1 Then
            RadioButton3.Checked = True
            RadioButton4.Checked = False
        Else
            RadioButton3.Checked = False
            RadioButton4.Checked = True
        End If

    End Sub


    Private Sub TextBox13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        If Val(TextBox13.Text) = 1 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
    End Sub

    Public Sub CargarPresupuestoConfig()

        Try
            dr = sentPresupuestoVenta.BuscarConfiguracion(Principal.EmpCodigo)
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
                dr.Close()
            End Try
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode()
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub


    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode()
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        dr = sentPresupuestoVenta.Producto_Sucursal(Val(TextBox9.Tag), Principal.SucCodigo)
        Try
        Dim existencia_sucursal As Decimal
        Dim cantidad_a_pedir As Decimal = TxtMoneda3.Text
        Dim existencia_listado_sucursales As Decimal = Me.SentVentas.ExistenciaTotalProducto(TextBox9.Tag, Principal.EmpCodigo)
        While dr.Read
            existencia_sucursal = dr("cantidad")
            If StockNegativo = False Then
                If existencia_sucursal <= 0 Then
                    Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                    TextBox9.Focus()
                Else
                    If TxtMoneda3.Text > existencia_sucursal Then
                        Mensaje("Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!")
                        TextBox9.Focus()
                    End If
                End If
            Else
                If TxtMoneda3.Text > existencia_listado_sucursales Then
                    confirmarVentaMercaderiaSinStock2(existencia_listado_sucursales)
                    If sino = "SI" Or sino = "" Then
                        If TextBox9.Tag > 0 And EstadoDetalle = 0 Then
                            verexistencias(TextBox9.Tag)
                        End If
                    End If
                End If
                If TxtMoneda3.Text > existencia_sucursal And TxtMoneda3.Text <= existencia_listado_sucursales Then
                    confirmarVentaMercaderiaSinStockParcial(existencia_sucursal, existencia_listado_sucursales)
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
        Finally
            dr.Close()
        End Try
    End Sub

    Private Sub ImprimirPresupuesto()

        Dim Mensajes As New frmMensaje
        Mensajes.lblMensaje.Text = "Desea imprimir este Presupuesto ??"
        Mensajes.ShowDialog()
        If Mensajes.DialogResult = System.Windows.Forms.DialogResult.Yes Then
            sino = ""
            If porcen > 0 Then
                confirmarImpresiondescuento()
            End If
            If Principal.nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
                    Try
                        While dr.Read
                            Principal.nomImpresora = dr("impresora")
                            Principal.nomImpresora2 = dr("impresora2")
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

                ImpPresupuesto(Principal.nomImpresora, Principal.nomImpresora2)

            End If
        End If

        Mensajes.Dispose()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarPresupuestoXNumero()
    End Sub
    Public Sub buscar()

        Dim ds As New DataSet
        buscar_producto()
        TextBox9.DataBindings.Clear()
        ds.Dispose()
        ds.Clear()
        ds = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, Principal.EmpCodigo)
        TextBox9.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))

    End Sub

    Private Sub BuscarProductos()

        Dim cantidad As String = TxtMoneda1.Text
        cantidad = cantidad.Replace(".", "")
        cantidad = cantidad.Replace(",", ".")
        If Val(cantidad) = 0 Then cantidad = "1"

        Dim porc As String

        If CALCIVA = 0 Then
            porc = TxtMoneda19.Text
        Else
            porc = CDec(TxtMoneda22.Text)
        End If

        porc = porc.Replace(".", "")
        porc = porc.Replace(",", ".")

        Buscar_Tabla_Ultimo("PRODUCTOS P LEFT OUTER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO LEFT OUTER JOIN PRECIO PR ON P.CODPRODUCTO = PR.CODPRODUCTO LEFT OUTER JOIN TIPOCLIENTE TC ON PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE", "MAX(P.DESPRODUCTO)", "MAX(P.CODPRODUCTO)", "MAX(P.CODIGOBARRA)", "Buscar Productos", " TC.NUMTIPOCLIENTE = '" & tipoPrecio & "' AND P.CODEMPRESA =", "P.CODPRODUCTO", "", "ISNULL(LTRIM(STR(SUM(PS.CANTIDAD),18," & CANDECIMALESCANTIDAD & ")),'0')", "Cantidad", "CASE WHEN MAX(PR.CODMONEDA) <> " & TextBox6.Tag & " " & "THEN LTRIM(STR(ROUND((MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & Principal.EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & TextBox5.Text.Trim.Replace("'", "''") & "' AS DATETIME))/" & cantidad & ") + " & "(MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & Principal.EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & TextBox5.Text.Trim.Replace("'", "''") & "' AS DATETIME))/" & cantidad & " * " & porc & " /100)," & canDecimales & "),18," & canDecimales & ")) " & "ELSE LTRIM(STR(MAX(PR.PRECIOVENTA) + " & "(MAX(PR.PRECIOVENTA) * " & porc & "/100),18," & canDecimales & ")) END ", "Precio " & StrConv(Label21.Text.Trim, VbStrConv.ProperCase) & "", "", "", "", "", "", "")

        If Campo_clave_tablas <> 0 Then
            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas
        End If


    End Sub


    Public Sub buscar_producto()
        Dim Buscar As New BuscarCodigo
        Dim Funcion As New Funcion.Funcion
        Campo_clave_tablas = 0
        Principal.CodigoBus = "P.CODPRODUCTO"
        Principal.DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - ' " & " + RTRIM(L.DESLINEA)"
        Principal.NumCodigoBus = "P.CODIGOBARRA"
        Principal.NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        Buscar.sentencia_where = "P.CODEMPRESA = "
        Buscar.Text = "Producto"
        Buscar.ShowDialog()
        If Buscar.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim resultado As parametros = Buscar.ResultadoBusqueda
            Campo_clave_tablas = resultado.CodBuscar
        End If
        Buscar.Dispose()
    End Sub
    Public Sub BuscarPresupuestoXNumero()
        Buscar_Tabla_Ultimo("PRESUPUESTOVENTAS", "(RTRIM(NUMPRESUPUESTO) + ' - ' + CASE MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)", "CODPRESUPUESTO", "CONVERT(VARCHAR(10), FECHAPRESUPUESTO, 103)", "Presupuesto", "ESTADO <>  5 AND TIPOPRECIO = " & tipoPrecio & " AND tipoventaneta=0 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
            CargarDatos = True
            CargarDetalle()
        End If
    End Sub

    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim Buscar As New BuscarCodigo
        Dim Funcion As New Funcion.Funcion
        Campo_clave_tablas = 0
        Principal.CodigoBus = nombre_campo_codigo
        Principal.DescripcionBus = campo_para_busqueda
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.NombretablaBus = nombre_tabla
        Campo_clave_tablas = "0"
        Buscar.Text = nombre_tabla
        Buscar.ShowDialog()
        If Buscar.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim resultado As parametros = Buscar.ResultadoBusqueda
            Campo_clave_tablas = resultado.CodBuscar
        End If
        Buscar.Dispose()
    End Sub

    Public Sub SugerirPrecio(ByVal codigo As Long)
        Dim ds As DataSet
        ds = sentPresupuestoVenta.Producto_Precio(codigo, Principal.EmpCodigo)
        detPrecio = ds.Tables("Table")
        Dim i, j As Integer
        Dim codTipoCliente As Long
        Dim precio As Decimal = 0
        Dim precio2 As Decimal
        Dim Cotizacion, tc As Decimal
        Dim op As Integer = 1

        Do
            For i = 0 To detPrecio.Rows.Count - 1
                codTipoCliente = detPrecio.Rows(i)("codmoneda")
                DecimalPrecio(codTipoCliente)
                CotizacionMonedaPrecio(codTipoCliente)
                txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                precio2 = txtPrecio.Text
                Select Case op
                    Case 1
                        If detPrecio.Rows(i)("codtipocliente") = tipocliente And detPrecio.Rows(i)("codmoneda") = TextBox6.Tag And detPrecio.Rows(i)("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            precio = txtPrecio.Text
                            op = 5
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(i)("codtipocliente") = tipocliente And detPrecio.Rows(i)("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            precio = txtPrecio.Text
                            op = 5
                            Exit For
                        End If
                    Case 3
                        If detPrecio.Rows(i)("codtipocliente") = tipocliente And detPrecio.Rows(i)("codmoneda") = TextBox15.Tag Then
                            Cotizacion = TxtMoneda1.Text
                            tc = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste((precio2 * tc) / Cotizacion, canDecimales)
                            precio = txtPrecio.Text
                            op = 5
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(i)("codtipocliente") = tipocliente And detPrecio.Rows(i)("codmoneda") = TextBox16.Tag Then
                            Cotizacion = TxtMoneda1.Text
                            tc = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste((precio2 * tc) / Cotizacion, canDecimales)
                            precio = txtPrecio.Text
                            op = 5
                            Exit For
                        End If
                    Case 5
                        If detPrecio.Rows(i)("codtipocliente") = tipocliente Then
                            Cotizacion = TxtMoneda1.Text
                            tc = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste((precio2 * tc) / Cotizacion, canDecimales)
                            precio = txtPrecio.Text
                            op = 5
                        End If
                End Select
            Next
            op = op + 1
        Loop While op <= 5
        TxtMoneda4.Text = precio
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
    End Sub
    Private Sub saldoclienteSoloFacturayPagare()
        totalsaldo = 0
        dr = SentSaldoCliente.SaldoFactura(TextBox2.Tag, Principal.EmpCodigo)
        While dr.Read
            totalsaldo = totalsaldo + (dr("saldo") * dr("cotizacion1"))
        End While
        dr.Close()
        dr = SentSaldoCliente.SaldoPagare(TextBox2.Tag, Principal.EmpCodigo)
        While dr.Read
            totalsaldo = totalsaldo + (dr("saldo") * dr("cotizacion1"))
        End While
        dr.Close()
    End Sub
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim car As Short = Asc(e.KeyChar)
        Dim T As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " " & "*"
        If InStr(T, Chr(car)) = 0 Then
            car = 0
        End If
        If car = 13 Then
            TextBox3.Focus()
        End If
        If car = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox17.Tag = Campo_clave_tablas
                TextBox17.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            car = 0
        End If
        If car = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown

        Select Case e.KeyCode()
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select


    End Sub

    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated

        If cmdGrabar.Enabled = True Then

            If TextBox17.Text.Length = 0 Then
                Exit Sub
            End If
            Label31.Text = ""
            TextBox17.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, Principal.EmpCodigo, True)
            If TextBox17.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox17.Focus()
                Exit Sub
            Else
                Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, Principal.EmpCodigo, True)
            End If

        End If

    End Sub


End Class
End Namespace
