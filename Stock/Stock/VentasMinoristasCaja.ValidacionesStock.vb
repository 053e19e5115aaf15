Namespace Stock
Partial Public Class VentasMinoristasCaja
    Inherits System.Windows.Forms.Form

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        Dim cantidadControl As Decimal
        Dim cantVenditaLinea As Decimal
        Dim cantidad As Decimal
        Dim cantidadtotal As Decimal

        Dim promocion As Long = sentFuncion.Validar_Tabla("ISNULL(TDJREGALO,0) ", _
                                                                "PRODUCTOS", _
                                                                "CODPRODUCTO", _
                                                                TextBox9.Tag, _
                                                                EmpCodigo)

        If TxtMoneda3.Text = "" Then TxtMoneda3.TextoSQL("1")
        If TxtMoneda33.Text = "" Then TxtMoneda33.TextoSQL("0")
        If TxtMoneda35.Text = "" Then
            TxtMoneda35.TextoSQL("0")
            TxtMoneda35.Tag = 0
        End If
        If TxtMoneda4.Text = "" Then Exit Sub
        cantidadtotal = TxtMoneda35.Text * TxtMoneda35.Tag

        cantidad = TxtMoneda3.Text
        TxtMoneda3.TextoSQL(cantidad)

        cantVenditaLinea = sentVentas.calcularCantLinea(detVentas, EstadoDetalle, Me.Linea, TextBox9.Tag)

        If sentVentas.condicionControlStock(TextBox9.Tag, TextBox17.Tag, EmpCodigo, Me.Name) And promocion = 0 Then
            cantidadControl = sentVentas.verificarExistencia(TextBox9.Tag, TextBox17.Tag, cantidad, cantVenditaLinea, STOCKNEGATIVO, EmpCodigo, Me.Name)

            If cantidadControl = 0 Then
                If autorizado = 0 And EstadoDetalle <> 2 Then
                    If Permisosupervisor("Este producto no tiene existencia en esta Sucursal...Verifique!!!") Then
                        autorizado = 1
                    Else
                        autorizado = 0
                        Exit Sub
                    End If
                End If
            ElseIf cantidadControl < 0 Then
                If autorizado = 0 And EstadoDetalle <> 2 Then
                    If Permisosupervisor("Este producto no tiene suficiente existencia en esta Sucursal. Solo Posee: " + Math.Round(cantidadControl, 2).ToString + "  de este producto! ") Then
                        autorizado = 1
                    Else
                        autorizado = 0
                        Exit Sub
                    End If
                End If
            Else
                If (CDec(TxtMoneda3.Text) > cantidadControl Or cantVenditaLinea > cantidadControl) Then
                    If autorizado = 0 And EstadoDetalle <> 2 Then
                        If Permisosupervisor("Este producto no tiene suficiente existencia en esta Sucursal. Solo Posee: " + Math.Round(cantidadControl, 2).ToString + "  de este producto! ") Then
                            autorizado = 1
                        Else
                            autorizado = 0
                            Exit Sub
                        End If
                    End If
                End If
            End If


        End If
        TextBox9_Validated(Nothing, Nothing)
        If TextBox9.ReadOnly And TextBox9.Text.Length > 0 Then
            TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        End If
        Dim precio As Decimal
        precio = TxtMoneda4.Text
        If cantidadtotal > 0 Then cantidad = cantidadtotal
        If ClienteExento <> 1 Then
            If CDbl(TxtMoneda19.Text) = 0 Then
                TxtMoneda5.TextoSQL(Math.Round(cantidad * precio, canDecimales))
                TxtMoneda6.Text = 0
            Else
                TxtMoneda5.Text = 0
                TxtMoneda6.TextoSQL(Math.Round(cantidad * precio, canDecimales))
            End If
        Else
            TxtMoneda5.TextoSQL(Math.Round(cantidad * precio, canDecimales))
            TxtMoneda6.Text = 0
        End If

    End Sub
    Private Function Permisosupervisor(ByVal mensaje As String) As Boolean
        AccesoSupervisorPermiso.Label1.Text = mensaje
        AccesoSupervisorPermiso.ShowDialog()
        If AccesoSupervisorPermiso.Tag = False Then
            limpiarDetalle()
            TextBox9.Focus()
        End If
        Return AccesoSupervisorPermiso.Tag
    End Function

    Private Function controlarStock(ByVal cantidadControl As Decimal) As Decimal
        Dim cantidadPrecargada As Decimal
        Dim StocketlProduc As Decimal
        Dim i As Integer
        Dim resultado As Decimal
        cantidadPrecargada = 0

        For i = 1 To detVentas.Rows.Count
            If EstadoDetalle = 2 And i <> Me.Linea Then
                If detVentas.Rows(i - 1).Item("CodProducto") = TextBox9.Tag Then
                    cantidadPrecargada += detVentas.Rows(i - 1).Item("Cantidad")
                End If
            Else
                If EstadoDetalle = 0 Then
                    If detVentas.Rows(i - 1).Item("CodProducto") = TextBox9.Tag Then
                        cantidadPrecargada += detVentas.Rows(i - 1).Item("Cantidad")
                    End If
                End If
            End If
        Next
        StocketlProduc = sentVentas.ProductoSucursal(TextBox9.Tag, TextBox17.Tag)
        resultado = StocketlProduc
        If StocketlProduc = 0 And STOCKNEGATIVO = 0 Then
            resultado = 0
        End If

        If (cantidadControl + cantidadPrecargada) > StocketlProduc And STOCKNEGATIVO = 0 Then
            resultado = -1 * Math.Round(StocketlProduc, 2)
        End If
        Return resultado
    End Function

    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        Dim cantidadtotal As Decimal


        If TxtMoneda3.Text = "" Then Exit Sub
        If TxtMoneda33.Text = "" Then TxtMoneda33.TextoSQL("0")
        If TxtMoneda35.Text = "" Then
            TxtMoneda35.TextoSQL("0")
            TxtMoneda35.Tag = 0
        End If
        If TxtMoneda4.Text = "" Then Exit Sub

        If Me.cmdGrabar.Enabled = True Then
            Dim cantidad As Decimal
            cantidadtotal = TxtMoneda35.Text * TxtMoneda35.Tag
            cantidad = TxtMoneda3.Text
            Dim cantidadPrecio As Decimal
            cantidadPrecio = TxtMoneda4.Text


            If CDec(TxtMoneda4.Text) < 0 Then
                If productoDescuento = False Then
                    Mensaje("Este producto no está configurado como descuento", WinPopup1)
                    limpiarDetalle()
                    TextBox9.Focus()
                    Exit Sub
                End If
                If MsgBox("Para ingresar un Descuento necesita autorización del Administrador", MsgBoxStyle.Information + MsgBoxStyle.OkCancel, "Venta") = MsgBoxResult.Ok Then
                    Using Acceso As New AccesoAdministrador
                    Acceso.ShowDialog()
                    If Acceso.NivelDevuelto = 1 Then
                        Mensaje("Descuento concedido", WinPopup1)
                    Else
                        Mensaje("Descuento cancelado", WinPopup1)
                        limpiarDetalle()
                        TextBox9.Focus()
                        Exit Sub
                    End If
                    End Using
                Else
                    Mensaje("Descuento cancelado", WinPopup1)
                    limpiarDetalle()
                    TextBox9.Focus()
                    Exit Sub
                End If
            Else
                If MODIFICAPRECIO = 2 Then
                    If cantidadPrecio < precioventalista Then
                        Mensaje("El precio ingresado no puede ser menor al precio de lista", WinPopup1)
                        TxtMoneda4.TextoSQL(precioventalista)
                        cantidadPrecio = precioventalista
                        TxtMoneda4.Focus()
                    End If
                End If
            End If

            If cantidadtotal > 0 Then cantidad = cantidadtotal
            If ClienteExento <> 1 Then
                If CDbl(TxtMoneda19.Text) = 0 Then
                    TxtMoneda5.TextoSQL(Math.Round(cantidad * cantidadPrecio, canDecimales))
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(Math.Round(cantidad * cantidadPrecio, canDecimales))
                End If
            Else
                TxtMoneda5.TextoSQL(Math.Round(cantidad * cantidadPrecio, canDecimales))
                TxtMoneda6.Text = 0
            End If
        End If
    End Sub

    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated

        MakeTotales()

    End Sub

    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated
        If TxtMoneda12.Text = "" Then Exit Sub
        If TextBox22.Text = "" Then Exit Sub
        If Not IsDate(TextBox22.Text) Then
            Mensaje("Fecha no válida", Nothing)
            TextBox22.Focus()
        Else
            If CDate(TextBox22.Text) < Fecha1.FechaDate Then
                Mensaje("La Fecha de Vencimiento debe ser mayor a la Fecha de la Factura", WinPopup1)
                TextBox22.Focus()
            Else
                GeneraCuotas()
            End If
        End If
    End Sub


    Private Sub TextBox25_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox25.Validated
        If Not IsDate(TextBox25.Text) Then
            Mensaje("La fecha no es válida", WinPopup1)
            TextBox25.Text = ""
            Exit Sub
        Else
            TextBox25.Text = CDate(TextBox25.Text)
        End If

        If CDate(TextBox25.Text) < Fecha1.FechaDate Then
            Mensaje("La Fecha de Vencimiento debe ser mayor a la Fecha de la Factura", WinPopup1)
            TextBox25.Text = ""
            TextBox25.Focus()
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim venta As String

        venta = sentFuncion.Descripcion_Tabla("ISNULL(CODVENTA,0)", _
                                                    "VENTAS", _
                                                    "CODCOMPROBANTE = " & TextBox3.Tag & _
                                                " AND ISNULL(NROTIMBRADO,'') = '" & TextBox20.Text.Replace("'", "''") & _
                                                "' AND NUMVENTA", _
                                                TextBox4.Text, EmpCodigo)
        If Me.cmdGrabar.Enabled = True Then
            If Val(venta) <> "0" Then
                MsgBox("El rango de comprobante utilizado ya pertenece a una venta", MsgBoxStyle.Information, "Ventas Mayoristas")
                TextBox3.Text = ""
                TextBox4.Text = ""
                TextBox3.Focus()
            End If
        End If
    End Sub

    Private Sub TxtMoneda17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda17.Validated
        If TxtMoneda17.Text = "" Then TxtMoneda17.TextoSQL(0)
        If Me.cmdGrabar.Enabled = True Then
            If CDec(TxtMoneda17.Text) > (PORCIENTODESCUENTO) Then
                MsgBox("El Porcentaje de Descuento no puede ser mayor a " + (PORCIENTODESCUENTO).ToString + vbCrLf + _
                                "Consulte con el Administrador", MsgBoxStyle.Information, "Venta")
                TxtMoneda17.TextoSQL(PORCIENTODESCUENTO)
                TxtMoneda17.Focus()
            Else
                If CALCDESC = 1 Then
                    If IsNumeric(TxtMoneda17.Text) Then
                        If detVentas.Rows.Count = 0 Then Exit Sub
                        Dim totaldescuento As Decimal
                        Dim ImporteDescuento As Decimal
                        Dim cantidad As Decimal
                        Dim preciobruto As Decimal
                        Dim ivalinea As Decimal
                        Dim i As Integer
                        For i = 0 To detVentas.Rows.Count - 1
                            cantidad = detVentas.Rows(i).Item("cantidad")
                            preciobruto = detVentas.Rows(i).Item("precioventabruto")
                            ImporteDescuento = (preciobruto * CDec(TxtMoneda17.Text)) / 100
                            ImporteDescuento = Math.Round(ImporteDescuento, canDecimales)
                            totaldescuento = (cantidad * preciobruto * CDec(TxtMoneda17.Text)) / 100
                            totaldescuento = Math.Round(totaldescuento, canDecimales)
                            detVentas.Rows(i).Item("PorDesc") = TxtMoneda17.Text
                            detVentas.Rows(i).Item("Descuento") = totaldescuento
                            detVentas.Rows(i).Item("precioventaneto") = preciobruto - ImporteDescuento
                            Dim preciolinea As Decimal
                            preciolinea = CDec(detVentas.Rows(i).Item("PrecioVentaBruto")) - Math.Round(CDec(detVentas.Rows(i).Item("PrecioVentaBruto")) * CDec(TxtMoneda17.Text) / 100, canDecimales)
                            If CDec(detVentas.Rows(i).Item("PorIva")) > 0 Then
                                preciolinea = Math.Round(preciolinea / (1 + (CDec(detVentas.Rows(i).Item("PorIva")) / 100)), canDecimales)
                                ivalinea = (cantidad * preciolinea * CDec(detVentas.Rows(i).Item("poriva"))) / 100
                                detVentas.Rows(i).Item("iva") = ivalinea
                            End If
                            detVentas.Rows(i).Item("PrecioVentaNeto") = preciolinea
                        Next
                        MakeTotales()
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptarPresupuesto, TextBox8, New Label, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptarPresupuesto, TextBox5, New Label, "CODPRESUPUESTO", "PRESUPUESTOVENTAS WHERE CODCLIENTE = " + CStr(Val(TextBox2.Tag)) + " AND CODCOMPROBANTE = " + CStr(Val(TextBox8.Tag)) + " AND ESTADO = 0 AND NUMPRESUPUESTO = " + CStr(Val(TextBox5.Text)) + " AND CODEMPRESA = " + CStr(EmpCodigo) + " --", "FECHAPRESUPUESTO", "NUMORDENCOMPRA", EmpCodigo), WinPopup1)
        If TextBox5.Tag > 0 Then
            If funcion.Validar_Tabla_Sin_Empresa("CODPRESUPUESTO", "VENTASPRESUPUESTO", "CODPRESUPUESTO", TextBox5.Tag) > 0 Then
                Mensaje("Este presupuesto pertenece a otra Venta", WinPopup1)
                TextBox5.Tag = 0
                TextBox5.Text = ""
                TextBox5.Focus()
                Exit Sub
            End If
        End If
    End Sub

    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptarEnvase, TextBox19, Label39, "CODENVASE", "ENVASE", "DESENVASE", "NUMENVASE", EmpCodigo), WinPopup1)
        If Not TextBox19.Text.Equals("") Then
            Dim peso As Decimal = funcion.Descripcion_Tabla("''), (PESO", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
            TxtMoneda26.TextoSQL(peso)
            If Not TxtMoneda28.Text.Equals("") Then
                TxtMoneda28_Validated(sender, e)
            Else
                TxtMoneda28.TextoSQL(1)
                TxtMoneda30.TextoSQL(0)
            End If

            Dim controlarPeso As Byte
            Dim controlarStock As Byte
            controlarPeso = funcion.Validar_Tabla("CONTROLARPESO", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
            controlarStock = funcion.Validar_Tabla("CONTROLARSTOCK", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
            If controlarPeso = 0 And controlarStock = 0 Then
                TxtMoneda28.ReadOnly = True
            Else
                TxtMoneda28.ReadOnly = False
            End If
        End If
    End Sub

    Private Sub TxtMoneda28_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda28.Validated
        If Not IsNumeric(TxtMoneda26.Text) Then Exit Sub
        If Not IsNumeric(TxtMoneda28.Text) Then Exit Sub
        Dim cantidad, peso, cantidadpesada As Decimal
        cantidad = TxtMoneda26.Text
        peso = TxtMoneda28.Text
        cantidadpesada = Math.Round(cantidad * peso, CInt(CANDECIMALESCANTIDAD))
        TxtMoneda30.TextoSQL(cantidadpesada)
    End Sub

    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.VisibleChanged
        If Panel1.Visible Then
            MostrarDataGrid()
        End If
    End Sub

    Private Sub Panel4_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel4.VisibleChanged
        If Panel4.Visible Then
            MostrarDataGridPresupuesto()
        End If
    End Sub

End Class
End Namespace
