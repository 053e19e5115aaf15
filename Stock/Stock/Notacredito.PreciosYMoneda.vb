Namespace stock
Partial Public Class NotaCredito
    Inherits System.Windows.Forms.Form

    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label19, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "NUMCLIENTE", EmpCodigo))
        If cmdGrabar.Enabled Then
            If Not TextBox2.Tag = 0 Then
                tipoCliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo) 'codigo del tipo de cliente
                If tipoCliente = 1 Then
                    MonedaPredeterminadaMayorista()
                ElseIf tipoCliente = 2 Then
                    MonedaPredeterminadaDetalle()
                End If
            End If
        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        If cmdGrabar.Enabled Then
            If Not TextBox3.Text = "" Then
                'Electronico
                Dim ELECTRONICO As Short = sentFuncion.ExecuteScalar("SELECT ISNULL(ELECTRONICO,0) FROM TIPOCOMPROBANTE WHERE CODEMPRESA = " & EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & "")
                If ELECTRONICO = 0 Then
                    Mensaje("Esta Maquina SOLO puede utilizar comprobantes ELECTRONICOS")
                    TextBox3.Text = ""
                    TextBox4.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                    Exit Sub
                End If
                numCompro = sentFuncion.ExecuteScalar("SELECT MAX(TC.NUMTIPOCOMPRO) FROM DETPC D " _
                        & "INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE " _
                        & "WHERE CODSUCURSAL= " & TextBox11.Tag _
                        & "AND IP = '" & IpMaquina & "' " _
                        & "AND D.CODEMPRESA = " & EmpCodigo & " AND TC.NCREDITO = 1")
                codCompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numCompro, EmpCodigo)
                If codCompro = 0 Then
                    Mensaje("No existe el tipo de comprobante " & TextBox3.Text & " para la secuencia!!!")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    TextBox3.Focus()
                    Exit Sub
                End If
                nomImpresora = ""
                NroTimbrado = ""
                Try
                    dr = sentdetpc.Ultimo(codCompro, IpMaquina, EmpCodigo, TextBox11.Tag)
                    Try
                        Do While dr.Read
                            numero = dr.Item("ULTIMO") + 1
                            nomImpresora = dr.Item("IMPRESORA")
                            NroTimbrado = dr.Item("NROTIMBRADO")
                            serie = dr.Item("SERIE")
                            inicioValidezTimbrado = dr.Item("INICIOVALIDEZTIMBRADO")
                            TextBox4.Text = numero
                        Loop
                    Catch
                        Mensaje("Hubo un error al intentar recuperar el último número de comprobante")
                    Finally
                        dr.Close()
                    End Try

                Catch

                End Try
                If inicioValidezTimbrado = "" Then
                    Mensaje("El comprobante no cuenta con una fecha de Inicio de Validez")
                    TextBox3.Focus()
                    Exit Sub
                End If
                If NroTimbrado = "" Then
                    Mensaje("El comprobante no cuenta con TIMBRADO definido")
                    TextBox3.Focus()
                    Exit Sub
                End If
                TextBox4.Text = IpMaquinaSuc & PuntoExpedicion & TextBox4.Text.PadLeft(7, "0")
                If TextBox4.Text = "" Then
                    Mensaje("Debe crear el tipo de comprobante " & numCompro & " en la Maquina " & IpMaquina & " !!!")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                End If
                If Not TextBox5.Text.Trim = "" Then
                    If CDate(TextBox5.Text.Trim) < CDate(inicioValidezTimbrado) And Not inicioValidezTimbrado = "" Then
                        If CDate(TextBox5.Text.Trim) > CDate(inicioValidezTimbrado) And Not inicioValidezTimbrado = "" Then
                            MsgBox("La fecha de este comprobante es MENOR a su fecha de inicio de validez, " & vbCrLf & " favor verificar el mismo", MsgBoxStyle.Critical, "ATENCIÓN")
                            TextBox4.Text = ""
                            TextBox3.Focus()
                            Exit Sub
                        End If
                    End If
                End If
                If TextBox4.Text = "" Then
                    Mensaje("Este comprobante no tiene un rango de numero asignado")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                Else
                    NroTimbrado = sentFuncion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODSUCURSAL = " & SucCodigo & " And CODCOMPROBANTE = " & TextBox3.Tag & " And IP ", IpMaquina, EmpCodigo)
                End If
            End If
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If cmdGrabar.Enabled Then
            If Not TextBox4.Text = "" Then
                Dim existeNota As Long
                existeNota = sentFuncion.Validar_Tabla("CODDEVOLUCION", "DEVOLUCION", "NUMDEVOLUCION", TextBox4.Text, EmpCodigo & " And CODCOMPROBANTE = " & TextBox3.Tag & " And NROTIMBRADO = '" & NroTimbrado & "' ")
                If existeNota > 0 Then
                    Mensaje("Número de Comprobante ya Existe.!!!")
                    TextBox4.Text = ""
                    TextBox4.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If cmdGrabar.Enabled Then
            Label21.Text = ""
            TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
            If TextBox6.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox6.Focus()
            Else
                Dim literal As String = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
                Label21.Text = literal
                DecimalMoneda()
                DecimalCotizacion()
                'MONEDA O COTIZACION
                MonedaCotizacion()
            End If
        End If
    End Sub

    Public Sub SugerirPrecio(ByVal codigo As Long)
        Dim codmoneda As Long
        Dim precio As Decimal = 0
        Dim dsDParametros As DataSet
        Dim precioVenta As Decimal
        Dim ConteoDestajo As Int32 = 1
        Dim oprioridad As String = "OFE"
        Dim oferta As Long = 0
        oferta = sentFuncion.Validar_Tabla("OFERTA", "PRODUCTOS", "CODPRODUCTO", codigo, EmpCodigo)
        If oferta = 1 Then
            tipoCliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", oprioridad, EmpCodigo) 'codigo del tipo de cliente
        Else
            tipoCliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo) 'codigo del tipo de cliente
        End If
        dsDParametros = sentNotaCredito.Producto_Precio(codigo, EmpCodigo, SucCodigo, tipoCliente) 'CARGA DE TABLA DETE PRECIO POR PRODUCTO
        detPrecio = dsDParametros.Tables("Table")
        precio = 0
        Do
            For i As Integer = 0 To detPrecio.Rows.Count - 1
                codmoneda = detPrecio.Rows(i).Item("codmoneda")
                'LLAMADA
                DecimalPrecio(codmoneda)
                CotizacionMonedaPrecio(codmoneda)
                txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                txtPrecio.TextoSQL(txtPrecio.Text)
                precioVenta = txtPrecio.Text
                Select Case ConteoDestajo
                    Case 1
                        If detPrecio.Rows(i).Item("codtipocliente") = tipoCliente And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag And detPrecio.Rows(i).Item("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            precio = txtPrecio.Text
                            ConteoDestajo = 6
                        End If
                    Case 2
                        If detPrecio.Rows(i).Item("codtipocliente") = tipoCliente And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            precio = txtPrecio.Text
                            ConteoDestajo = 6
                        End If
                    Case 3
                        If detPrecio.Rows(i).Item("codtipocliente") = tipoCliente And detPrecio.Rows(i).Item("codmoneda") = TextBox15.Tag Then
                            Dim cotizacionMoneda As Decimal = TxtMoneda1.Text
                            Dim cotizacionPrecio As Decimal = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round(precioVenta * cotizacionPrecio / cotizacionMoneda, candecimales)
                            precio = txtPrecio.Text
                            ConteoDestajo = 6
                        End If
                    Case 4
                        If detPrecio.Rows(i).Item("codtipocliente") = tipoCliente And detPrecio.Rows(i).Item("codmoneda") = TextBox16.Tag Then
                            Dim cotizacionMoneda As Decimal = TxtMoneda1.Text
                            Dim cotizacionPrecio As Decimal = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round((precioVenta * cotizacionPrecio) / cotizacionMoneda, candecimales)
                            precio = txtPrecio.Text
                            ConteoDestajo = 6
                        End If
                    Case 5
                        If detPrecio.Rows(i).Item("codtipocliente") = tipoCliente Then
                            Dim cotizacionMoneda As Decimal = TxtMoneda1.Text
                            Dim cotizacionPrecio As Decimal = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round(precioVenta * cotizacionPrecio / cotizacionMoneda, candecimales)
                            precio = txtPrecio.Text
                            ConteoDestajo = 6
                        End If
                End Select
            Next
            ConteoDestajo = ConteoDestajo + 1
        Loop While ConteoDestajo <= 5
        TxtMoneda4.Text = precio
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)

    End Sub

    Private Sub MonedaPredeterminadaDetalle()
        Try
            Dim ds As New DataSet
            'moneda predeterminada x cliente
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")

            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))

            codmoneda = TextBox6.Tag
            DecimalCotizacion()
            DecimalMoneda()
            'MONEDA O COTIZACION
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
            'LA MONEDA ES EN DOLARES
            TextBox6.Text = "DL"
            TextBox6.Tag = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo)
            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo)
            codmoneda = TextBox6.Tag
            DecimalCotizacion()
            DecimalMoneda()
            'MONEDA O COTIZACION
            MonedaCotizacion()
        Catch
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally
        End Try
    End Sub

    Private Sub MonedaCotizacion()
        Try
            Dim dsCotizacion As New DataSet
            dsCotizacion = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, TextBox5.Text)
            'TOTALES
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()

            'COTIZACION MONEDA
            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", dsCotizacion, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", dsCotizacion, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", dsCotizacion, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", dsCotizacion, "Table.Cotizacion2Compra"))

            'COTIZACION DEL DOLAR
            rbCotizacion1Venta.Checked = True
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)

            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)

            'COTIZACION DEL REAL
            rbCotizacion2Venta.Checked = True
            TextBox15.DataBindings.Add(New Binding("Tag", dsCotizacion, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", dsCotizacion, "Table.MONEDA2"))

        Catch
            TxtMoneda1.TextoSQL("")
            TxtMoneda2.TextoSQL("")
            TextBox15.Tag = 0
            TextBox16.Tag = 0
        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub

    'Cotizacion de la moneda principal de cada precio
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim dsCotizacion As New DataSet
        dsCotizacion = sentFuncion.Moneda_Cotizacion(EmpCodigo, moneda, TextBox5.Text)
        'TOTALES
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", dsCotizacion, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)

    End Sub

    Public Sub CotizacionMonedaProducto()
        Dim dsCotizacion As New DataSet
        dsCotizacion = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, TextBox5.Text)
        'TOTALES
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", dsCotizacion, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)

    End Sub

    Public Sub DecimalMoneda()
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
        If decimales = 0 Then
            candecimales = 0
        Else
            candecimales = CANDECIMALESIMPORTE
        End If
        TxtMoneda4.TxtMonedaDecimales = candecimales
        TxtMoneda5.TxtMonedaDecimales = candecimales
        TxtMoneda6.TxtMonedaDecimales = candecimales
        TxtMoneda7.TxtMonedaDecimales = candecimales
        TxtMoneda8.TxtMonedaDecimales = candecimales
        TxtMoneda9.TxtMonedaDecimales = candecimales
        TxtMoneda10.TxtMonedaDecimales = candecimales
        TxtMoneda11.TxtMonedaDecimales = candecimales
        TxtMoneda12.TxtMonedaDecimales = candecimales
        TxtMonedaTemp.TxtMonedaDecimales = candecimales
        TxtMonedaTemp2.TxtMonedaDecimales = candecimales
        TxtMonedaTemp3.TxtMonedaDecimales = candecimales
        txtPrecio.TxtMonedaDecimales = candecimales
    End Sub

    Public Sub DecimalCotizacion()
        'COTIZACION USADA
        If sentFuncion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        End If
    End Sub

    Public Sub DecimalCotizacionProducto()
        'COTIZACION USADA
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo) Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda27.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
            TxtMoneda27.TxtMonedaDecimales = 0
        End If
    End Sub

    Public Sub DecimalPrecio(ByVal moneda As Long)
        'COTIZACION USADA
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) Then
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda24.TxtMonedaDecimales = 0
        End If
    End Sub

End Class
End Namespace
