Imports WinPopup.WinPopup
Imports Funcion.Funcion
Imports SentInformes.SentInformes.TipoOper
Imports Reportes.Reportes
Imports sentLimiteCredito.SentLimiteCredito
Namespace Stock
Partial Public Class CompraCOPIAFennobex
    Inherits System.Windows.Forms.Form

    Private Sub Grabar()
        Dim formaPago As Integer
        'Verifica que se ingreso una fecha valida para los siguientes documentos
        If TextBox3.Text = "AUC" Then
            validez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOSACTIVOS", " CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND " & Val(TextBox4.Text) & " BETWEEN RANGO1 AND RANGO2 AND ACTIVO ", 1, Principal.EmpCodigo)
            If validez <> "0" Then
                Principal.FechaValidez = CDate(validez)
                HOY = CDate(Fecha1.Text)
                If CDate(Principal.FechaValidez) < HOY Then
                    Principal.Mensaje("El timbrado del comprobante ya vencio", Me.WinPopup1)
                    Fecha1.Focus()
                    Exit Sub
                End If
            Else
                Principal.Mensaje("El comprobante no tiene fecha de validez", Me.WinPopup1)
                TextBox3.Focus()
                Exit Sub

            End If
        End If
        If Principal.PERIODO1 <> "0" And Principal.PERIODO2 <> "0" Then
            FechaPeriodo1 = CDate(Principal.PERIODO1)
            FechaPeriodo2 = CDate(Principal.PERIODO2)
            FECHAVAL = CDate(Fecha1.Text)
            If FECHAVAL < FechaPeriodo1 Or FECHAVAL > FechaPeriodo2 Then
                Principal.Mensaje("La Fecha no se encuentra dentro del periodo establecido", Me.WinPopup1)
                Fecha1.Text = Now.ToShortDateString()
                Fecha1.Focus()
                Exit Sub
            End If
        Else
            Principal.Mensaje("No se cuenta con el periodo de validez de comprobantes", Me.WinPopup1)
            Exit Sub
        End If
        If TextBox8.Text = "" Then
            Principal.Mensaje("Ingrese una Sucursal", Me.WinPopup1)
            TextBox8.Focus()
        ElseIf TextBox2.Tag = 0 Then
            Principal.Mensaje("Ingrese un Proveedor", Me.WinPopup1)
            TextBox2.Focus()
        ElseIf TextBox3.Text = "" Then
            Principal.Mensaje("Ingrese un Tipo de Comprobante", Me.WinPopup1)
            TextBox3.Focus()
        ElseIf TextBox4.Text = "" Then
            Principal.Mensaje("Ingrese un Número de Comprobante", Me.WinPopup1)
            TextBox4.Focus()

        ElseIf Len(TextBox4.Text.Trim) < 13 And TextBox3.Text.Trim <> "EX" Then
            Principal.Mensaje("Cantidad de Digitos del Nro de Factura debe ser igual a 13..", Me.WinPopup1)
            TextBox4.Focus()
        ElseIf Fecha1.FechaCadena = "" Then
            Principal.Mensaje("Ingrese una fecha", Me.WinPopup1)
            Fecha1.Focus()


        ElseIf (TextBox6.Tag = 0) Then
            Principal.Mensaje("Ingrese una Moneda", Me.WinPopup1)
            TextBox6.Focus()
        ElseIf (TxtMoneda1.Text = "") Then
            Principal.Mensaje("Ingrese una Cotización", Me.WinPopup1)
            TxtMoneda1.Focus()
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Principal.Mensaje("La cotizacion no puede ser 0", Me.WinPopup1)
            TxtMoneda1.Focus()
        ElseIf (TxtMoneda2.Text = "") Then
            Principal.Mensaje("Ingrese una Cotizacion", Me.WinPopup1)
            TxtMoneda2.Focus()
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Principal.Mensaje("La cotizacion no puede ser 0", Me.WinPopup1)
            TxtMoneda2.Focus()
        ElseIf TextBox7.Text = "" Then
            Principal.Mensaje("Ingrese un Responsable", Me.WinPopup1)
            TextBox7.Focus()
        Else
            If RadioButton1.Checked = True Then
                formaPago = 0
                If detFormaPago.Rows.Count = 0 Then
                    Mensajes("Debe indicar la forma de pago antes de grabar")
                    Call cmdFormaPago_Click(Nothing, Nothing)
                    Exit Sub
                End If
                If Not TotalFormaPago() Then
                    Principal.Mensaje("El total de Forma de Pago ingresado no coincide con el total de la Factura", Me.WinPopup1)
                    cmdFormaPago.Focus()
                    Exit Sub
                End If
            Else
                Dim Total As Decimal, TotalPagare As Decimal
                formaPago = 1
                detFormaPago.Rows.Clear()
                dtTarjeta.Rows.Clear()
                dtNotaCredito.Rows.Clear()
                dtCheque.Rows.Clear()
                dtRetencion.Rows.Clear()

                If detPaganza.Rows.Count = 0 Then
                    Mensajes("Debe indicar la cantidad de cuotas antes de grabar")
                    Exit Sub
                End If
                MakeTotalesCobranza2()
                Total = CDec(TxtMoneda14.Text)
                'validar que el total del credito sea igual al total de la factura
                TotalPagare = CDec(TxtMoneda12.Text)
                If Total <> TotalPagare Then
                    Mensajes("El importe total del Crédito debe coincidir con el importe total del Comprobante")
                    RadioButton2.Focus()
                    Exit Sub
                End If

            End If
            If detCompra.Rows.Count = 0 Then
                Principal.Mensaje("El comprobante número " & TextBox4.Text.Trim & " no contiene lineas de Detalle ", Me.WinPopup1)
                TextBox9.Focus()
                Exit Sub
            End If
            'Verifica que si es Primer Articulo del detalle de Compra, Tarjeta de Prepago tenga detalle de los Codigos Generados
            Dim c As Long
            Dim x As Long
            For c = 0 To detCompra.Rows.Count - 1
                If detCompra.Rows.Item(c).Item("CodLinea") = CodLinea And detCompra.Rows.Item(c).Item("CodProducto") <> Principal.CARGAEXPRES Then
                    detTarjeta.DefaultView.RowFilter = "CodProducto = " & detCompra.Rows.Item(c).Item("CodProducto")
                    If detTarjeta.DefaultView.Count = 0 Then
                        Principal.Mensaje("El Producto " & detCompra.Rows.Item(c).Item("Descripcion") & " es de la Linea Tarjeta y no Tiene Detalle de TPY generado..", Me.WinPopup1)
                        detTarjeta.DefaultView.RowFilter = ""
                        dgDetalle.Select(c)
                        Exit Sub
                    Else
                        detTarjeta.DefaultView.RowFilter = ""
                    End If
                End If
            Next
            For c = 0 To detCompra.Rows.Count - 1
                If detCompra.Rows.Item(c).Item("CodLinea") = CodLineaDsn Then
                    detDsn.DefaultView.RowFilter = "CodProducto = " & detCompra.Rows.Item(c).Item("CodProducto")
                    If detDsn.DefaultView.Count = 0 Then
                        Principal.Mensaje("El Producto " & detCompra.Rows.Item(c).Item("Descripcion") & " es de la Linea Aparatos y no Tiene Detalle de ESN generado..", Me.WinPopup1)
                        detDsn.DefaultView.RowFilter = ""
                        dgDetalle.Select(c)
                        Exit Sub
                    Else
                        detDsn.DefaultView.RowFilter = ""
                    End If
                End If
            Next
            'Verifica que si es Primer Articulo del detalle de Compra, Simcard tenga detalle de los Números
            For c = 0 To detCompra.Rows.Count - 1
                If detCompra.Rows.Item(c).Item("CodLinea") = CodLineaSimCard Then
                    detSimcard.DefaultView.RowFilter = "CodProducto = " & detCompra.Rows.Item(c).Item("CodProducto")
                    If detSimcard.DefaultView.Count = 0 Then

                        Principal.Mensaje("El Producto " & detCompra.Rows.Item(c).Item("Descripcion") & " es de la Linea SIMCARD y no Tiene Detalle de Números", Me.WinPopup1)
                        dgDetalle.Select(c)
                        detSimcard.DefaultView.RowFilter = ""
                        Exit Sub
                    Else
                        detSimcard.DefaultView.RowFilter = ""
                    End If
                End If
            Next

            Dim cantidad As Decimal = 0
            For c = 0 To detCompra.Rows.Count - 1
                cantidad = 0
                If detCompra.Rows.Item(c).Item("CodLinea") = CodLinea And detCompra.Rows.Item(c).Item("CodProducto") <> Principal.CARGAEXPRES Then
                    For x = 0 To detTarjeta.Rows.Count - 1
                        If detTarjeta.Rows(x).Item("CodProducto") = detCompra.Rows(c).Item("CodProducto") Then
                            cantidad += detTarjeta.Rows(x).Item("Cantidad")

                        End If
                    Next
                    If IsDBNull(cantidad) = True Then
                        cantidad = 0
                    End If
                    If cantidad <> detCompra.Rows.Item(c).Item("Cantidad") Then
                        Principal.Mensaje("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de Compra...", Me.WinPopup1)
                        dgDetalle.Select(c)
                        Exit Sub
                    End If
                End If
            Next

            For c = 0 To detCompra.Rows.Count - 1
                cantidad = 0
                If detCompra.Rows.Item(c).Item("CodLinea") = CodLineaDsn Then

                    detDsn.DefaultView.RowFilter = " CodProducto = " & detCompra.Rows.Item(c).Item("CodProducto")
                    If detDsn.DefaultView.Count <> detCompra.Rows.Item(c).Item("Cantidad") Then
                        Principal.Mensaje("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de Compra...", Me.WinPopup1)
                        dgDetalle.Select(c)
                        detDsn.DefaultView.RowFilter = ""
                        Exit Sub
                    End If
                    detDsn.DefaultView.RowFilter = ""
                End If
            Next
            'controlar la cantidad de simcard y los numeros ingresados

            For c = 0 To detCompra.Rows.Count - 1
                cantidad = 0
                If detCompra.Rows.Item(c).Item("CodLinea") = CodLineaSimCard Then

                    detSimcard.DefaultView.RowFilter = " CodProducto = " & detCompra.Rows.Item(c).Item("CodProducto")
                    If detSimcard.DefaultView.Count <> detCompra.Rows.Item(c).Item("Cantidad") Then
                        Principal.Mensaje("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de Compra...", Me.WinPopup1)
                        dgDetalle.Select(c)
                        detSimcard.DefaultView.RowFilter = ""
                        Exit Sub
                    End If
                    detSimcard.DefaultView.RowFilter = ""
                End If
            Next
            For c = 0 To detFormaPago.Rows.Count - 1
                If detFormaPago.Rows.Item(c).Item("NUMTIPOPAGO") = "EFE" Or detFormaPago.Rows.Item(c).Item("NUMTIPOPAGO") = "AVxxx" Then
                    Dim dt As Date = cmdFormaPago.Tag
                    If dt = CDate(Now.ToShortDateString) Then
                        'verifica si no se cerró la caja
                        If sentCierreCaja.VerificarCierre(detFormaPago.Rows.Item(c).Item("NUMCAJA"), Principal.EmpCodigo, cmdFormaPago.Tag, "=") Then
                            Principal.Mensaje("Atención.!!! La Caja " & detFormaPago.Rows.Item(c).Item("NUMEROCAJA") & " ya está cerrada.!", Me.WinPopup1)
                            If Principal.UsuNivel <> 1 Then
                                Exit Sub  'si no es SUPERVISOR
                            End If
                        End If
                    ElseIf dt > CDate(Now.ToShortDateString) Then
                        'no se puede ingresar datos con fecha de caja mayor a la de hoy
                        Dim cob As Long = funcion.Validar_Tabla("CODCOBRADOR", "CAJA", "NUMEROCAJA ", detFormaPago.Rows.Item(c).Item("NUMEROCAJA"), Principal.EmpCodigo)
                        Dim deco As String = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "CODCOBRADOR ", cob, Principal.EmpCodigo)
                        If Not deco.StartsWith("CAJA CHICA", StringComparison.Ordinal) Then
                            Principal.Mensaje("Atención.!!! No puede ingresar movimientos con fecha mayor a la del día!", Me.WinPopup1)
                            Exit Sub
                        End If
                    Else
                        'verifica si no se cerró la caja
                        If sentCierreCaja.VerificarCierre(detFormaPago.Rows.Item(c).Item("NUMCAJA"), Principal.EmpCodigo, cmdFormaPago.Tag, "<=") Then
                            If Principal.UsuNivel <> 1 Then
                                Principal.Mensaje("Atención.!!! No puede ingresar movimientos " & vbCrLf & "porque existe un cierre con fecha mayor a la ingresada", Me.WinPopup1)
                                Exit Sub  'si no es SUPERVISOR
                            Else
                                Principal.Mensaje("Atención.!!! Ya existe un cierre con fecha mayor a la ingresada", Me.WinPopup1)
                            End If
                        End If
                    End If

                End If
            Next
            Dim rtaGrabar As Boolean
            Dim tipretencion As String
            Dim cambio As Boolean
            'verifica que no se repita el número de comprobante
            If Me.cmdGrabar.Text = "&Grabar" Then
                tipretencion = funcion.Descripcion_Tabla("CONTROLTIMBRADO", "TIPOCOMPROBANTE", " CODCOMPROBANTE ", TextBox3.Tag, Principal.EmpCodigo)
                Dim cod As Long
                If tipretencion = 1 Then
                    cod = funcion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", TextBox4.Text, Principal.EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND CODPROVEEDOR = " & TextBox2.Tag & " AND NROTIMBRADO = " & Val(TextBox24.Text) & "")
                Else
                    cod = funcion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", TextBox4.Text, Principal.EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND CODPROVEEDOR = " & TextBox2.Tag & " ")
                End If
                If cod <> 0 Then
                    Principal.Mensaje("Comprobante ya Existe", Me.WinPopup1)
                    Exit Sub
                End If
            End If

            If Me.cmdGrabar.Text = "&Grabar" Then
                If TextBox23.Text.Trim.Length <> 0 Then
                    TextBox23.Text = funcion.Descripcion_Tabla("NROORDEN" _
                                                                             , "ORDENPAGO" _
                                                                             , "NROORDEN = " & Val(TextBox23.Text) & " AND CODEMPRESA = " & _
                                                                               Principal.EmpCodigo & " AND CODCOMPRA IS NULL ----" _
                                                                              , "", Principal.EmpCodigo)
                    If TextBox23.Text = "0" Then
                        Principal.Mensaje("Número Orden Pago no Existe...", Me.WinPopup1)
                        TextBox23.Text = ""
                        TextBox23.Focus()
                        Exit Sub
                    End If
                End If
            End If

            If dtTipoGasto.Rows.Count = 0 Then
                If MsgBox("No se ingreso ningun detalle de gasto." & vbNewLine & " ¿Desea ingresar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Tipos de Gastos") = MsgBoxResult.Yes Then
                    cmdCargarGastosCompras_Click(Nothing, Nothing)
                    Exit Sub
                End If
            Else
                If Not TotalTipoGasto() Then
                    Principal.Mensaje("El total de Gastos ingresados no coincide con el total de la Factura", Me.WinPopup1)
                    cmdCargarGastosCompras_Click(Nothing, Nothing)
                    Exit Sub
                End If
            End If

            If Me.CheckBox1.Checked = True Then
                TextBox28.Text = "1"
            Else
                TextBox28.Text = "0"
            End If

            If Me.cmdGrabar.Text = "&Grabar" Then
                TextBox1.Text = SentComprasFennobex.insertarCOPIA(TextBox6.Tag, _
                                                    Principal.UsuCodigo, _
                                                    Principal.EmpCodigo, _
                                                    TextBox8.Tag, _
                                                    TextBox2.Tag, _
                                                    TextBox3.Tag, _
                                                    TextBox4.Text, _
                                                    timbradoRetencion, _
                                                    Fecha1.FechaCadena, _
                                                    TxtMoneda1.TxtMonedaBase, _
                                                    TxtMoneda2.TxtMonedaBase, _
                                                    TxtMoneda7.TxtMonedaBase, _
                                                    TxtMoneda8.Tag, _
                                                    TxtMoneda11.Tag, _
                                                    TxtMoneda12.TxtMonedaBase, _
                                                    TxtMoneda10.TxtMonedaBase, _
                                                    TxtMoneda23.TxtMonedaBase, _
                                                    TextBox7.Text, _
                                                    detCompra, _
                                                    detPaganza, _
                                                    Principal.IpMaquina, _
                                                    TextBox11.Tag, _
                                                    TextBox12.Tag, _
                                                    formaPago, _
                                                    detOrdenCompra, _
                                                    detGastoCompra, _
                                                    detPorcentajePrecio, _
                                                    candecimales, _
                                                    detTarjeta, _
                                                    detDsn, _
                                                    detSimcard, _
                                                    detFormaPago, _
                                                    dtTarjeta, _
                                                    dtTipoGasto, _
                                                    dtNotaCredito, _
                                                    dtCheque, _
                                                    dtRetencion, _
                                                    Label29.Text.Trim, _
                                                    Principal.UsuDescripcion, _
                                                    TxtMoneda30.TxtMonedaBase, _
                                                    TxtMoneda33.TxtMonedaBase, _
                                                    TextBox24.Text.Trim, _
                                                    TextBox26.Text, _
                                                    cmdFormaPago.Tag, _
                                                    Principal.SucCodigo, _
                                                    Principal.IpMaquina, _
                                                    TextBox3.Text, _
                                                    TextBox27.Text.Trim, _
                                                    TextBox28.Text.Trim, _
                                                    TextBox23.Text.Trim)


                If CDbl(TextBox1.Text) = 0 Then
                    Principal.Mensaje("El registro no se ha grabado, vuelva a intentarlo", Me.WinPopup1)
                    Exit Sub
                Else
                    Principal.Mensaje("Registro grabado correctamente", Me.WinPopup1)
                    If TextBox3.Text <> "EX" Then 'No se imprime orden para las exportaciones
                        ImprimirOrden()
                    End If
                End If
            Else
                rtaGrabar = sentCompras.ModificarFormaPago(Val(TextBox1.Text), _
                                        TextBox6.Tag, _
                                    Principal.UsuCodigo, _
                                    Principal.EmpCodigo, _
                                    TextBox8.Tag, _
                                    TextBox2.Tag, _
                                    TextBox3.Tag, _
                                    TextBox4.Text, _
                                    Fecha1.FechaCadena, _
                                    TxtMoneda1.TxtMonedaBase, _
                                    TxtMoneda2.TxtMonedaBase, _
                                     TxtMoneda7.TxtMonedaBase, _
                                    TxtMoneda8.Tag, _
                                    TxtMoneda11.Tag, _
                                     TxtMoneda12.TxtMonedaBase, _
                                    TxtMoneda10.TxtMonedaBase, _
                                    TxtMoneda23.TxtMonedaBase, _
                                    TextBox7.Text, _
                                    detCompra, _
                                    detPaganza, _
                                    Principal.IpMaquina, _
                                    TextBox11.Tag, _
                                    TextBox12.Tag, _
                                    formaPago, _
                                    detOrdenCompra, _
                                    detGastoCompra, _
                                    detPorcentajePrecio, _
                                    detFormaPago, _
                                    dtCheque, _
                                    dtTarjeta, _
                                    dtNotaCredito, _
                                    dtRetencion, _
                                    Label29.Text.Trim, _
                                    Principal.UsuDescripcion, _
                                    TxtMoneda30.TxtMonedaBase, _
                                    TxtMoneda33.TxtMonedaBase, _
                                    candecimales, _
                                    TextBox24.Text.Trim, _
                                    cmdFormaPago.Tag, _
                                    Label19.Text, _
                                    Principal.SucCodigo, _
                                    Principal.IpMaquina, _
                                    TextBox26.Text.Trim, _
                                    cambio, detTarjeta, detDsn, detSimcard, dtTipoGasto, TextBox28.Text.Trim, TextBox23.Text.Trim)

                If rtaGrabar = False Then
                    Principal.Mensaje("El registro no se ha modificado, vuelva a intentarlo", Me.WinPopup1)
                    Exit Sub
                Else
                    Principal.Mensaje("Registro modificado correctamente", Me.WinPopup1)
                    If TextBox3.Text <> "EX" Then 'No se imprime orden para las exportaciones
                        ImprimirOrden()
                    End If
                End If
            End If
            GroupBox2.Enabled = True
            HabilitarBotones()
            HabilitarShow()
            Me.cmdNuevo.Focus()
            'Cargar ultimo codigo grabado
            CargarDatos = True
            Me.cmdGrabar.Text = ""
            actualizaDetalle = False

            actualizaDetalle = True
            AsignarDataBindsBuscar(TextBox1.Text)
            If TextBox3.Text <> "EX" Then  'No se imprime factura interna para las exportaciones
                ImprimirComprobante()
            End If
            GIROSTIGO()
        End If

    End Sub

End Class
End Namespace
