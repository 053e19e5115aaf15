Imports FnFE
Imports FacturacionElectronica
Namespace stock
Partial Public Class VentasPuntoCopia
    Inherits System.Windows.Forms.Form

    Private Sub TextBox6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox6.KeyPress
        Select Case Asc(e.KeyChar)
            Case 42 'MONEDA
                buscar_tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA")
                TextBox6.Tag = MdBuscador.Campo_clave_tablas
                TextBox6.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                e.Handled = True
            Case Keys.Enter
                txtCliente.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                TxtMoneda2.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtCotizacion2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                txtCliente.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox9.KeyPress
        Select Case Asc(e.KeyChar)
            Case 42
                If cmdGrabar.Enabled Then
                    MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA",
                                        "Buscar Producto", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ",
                                        "", "", "", "", "", "", "", "", "", "")
                    If Not MdBuscador.Campo_clave_tablas = 0 Then
                        TextBox9.Tag = MdBuscador.Campo_clave_tablas
                        TextBox9.Text = MdBuscador.Campo_numero_tablas
                    End If
                End If
                e.Handled = True
            Case Keys.Enter
                txtFocus.Text = "linea"
                txtFocus.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox10.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                TxtMoneda3.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                If TxtMoneda4.Text = "0" Then
                    TxtMoneda32.Focus()
                Else
                    If Libera = 1 Then
                        TxtMoneda4.Focus()
                        Libera = 0
                    Else
                        txtFocus.Text = "linea"
                        txtFocus.Focus()
                    End If
                End If
            Case 0
                e.Handled = True
        End Select
    End Sub
    Private Sub txtmoneda3_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub

    Private Sub txtmoneda4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                TxtMoneda5.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub
    Private Sub txtmoneda4_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select
    End Sub

    Private Sub txtmoneda5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                TxtMoneda6.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub txtmoneda6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                txtFocus.Text = "linea"
                txtFocus.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub
    Private Sub txtmoneda6_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox2_Validated(sender As Object, e As EventArgs) Handles txtCliente.Validated
        If cmdGrabar.Enabled Then
            If txtCliente.Text <> "" Then
                txtCliente.Tag = sentFuncion.validar_tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", txtCliente.Text.Trim, Principal.EmpCodigo)
                If txtCliente.Tag = 0 Then
                    CargarCliente()
                Else
                    Dim dt As New DataTable()
                    Dim sql As String = ""
                    sql = "SELECT ISNULL(C.CODTIPOCLIENTE, 0) AS CODTIPOCLIENTE, ISNULL(C.LIMCREDITO,0) AS LIMCREDITO, ISNULL(C.DIASVENCIMIENTO,0) AS DIASVENCIMIENTO, ISNULL(RTRIM(C.DIRENVIO), '') AS DIRENVIO,
