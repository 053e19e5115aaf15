Namespace Stock
Partial Public Class DevolucionTORVELIX
    Inherits System.Windows.Forms.Form

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                Me.TextBox13.Focus()
            Case 42
                MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    Me.TextBox3.Tag = MdBuscador.Campo_clave_tablas
                    Me.TextBox3.Text = MdBuscador.Campo_numero_tablas
                    Me.Label20.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Select Case Asc(e.KeyChar)
            Case 13
                Me.Fecha1.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                Me.TextBox20.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Select Case Asc(e.KeyChar)
            Case 42
                MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    Me.TextBox6.Tag = MdBuscador.Campo_clave_tablas
                    Me.TextBox6.Text = MdBuscador.Campo_numero_tablas
                    Me.Label21.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            Case 13
                Me.TextBox8.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                Me.TxtMoneda2.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub


    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                Me.TextBox9.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Select Case Asc(e.KeyChar)
            Case 42
                If cmdGrabar.Enabled = True Then
                    BuscarProductos()
                End If
                e.Handled = True
            Case 13
                Me.TxtMoneda3.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox7.Focus()
            Case Windows.Forms.Keys.Down
                Me.TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                Me.TxtMoneda3.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox9.Focus()
            Case Windows.Forms.Keys.Down
                Me.TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                Me.TxtMoneda4.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox9.Focus()
            Case Windows.Forms.Keys.Down
                Me.TxtMoneda4.Focus()
        End Select
    End Sub

    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                Me.txtFocus.Text = "linea"
                Me.txtFocus.Focus()
            Case 0
                e.Handled = True
        End Select

    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TxtMoneda3.Focus()
            Case Windows.Forms.Keys.Down
                Me.TxtMoneda5.Focus()
        End Select
    End Sub

    Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                Me.TxtMoneda6.Focus()
            Case 0
                e.Handled = True
        End Select

    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                Me.txtFocus.Text = "linea"
                Me.txtFocus.Focus()
            Case 0
                e.Handled = True
        End Select

    End Sub

    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TxtMoneda5.Focus()
            Case Windows.Forms.Keys.Down
                Me.TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensajes(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox2, Me.Label19, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "NUMCLIENTE", EmpCodigo))
        If Me.cmdGrabar.Enabled = True Then
            If TextBox2.Text.Length > 0 Then
                If Not (Me.TextBox2.Tag = 0) Then
                    tipoCliente = funcion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", Me.TextBox2.Text.Trim, EmpCodigo)
                    ClienteExento = funcion.Descripcion_Tabla("CLIENTEEXENTO", "CLIENTES", "NUMCLIENTE", Me.TextBox2.Text.Trim, EmpCodigo)
                    Me.TextBox13.Text = ""
                    Me.Label29.Text = ""
                    Me.TextBox13.Tag = funcion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", Me.TextBox2.Text, EmpCodigo)
                    If Me.TextBox13.Tag = 0 Then
                        Mensajes("El cliente no tiene cargado un Vendedor...")
                    Else
                        Me.TextBox13.Text = funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", Me.TextBox13.Tag, EmpCodigo)
                        Me.Label29.Text = funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", Me.TextBox13.Text, EmpCodigo)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensajes(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox3, Me.Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        If cmdGrabar.Enabled = True And TextBox3.ReadOnly = False Then
            If Not (Me.TextBox3.Tag = 0) Then
                nomImpresora = ""
                Try
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox11.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", _
                                IpMaquina, EmpCodigo)
                Catch
                    Mensajes("A ocurrido un error con el nombre de impresora y el último número de comprobante")
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox4.Text = "" 'lo anulo proque si existe esa impresora y tiene datos es que ya fue cargada una vez... y se duplica el número
                Finally
                    If nomImpresora = "" Or nomImpresora = "0" Then
                        Mensajes("Esta maquina no tiene definida una impresora válida")
                    Else
                        'valido que la impresora seleccionada exista... en el pc..
                        Dim pd As New Printing.PrintDocument()
                        pd.PrinterSettings.PrinterName = nomImpresora
                        If Not pd.PrinterSettings.IsValid Then
                            Mensajes("La impresora especificada no es válida")
                            nomImpresora = ""
                        End If
                        pd.Dispose()
                    End If
                End Try
            Else 'NO ES IMPRIMIBLE
                nomImpresora = ""
                Me.TextBox4.Text = "" 'borro el número por ser maq fiscal
            End If
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If cmdGrabar.Enabled = True Then 'no tiene en cuenta el tipo de moneda
            If Me.TextBox4.Text <> "" Then
                If (funcion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", Me.Label61.Text.Trim, EmpCodigo & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " ")) > 0 Then
                    Mensajes("Número de Comprobante ya Existe.!!!")
                    Me.TextBox4.Text = ""
                    Me.TextBox4.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If cmdGrabar.Enabled = True Then
            If Me.TextBox6.Text.Trim.Length > 0 Then
                Me.TextBox6.Tag = funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox6.Text, EmpCodigo)
                If Me.TextBox6.Tag = 0 Then
                    Mensajes("Codigo no existe...Verifique!!!")
                    Me.TextBox6.Focus()
                Else
                    Me.Label21.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox6.Text, EmpCodigo)
                    MonedaCotizacion()
                End If
            Else
                MonedaPredeterminada()
            End If
        End If
    End Sub

    Public Function SugerirPrecio(ByVal CodProducto As Long, ByVal CodSucursal As Long, ByVal CodPrioridad As Long) As Decimal

        Dim fila As Integer
        Dim i As Integer
        Dim moneda As Long
        Dim PrecioTexto As Decimal
        Dim Cotizacion1 As Decimal
        Dim Cotizacion2 As Decimal
        Dim Precio As Decimal

        detPrecio = sentVentas.PreciosProducto(CodProducto, EmpCodigo)

        fila = 0
        Precio = 0.0

        For i = 1 To 6
            For fila = 0 To detPrecio.Rows.Count - 1
                moneda = detPrecio.Rows(fila).Item("CODMONEDA")
                DecimalPrecio(moneda)
                CotizacionMonedaPrecio(moneda)

                txtPrecio.Text = detPrecio.Rows(fila).Item("PRECIOVENTA")
                txtPrecio.TextoSQL(txtPrecio.Text)
                PrecioTexto = txtPrecio.Text
                RetornarPrioridad = 0

                Select Case i
                    Case 1 'prioridad/moneda
                        If detPrecio.Rows(fila).Item("CODTIPOCLIENTE") = Val(tipoCliente) And detPrecio.Rows(fila).Item("CODMONEDA") = Me.TextBox6.Tag And detPrecio.Rows(fila).Item("CODPRIORIDAD") = CodPrioridad Then
                            txtPrecio.Text = detPrecio.Rows(fila).Item("PRECIOVENTA")
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            Precio = txtPrecio.Text
                            RetornarPrioridad = CInt(detPrecio.Rows(fila).Item("CODPRIORIDAD"))
                            i = 6
                            Exit For
                        End If
                    Case 2 'prioridad/moneda2
                        If detPrecio.Rows(fila).Item("CODTIPOCLIENTE") = Val(tipoCliente) And detPrecio.Rows(fila).Item("CODPRIORIDAD") = CodPrioridad And TxtMoneda1.Text.Trim.Length > 0 Then
                            txtPrecio.Text = detPrecio.Rows(fila).Item("PRECIOVENTA")
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            Cotizacion1 = TxtMoneda1.Text
                            Cotizacion2 = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round((PrecioTexto * Cotizacion2) / Cotizacion1, Candecimales)
                            Precio = txtPrecio.Text
                            RetornarPrioridad = CInt(detPrecio.Rows(fila).Item("CODPRIORIDAD"))
                            i = 6
                            Exit For
                        End If
                    Case 3 'sin prioridad sin moneda
                        If detPrecio.Rows(fila).Item("CODTIPOCLIENTE") = Val(tipoCliente) And detPrecio.Rows(fila).Item("CODMONEDA") = Me.TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(fila).Item("PRECIOVENTA")
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            Precio = txtPrecio.Text
                            RetornarPrioridad = CInt(detPrecio.Rows(fila).Item("CODPRIORIDAD"))
                            i = 6
                            Exit For
                        End If
                    Case 4 'sin prioridad/moneda2
                        If detPrecio.Rows(fila).Item("CODTIPOCLIENTE") = Val(tipoCliente) And detPrecio.Rows(fila).Item("CODMONEDA") = Me.TextBox15.Tag And TxtMoneda1.Text.Trim.Length > 0 Then
                            Cotizacion1 = TxtMoneda1.Text
                            Cotizacion2 = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round((PrecioTexto * Cotizacion2) / Cotizacion1, Candecimales)
                            Precio = txtPrecio.Text
                            RetornarPrioridad = CInt(detPrecio.Rows(fila).Item("CODPRIORIDAD"))
                            i = 6
                            Exit For
                        End If
                    Case 5 'sin prioridad/moneda3
                        If detPrecio.Rows(fila).Item("CODTIPOCLIENTE") = Val(tipoCliente) And detPrecio.Rows(fila).Item("CODMONEDA") = Me.TextBox16.Tag And TxtMoneda1.Text.Trim.Length > 0 Then
                            Cotizacion1 = TxtMoneda1.Text
                            Cotizacion2 = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round((PrecioTexto * Cotizacion2) / Cotizacion1, Candecimales)
                            Precio = txtPrecio.Text
                            RetornarPrioridad = CInt(detPrecio.Rows(fila).Item("CODPRIORIDAD"))
                            i = 6
                            Exit For
                        End If
                    Case Else
                        If detPrecio.Rows(fila).Item("CODTIPOCLIENTE") = Val(tipoCliente) And TxtMoneda1.Text.Trim.Length > 0 Then
                            Cotizacion1 = TxtMoneda1.Text
                            Cotizacion2 = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round((PrecioTexto * Cotizacion2) / Cotizacion1, Candecimales)
                            Precio = txtPrecio.Text
                            RetornarPrioridad = CInt(detPrecio.Rows(fila).Item("CODPRIORIDAD"))
                            i = 6
                            Exit For
                        End If
                End Select
            Next
        Next


        SugerirPrecio = Precio

    End Function

    Private Sub MonedaPredeterminada()

        Try
            Dim buscar_moneda As New DataSet
            buscar_moneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            Me.TextBox6.DataBindings.Clear()
            Me.Label21.DataBindings.Clear()
            Me.Label21.DataBindings.Add(New Binding("Text", buscar_moneda, "Table.DESMONEDA"))
            Me.TextBox6.DataBindings.Add(New Binding("Text", buscar_moneda, "Table.NUMMONEDA"))
            Me.TextBox6.DataBindings.Add(New Binding("Tag", buscar_moneda, "Table.CODMONEDA"))
            MonedaCotizacion()
        Catch
            Me.TextBox6.Tag = 0
            Me.TextBox6.Text = ""
            Me.Label21.Text = ""
        Finally

        End Try
    End Sub

    Private Sub MonedaCotizacion()
        Try
            Dim buscar_cotizacion As New DataSet
            DecimalMoneda()
            buscar_cotizacion = (funcion.Moneda_Cotizacion(EmpCodigo, Me.TextBox6.Tag, Me.Fecha1.FechaCadena))

            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda2.DataBindings.Clear()
            Me.TextBox15.DataBindings.Clear()
            Me.TextBox16.DataBindings.Clear()

            Me.rbCotizacion2Venta.DataBindings.Clear()
            Me.rbCotizacion1Compra.DataBindings.Clear()
            Me.rbCotizacion1Venta.DataBindings.Clear()
            Me.rbCotizacion2Compra.DataBindings.Clear()
            Me.rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", buscar_cotizacion, "Table.Cotizacion1Venta"))
            Me.rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", buscar_cotizacion, "Table.Cotizacion1Compra"))
            Me.rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", buscar_cotizacion, "Table.Cotizacion2Venta"))
            Me.rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", buscar_cotizacion, "Table.Cotizacion2Compra"))

            Me.rbCotizacion1Venta.Checked = True
            Me.TxtMoneda1.Text = Me.rbCotizacion1Venta.Tag
            Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)

            Me.rbCotizacion2Venta.Checked = True
            Me.TxtMoneda2.Text = Me.rbCotizacion2Venta.Tag
            Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)

            Me.TextBox15.DataBindings.Add(New Binding("Tag", buscar_cotizacion, "Table.MONEDA1"))
            Me.TextBox16.DataBindings.Add(New Binding("Tag", buscar_cotizacion, "Table.MONEDA2"))
        Catch
            Me.TxtMoneda1.TextoSQL("")
            Me.TxtMoneda2.TextoSQL("")
        Finally
            If Me.TxtMoneda1.Text.Length = 0 Or Me.TxtMoneda2.Text.Length = 0 Then
                Mensajes("No existe una cotización cargada para la fecha " + Me.Fecha1.FechaCadena + " , por favor ingrese una")
            End If
        End Try
    End Sub

End Class
End Namespace
