Namespace Stock
Partial Public Class VentasMinoristas
    Inherits System.Windows.Forms.Form


    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If cmdGrabar.Enabled = False Then
            Exit Sub
        End If
    
        banlong12 = 0
        If MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If

        Dim desfraccion As String
        Dim cadena As String
        Dim unidadproducto As String
        Dim regalo As Long
        Dim pesable1, pesable2 As Integer
        If TextBox9.Text = "" Then
            Exit Sub
        End If
        If TextBox3.Tag = RANGOTICKET Then
            If detVentas.Rows.Count = 5 And dtPresupuestoVenta.Rows.Count = 0 And EstadoDetalle = 0 And nomImpresora.Equals("") = False Then
                MsgBox("Ha llegado al Límite de Productos en el Detalle", MsgBoxStyle.Information, "Venta")
                limpiarDetalle()
                TextBox9.Focus()
                Exit Sub
            End If
        Else
            If TextBox3.Text = "AUI" Or TextBox3.Text = "310" Then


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
                        If detVentas.Rows.Count = 4 And dtPresupuestoVenta.Rows.Count = 0 And EstadoDetalle = 0 Then
                            MsgBox("Ha llegado al Límite de Productos en el Detalle", MsgBoxStyle.Information, "Venta")
                            limpiarDetalle()
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    End If

                End If
            End If
        End If

        If TextBox9.Text.Length = 6 Then
            unidadproducto = funcion.Verificar_ValorEntero("UNIDAD", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo)
            pesable1 = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo & " AND PESOMAXIMO > 0 AND ACTUALIZARSTOCK = 1 AND PRODUCTOACTIVO = 1")
            pesable2 = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo & " AND ISNULL(CODIGOBALANZA, '') <> ''")
            If unidadproducto = 1 And pesable1 > 0 And pesable2 > 0 Then
                banlong12 = 1
            End If
        End If

        If TextBox9.Text.Length = 13 Then
            cadena = TextBox9.Text.Substring(1, 6)
            desfraccion = funcion.Descripcion_Tabla("PESABLE", "PRODUCTOS", "CODIGOORIGINAL", cadena, EmpCodigo)
            unidadproducto = funcion.Descripcion_Tabla("UNIDAD", "PRODUCTOS", "CODIGOORIGINAL", cadena, EmpCodigo)
            pesable1 = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOORIGINAL", cadena, EmpCodigo & " AND PESOMAXIMO > 0 AND ACTUALIZARSTOCK = 1 AND PRODUCTOACTIVO = 1")
            pesable2 = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOORIGINAL", cadena, EmpCodigo & " AND ISNULL(CODIGOBALANZA, '') <> ''")
            If unidadproducto = 1 And pesable1 > 0 And pesable2 > 0 Then
                CodigoBarraUnidad(unidadproducto)
                banlong12 = 1
            Else

                If desfraccion = 1 Or unidadproducto = 1 Then
                    CodigoBarra(unidadproducto)
                    Exit Sub
                Else
                    cadena = TextBox9.Text.Substring(0, 4)
                    regalo = sentFuncion.Validar_Tabla("ISNULL(TDJREGALO,0) ", "PRODUCTOS", "CODIGOORIGINAL", cadena, EmpCodigo)
                    If regalo = 1 And vueltaregalo = 0 Then
                        ExistenciaTarjetadeRegalo(Val(TextBox9.Text), cadena)
                        Exit Sub
                    End If
                End If
            End If

         
           
        End If

        TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")

        If Val(TextBox9.Tag) <> 0 Then

            'Controla si el producto está incluido en los Descuento de Productos

            If funcion.Validar_Tabla("CODCONFIG", "VENTASCONFIG", "PRODUCTODESCUENTO", Val(TextBox9.Tag), EmpCodigo) > 0 Then
                productoDescuento = True
                TxtMoneda4.ReadOnly = False
            Else
                productoDescuento = False
            End If

            dtDatos.Rows.Clear()

            dtDatos = sentVentas.ProductoDatos(TextBox9.Tag)
            TextBox10.Text = dtDatos.Rows(0)("DESPRODUCTO")
            TextBox10.Tag = dtDatos.Rows(0)("CODMONEDA")
            DecimalProducto()

            CotizacionMonedaProducto()

            TxtMoneda18.Text = CDec(dtDatos.Rows(0)("ULTIMOCOSTO"))
            TxtMoneda31.Text = CDec(dtDatos.Rows(0)("COSTOPP"))
            TxtMoneda21.Text = CDec(dtDatos.Rows(0)("PORCENTAJEDESCUENTO"))
            TxtMoneda19.Text = CDec(dtDatos.Rows(0)("PORCENTAJEIVA"))

            TxtMoneda20.Text = CDec(dtDatos.Rows(0)("COHEFICIENTE"))

            TxtMoneda18.TextoSQL(TxtMoneda18.Text)
            TxtMoneda31.TextoSQL(TxtMoneda31.Text)
            TxtMoneda21.TextoSQL(TxtMoneda21.Text)
            TxtMoneda19.TextoSQL(TxtMoneda19.Text)
            TxtMoneda20.TextoSQL(TxtMoneda20.Text)

            recalcularPrecio()

            If cmdGrabar.Enabled Then
                If TxtMoneda3.Text <> "" Then
                    If TxtMoneda35.Text = "" Then
                        TxtMoneda35.TextoSQL(0)
                        TxtMoneda35.Tag = 0
                    End If
                    Dim cantidadComp As Decimal = CDec(TxtMoneda35.Text)
                    Dim cantidad As Decimal = CDec(TxtMoneda3.Text)
                    Dim conversion As Decimal
                    If IsNumeric(TxtMoneda35.Tag) Then
                        conversion = CDec(TxtMoneda35.Tag)
                    Else
                        conversion = 1
                    End If
                    Dim precio As Decimal = CDec(TxtMoneda4.Text)

                    If MODIFICAPRECIO = 2 Then
                        If precio < precioventalista Then
                            Mensaje("El precio ingresado no puede ser menor al precio de lista", WinPopup1)
                            TxtMoneda4.TextoSQL(precioventalista)
                            precio = precioventalista
                            TxtMoneda4.Focus()
                        End If

                    End If
                    If cantidadComp > 0 Then
                        cantidad = cantidadComp * conversion
                    End If

                    If ClienteExento <> 1 Then
                        If TxtMoneda19.Text = 0 Then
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

                End If

            End If

            funcion.restringeCantDecimales(TextBox9.Tag, TxtMoneda3, CANDECIMALESCANTIDAD, EmpCodigo, Name)

        Else
            Mensaje("El codigo de producto no existe", WinPopup1)
            limpiarDetalle()
            TextBox9.Focus()
        End If


        If sender Is Nothing And e Is Nothing Then

        Else
            Try
                Dim primercaracter As String = TextBox9.Text.Substring(0, 1)


                If desfraccion = 0 And regalo = 0 Then
                    If IsNumeric(primercaracter) Or banlong12 = 1 Then

                        If banlong12 <> 1 Then
                            If NoForzarBajaLineaParaPoderAplicarLosDescuentos = False Then
                                TxtMoneda3.Text = 1
                                TxtMoneda33.TextoSQL(0)
                                TxtMoneda35.TextoSQL(0)
                                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                            End If
                        End If
                        recalcularPrecio()

                        Dim cantidad As Integer = 0


                        cantidad = sentVentas.calcularCantLinea(detVentas, EstadoDetalle, Linea, TextBox9.Tag)

                        If sentVentas.condicionControlStock(TextBox9.Tag, TextBox17.Tag, EmpCodigo, Name) Then
                            Dim exist As Decimal = sentVentas.verificarExistencia(TextBox9.Tag, TextBox17.Tag, TxtMoneda3.Text.Trim, cantidad, STOCKNEGATIVO, EmpCodigo, Name)
                            If exist = 0 Then
                                Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!", WinPopup1)
                                TxtMoneda3.Text = ""
                                TxtMoneda4.TextoSQL(0)
                                TextBox9.Focus()
                                Exit Sub
                            ElseIf exist < 0 Then
                                Mensaje("Este producto no tiene suficiente existencia en esta Sucursal. Solo posee: " & Math.Round(exist, 2).ToString & "  de este producto!  ", WinPopup1)
                                TxtMoneda3.Text = ""
                                TxtMoneda4.TextoSQL(0)
                                TextBox9.Focus()
                                Exit Sub
                            ElseIf CDec(TxtMoneda3.Text) > exist Or cantidad > exist Then
                                Mensaje("Este producto no tiene suficiente existencia en esta Sucursal. Solo posee " & Math.Round(exist, 2).ToString & "  de este producto!  ", WinPopup1)
                                TxtMoneda3.Text = ""
                                TxtMoneda4.TextoSQL(0)
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        End If

                        recalcularDetalle()
                        If NoForzarBajaLineaParaPoderAplicarLosDescuentos = False Then
                            agregarDetalle()
                        Else
                            NoForzarBajaLineaParaPoderAplicarLosDescuentos = False
                        End If

                        TextBox9.Focus()

                    End If
                End If


            Catch ex As Exception
                If TextBox9.Text <> "" Then
                    Mensaje(ex.Message, WinPopup1)
                End If
            End Try
        End If
       
    End Sub

    Private Sub TxtMoneda33_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda33.Validated
        If cmdGrabar.Enabled = False Then
            Exit Sub
        End If
        If IsNumeric(TxtMoneda33.Text) Then
            If CDec(TxtMoneda33.Text) > 0 Then
                MostrarEnvase()
            End If
        Else
            If EstadoDetalle = 2 Then
                dtEnvase.DefaultView.RowFilter = "Lin = " & Linea & " and CodProducto = " & TextBox9.Tag
            Else
                dtEnvase.DefaultView.RowFilter = "Lin = " & detVentas.Rows.Count + 1 & " and CodProducto = " & TextBox9.Tag
            End If

            TxtMoneda33.TextoSQL(0)
        End If
    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        Dim cantidad, precio As Decimal

        Dim regalo As Long = sentFuncion.Validar_Tabla("ISNULL(TDJREGALO,0) ", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)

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
        Dim conversion As Decimal = CDec(TxtMoneda35.Text) * CDec(TxtMoneda35.Tag)


        cantidad = CDec(TxtMoneda3.Text)
        TxtMoneda3.TextoSQL(cantidad)
        If TextBox9.Text.Length = 12 And funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo) = 0 Or banlong12 = 1 Then
            recalcularDetalle()
        End If

        Dim cantidadtotal As Decimal = Nothing
        cantidadtotal = CDec(sentVentas.calcularCantLinea(detVentas, EstadoDetalle, Linea, TextBox9.Tag))

        If sentVentas.condicionControlStock(TextBox9.Tag, TextBox17.Tag, EmpCodigo, Name) And regalo = 0 Then
            Dim exist As Decimal = sentVentas.verificarExistencia(TextBox9.Tag, TextBox17.Tag, cantidad, cantidadtotal, STOCKNEGATIVO, EmpCodigo, Name)
            If exist = 0 Then
                Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!", WinPopup1)
                TxtMoneda3.Text = ""
                TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
                TextBox9.ReadOnly = False
                TextBox9.Focus()
                Exit Sub
            ElseIf exist < 0 Then
                Mensaje("Este producto no tiene suficiente existencia en esta Sucursal. Solo Posee: " & Math.Round(exist, 2).ToString & "  de este producto!  ", WinPopup1)
                TxtMoneda3.Text = ""
                TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
                TextBox9.ReadOnly = False
                TextBox9.Focus()
                Exit Sub
            ElseIf CDec(TxtMoneda3.Text) > exist Or cantidadtotal > exist Then
                Mensaje("Este producto no tiene suficiente existencia en esta Sucursal. Solo Posee: " & Math.Round(exist, 2).ToString & "  de este producto!  ", WinPopup1)
                TxtMoneda3.Text = ""
                TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
                TextBox9.ReadOnly = False
                TextBox9.Focus()
                Exit Sub
            End If
        End If

        TextBox9_Validated(Nothing, Nothing)

        If TextBox9.ReadOnly = True And TextBox9.Text.Length > 0 Then
            TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        End If

        precio = CDec(TxtMoneda4.Text)

        If conversion > 0 Then
            cantidad = conversion
        End If

        If ClienteExento <> 1 Then
            If TxtMoneda19.Text = 0 Then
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

End Class
End Namespace
