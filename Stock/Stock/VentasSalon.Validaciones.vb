Namespace Stock
Partial Public Class VentasSalon
    Inherits System.Windows.Forms.Form

    Private Sub TextBox9_Validated(sender As Object, e As EventArgs) Handles TextBox9.Validated
        If cmdGrabar.Enabled = False Then
            Exit Sub
        Else
            If MODIFICAPRECIO = 0 Then
                TxtMoneda4.ReadOnly = True
            Else
                TxtMoneda4.ReadOnly = False
            End If
            If TextBox9.Text <> "" Then
                If TextBox3.Tag = RANGOTICKET Then
                    If detVentas.Rows.Count = 5 And dtPresupuestoVenta.Rows.Count = 0 And EstadoDetalle = 0 And nomImpresora.Equals("") = False Then
                        MsgBox("Ha llegado al Límite de Productos en el Detalle",
                               MsgBoxStyle.Information, "Venta")
                        LimpiarDetalle()
                        TextBox9.Focus()
                        Exit Sub
                    End If
                Else
                    If detVentas.Rows.Count = 11 And dtPresupuestoVenta.Rows.Count = 0 And EstadoDetalle = 0 Then
                        MsgBox("Ha llegado al Límite de Productos en el Detalle", MsgBoxStyle.Information, "Venta")
                        LimpiarDetalle()
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If

                If TextBox9.Text.Length = 13 Then
                    CodigoBarra()
                Else
                    TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", _
                                                      TextBox9.Text, _
                                                      EmpCodigo & "AND PRODUCTOACTIVO = 1")
                    If Val(TextBox9.Tag) <> 0 Then
                        If funcion.Validar_Tabla("CODCONFIG", "VENTASCONFIG", "PRODUCTODESCUENTO", Val(TextBox9.Tag), EmpCodigo) > 0 Then
                            productoDescuento = True
                            TxtMoneda4.ReadOnly = False
                        Else
                            productoDescuento = False
                        End If

                        dtDatos.Rows.Clear()
                        dtDatos = sentVentas.ProductoDatos(TextBox9.Tag)
                        TextBox10.Text = dtDatos.Rows(0).Item("DESPRODUCTO")
                        TextBox10.Tag = dtDatos.Rows(0).Item("CODMONEDA")

                        DecimalProducto()
                        CotizacionMonedaProducto()
                        TxtMoneda18.Text = CDec(dtDatos.Rows(0).Item("ULTIMOCOSTO"))
                        TxtMoneda31.Text = CDec(dtDatos.Rows(0).Item("COSTOPP"))
                        TxtMoneda21.Text = CDec(dtDatos.Rows(0).Item("PORCENTAJEDESCUENTO"))
                        TxtMoneda19.Text = CDec(dtDatos.Rows(0).Item("PORCENTAJEIVA"))
                        TxtMoneda20.Text = CDec(dtDatos.Rows(0).Item("COHEFICIENTE"))

                        TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                        TxtMoneda31.TextoSQL(TxtMoneda31.Text)
                        TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                        TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                        TxtMoneda20.TextoSQL(TxtMoneda20.Text)

                        If productoDescuento = False Then 'No es producto de dsto
                            If Val(TextBox11.Text) = MINORISTA Then
                                Dim CANTIDADMAYORISTA As Decimal
                                CANTIDADMAYORISTA =
                                    funcion.Descripcion_Tabla(("''), (CANTIDADMAYORISTA"), "PRODUCTOS",
                                                           "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                                If CANTIDADMAYORISTA > 0 And IsNumeric(TxtMoneda3.Text) = True Then
                                    If CDec(TxtMoneda3.Text) >= CANTIDADMAYORISTA Then
                                        PrecioSinIva =
                                            SugerirPrecio(TextBox9.Tag, TextBox17.Tag, TextBox14.Tag,
                                                          MAYORISTA)
                                        If PrecioSinIva = 0 Then
                                            PrecioSinIva =
                                                SugerirPrecio(TextBox9.Tag, 0, TextBox14.Tag, MAYORISTA)
                                        End If
                                    Else
                                        PrecioSinIva =
                                            SugerirPrecio(TextBox9.Tag, TextBox17.Tag, TextBox14.Tag,
                                                          TextBox11.Text)
                                    End If
                                Else
                                    PrecioSinIva =
                                        SugerirPrecio(TextBox9.Tag, TextBox17.Tag, TextBox14.Tag, TextBox11.Text)
                                End If
                            Else
                                PrecioSinIva =
                                    SugerirPrecio(TextBox9.Tag, TextBox17.Tag, TextBox14.Tag, TextBox11.Text)
                            End If

                            If PrecioSinIva = 0 Then
                                PrecioSinIva = SugerirPrecio(TextBox9.Tag, 0, TextBox14.Tag, TextBox11.Text)
                                If PrecioSinIva = 0 Then
                                    Mensaje("Producto no tiene precio", WinPopup1)
                                    LimpiarDetalle()
                                    TextBox9.Focus()
                                    Exit Sub
                                End If
                            End If

                            If ClienteExento = 1 Then 'Si es cliente exento, congela el precio sin iva
                                TxtMoneda4.TextoSQL(Math.Round(PrecioSinIva, canDecimales))
                            Else
                                If CDec(TxtMoneda20.Text) = 0 Then TxtMoneda20.Text = 1
                                TxtMoneda4.TextoSQL(Math.Round(PrecioSinIva*CDec(TxtMoneda20.Text), canDecimales))
                            End If
                            precioventalista = CDec(TxtMoneda4.Text)
                        Else
                            If TxtMoneda3.Text = "" Then TxtMoneda3.TextoSQL(1)
                            TxtMoneda4.TextoSQL(0)
                        End If
                        If cmdGrabar.Enabled = True And TxtMoneda3.Text <> "" Then
                            Dim cantidadIngresada As Decimal
                            Dim precioIngresado As Decimal

                            cantidadIngresada = CDec(TxtMoneda3.Text)
                            precioIngresado = CDec(TxtMoneda4.Text)

                            If MODIFICAPRECIO = 2 Then
                                If precioIngresado < precioventalista Then
                                    Mensaje("El precio ingresado no puede ser menor al precio de lista", WinPopup1)
                                    TxtMoneda4.TextoSQL(precioventalista)
                                    precioIngresado = precioventalista
                                    TxtMoneda4.Focus()
                                End If
                            End If

                            If ClienteExento <> 1 Then
                                If CDbl(TxtMoneda19.Text) = 0 Then
                                    TxtMoneda5.TextoSQL(Math.Round(cantidadIngresada*precioIngresado, canDecimales))
                                    TxtMoneda6.Text = 0
                                Else
                                    TxtMoneda5.Text = 0
                                    TxtMoneda6.TextoSQL(Math.Round(cantidadIngresada*precioIngresado, canDecimales))
                                End If
                            Else
                                TxtMoneda5.TextoSQL(Math.Round(cantidadIngresada*precioIngresado, canDecimales))
                                TxtMoneda6.Text = 0
                            End If
                        End If

                    Else
                        Mensaje("El codigo de producto no existe", WinPopup1)
                        LimpiarDetalle()
                        TextBox9.Focus()
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub TxtMoneda33_Validated(sender As Object, e As EventArgs) Handles TxtMoneda33.Validated
        If cmdGrabar.Enabled = False Then
            Exit Sub
        Else
            If IsNumeric(TxtMoneda33.Text) Then
                If CDec(TxtMoneda33.Text) > 0 Then
                    TxtMoneda3.TextoSQL(CDec(TxtMoneda33.Text))
                End If
            Else
                TxtMoneda33.TextoSQL(0)
            End If
        End If
    End Sub

    Private Sub TxtMoneda3_Validated(sender As Object, e As EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Then TxtMoneda3.TextoSQL(1)
        If TxtMoneda33.Text = "" Then TxtMoneda33.TextoSQL(0)
        'Si no hay producto no regreso por el % de stock
        If TxtMoneda4.Text = "" Then Exit Sub
        Dim stock, cantidadingresada As Decimal
        cantidadingresada = CDec(TxtMoneda3.Text)
        TxtMoneda3.TextoSQL(CDec(cantidadingresada))
        Dim cantidadActual As Decimal
        cantidadActual = 0
        For i As Integer = 1 To detVentas.Rows.Count
            If EstadoDetalle = 2 And i <> Linea Then
                If detVentas.Rows(i - 1).Item("CodProducto") = TextBox9.Tag Then
                    cantidadActual = cantidadActual + CDec(detVentas.Rows(i - 1).Item("Cantidad"))
                End If
            Else
                If EstadoDetalle = 0 Then
                    If detVentas.Rows(i - 1).Item("CodProducto") = TextBox9.Tag Then
                        cantidadActual = cantidadActual + CDec(detVentas.Rows(i - 1).Item("Cantidad"))
                    End If
                End If
            End If
        Next
        If cmdGrabar.Enabled = True Then
            stock = sentVentas.ProductoSucursal(TextBox9.Tag, TextBox17.Tag)
            If stock = 0 And STOCKNEGATIVO = 0 Then
                Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!", WinPopup1)
                TxtMoneda3.Text = ""
                TxtMoneda3.Focus()
                Exit Sub
            End If
            If cantidadingresada + cantidadActual > stock And STOCKNEGATIVO = 0 Then
                Mensaje("Este producto no tiene suficiente existencia en esta Sucursal", WinPopup1)
                TxtMoneda3.Text = ""
                TxtMoneda3.Focus()
                Exit Sub
            End If
            Dim precioingresado As Decimal
            TextBox9_Validated(Nothing, Nothing)
            precioingresado = CDec(TxtMoneda4.Text)
            If ClienteExento <> 1 Then
                If CDbl(TxtMoneda19.Text) = 0 Then
                    TxtMoneda5.TextoSQL(Math.Round(cantidadingresada*precioingresado, canDecimales))
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(Math.Round(cantidadingresada*precioingresado, canDecimales))
                End If
            Else
                TxtMoneda5.TextoSQL(Math.Round(cantidadingresada*precioingresado, canDecimales))
                TxtMoneda6.Text = 0
            End If
        End If
    End Sub

    Private Sub txtmoneda4_Validated(sender As Object, e As EventArgs) Handles TxtMoneda4.Validated
        If TxtMoneda3.Text = "" Then Exit Sub
        If TxtMoneda4.Text = "" Then Exit Sub
        Dim cantidadingresada As Decimal
        Dim precioingresado As Decimal
        If cmdGrabar.Enabled = True Then
            cantidadingresada = CDec(TxtMoneda3.Text)
            precioingresado = CDec(TxtMoneda4.Text)
            If CDec(TxtMoneda4.Text) < 0 Then
                If productoDescuento = False Then
                    Mensaje("Este producto no está configurado como descuento", WinPopup1)
                    LimpiarDetalle()
                    TextBox9.Focus()
                    Exit Sub
                Else
                    Dim r1 As MsgBoxResult
                    r1 =
                        MsgBox("Para ingresar un Descuento necesita autorización del Administrador",
                               MsgBoxStyle.Information + MsgBoxStyle.OkCancel, "Venta")
                    If r1 = MsgBoxResult.Ok Then
                        Using FormDescuento As New AccesoAdministrador
                        FormDescuento.ShowDialog()
                        If FormDescuento.NivelDevuelto = 1 Then
                            Mensaje("Descuento concedido", WinPopup1)
                        Else
                            Mensaje("Descuento cancelado", WinPopup1)
                            LimpiarDetalle()
                            TextBox9.Focus()
                            Exit Sub
                        End If
                        End Using
                    Else
                        Mensaje("Descuento cancelado", WinPopup1)
                        LimpiarDetalle()
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If
            Else
                If MODIFICAPRECIO = 2 Then
                    If precioingresado < precioventalista Then
                        Mensaje("El precio ingresado no puede ser menor al precio de lista", WinPopup1)
                        TxtMoneda4.TextoSQL(precioventalista)
                        precioingresado = precioventalista
                        TxtMoneda4.Focus()
                    End If
                End If
            End If

            If ClienteExento <> 1 Then
                If CDbl(TxtMoneda19.Text) = 0 Then
                    TxtMoneda5.TextoSQL(Math.Round(cantidadingresada*precioingresado, canDecimales))
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(Math.Round(cantidadingresada*precioingresado, canDecimales))
                End If
            Else
                TxtMoneda5.TextoSQL(Math.Round(cantidadingresada*precioingresado, canDecimales))
                TxtMoneda6.Text = 0
            End If
        End If
    End Sub


    Private Sub txtmoneda10_Validated(sender As Object, e As EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub

    Private Sub TextBox22_Validated(sender As Object, e As EventArgs) Handles TextBox22.Validated
        If TxtMoneda12.Text = "" Then Exit Sub
        If TextBox22.Text = "" Then
            Exit Sub
        Else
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
        End If
    End Sub

    Private Sub TextBox25_Validated(sender As Object, e As EventArgs) Handles TextBox25.Validated
        If IsDate(TextBox25.Text) Then
            TextBox25.Text = CDate(TextBox25.Text)
        Else
            Mensaje("La fecha no es válida", WinPopup1)
            TextBox25.Text = ""
            Exit Sub
        End If

        If CDate(TextBox25.Text) < Fecha1.FechaDate Then
            Mensaje("La Fecha de Vencimiento debe ser mayor a la Fecha de la Factura", WinPopup1)
            TextBox25.Text = ""
            TextBox25.Focus()
        Else
        End If
    End Sub

    Private Sub TextBox4_Validated(sender As Object, e As EventArgs) Handles TextBox4.Validated
        If cmdGrabar.Enabled = False Then
            Exit Sub
        Else
            If TextBox4.Text <> "" Then
                If funcion.Validar_Tabla("CODVENTA", "VENTAS",
                                         "CODCOMPROBANTE = " & TextBox3.Tag & " AND NUMVENTA", TextBox4.Text,
                                         EmpCodigo) > 0 Then
                    MsgBox("El rango de comprobante utilizado ya pertenece a una venta", MsgBoxStyle.Information,
                           "Ventas de Salón")
                    TextBox3.Text = ""
                    TextBox4.Text = ""
                    TextBox3.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub TxtMoneda17_Validated(sender As Object, e As EventArgs) Handles TxtMoneda17.Validated
        If TxtMoneda17.Text = "" Then TxtMoneda17.TextoSQL(0)
        If cmdGrabar.Enabled = False Then
            Exit Sub
        Else
            If CDec(TxtMoneda17.Text) > PORCIENTODESCUENTO Then
                MsgBox("El Porcentaje de Descuento no puede ser mayor a " & PORCIENTODESCUENTO.ToString & Chr(13) &
                       Chr(10) & "Consulte con el Administrador", MsgBoxStyle.Information, "Venta")
                TxtMoneda17.TextoSQL(PORCIENTODESCUENTO)
                TxtMoneda17.Focus()
            Else
                If CALCDESC <> 1 Then Exit Sub
                Dim desc, precioSinDescuento As Decimal
                If Not IsNumeric(TxtMoneda17.Text) Then
                    Exit Sub
                Else
                    If detVentas.Rows.Count = 0 Then Exit Sub
                    Dim cantidad, precio, descto As Decimal
                    Dim ivaDV As Decimal

                    For i As Integer = 0 To detVentas.Rows.Count - 1
                        cantidad = CDec(detVentas.Rows(i).Item("cantidad"))
                        precio = CDec(detVentas.Rows(i).Item("precioventabruto"))
                        desc = CDec(precio*CDec(TxtMoneda17.Text))/100
                        desc = Math.Round(desc, canDecimales)
                        descto = CDec(cantidad*precio*CDec(TxtMoneda17.Text))/100
                        descto = Math.Round(descto, canDecimales)
                        detVentas.Rows(i).Item("PorDesc") = TxtMoneda17.Text
                        detVentas.Rows(i).Item("Descuento") = descto

                        detVentas.Rows(i).Item("precioventaneto") = CDec(precio - desc)

                        precioSinDescuento =
                            CDec(detVentas.Rows(i).Item("PrecioVentaBruto")) -
                            Math.Round(
                                CDec(detVentas.Rows(i).Item("PrecioVentaBruto"))*CDec(TxtMoneda17.Text)/100,
                                canDecimales)
                        If CDec(detVentas.Rows(i).Item("PorIva")) > 0 Then
                            precioSinDescuento =
                                Math.Round(precioSinDescuento/(1 + (CDec(detVentas.Rows(i).Item("PorIva"))/100)),
                                           canDecimales)
                            ivaDV =
                                CDec(
                                    cantidad*precioSinDescuento*CDec(detVentas.Rows(i).Item("PorIva")))/100
                            detVentas.Rows(i).Item("iva") = ivaDV
                        End If
                        detVentas.Rows(i).Item("PrecioVentaNeto") = precioSinDescuento
                    Next
                    MakeTotales()
                End If
            End If
        End If
    End Sub

    Private Sub TextBox8_Validated(sender As Object, e As EventArgs) Handles TextBox8.Validated
        Dim aux As New Label
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptarPresupuesto, TextBox8,
                                                            aux,
                                                            "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE",
                                                            "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
    End Sub

End Class
End Namespace