ISNULL(C.CODVENDEDOR, 0) AS CODVENDEDOR, ISNULL(RTRIM(V.NUMVENDEDOR), '') AS NUMVENDEDOR,
ISNULL(RTRIM(V.DESVENDEDOR), '') AS DESVENDEDOR, ISNULL(C.RUC, '') AS RUC, ISNULL(C.CODIDENTIFICACION, 0) AS CODIDENTIFICACION, 
ISNULL(RTRIM(C.DIRECCION), '') AS DIRECCION
FROM CLIENTES C
LEFT JOIN VENDEDOR V ON C.CODVENDEDOR = V.CODVENDEDOR
WHERE C.NUMCLIENTE = '" + txtCliente.Text.Trim.Replace("'", "''") + "' AND C.CODEMPRESA = " & Principal.EmpCodigo

                    dt = sentFuncion.CargarDataTable(sql)
                    Me.tipocliente = dt.Rows(0).Item("CODTIPOCLIENTE")
                    Me.LimiteCredito = dt.Rows(0).Item("LIMCREDITO")
                    Me.diasVencimiento = dt.Rows(0).Item("DIASVENCIMIENTO")
                    TextBox18.Text = dt.Rows(0).Item("DIRECCION")
                    TextBox7.Tag = dt.Rows(0).Item("CODVENDEDOR")
                    TextBox7.Text = dt.Rows(0).Item("NUMVENDEDOR")
                    Me.Label29.Text = dt.Rows(0).Item("DESVENDEDOR")
                    dt.Dispose()
                    Me.minimafecha = "" 'Con esto me aseguro SIEMPRE que cambie de cliente se tome la nueva fecha
                    ValidarRUC(dt.Rows(0).Item("RUC"), dt.Rows(0).Item("CODIDENTIFICACION"))
                    Dim consultaRuc As New Ws
                    consultaRuc._consultaruc(txtCliente, cmdGrabar, WinPopup1, 0)

                    lblCliente.Text = sentFuncion.Descripcion_Tabla("rtrim(nombre) + ' ' + rtrim(apellido)", "CLIENTES", "CODCLIENTE", txtCliente.Tag, Principal.EmpCodigo)

                    If TextBox13.Text = 1 Then
                        If Not Me.minimafecha = "" Then
                            Dim diasdeatraso As Long = DateDiff(DateInterval.Day, CDate(Me.minimafecha), CDate(TextBox5.Text))
                            If diasdeatraso > VencimientoFactura Then
                                Mensaje("El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días!!!")
                            Else
                            End If
                        End If
                    End If
                End If

            Else
                txtCliente.Tag = "0"
                txtCliente.Text = ""
                lblCliente.Text = ""
            End If

            Dim ruccliente As String = sentFuncion.Descripcion_Tabla("LTRIM(RUC)", "CLIENTES", "NUMCLIENTE", txtCliente.Text, Principal.EmpCodigo)
            If ruccliente = "80031970-2" Then
                Label19.Visible = True
                txtOrdenCompra.Visible = True
            Else
                Label19.Visible = False
                txtOrdenCompra.Visible = False
            End If
        End If
        codCliente = txtCliente.Tag
        Me.Cliente = Label30.Text
    End Sub

    Private Sub ValidarRUC(ruc As String, codIdentificacion As Integer)
        ruc = ruc.Trim
        Dim digitoVerificador As String
        Dim DV As String
        If ruc <> "" And ruc.LastIndexOf("-") = -1 And codIdentificacion <> 16 Then
            Mensaje("El RUC cliente no posee un RUC válido, favor verificar!")
            CargarCliente()
        Else
            If ruc <> "" And ruc.LastIndexOf("-") > -1 And codIdentificacion <> 16 Then
                DV = Mid(ruc, ruc.LastIndexOf("-") + 2, 1)
                digitoVerificador = FuncionFE.getDV(ruc.Substring(0, ruc.LastIndexOf("-")))
                If DV <> digitoVerificador Then
                    Mensaje("El dígito verificador del RUC es incorrecto, favor verificar!")
                    CargarCliente()
                    Exit Sub
                End If
            End If
        End If
    End Sub

    Private Sub TextBox3_Validated(sender As Object, e As EventArgs) Handles TextBox3.Validated

        Dim mensajeValidacion As String = sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE",
                                                           "NUMTIPOCOMPRO", Principal.EmpCodigo)
        Mensaje(mensajeValidacion)

        If cmdGrabar.Enabled Then
            If TextBox3.Text <> "" Then

                Dim electronico As Short
                electronico = sentFuncion.ExecuteScalar("SELECT ISNULL(ELECTRONICO,0) FROM TIPOCOMPROBANTE WHERE CODEMPRESA = " & Principal.EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & "")
                If electronico = 0 Then
                    Mensaje("Esta Maquina SOLO puede utilizar comprobantes ELECTRONICOS")
                    TextBox3.Text = ""
                    TextBox4.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                    Exit Sub
                End If

                numcompro = sentFuncion.ExecuteScalar("SELECT MAX(TC.NUMTIPOCOMPRO) FROM DETPC D INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE" &
                " WHERE CODSUCURSAL= " & TextBox17.Tag & " AND IP = '" & Principal.IpMaquina & "' AND D.CODEMPRESA = " & Principal.EmpCodigo & " AND TC.VENTAS = 1 ")
                codcompro = sentFuncion.validar_tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numcompro, Principal.EmpCodigo)
                If codcompro = 0 Then
                    Mensaje("No existe el tipo de comprobante " & TextBox3.Text & " para la secuencia !!!")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    TextBox3.Focus()
                    Exit Sub
                End If
                If RadioButton1.Checked = True Then
                    TextBox13.Text = 0
                Else
                    TextBox13.Text = 1
                End If

                Principal.nomImpresora = ""
                NroTimbrado = ""
                Label69.Text = ""
                Label70.Text = "No Timbrado:"
                Try
                    dr = sentdetpc.Ultimo(codcompro, Principal.IpMaquina, Principal.EmpCodigo, TextBox17.Tag)
                    Try
                        While dr.Read
                            numero = CStr(dr("ultimo") + 1)
                            Principal.nomImpresora = dr("impresora")
                            NroTimbrado = dr("nrotimbrado")
                            Label69.Text = dr("nrotimbrado")
                            serie = dr("SERIE")
                            fechainciovalidez = dr("INICIOVALIDEZTIMBRADO")
                            TextBox4.Text = numero
                        End While
                    Catch
                    Finally
                        dr.Close()
                    End Try
                Catch
                End Try

                If fechainciovalidez = "" Then
                    Mensaje("El comprobante no cuenta con una fecha de Inicio")
                    TextBox3.Focus()
                    Exit Sub
                End If
                If NroTimbrado = "" Then
                    Mensaje("El comprobante no cuenta con TIMBRADO definido")
                    TextBox3.Focus()
                    Exit Sub
                End If

                Me.TextBox4.Text = Principal.IpMaquinaSuc & Principal.PuntoExpedicion & Me.TextBox4.Text.PadLeft(7, "0"c)

                If TextBox4.Text = "" Then
                    Mensaje("Debe crear el tipo de comprobante " & numcompro & " en la Maquina " & Principal.IpMaquina & " !!!")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                End If

                If CDate(TextBox5.Text.Trim) < CDate(fechainciovalidez) And Not fechainciovalidez = "" Then
                    If CDate(TextBox5.Text.Trim) > CDate(fechainciovalidez) And Not fechainciovalidez = "" Then
                        MsgBox("La fecha de este comprobante es MENOR a su fecha de inicio de validez, " & vbNewLine & " favor verificar el mismo", vbCritical, "ATENCIÓN")
                        TextBox4.Text = ""
                        TextBox3.Focus()
                        Exit Sub
                    End If
                End If
            End If
            GroupBox4.Enabled = False
        End If
    End Sub

    Private Sub TextBox4_Validated(sender As Object, e As EventArgs) Handles TextBox4.Validated
        If cmdGrabar.Enabled Then
            If TextBox4.Text <> "" Then
                Dim existe As Long
                Dim tipovta As Long = CLng(TextBox3.Tag)
                existe = sentFuncion.validar_tabla("codventa", "VentasPunto", "NUMVENTA", TextBox4.Text, Principal.EmpCodigo & " AND CODCOMPROBANTE = " & tipovta & " AND CODSUCURSAL = " & TextBox17.Tag & " AND NROTIMBRADO = '" & NroTimbrado & "' ")
                If existe > 0 Then
                    Mensaje("Número de Comprobante ya Existe.!!!")
                    TextBox4.Text = ""
                    TextBox4.Focus()
                End If
            Else
            End If
        End If
    End Sub

    Private Sub TextBox6_Validated(sender As Object, e As EventArgs) Handles TextBox6.Validated
        If cmdGrabar.Enabled Then
            Label21.Text = ""
            TextBox6.Tag = sentFuncion.validar_tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, Principal.EmpCodigo)
            If TextBox6.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox6.Focus()
                Exit Sub
            End If
            Dim Monedadescripcion As String
            Monedadescripcion = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, Principal.EmpCodigo)
            Label21.Text = Monedadescripcion
            DecimalMoneda()
            DecimalCotizacion()
            MonedaCotizacion()
        End If
    End Sub

    Private Sub MonedaPredeterminadaDetalle()
        Dim data As DataSet
        data = New DataSet
        Try
            data = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", data, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", data, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", data, "Table.CODMONEDA"))

            codmoneda = TextBox6.Tag
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()

        Catch
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally
        End Try
    End Sub

    Private Sub MonedaPredeterminadaMayorista()
        Try

            TextBox6.Text = "DL"
            TextBox6.Tag = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, Principal.EmpCodigo)
            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, Principal.EmpCodigo)

            codmoneda = TextBox6.Tag
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()

        Catch
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally
        End Try
    End Sub

    Private Sub MonedaCotizacion()
        Dim data As DataSet
        Try

            data = New DataSet
            data = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox6.Tag, TextBox5.Text)

            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()

            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()

            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", data, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", data, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", data, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", data, "Table.Cotizacion2Compra"))

            rbCotizacion1Venta.Checked = True
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)

            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

            TextBox15.DataBindings.Add(New Binding("Tag", data, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", data, "Table.MONEDA2"))

        Catch
        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub CotizacionMonedaPrecio(moneda As Long)
        Dim data As DataSet
        data = New DataSet
        data = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, moneda, TextBox5.Text)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", data, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub

    Public Sub CotizacionMonedaProducto()
        Dim data As DataSet
        data = New DataSet
        data = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox10.Tag, TextBox5.Text)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", data, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
End Class
End Namespace
