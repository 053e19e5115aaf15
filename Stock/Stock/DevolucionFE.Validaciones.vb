Namespace Stock
Partial Public Class DevolucionFE
    Inherits System.Windows.Forms.Form

    Private precioventalista As Decimal
    Private canventa As Decimal
    Private cantidadDevuelta As Decimal
    Private prelisventa As Decimal
    Private prenetventa As Decimal
    Private prebruventa As Decimal
    Private cosventa As Decimal
    Private ivaventa As Decimal
    Private descventa As Decimal
    Private porcomiventa As Decimal
    Private costopromedio As Decimal

    Friend WithEvents TxtMoneda21 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda14 As TxtMoneda.TxtMoneda

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated

        If TextBox9.Text = "" Then
            Exit Sub
        Else
            TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")

            Dim ind As Integer ' índice para un bucle

            Dim actualizarStock As String = funcion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")
            If TextBox9.Tag = PRODUCTODESCUENTO Or CDbl(actualizarStock) = 0 Then
                TxtMoneda4.ReadOnly = False
            ElseIf TextBox7.Tag = 0 Then
                TxtMoneda4.ReadOnly = False
            End If

            If TextBox7.Text <> "" Then

                If CDbl(actualizarStock) <> 0 And TextBox9.Tag <> PRODUCTODESCUENTO Then

                    TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "VENTASDETALLE", "CODVENTA = " & TextBox7.Tag & " AND CODPRODUCTO = " & TextBox9.Tag & "---", CStr(TextBox9.Tag), EmpCodigo)

                End If

                If funcion.Validar_Tabla("CODPRODUCTO", "VENTASDETALLE", "CODVENTA = " & TextBox7.Tag & " AND CODPRODUCTO = " & TextBox9.Tag & "---", CStr(TextBox9.Tag), EmpCodigo) > 0 And CDbl(actualizarStock) = 0 Then

                    TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "VENTASDETALLE", "CODVENTA = " & TextBox7.Tag & " AND CODPRODUCTO = " & TextBox9.Tag & "---", CStr(TextBox9.Tag), EmpCodigo)

                End If


                If Val(TextBox9.Tag) = 0 Then

                    Mensaje("El codigo de producto no existe", WinPopup1)
                    LimpiarDetalle()
                    TextBox9.Focus()

                Else

                    dtDatos.Rows.Clear()

                    dtDatos = sentDevolucion.ProductoDatos(CLng(TextBox9.Tag))

                    TextBox10.Text = dtDatos.Rows(0).Item("DESPRODUCTO") 'Descripcion del producto
                    TextBox10.Tag = dtDatos.Rows(0).Item("CODMONEDA")
                    DecimalCotizacionProducto()
                    CotizacionMonedaProducto()

                    TxtMoneda18.Text = CDec(dtDatos.Rows(0).Item("ULTIMOCOSTO")) 'Ultimo costo
                    TxtMoneda14.Text = CDec(dtDatos.Rows(0).Item("COSTOPP")) 'Costo promedio
                    TxtMoneda21.Text = CDec(dtDatos.Rows(0).Item("PORCENTAJEDESCUENTO")) 'Descuento venta
                    TxtMoneda19.Text = CDec(dtDatos.Rows(0).Item("PORCENTAJEIVA")) 'Iva
                    TxtMoneda20.Text = CDec(dtDatos.Rows(0).Item("COHEFICIENTE")) 'Coheficiente

                    TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                    TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                    TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                    TxtMoneda20.TextoSQL(TxtMoneda20.Text)

                    For ind = 0 To dtVenta.Rows.Count - 1

                        If Val(TextBox9.Tag) = dtVenta.Rows(ind).Item("CODPRODUCTO") Then

                            canventa = dtVenta.Rows(ind).Item("CANTIDAD") ' cantidad vendida
                            cantidadDevuelta = sentDevolucion.cantidad_devuelta(CLng(TextBox7.Tag), CLng(TextBox9.Tag))


                            TextBox10.Tag = dtVenta.Rows(ind).Item("CODMONEDA")
                            CotizacionMonedaProducto()


                            prebruventa = dtVenta.Rows(ind).Item("PRECIOVENTABRUTO")
                            prenetventa = dtVenta.Rows(ind).Item("PRECIOVENTANETO")
                            prelisventa = dtVenta.Rows(ind).Item("PRECIOVENTALISTA")
                            cosventa = dtVenta.Rows(ind).Item("COSTOULTIMO")
                            ivaventa = dtVenta.Rows(ind).Item("IVA")
                            descventa = dtVenta.Rows(ind).Item("DESC")
                            porcomiventa = dtVenta.Rows(ind).Item("PRECIOVENTALISTA")
                            costopromedio = dtVenta.Rows(ind).Item("COSTOPROMEDIO")


                            If (canventa - cantidadDevuelta) > 0 Then
                                TxtMoneda3.TextoSQL(canventa - cantidadDevuelta)
                                TxtMoneda4.TextoSQL(prebruventa)

                                If ClienteExento <> 1 Then

                                    If ivaventa = 0 Then
                                        TxtMoneda5.TextoSQL(Math.Round((canventa - cantidadDevuelta) * prebruventa, Candecimales))
                                        TxtMoneda6.Text = 0
                                    Else
                                        TxtMoneda5.Text = 0
                                        TxtMoneda6.TextoSQL(Math.Round((canventa - cantidadDevuelta) * prebruventa, Candecimales))
                                    End If
                                Else
                                    TxtMoneda5.TextoSQL(Math.Round((canventa - cantidadDevuelta) * prebruventa, Candecimales))
                                    TxtMoneda6.Text = 0
                                End If

                                TxtMoneda17.TextoSQL(descventa)
                                TxtMoneda18.TextoSQL(cosventa)
                                TxtMoneda19.TextoSQL(ivaventa)
                                TxtMoneda21.TextoSQL(descventa)
                                TxtMoneda14.TextoSQL(costopromedio)

                            Else
                                Mensaje("Este producto ya fue completamente devuelto", WinPopup1)

                                LimpiarDetalle()
                                TextBox9.Focus()
                                Exit Sub
                            End If

                            Exit For

                        End If
                    Next

                End If


            Else

                dtVenta.Rows.Clear()
                canventa = Nothing
                cantidadDevuelta = Nothing
                prebruventa = Nothing
                prenetventa = Nothing
                prelisventa = Nothing
                cosventa = Nothing
                ivaventa = Nothing
                descventa = Nothing
                porcomiventa = Nothing
                costopromedio = Nothing

                If Val(TextBox9.Tag) = 0 Then

                    Mensaje("El codigo de producto no existe", WinPopup1)
                    LimpiarDetalle()
                    TextBox9.Focus()

                Else

                    Dim cantidadfilas As Integer

                    cantidadfilas = detDevolucion.Rows.Count

                    For ind = 1 To cantidadfilas

                        If (EstadoDetalle = 2) And Not (ind = Linea) Then

                            If detDevolucion.Rows(ind - 1).Item("Codigo") = TextBox9.Text Then
                                Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                                TextBox9.Focus()
                                Exit Sub
                            End If

                        Else

                            If EstadoDetalle = 0 Then

                                If detDevolucion.Rows(ind - 1).Item("Codigo") = TextBox9.Text Then
                                    Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                                    TextBox9.Focus()
                                    Exit Sub
                                End If

                            End If

                        End If

                    Next

                    dtDatos.Rows.Clear()

                    dtDatos = sentDevolucion.ProductoDatos(CLng(TextBox9.Tag))
                    TextBox10.Text = dtDatos.Rows(0).Item("DESPRODUCTO") 'Descripcion del producto
                    TextBox10.Tag = dtDatos.Rows(0).Item("CODMONEDA")
                    DecimalCotizacionProducto()
                    CotizacionMonedaProducto()

                    TxtMoneda18.Text = CDec(dtDatos.Rows(0).Item("ULTIMOCOSTO")) 'Ultimo costo
                    TxtMoneda14.Text = CDec(dtDatos.Rows(0).Item("COSTOPP")) 'Costo promedio
                    TxtMoneda21.Text = CDec(dtDatos.Rows(0).Item("PORCENTAJEDESCUENTO")) 'Descuento venta
                    TxtMoneda19.Text = CDec(dtDatos.Rows(0).Item("PORCENTAJEIVA")) 'Iva
                    TxtMoneda20.Text = CDec(dtDatos.Rows(0).Item("COHEFICIENTE")) 'Coheficiente

                    TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                    TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                    TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                    TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                    TxtMoneda4.TextoSQL(SugerirPrecio(TextBox9.Tag, TextBox11.Tag, TextBox14.Tag))


                    If CDbl(actualizarStock) <> 0 And TextBox9.Tag <> PRODUCTODESCUENTO Then

                        If MODIFICAPRECIO = 0 And TxtMoneda4.Text = "0" And RetornarPrioridad = 0 Then
                            TxtMoneda4.TextoSQL(SugerirPrecio(TextBox9.Tag, 0, TextBox14.Tag))
                            If TxtMoneda4.Text = "0" Then
                                Mensaje("Producto no tiene precio", WinPopup1)
                                LimpiarDetalle()
                                TextBox9.Focus()
                                Exit Sub
                            End If

                        End If
                    End If

                    precioventalista = CDec(TxtMoneda4.Text)

                    If ClienteExento = 1 Then
                        TxtMoneda4.TextoSQL(precioventalista)
                    Else
                        If CDec(TxtMoneda20.Text) = 0 Then TxtMoneda20.Text = 1
                        TxtMoneda4.TextoSQL(Math.Round(precioventalista * CDec(TxtMoneda20.Text), Candecimales))
                    End If

                    precioventalista = CDec(TxtMoneda4.Text)

                    If cmdGrabar.Enabled = True And TxtMoneda3.Text <> "" Then

                        Dim canpvpro As Decimal
                        Dim propvpro As Decimal

                        canpvpro = CDec(TxtMoneda3.Text)
                        propvpro = CDec(TxtMoneda4.Text)

                        If ClienteExento <> 1 Then

                            If CDbl(TxtMoneda19.Text) = 0 Then
                                TxtMoneda5.TextoSQL(Math.Round(canpvpro * propvpro, Candecimales))
                                TxtMoneda6.Text = 0
                            Else
                                TxtMoneda5.Text = 0
                                TxtMoneda6.TextoSQL(Math.Round(canpvpro * propvpro, Candecimales))
                            End If
                        Else
                            TxtMoneda5.TextoSQL(Math.Round(canpvpro * propvpro, Candecimales))
                            TxtMoneda6.Text = 0
                        End If


                    End If

                End If

            End If

        End If

    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        Dim vueltoprecio As Decimal

        If TxtMoneda3.Text = "" Then
            TxtMoneda3.TextoSQL(1)
        End If

        If TxtMoneda4.Text = "" Then
            Exit Sub
        End If

        If cmdGrabar.Enabled = True Then

            If (canventa - cantidadDevuelta) > 0 Then
                If CDec(TxtMoneda3.Text) > (canventa - cantidadDevuelta) Then

                    Mensaje("La cantidad ingresada es mayor al saldo", WinPopup1)
                    TxtMoneda3.TextoSQL(canventa - cantidadDevuelta)
                    Exit Sub
                End If
            End If

            vueltoprecio = CDec(TxtMoneda4.Text)

            If ClienteExento <> 1 Then

                If CDbl(TxtMoneda19.Text) = 0 Then
                    TxtMoneda5.TextoSQL(Math.Round(CDec(TxtMoneda3.Text) * vueltoprecio, Candecimales))
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(Math.Round(CDec(TxtMoneda3.Text) * vueltoprecio, Candecimales))
                End If
            Else
                TxtMoneda5.TextoSQL(Math.Round(CDec(TxtMoneda3.Text) * vueltoprecio, Candecimales))
                TxtMoneda6.Text = 0
            End If

        End If
    End Sub

    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        Dim vueltoprecio As Decimal

        If TxtMoneda3.Text = "" Then
            Exit Sub
        End If

        If TxtMoneda4.Text = "" Then
            Exit Sub
        End If

        If cmdGrabar.Enabled = True Then

            If (canventa - cantidadDevuelta) > 0 Then
                If CDec(TxtMoneda3.Text) > (canventa - cantidadDevuelta) Then

                    Mensaje("La cantidad ingresada es mayor al saldo", WinPopup1)
                    TxtMoneda3.TextoSQL(canventa - cantidadDevuelta)
                    Exit Sub
                End If
            End If

            vueltoprecio = CDec(TxtMoneda4.Text)

            If ClienteExento <> 1 Then

                If CDbl(TxtMoneda19.Text) = 0 Then
                    TxtMoneda5.TextoSQL(Math.Round(CDec(TxtMoneda3.Text) * vueltoprecio, Candecimales))
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(Math.Round(CDec(TxtMoneda3.Text) * vueltoprecio, Candecimales))
                End If
            Else
                TxtMoneda5.TextoSQL(Math.Round(CDec(TxtMoneda3.Text) * vueltoprecio, Candecimales))
                TxtMoneda6.Text = 0
            End If
        End If
    End Sub


End Class
End Namespace
