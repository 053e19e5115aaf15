Namespace Stock
Partial Public Class VentasMinoristas2015
    Inherits System.Windows.Forms.Form

#Region "Ingreso de Datos para el detalle de ventas"


    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated

        If cmdGrabar.Enabled = True Then

            TxtMoneda4.ReadOnly = False

            If TextBox9.Text <> "" Then

                Dim Pesable As String

                If TextBox9.Text.Length = 13 Then           'Validacion para pesables
                    Dim tcr As String = TextBox9.Text.Substring(1, 6)
                    Pesable = funcion.Descripcion_Tabla("PESABLE", "PRODUCTOS", "CODIGOORIGINAL", tcr, EmpCodigo)
                    If Pesable = 1.0 Then
                        CodigoBarra()
                        Exit Sub
                    End If

                End If


                'Validacion del codigo de barra con la del producto
                TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")

                If Val(TextBox9.Tag) <> 0 Then

                    If funcion.Validar_Tabla("CODCONFIG", "VENTASCONFIG", "PRODUCTODESCUENTO", Val(TextBox9.Tag), EmpCodigo) > 0 Then
                        productoDescuento = True
                        TxtMoneda4.ReadOnly = False


                    Else
                        productoDescuento = False

                    End If
                    dtDatos.Rows.Clear()

                    dtDatos = sentVentas.ProductoDatos(CLng(TextBox9.Tag))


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


                    If productoDescuento <> True Then
                        Dim PrecioMayorista As Decimal
                        If Val(Me.TextBox11.Text) = MINORISTA Then
                            PrecioMayorista = funcion.Descripcion_Tabla("''), (CANTIDADMAYORISTA", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                            If PrecioMayorista > 0 And IsNumeric(TxtMoneda3.Text) Then
                                If CDec(TxtMoneda3.Text) >= PrecioMayorista Then
                                    PrecioSinIva = SugerirPrecio(CLng(TextBox9.Tag), CLng(TextBox17.Tag), CLng(TextBox14.Tag), MAYORISTA)
                                    If PrecioSinIva = 0 Then PrecioSinIva = SugerirPrecio(CLng(TextBox9.Tag), 0, CLng(TextBox14.Tag), MAYORISTA)
                                Else
                                    PrecioSinIva = SugerirPrecio(CLng(TextBox9.Tag), CLng(TextBox17.Tag), CLng(TextBox14.Tag), CLng(Me.TextBox11.Text))
                                End If
                            Else
                                PrecioSinIva = SugerirPrecio(CLng(TextBox9.Tag), CLng(TextBox17.Tag), CLng(TextBox14.Tag), CLng(Me.TextBox11.Text))
                            End If
                        Else
                            PrecioSinIva = SugerirPrecio(CLng(TextBox9.Tag), CLng(TextBox17.Tag), CLng(TextBox14.Tag), CLng(Me.TextBox11.Text))
                        End If

                        If PrecioSinIva = 0 Then
                            PrecioSinIva = SugerirPrecio(CLng(TextBox9.Tag), 0, CLng(TextBox14.Tag), CLng(Me.TextBox11.Text))

                            If PrecioSinIva = 0 Then
                                Mensaje("Producto no tiene precio", WinPopup1)
                                limpiarDetalle()
                                TextBox9.Focus()
                                Exit Sub
                            End If

                        End If

                        If ClienteExento = 1 Then
                            TxtMoneda4.TextoSQL(Math.Round(PrecioSinIva, canDecimales))
                        Else
                            If CDec(TxtMoneda20.Text) = 0 Then
                                TxtMoneda20.Text = 1
                            End If
                            If TxtMoneda3.Text = "" OrElse sender IsNot Nothing Then
                                TxtMoneda4.TextoSQL(Math.Round(PrecioSinIva * CDec(TxtMoneda20.Text), canDecimales))
                            End If
                        End If
                        precioventalista = TxtMoneda4.Text

                    Else

                        If Me.TxtMoneda3.Text = "" Then
                            Me.TxtMoneda3.TextoSQL(1)
                        End If
                        TxtMoneda4.TextoSQL(0)
                    End If

                    If (cmdGrabar.Enabled = True) And TxtMoneda3.Text <> "" Then

                        Dim PorcDescuento As Decimal
                        Dim total As Decimal
                        Dim Unidadmedida As Decimal
                        Dim preciolista As Decimal


                        PorcDescuento = Me.TxtMoneda35.Text
                        total = Me.TxtMoneda3.Text


                        If IsNumeric(TxtMoneda35.Tag) Then
                            Unidadmedida = TxtMoneda35.Tag
                        Else
                            Unidadmedida = 1
                        End If

                        preciolista = TxtMoneda4.Text

                        '---------------------------------------------------------------
                        If MODIFICAPRECIO = 2 Then
                            If preciolista < precioventalista Then
                                Mensaje("El precio ingresado no puede ser menor al precio de lista", WinPopup1)
                                TxtMoneda4.TextoSQL(precioventalista)
                                TxtMoneda4.Focus()
                            End If
                        End If
                        '---------------------------------------------------------------

                        If PorcDescuento > 0 Then total = PorcDescuento * Unidadmedida


                        If ClienteExento <> 1 Then


                            If TxtMoneda19.Text = 0 Then
                                TxtMoneda5.TextoSQL(Math.Round(total * preciolista, canDecimales))
                                TxtMoneda6.Text = 0
                            Else
                                TxtMoneda5.Text = 0
                                TxtMoneda6.TextoSQL(Math.Round(total * preciolista, canDecimales))
                            End If
                        Else

                            TxtMoneda5.TextoSQL(Math.Round(total * preciolista, canDecimales))
                            TxtMoneda6.Text = 0

                        End If


                    End If


                Else 'El codigo de barra no pertenece a ninguno de los registrados
                    Mensaje("El codigo de producto no existe", WinPopup1)
                    limpiarDetalle()
                    TextBox9.Focus()
                End If
            End If
        End If

    End Sub


    Private Sub TxtMoneda33_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda33.Validated

        If cmdGrabar.Enabled = True Then

            If IsNumeric(TxtMoneda33.Text) = True Then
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

        If TxtMoneda4.Text = "" Then Exit Sub
        Dim PorcDescuento As Decimal
        Dim total As Decimal
        Dim preciolista As Decimal
        Dim Cantidad As Decimal

        PorcDescuento = CDec(Me.TxtMoneda35.Text) * CDec(TxtMoneda35.Tag)
        total = Me.TxtMoneda3.Text
        TxtMoneda3.TextoSQL(total)

        Cantidad = 0
        For i = 1 To detVentas.Rows.Count
            If EstadoDetalle = 2 And i <> Linea Then
                If detVentas.Rows(i - 1).Item("CodProducto") = TextBox9.Tag Then
                    Cantidad = Cantidad + CDec(detVentas.Rows(i - 1).Item("Cantidad"))
                End If
            ElseIf EstadoDetalle = 0 Then
                If detVentas.Rows(i - 1).Item("CodProducto") = TextBox9.Tag Then
                    Cantidad = Cantidad + CDec(detVentas.Rows(i - 1).Item("Cantidad"))
                End If
            End If
        Next

        TextBox9_Validated(Nothing, Nothing)
        preciolista = TxtMoneda4.Text

        '---------------------------------------------------------------
        If PorcDescuento > 0 Then total = PorcDescuento

        If ClienteExento <> 1 Then

            If TxtMoneda19.Text = 0 Then
                TxtMoneda5.TextoSQL(Math.Round(total * preciolista, canDecimales))
                TxtMoneda6.Text = 0
            Else
                TxtMoneda5.Text = 0
                TxtMoneda6.TextoSQL(Math.Round(total * preciolista, canDecimales))
            End If
        Else
            TxtMoneda5.TextoSQL(Math.Round(total * preciolista, canDecimales))
            TxtMoneda6.Text = 0
        End If


    End Sub

    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated

        If TxtMoneda3.Text = "" Then Exit Sub

        If TxtMoneda33.Text = "" Then TxtMoneda33.TextoSQL(0)
        If TxtMoneda35.Text = "" Then
            TxtMoneda35.TextoSQL(0)
            TxtMoneda35.Tag = 0
        End If

        If TxtMoneda4.Text = "" Then Exit Sub                                   'valida que el precio de la unidad solo pueda ser decimal

        If cmdGrabar.Enabled = True Then

            Dim PorcDescuento As Decimal
            Dim total As Decimal
            Dim preciolista As Decimal


            PorcDescuento = CDec(Me.TxtMoneda35.Text) * CDec(TxtMoneda35.Tag)
            total = TxtMoneda3.Text
            preciolista = TxtMoneda4.Text

            If CDec(TxtMoneda4.Text) < 0 Then
                If productoDescuento <> True Then
                    Mensaje("Este producto no está configurado como descuento", WinPopup1)
                    limpiarDetalle()
                    TextBox9.Focus()
                    Exit Sub
                Else
                    If MsgBox("Para ingresar un Descuento necesita autorización del Administrador", MsgBoxStyle.OkCancel + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton1, "Venta") = MsgBoxResult.Ok Then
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

                End If
            Else
                '---------------------------------------------------------------
                If MODIFICAPRECIO = 2 Then
                    If preciolista < precioventalista Then
                        Mensaje("El precio ingresado no puede ser menor al precio de lista", WinPopup1)
                        TxtMoneda4.TextoSQL(precioventalista)
                        preciolista = precioventalista
                        TxtMoneda4.Focus()
                    End If
                End If
            End If

            '---------------------------------------------------------------

            If PorcDescuento > 0 Then total = PorcDescuento


            If ClienteExento <> 1 Then


                If TxtMoneda19.Text = 0 Then
                    TxtMoneda5.TextoSQL(Math.Round(total * preciolista, canDecimales))
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(Math.Round(total * preciolista, canDecimales))
                End If
            Else
                TxtMoneda5.TextoSQL(Math.Round(total * preciolista, canDecimales))
                TxtMoneda6.Text = 0
            End If

        End If


    End Sub

#End Region

    Private Sub txtmoneda10_Validated(sender As Object, e As EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub

#Region "Cuotas de Credito"

    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated
        If TxtMoneda12.Text = "" Then Exit Sub

        If TextBox22.Text = "" Then Exit Sub

        If Not IsDate(TextBox22.Text) Then
            Mensaje("Fecha no válida", Nothing)
            TextBox22.Focus()
        Else
            If TextBox22.Text < Me.Fecha1.FechaDate Then
                Mensaje("La Fecha de Vencimiento debe ser mayor a la Fecha de la Factura", WinPopup1)
                TextBox22.Focus()
            Else
                GeneraCuotas()
            End If
        End If

    End Sub

    Private Sub TextBox25_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox25.Validated

        If IsDate(Me.TextBox25.Text) Then
            Me.TextBox25.Text = CDate(Me.TextBox25.Text)
        Else
            Mensaje("La fecha no es válida", WinPopup1)
            TextBox25.Text = ""
            Exit Sub
        End If

        If TextBox25.Text < Me.Fecha1.FechaDate Then
            Mensaje("La Fecha de Vencimiento debe ser mayor a la Fecha de la Factura", WinPopup1)
            TextBox25.Focus()
        Else
        End If
    End Sub


#End Region

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated

        If cmdGrabar.Enabled = True Then
            If TextBox4.Text <> "" Then
                If funcion.Validar_Tabla("CODVENTA", "VENTAS", "CODCOMPROBANTE = " & TextBox3.Tag & " AND (FECHAVENTA = '" & Fecha1.Text & "' OR ( MONTH(FECHAVENTA) = " & CDate(Fecha1.Text).Month & " AND YEAR(FECHAVENTA) = " & CDate(Fecha1.Text).Year & " ) ) AND NUMVENTA", Me.TextBox4.Text, EmpCodigo) > 0 Then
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
