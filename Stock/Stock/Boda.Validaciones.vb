Imports funcion.Cadenas
Imports SentPresupuesto2

Namespace Stock
Partial Public Class Boda
    Inherits System.Windows.Forms.Form

    Dim precioventalista As Decimal
    Dim PrecioSinIva As Decimal
    Dim canDecimales As Integer
    Public RetornarPrioridad As Integer
    Private productoDescuento As Boolean

    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda21 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda31 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If

        If TextBox9.Text <> "" Then
            TextBox9.Text = TextBox9.Text.Replace("'", "-")
            TextBox9.Text = Reemplazar(TextBox9.Text, "'", "-")

            If Me.TextBox9.Text.Length = 13 Then
                If funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOORIGINAL", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1") > 0 Then
                    CodigoBarra()
                    Exit Sub
                End If
            End If

            TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")
            If Val(TextBox9.Tag) <> 0 Then
                If funcion.Validar_Tabla("CODCONFIG", "VENTASCONFIG", "PRODUCTODESCUENTO", Val(TextBox9.Tag), EmpCodigo) > 0 Then
                    productoDescuento = True
                    TxtMoneda4.ReadOnly = False
                Else
                    productoDescuento = False
                End If
                dtDatos.Rows.Clear()

                dtDatos = sentPresupuesto.ProductoDatos(TextBox9.Tag)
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

                If Not productoDescuento Then
                    TxtMoneda4.TextoSQL(SugerirPrecio(TextBox9.Tag, TextBox17.Tag, TextBox14.Tag))

                    If MODIFICAPRECIO = 0 And TxtMoneda4.Text = "0" And RetornarPrioridad = 0 Then
                        TxtMoneda4.TextoSQL(SugerirPrecio(TextBox9.Tag, 0, TextBox14.Tag))
                        If TxtMoneda4.Text = "0" Then
                            Mensaje("Producto no tiene precio", WinPopup1)
                            limpiarDetalle()
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    End If

                    PrecioSinIva = CDec(TxtMoneda4.Text)
                    precioventalista = CDec(TxtMoneda4.Text)

                    If ClienteExento = 1 Then
                        TxtMoneda4.TextoSQL(precioventalista)
                    Else
                        If CDec(TxtMoneda20.Text) = 0 Then TxtMoneda20.Text = 1
                        TxtMoneda4.TextoSQL(Math.Round(precioventalista * CDec(TxtMoneda20.Text), canDecimales))
                    End If
                    precioventalista = CDec(TxtMoneda4.Text)
                Else
                    If TxtMoneda3.Text = "" Then
                        TxtMoneda3.TextoSQL(1)
                    End If
                    TxtMoneda4.TextoSQL(0)
                End If

                If cmdGrabar.Enabled Then
                    If TxtMoneda3.Text <> "" Then

                        Dim Cantidad As Decimal = CDec(TxtMoneda3.Text)
                        Dim Precio As Decimal = CDec(TxtMoneda4.Text)

                        If MODIFICAPRECIO = 2 Then
                            If Precio < precioventalista Then
                                Mensaje("El precio ingresado no puede ser menor al precio de lista", WinPopup1)
                                TxtMoneda4.TextoSQL(precioventalista)
                                TxtMoneda4.Focus()
                            End If
                        End If

                        If Not ClienteExento = 1 Then
                            If TxtMoneda19.Text = 0 Then
                                TxtMoneda5.TextoSQL(Math.Round(Cantidad * Precio, canDecimales))
                                TxtMoneda6.Text = "0"
                            Else
                                TxtMoneda5.Text = "0"
                                TxtMoneda6.TextoSQL(Math.Round(Cantidad * Precio, canDecimales))
                            End If
                        Else
                            TxtMoneda5.TextoSQL(Math.Round(Cantidad * Precio, canDecimales))
                            TxtMoneda6.Text = "0"
                        End If
                    End If
                End If
            Else
                Mensaje("El codigo de producto no existe", WinPopup1)
                limpiarDetalle()
                TextBox9.Focus()
            End If
        End If
    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.TextoSQL(1)
        End If

        If TxtMoneda4.Text = "" Then Exit Sub

        Dim Cantidad As Decimal = CDec(TxtMoneda3.Text)
        TxtMoneda3.TextoSQL(Cantidad)


        If cmdGrabar.Enabled Then
            Dim ExistenciaSucursal As Decimal = sentPresupuesto.ProductoSucursal(TextBox9.Tag, TextBox17.Tag)

            If ExistenciaSucursal = 0 And STOCKNEGATIVO = 0 Then
                Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!", WinPopup1)
                TxtMoneda3.Text = ""
                TxtMoneda3.Focus()
                Exit Sub
            End If

            If Cantidad > ExistenciaSucursal And STOCKNEGATIVO = 0 Then
                Mensaje("Este producto no tiene suficiente existencia en esta Sucursal", WinPopup1)
                TxtMoneda3.TextoSQL(ExistenciaSucursal)
                TxtMoneda3.Focus()
                Exit Sub
            End If

            Dim Precio As Decimal = CDec(TxtMoneda4.Text)
            If Not ClienteExento = 1 Then
                If TxtMoneda19.Text = 0 Then
                    TxtMoneda5.TextoSQL(Math.Round(Cantidad * Precio, canDecimales))
                    TxtMoneda6.Text = "0"
                Else
                    TxtMoneda5.Text = "0"
                    TxtMoneda6.TextoSQL(Math.Round(Cantidad * Precio, canDecimales))
                End If
            Else
                TxtMoneda5.TextoSQL(Math.Round(Cantidad * Precio, canDecimales))
                TxtMoneda6.Text = "0"
            End If
        End If
    End Sub

    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If TxtMoneda3.Text = "" Then Exit Sub

        If TxtMoneda4.Text = "" Then Exit Sub

        If cmdGrabar.Enabled Then
            Dim Cantidad As Decimal = CDec(TxtMoneda3.Text)
            Dim Precio As Decimal = CDec(TxtMoneda4.Text)

            If CDec(TxtMoneda4.Text) < 0 Then
                If Not productoDescuento Then
                    Mensaje("Este producto no está configurado como descuento", WinPopup1)
                    limpiarDetalle()
                    TextBox9.Focus()
                    Exit Sub
                Else
                    PrecioSinIva = CDec(TxtMoneda4.Text)
                    If MsgBox("Para ingresar un Descuento necesita autorización del Administrador", MsgBoxStyle.Information + MsgBoxStyle.OkCancel, "Venta") = MsgBoxResult.Ok Then
                        Using frm As New AccesoAdministrador()
                        frm.ShowDialog()
                        If frm.NivelDevuelto = 1 Then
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

                If MODIFICAPRECIO = 2 Then
                    If Precio < precioventalista Then
                        Mensaje("El precio ingresado no puede ser menor al precio de lista", WinPopup1)
                        TxtMoneda4.TextoSQL(precioventalista)
                        TxtMoneda4.Focus()
                        Precio = precioventalista
                    End If
                End If

            End If
            If Not ClienteExento = 1 Then
                If TxtMoneda19.Text = 0 Then
                    TxtMoneda5.TextoSQL(Math.Round(Cantidad * Precio, canDecimales))
                    TxtMoneda6.Text = "0"
                Else
                    TxtMoneda5.Text = "0"
                    TxtMoneda6.TextoSQL(Math.Round(Cantidad * Precio, canDecimales))
                End If
            Else
                TxtMoneda5.TextoSQL(Math.Round(Cantidad * Precio, canDecimales))
                TxtMoneda6.Text = "0"
            End If
        End If
    End Sub

    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If cmdGrabar.Enabled = False Then Exit Sub
        If TextBox4.Text <> "" Then
            If funcion.Validar_Tabla("CODVENTA", "Presupuesto", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " ") > 0 Then
                Mensaje("Número de Comprobante ya Existe.!!!", WinPopup1)
                TextBox4.Text = ""
                TextBox4.Focus()
            End If
        End If
    End Sub

    Private Sub TxtMoneda17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda17.Validated
        If TxtMoneda17.Text = "" Then TxtMoneda17.TextoSQL(0)
        If cmdGrabar.Enabled = False Then Exit Sub

        If CDec(TxtMoneda17.Text) > CDec(PORCIENTODESCUENTO) Then
            MsgBox("El Porcentaje de Descuento no puede ser mayor a " & PORCIENTODESCUENTO.ToString & vbCrLf & _
                    "Consulte con el Administrador", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Venta")
            TxtMoneda17.TextoSQL(PORCIENTODESCUENTO)
            TxtMoneda17.Focus()
        Else
            If CALCDESC = 1 Then
                If Not IsNumeric(TxtMoneda17.Text) Then Exit Sub
                If detBoda.Rows.Count = 0 Then Exit Sub
                Dim Descuento As Decimal
                Dim PorcDescuento As Decimal
                Dim PrecioVenta As Decimal
                Dim Iva As Decimal
                Dim Cantidad As Decimal
                Dim Precio As Decimal
                Dim PrecioIva As Decimal

                For I As Integer = 0 To detBoda.Rows.Count - 1
                    Cantidad = detBoda.Rows(I)("cantidad")
                    Precio = detBoda.Rows(I)("precioventabruto")
                    PorcDescuento = (Precio * CDec(TxtMoneda17.Text)) / 100
                    PorcDescuento = Math.Round(PorcDescuento, canDecimales)

                    Descuento = (Cantidad * Precio * CDec(TxtMoneda17.Text)) / 100
                    Descuento = Math.Round(Descuento, canDecimales)

                    detBoda.Rows(I)("PorDesc") = TxtMoneda17.Text
                    detBoda.Rows(I)("Descuento") = Descuento

                    detBoda.Rows(I)("precioventaneto") = Precio - PorcDescuento

                    PrecioVenta = CDec(detBoda.Rows(I)("PrecioVentaBruto")) - Math.Round((CDec(detBoda.Rows(I)("PrecioVentaBruto")) * CDec(TxtMoneda17.Text)) / 100, canDecimales)
                    If CDec(detBoda.Rows(I)("PorIva")) > 0 Then
                        PrecioVenta = Math.Round(PrecioVenta / (1 + (CDec(detBoda.Rows(I)("PorIva")) / 100)), canDecimales)
                        Iva = (((Cantidad * PrecioVenta) * CDec(detBoda.Rows(I)("poriva"))) / 100)
                        detBoda.Rows(I)("iva") = Iva
                    End If
                    detBoda.Rows(I)("PrecioVentaNeto") = PrecioVenta
                Next
                MakeTotales()
            End If
        End If
    End Sub


    Public Sub CargarDetalle()
        limpiarDetalle()
        Dim dtDatos As DataTable = sentPresupuesto.DsRecorrerDetalleBoda(Val(TextBox1.Text))
        detBoda.Rows.Clear()
        Dim Cantidad As Decimal
        Dim PrecioVenta As Decimal
        Try
            For I As Integer = 0 To dtDatos.Rows.Count - 1
                TextBox9.Tag = dtDatos.Rows(I)("CODPRODUCTO")
                TextBox9.Text = dtDatos.Rows(I)("CODIGOBARRA")
                TextBox10.Text = dtDatos.Rows(I)("DESPRODUCTO")
                TextBox10.Tag = dtDatos.Rows(I)("CODMONEDA")
                ClienteExento = dtDatos.Rows(I)("CLIENTEEXENTO")

                DecimalProducto()
                CotizacionMonedaProducto()

                TxtMoneda19.TextoSQL(CDec(dtDatos.Rows(I)("IVA")))
                TxtMoneda20.TextoSQL(CDec(dtDatos.Rows(I)("COHEFICIENTE")))

                Cantidad = CDec(dtDatos.Rows(I)("CANTIDAD"))
                TxtMoneda3.TextoSQL(Cantidad)

                PrecioVenta = CDec(dtDatos.Rows(I)("PRECIOVENTABRUTO"))
                TxtMoneda4.TextoSQL(PrecioVenta)
                TxtMoneda18.TextoSQL(CDec(dtDatos.Rows(I)("COSTOULTIMO")))
                TxtMoneda21.TextoSQL(CDec(dtDatos.Rows(I)("DESCUENTO")))
                precioventalista = dtDatos.Rows(I)("PRECIOVENTALISTA")
                TxtMoneda31.TextoSQL(CDec(dtDatos.Rows(I)("COSTOPROMEDIO")))

                If Not ClienteExento = 1 Then
                    If dtDatos.Rows(I)("IVA") = 0 Then
                        TxtMoneda5.TextoSQL(Math.Round(PrecioVenta * Cantidad, canDecimales))
                        TxtMoneda6.Text = "0"
                    Else
                        TxtMoneda5.Text = "0"
                        TxtMoneda6.TextoSQL(Math.Round(PrecioVenta * Cantidad, canDecimales))
                    End If
                Else
                    TxtMoneda5.TextoSQL(Math.Round(PrecioVenta * Cantidad, canDecimales))
                    TxtMoneda6.Text = "0"
                End If

                CheckBox3.Checked = dtDatos.Rows(I)("ENVIADO")
                TextBox19.Tag = dtDatos.Rows(I)("CODCLIENTE")
                TextBox19.Text = dtDatos.Rows(I)("NUMCLIENTE")
                TextBox20.Text = dtDatos.Rows(I)("DESCLIENTE")
                MakeDataSet()
                limpiarDetalle()
            Next
        Finally
            dtDatos.Rows.Clear()
            MakeDataStyle()
            Try
                If detBoda.Rows.Count <> 0 Then
                    dgDetalle.DataSource = detBoda
                    Dim currentRow As Integer
                    currentRow = detBoda.Rows.Count - 1
                    Dim cc As DataGridCell
                    cc = New DataGridCell(currentRow, 0)
                    dgDetalle.CurrentCell = cc
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
        cmdNuevo.Focus()
    End Sub
End Class
End Namespace
