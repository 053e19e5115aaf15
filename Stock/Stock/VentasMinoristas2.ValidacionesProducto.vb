Imports Funcion
Imports BD
Imports System.Math

Namespace Stock
Partial Public Class VentasMinoristas2
    Inherits System.Windows.Forms.Form

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If cmdGrabar.Enabled = False Then
            Exit Sub
        End If
        If MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If

        If TextBox9.Text <> "" Then
            '    'REVISAR CANTIDAD DE PRODUCTOS INGRESADOS EN EL DETALLE
            If TextBox3.Tag = RANGOTICKET Then
                If detVentas.Rows.Count = 5 And dtPresupuestoVenta.Rows.Count = 0 And EstadoDetalle = 0 And nomImpresora.Equals("") = False Then
                    MsgBox("Ha llegado al Límite de Productos en el Detalle", MsgBoxStyle.Information, "Venta")
                    limpiarDetalle()
                    TextBox9.Focus()
                    Exit Sub
                End If
            Else
                If dtEnvase.Rows.Count = 0 Then
                    If Label42.Text = "" Then
                        If detVentas.Rows.Count = 11 And dtPresupuestoVenta.Rows.Count = 0 And EstadoDetalle = 0 Then
                            MsgBox("Ha llegado al Límite de Productos en el Detalle", MsgBoxStyle.Information, "Venta")
                            limpiarDetalle()
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    Else
                        If detVentas.Rows.Count = 10 And dtPresupuestoVenta.Rows.Count = 0 And EstadoDetalle = 0 Then
                            MsgBox("Ha llegado al Límite de Productos en el Detalle", MsgBoxStyle.Information, "Venta")
                            limpiarDetalle()
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    End If
                Else
                    If Label42.Text = "" Then
                        If detVentas.Rows.Count = 4 And dtPresupuestoVenta.Rows.Count = 0 And EstadoDetalle = 0 Then
                            MsgBox("Ha llegado al Límite de Productos en el Detalle", MsgBoxStyle.Information, "Venta")
                            limpiarDetalle()
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    Else
                        If detVentas.Rows.Count = 3 And dtPresupuestoVenta.Rows.Count = 0 And EstadoDetalle = 0 Then
                            MsgBox("Ha llegado al Límite de Productos en el Detalle", MsgBoxStyle.Information, "Venta")
                            limpiarDetalle()
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            End If

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            If TextBox9.Text.Length = 13 Then
                CodigoBarra()
                Exit Sub
            End If

            TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")
            If Val(TextBox9.Tag) <> 0 Then

                If funcion.Validar_Tabla("CODCONFIG", "VENTASCONFIG", "PRODUCTODESCUENTO", CStr(Val(TextBox9.Tag)), EmpCodigo) > 0 Then
                    productoDescuento = True
                    TxtMoneda4.ReadOnly = False
                Else
                    productoDescuento = False
                End If

                '***********************************************DATOS DEL PRODUCTO
                dtDatos.Rows.Clear()

                dtDatos = sentVentas.ProductoDatos(TextBox9.Tag)

                TextBox10.Text = dtDatos.Rows(0).Item("DESPRODUCTO")
                TextBox10.Tag = dtDatos.Rows(0).Item("CODMONEDA")

                DecimalProducto() 'Mostrar los Decimales Configurados en Presupuesto y Dar Formato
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

                'PRECIO SUGERIDO
                'PREGUNTO POR DESCUENTO
                If productoDescuento = False Then
                    If Val(TextBox11.Text) = MINORISTA Then
                        'SI VENDE POR CANTIDAD MAYORISTA SI QUIERE VENDER AL TIPO MAYORISTA...SUGERIR MAYORISTA
                        Dim cantidadMay As Decimal = funcion.Descripcion_Tabla("''), (CANTIDADMAYORISTA", "PRODUCTOS", "CODPRODUCTO", CStr(Val(TextBox9.Tag)), EmpCodigo)
                        If cantidadMay > 0 And IsNumeric(TxtMoneda3.Text) Then
                            If CDec(TxtMoneda3.Text) >= cantidadMay Then
                                PrecioSinIva = SugerirPrecio(TextBox9.Tag, TextBox17.Tag, TextBox14.Tag, MAYORISTA)
                                If PrecioSinIva = 0 Then
                                    PrecioSinIva = SugerirPrecio(TextBox9.Tag, 0, TextBox14.Tag, MAYORISTA)
                                End If
                            Else
                                PrecioSinIva = SugerirPrecio(TextBox9.Tag, TextBox17.Tag, TextBox14.Tag, TextBox11.Text)
                            End If
                        Else
                            PrecioSinIva = SugerirPrecio(TextBox9.Tag, TextBox17.Tag, TextBox14.Tag, TextBox11.Text)
                        End If
                    Else
                        PrecioSinIva = SugerirPrecio(TextBox9.Tag, TextBox17.Tag, TextBox14.Tag, TextBox11.Text)
                    End If
                    If PrecioSinIva = 0 Then
                        PrecioSinIva = SugerirPrecio(TextBox9.Tag, 0, TextBox14.Tag, TextBox11.Text)
                        If PrecioSinIva = 0 Then
                            Dim msg As String = "Producto no tiene precio"
                            Mensaje(msg, WinPopup1)
                            limpiarDetalle()
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    End If

                    If ClienteExento = 1 Then
                        TxtMoneda4.TextoSQL(Round(PrecioSinIva, canDecimales))
                    Else
                        If CDec(TxtMoneda20.Text) = 0 Then
                            TxtMoneda20.Text = 1
                        End If
                        TxtMoneda4.TextoSQL(Round(PrecioSinIva * CDec(TxtMoneda20.Text), canDecimales))
                    End If

                    precioventalista = TxtMoneda4.Text

                Else
                    If TxtMoneda3.Text = "" Then
                        TxtMoneda3.TextoSQL(1)
                    End If
                    TxtMoneda4.TextoSQL(0)
                End If
                '****************

                If cmdGrabar.Enabled = True And TxtMoneda3.Text <> "" Then

                    Dim costounit As Decimal = CDec(TxtMoneda35.Text)

                    Dim cantidadTot As Decimal = CDec(TxtMoneda3.Text)
                    Dim peso As Decimal
                    If IsNumeric(TxtMoneda35.Tag) = True Then
                        peso = CDec(TxtMoneda35.Tag)
                    Else
                        peso = 1
                    End If

                    Dim NuevoPrecio As Decimal = CDec(TxtMoneda4.Text)

                    If MODIFICAPRECIO = 2 Then
                        If NuevoPrecio < precioventalista Then
                            Dim msg As String = "El precio ingresado no puede ser menor al precio de lista"
                            Mensaje(msg, WinPopup1)
                            TxtMoneda4.TextoSQL(precioventalista)
                            TxtMoneda4.Focus()
                        End If
                    End If

                    If costounit > 0 Then
                        cantidadTot = costounit * peso
                    End If

                    If ClienteExento = 1 Then
                        TxtMoneda5.TextoSQL(Round(cantidadTot * NuevoPrecio, canDecimales))
                        TxtMoneda6.Text = 0
                    Else
                        If CDbl(TxtMoneda19.Text) = 0 Then
                            TxtMoneda5.TextoSQL(Round(cantidadTot * NuevoPrecio, canDecimales))
                            TxtMoneda6.Text = 0
                        Else
                            TxtMoneda5.Text = 0
                            TxtMoneda6.TextoSQL(Round(cantidadTot * NuevoPrecio, canDecimales))
                        End If
                    End If

                End If
            Else
                Dim msg As String = "El codigo de producto no existe"
                Mensaje(msg, WinPopup1)
                limpiarDetalle()
                TextBox9.Focus()
            End If

        End If
    End Sub

    Private Sub TxtMoneda33_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda33.Validated
        'MODIFICADO
        If cmdGrabar.Enabled = True Then
            If IsNumeric(TxtMoneda33.Text) Then
                If CDec(TxtMoneda33.Text) > 0 Then
                    MostrarEnvase()
                End If
            Else
                If EstadoDetalle = 2 Then
                    dtEnvase.DefaultView.RowFilter = "Lin = " & CStr(Linea) & " and CodProducto = " & TextBox9.Tag
                Else
                    dtEnvase.DefaultView.RowFilter = "Lin = " & CStr(detVentas.Rows.Count + 1) & " and CodProducto = " & TextBox9.Tag
                End If
                TxtMoneda33.TextoSQL(0)
            End If
        End If

    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.TextoSQL(1)
        End If

        If TxtMoneda33.Text = "" Then
            TxtMoneda33.TextoSQL(0)
        End If

        If TxtMoneda35.Text = "" Then
            TxtMoneda35.TextoSQL(0)
            TxtMoneda35.Tag = 0
        End If

        If TxtMoneda4.Text = "" Then
            Exit Sub
        End If

        Dim cantF As Decimal = CDec(TxtMoneda35.Text) * CDec(TxtMoneda35.Tag)

        'COMPROBAR EXISTENCIA
        Dim StockFicha As Decimal = CDec(TxtMoneda3.Text)
        TxtMoneda3.TextoSQL(StockFicha)
        Dim StockVenta As Decimal = 0
        Dim ind As Integer
        For ind = 1 To detVentas.Rows.Count
            If EstadoDetalle = 2 And ind <> Linea Then
                If detVentas.Rows(ind - 1)("CodProducto") = TextBox9.Tag Then
                    StockVenta = StockVenta + detVentas.Rows(ind - 1)("Cantidad")
                End If
            Else
                If EstadoDetalle = 0 Then
                    If detVentas.Rows(ind - 1)("CodProducto") = TextBox9.Tag Then
                        StockVenta = StockVenta + detVentas.Rows(ind - 1)("Cantidad")
                    End If
                End If
            End If
        Next

        Dim Stock As Decimal = sentVentas.ProductoSucursal(TextBox9.Tag, TextBox17.Tag)

        If Stock = 0 And STOCKNEGATIVO = 0 Then
            Dim msg As String = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
            Mensaje(msg, WinPopup1)
            TxtMoneda3.Text = ""
            TxtMoneda3.Focus()
            Exit Sub
        End If

        If (StockFicha + StockVenta) > Stock And STOCKNEGATIVO = 0 Then
            Dim msg As String = "Este producto no tiene suficiente existencia en esta Sucursal"
            Mensaje(msg, WinPopup1)
            TxtMoneda3.Text = ""
            TxtMoneda3.Focus()
            Exit Sub
        End If

        Dim MUnit As Decimal = CDec(TxtMoneda4.Text)
        If cantF > 0 Then
            StockFicha = cantF
        End If

        If ClienteExento = 1 Then
            TxtMoneda5.TextoSQL(Round(StockFicha * MUnit, canDecimales))
            TxtMoneda6.Text = 0
        Else
            If CDbl(TxtMoneda19.Text) = 0 Then
                TxtMoneda5.TextoSQL(Round(StockFicha * MUnit, canDecimales))
                TxtMoneda6.Text = 0
            Else
                TxtMoneda5.Text = 0
                TxtMoneda6.TextoSQL(Round(StockFicha * MUnit, canDecimales))
            End If
        End If

    End Sub

    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If TxtMoneda3.Text = "" Then
            Exit Sub
        End If

        If TxtMoneda33.Text = "" Then
            TxtMoneda33.TextoSQL(0)
        End If
        If TxtMoneda35.Text = "" Then
            TxtMoneda35.TextoSQL(0)
            TxtMoneda35.Tag = 0
        End If
        If TxtMoneda4.Text = "" Then
            Exit Sub
        End If

        If cmdGrabar.Enabled = True Then
            Dim cantend As Decimal = CDec(TxtMoneda35.Text) * CDec(TxtMoneda35.Tag)
            Dim cantF As Decimal = CDec(TxtMoneda3.Text)
            Dim MUnit As Decimal = CDec(TxtMoneda4.Text)
            If CDec(TxtMoneda4.Text) < 0 Then
                If productoDescuento = False Then
                    Dim msg As String = "Este producto no está configurado como descuento"
                    Mensaje(msg, WinPopup1)
                    limpiarDetalle()
                    TextBox9.Focus()
                    Exit Sub
                Else
                    If MsgBox("Para ingresar un Descuento necesita autorización del Administrador", MsgBoxStyle.Information + MsgBoxStyle.OkCancel, "Venta") = MsgBoxResult.Ok Then
                        Using Frm As New AccesoAdministrador
                        Frm.ShowDialog()
                        If Frm.NivelDevuelto = 1 Then
                            Dim msg As String = "Descuento concedido"
                            Mensaje(msg, WinPopup1)
                        Else
                            Dim msg As String = "Descuento cancelado"
                            Mensaje(msg, WinPopup1)
                            limpiarDetalle()
                            TextBox9.Focus()
                            Exit Sub
                        End If
                        End Using
                    Else
                        Dim msg As String = "Descuento cancelado"
                        Mensaje(msg, WinPopup1)
                        limpiarDetalle()
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If
            Else
                If MODIFICAPRECIO = 2 Then
                    If MUnit < precioventalista Then
                        Dim msg As String = "El precio ingresado no puede ser menor al precio de lista"
                        Mensaje(msg, WinPopup1)
                        TxtMoneda4.TextoSQL(precioventalista)
                        MUnit = CDec(precioventalista)
                        TxtMoneda4.Focus()
                    End If
                End If
            End If

            If cantend > 0 Then
                cantF = cantend
            End If
            If ClienteExento = 1 Then
                TxtMoneda5.TextoSQL(Round(cantF * MUnit, canDecimales))
                TxtMoneda6.Text = 0
            Else
                If CDbl(TxtMoneda19.Text) = 0 Then
                    TxtMoneda5.TextoSQL(Round(cantF * MUnit, canDecimales))
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(Round(cantF * MUnit, canDecimales))
                End If
            End If
        End If
    End Sub

    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub

    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated

        If TxtMoneda12.Text = "" Then
            Exit Sub
        End If

        If TextBox22.Text = "" Then
            Exit Sub
        End If

        If Not IsDate(TextBox22.Text) Then
            Dim msg As String = "Fecha no válida"
            Mensaje(msg)
            TextBox22.Focus()
            Exit Sub
        End If

        '''''''''''''''''''''''''''''''''''''''''''''''''''''
        If CDate(TextBox22.Text) < Fecha1.FechaDate Then
            Dim msg As String = "La Fecha de Vencimiento debe ser mayor a la Fecha de la Factura"
            Mensaje(msg, WinPopup1)
            TextBox22.Focus()
            Exit Sub
        End If


        'PROGRAMACION DE LOS PAGOS
        GeneraCuotas()
    End Sub

    Private Sub TextBox25_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox25.Validated


        '''''''''''''''''''''''''''''''''''
        'VER SI ES FECHA
        If IsDate(TextBox25.Text) Then
            TextBox25.Text = CDate(TextBox25.Text)
        Else
            Dim msg As String = "La fecha no es válida"
            Mensaje(msg, WinPopup1)
            TextBox25.Text = ""
            Exit Sub
        End If
        '''''''''''''''''''''''''''''''''''''''''''''''''''''
        If CDate(TextBox25.Text) < Fecha1.FechaDate Then
            Dim msg As String = "La Fecha de Vencimiento debe ser mayor a la Fecha de la Factura"
            Mensaje(msg, WinPopup1)
            TextBox25.Focus()
            Exit Sub
        End If

    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox4.Text <> "" Then
                'COMPROBAR SI NO ESTA USADO ESE RANGO DE COMPROBANTE PARA UNA VENTA
                If funcion.Validar_Tabla("CODVENTA", "VENTAS", "CODCOMPROBANTE = " & TextBox3.Tag & " AND NUMVENTA", TextBox4.Text, EmpCodigo) > 0 Then
                    MsgBox("El rango de comprobante utilizado ya pertenece a una venta", MsgBoxStyle.Information, "Ventas de Salón")
                    TextBox3.Text = ""
                    TextBox4.Text = ""
                    TextBox3.Focus()
                    Exit Sub
                End If
            End If
        End If
    End Sub

End Class
End Namespace
