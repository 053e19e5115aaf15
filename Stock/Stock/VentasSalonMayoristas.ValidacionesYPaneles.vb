Imports System.Data.SqlClient
Namespace Stock
Partial Public Class VentasSalonMayoristas
    Inherits System.Windows.Forms.Form


    Private Sub TxtMoneda3_Validated(sender As System.Object, e As System.EventArgs) Handles TxtMoneda3.Validated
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
        Dim PreciounidadFraccionado As Decimal = CDec(TxtMoneda35.Text) * CDec(TxtMoneda35.Tag)
        Dim cant As Decimal = TxtMoneda3.Text
        TxtMoneda3.TextoSQL(cant)
        Dim stCant As Decimal = 0
        Dim ii As Integer

        For ii = 1 To detVentas.Rows.Count
            If (EstadoDetalle = 2 And ii <> Linea) Then
                If detVentas.Rows(ii - 1)("CodProducto") = TextBox9.Tag Then
                    stCant = stCant + CDec(detVentas.Rows(ii - 1)("Cantidad"))
                End If
            ElseIf (EstadoDetalle = 0) Then
                If detVentas.Rows(ii - 1)("CodProducto") = TextBox9.Tag Then
                    stCant = stCant + CDec(detVentas.Rows(ii - 1)("Cantidad"))
                End If
            End If
        Next
        Dim stockActual As Decimal = sentVentas.ProductoSucursal(TextBox9.Tag, TextBox17.Tag)
        If (stockActual = 0 And STOCKNEGATIVO = 0) Then
            Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!", WinPopup1)
            TxtMoneda3.Text = ""
            TxtMoneda3.Focus()
        Else
            If (cant + stCant) > stockActual And STOCKNEGATIVO = 0 Then
                Mensaje("Este producto no tiene suficiente existencia en esta Sucursal", WinPopup1)
                TxtMoneda3.Text = ""
                TxtMoneda3.Focus()
            Else
                Dim precio As Decimal = TxtMoneda4.Text

                If PreciounidadFraccionado > 0 Then
                    cant = PreciounidadFraccionado
                End If

                If ClienteExento <> 1 Then
                    If TxtMoneda19.Text = 0 Then
                        TxtMoneda5.TextoSQL(Math.Round(cant * precio, canDecimales))
                        TxtMoneda6.Text = 0
                    Else
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(Math.Round(cant * precio, canDecimales))
                    End If
                Else
                    TxtMoneda5.TextoSQL(Math.Round(cant * precio, canDecimales))
                    TxtMoneda6.Text = 0
                End If
            End If
        End If
    End Sub

    Private Sub txtmoneda4_Validated(sender As System.Object, e As System.EventArgs) Handles TxtMoneda4.Validated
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

        If TxtMoneda4.Text = "" Then Exit Sub
        If cmdGrabar.Enabled Then
            Dim PreciounidadFraccionado As Decimal = CDec(TxtMoneda35.Text) * CDec(TxtMoneda35.Tag)
            Dim cant As Decimal = TxtMoneda3.Text
            Dim Precio As Decimal = TxtMoneda4.Text
            If (CDec(TxtMoneda4.Text) < 0) Then
                If (Not (productoDescuento)) Then
                    Mensaje("Este producto no está configurado como descuento", WinPopup1)
                    limpiarDetalle()
                    TextBox9.Focus()
                    Exit Sub
                End If
                Dim consulta As MsgBoxResult = MsgBox("Para ingresar un Descuento necesita autorización del Administrador", MsgBoxStyle.OkCancel + MsgBoxStyle.Information, "Venta")
                If consulta = MsgBoxResult.Ok Then
                    Dim ingresoAdmin = New AccesoAdministrador
                    ingresoAdmin.ShowDialog()
                    Dim estado As Integer = ingresoAdmin.NivelDevuelto
                    ingresoAdmin.Dispose()
                    If estado = 1 Then
                        Mensaje("Descuento concedido", WinPopup1)
                    Else
                        Mensaje("Descuento cancelado", WinPopup1)
                        limpiarDetalle()
                        TextBox9.Focus()
                        Exit Sub
                    End If
                Else
                    Mensaje("Descuento cancelado", WinPopup1)
                    limpiarDetalle()
                    TextBox9.Focus()
                    Exit Sub
                End If
            Else
                If MODIFICAPRECIO = 2 Then
                    If Precio < precioventalista Then
                        Mensaje("El precio ingresado no puede ser menor al precio de lista", WinPopup1)
                        TxtMoneda4.TextoSQL(precioventalista)
                        Precio = precioventalista
                        TxtMoneda4.Focus()
                    End If
                End If
            End If
            If PreciounidadFraccionado > 0 Then
                cant = PreciounidadFraccionado
            End If
            If ClienteExento <> 1 Then
                If TxtMoneda19.Text = 0 Then
                    TxtMoneda5.TextoSQL(Math.Round(cant * Precio, canDecimales))
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(Math.Round(cant * Precio, canDecimales))
                End If
            Else

                TxtMoneda5.TextoSQL(Math.Round(cant * Precio, canDecimales))
                TxtMoneda6.Text = 0

            End If
        End If
    End Sub

    Private Sub txtmoneda10_Validated(sender As System.Object, e As System.EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub

    Private Sub TextBox22_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox22.Validated
        If TxtMoneda12.Text = "" Then Exit Sub
        If TextBox22.Text = "" Then Exit Sub
        If Not (IsDate(TextBox22.Text)) Then
            Mensaje("Fecha no válida")
            TextBox22.Focus()
        Else
            If CDate(TextBox22.Text) < Fecha1.FechaDate Then
                Mensaje("La Fecha de Vencimiento debe ser mayor a la Fecha de la Factura", WinPopup1)
                TextBox22.Focus()
                Exit Sub
            End If
            GeneraCuotas()
        End If
    End Sub

    Private Sub TextBox25_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox25.Validated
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
            Exit Sub
        End If

    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If cmdGrabar.Enabled Then
            If TextBox4.Text <> "" Then
                If funcion.Validar_Tabla("CODVENTA", "VENTAS", "CODCOMPROBANTE = " & TextBox3.Tag & " AND NUMVENTA", TextBox4.Text, EmpCodigo) > 0 Then
                    MsgBox("El rango de comprobante utilizado ya pertenece a una venta", MsgBoxStyle.Information, "Ventas de Salón")
                    TextBox3.Text = ""
                    TextBox4.Text = ""
                    TextBox3.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub TxtMoneda17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda17.Validated
        If TxtMoneda17.Text = "" Then TxtMoneda17.TextoSQL(0)
        If Not (cmdGrabar.Enabled) Then Exit Sub
        If CDec(TxtMoneda17.Text) > PORCIENTODESCUENTO Then
            MsgBox("El Porcentaje de Descuento no puede ser mayor a " & PORCIENTODESCUENTO.ToString & vbCrLf & "Consulte con el Administrador", MsgBoxStyle.Information, "Venta")
            TxtMoneda17.TextoSQL(PORCIENTODESCUENTO)
            TxtMoneda17.Focus()
            Exit Sub
        End If
        If CALCDESC = 1 Then
            If Not (IsNumeric(TxtMoneda17.Text)) Then Exit Sub
            If detVentas.Rows.Count = 0 Then Exit Sub
            Dim desc As Decimal
            Dim descG As Decimal
            Dim cant As Decimal
            Dim precio As Decimal
            Dim i As Integer
            Dim precioNeto As Decimal
            Dim iva As Decimal

            For i = 0 To detVentas.Rows.Count - 1
                cant = detVentas.Rows(i)("cantidad")
                precio = detVentas.Rows(i)("precioventabruto")
                desc = precio * CDec(TxtMoneda17.Text) / 100
                desc = Math.Round(desc, canDecimales)
                descG = cant * precio * CDec(TxtMoneda17.Text) / 100
                descG = Math.Round(descG, canDecimales)
                detVentas.Rows(i)("PorDesc") = TxtMoneda17.Text
                detVentas.Rows(i)("Descuento") = descG
                detVentas.Rows(i)("precioventaneto") = precio - desc

                precioNeto = CDec(detVentas.Rows(i)("PrecioVentaBruto")) - Math.Round(CDec(detVentas.Rows(i)("PrecioVentaBruto")) * CDec(TxtMoneda17.Text) / 100, canDecimales)

                If CDec(detVentas.Rows(i)("PorIva")) > 0 Then
                    precioNeto = Math.Round(precioNeto / (1 + (CDec(detVentas.Rows(i)("PorIva")) / 100)), canDecimales)
                    iva = (cant * precioNeto * CDec(detVentas.Rows(i)("poriva")) / 100)
                    detVentas.Rows(i)("iva") = iva
                End If

                detVentas.Rows(i)("PrecioVentaNeto") = precioNeto

            Next

            MakeTotales()

        End If
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Dim lbltemp As New Label
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptarPresupuesto, TextBox8, lbltemp, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim lbltemp As New Label
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptarPresupuesto, TextBox5, lbltemp, "CODPRESUPUESTO",
                                                            "PRESUPUESTOVENTAS WHERE CODCLIENTE = " & Val(TextBox2.Tag) & " AND " &
                                                            "CODCOMPROBANTE = " & Val(TextBox8.Tag) & " AND ESTADO = " & 0 & " AND " & "NUMPRESUPUESTO = " & Val(TextBox5.Text) & " AND " & "CODEMPRESA = " & EmpCodigo & " --",
                                                            "FECHAPRESUPUESTO",
                                                            "NUMORDENCOMPRA", EmpCodigo), WinPopup1)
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
            Dim pesoEnvase = funcion.Descripcion_Tabla("''), (PESO", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
            TxtMoneda26.TextoSQL(pesoEnvase)
            If Not TxtMoneda28.Text.Equals("") Then
                TxtMoneda28_Validated(sender, e)
            Else
                TxtMoneda28.TextoSQL(1)
                TxtMoneda30.TextoSQL(0)
            End If

            Dim controlPeso As Byte = funcion.Validar_Tabla("CONTROLARPESO", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
            Dim controlStock As Byte = funcion.Validar_Tabla("CONTROLARSTOCK", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)

            If controlPeso = 0 And controlStock = 0 Then
                TxtMoneda28.ReadOnly = True
            Else
                TxtMoneda28.ReadOnly = False
            End If

        End If
    End Sub

    Private Sub TxtMoneda28_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda28.Validated
        If Not (IsNumeric(TxtMoneda26.Text)) Then Exit Sub
        If Not (IsNumeric(TxtMoneda28.Text)) Then Exit Sub
        Dim peso As Decimal = TxtMoneda26.Text
        Dim cantidad As Decimal = TxtMoneda28.Text
        Dim total As Decimal
        total = Math.Round((peso * cantidad), CInt(CANDECIMALESCANTIDAD))
        TxtMoneda30.TextoSQL(total)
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
