Imports System.Data.SqlClient
Imports Stock.Funcion
Imports Stock.Fecha
Imports Stock.Principal
Imports Stock.sentVentas
Imports Stock.sentFuncion
Imports Stock.TxtMoneda


Namespace Stock
Partial Public Class VentasMinoristas
    Inherits System.Windows.Forms.Form

    Private Sub txtmoneda4_Validated(sender As System.Object, e As System.EventArgs) Handles TxtMoneda4.Validated
        Dim PrecioTotal, Precio As Decimal
        Dim presupuesto As Decimal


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

            presupuesto = CDec(TxtMoneda35.Text) * CDec(TxtMoneda35.Tag)

            Precio = TxtMoneda3.Text
            PrecioTotal = TxtMoneda4.Text


            If CDec(TxtMoneda4.Text) < 0 Then
                If productoDescuento = False Then
                    Mensaje("Este producto no está configurado como descuento", WinPopup1)
                    limpiarDetalle()
                    TextBox9.Focus()
                    Exit Sub
                Else
                    If MsgBox("Para ingresar un Descuento necesita autorización del Administrador", MsgBoxStyle.OkCancel + MsgBoxStyle.Information, "Venta") = MsgBoxResult.Ok Then

                        Using x As New AccesoAdministrador
                        x.ShowDialog()

                        Select Case x.NivelDevuelto
                            Case 1
                                Mensaje("Descuento concedido", WinPopup1)
                            Case Else
                                Mensaje("Descuento cancelado", WinPopup1)
                                limpiarDetalle()
                                TextBox9.Focus()
                                Exit Sub
                        End Select
                        End Using
                    Else
                        Mensaje("Descuento cancelado", WinPopup1)
                        limpiarDetalle()
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If
            Else
                If Principal.MODIFICAPRECIO = 2 Then
                    If PrecioTotal < precioventalista Then
                        Mensaje("El precio ingresado no puede ser menor al precio de lista", WinPopup1)
                        TxtMoneda4.TextoSQL(precioventalista)
                        PrecioTotal = precioventalista
                        TxtMoneda4.Focus()
                    End If
                End If
            End If


            If presupuesto > 0 Then
                Precio = presupuesto
            End If
            If ClienteExento <> 1 Then
                If CDbl(TxtMoneda19.Text) = 0 Then
                    TxtMoneda5.TextoSQL(Math.Round(Precio * PrecioTotal, canDecimales))
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(Math.Round(Precio * PrecioTotal, canDecimales))
                End If
            Else
                TxtMoneda5.TextoSQL(Math.Round(Precio * PrecioTotal, canDecimales))
                TxtMoneda6.Text = 0

            End If
        End If

    End Sub
    Private Sub txtmoneda10_Validated(sender As System.Object, e As System.EventArgs) Handles TxtMoneda10.Validated

        MakeTotales()

    End Sub
    Private Sub TextBox22_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox22.Validated

        If TxtMoneda12.Text = "" Then
            Exit Sub
        End If

        If TextBox22.Text = "" Then Exit Sub

        If Not IsDate(TextBox22.Text) Then
            Mensaje("Fecha no válida", Nothing)
            TextBox22.Focus()
            Exit Sub
        End If

        If CDate(TextBox22.Text) < Fecha1.FechaDate Then
            Mensaje("La Fecha de Vencimiento debe ser mayor a la Fecha de la Factura", WinPopup1)
            TextBox22.Focus()
        Else
            GeneraCuotas()
        End If

    End Sub

    Private Sub TextBox25_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox25.Validated

        If IsDate(TextBox25.Text) Then
            TextBox25.Text = CDate(TextBox25.Text)
        Else
            Mensaje("La fecha no es válida", WinPopup1)
            TextBox25.Text = ""
            Exit Sub
        End If

        If CDate(TextBox25.Text) < Fecha1.FechaDate Then
            Mensaje("La Fecha de Vencimiento debe ser mayor a la Fecha de la Factura", WinPopup1)
            TextBox25.Focus()
        End If

    End Sub
    Private Sub TextBox4_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox4.Validated
        Dim valor As String
        If cmdGrabar.Enabled = True Then
            If TextBox4.Text <> "" Then
                valor = sentFuncion.Descripcion_Tabla("ISNULL(CODVENTA,0)", "VENTAS", "CODCOMPROBANTE = " & TextBox3.Tag & " AND ISNULL(NROTIMBRADO,'') = '" & TextBox20.Text.Replace("'", "''") & "' AND NUMVENTA", TextBox4.Text, EmpCodigo)
                If Val(valor) <> "0" Then
                    MsgBox("El rango de comprobante utilizado ya pertenece a una venta", MsgBoxStyle.Information, "Ventas de Salón")
                    TextBox3.Text = ""
                    TextBox4.Text = ""
                    TextBox3.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub TxtMoneda17_Validated(sender As System.Object, e As System.EventArgs) Handles TxtMoneda17.Validated
        Dim Porcentaje, Descuento, precioIva As Decimal
        Dim i As Integer
        If TxtMoneda17.Text = "" Then
            TxtMoneda17.TextoSQL(0)
        End If
        If cmdGrabar.Enabled = True Then
            If CDec(TxtMoneda17.Text) > PORCIENTODESCUENTO Then
                MsgBox("El Porcentaje de Descuento no puede ser mayor a " + PORCIENTODESCUENTO.ToString + vbCrLf + "Consulte con el Administrador", MsgBoxStyle.Information, "Venta")
                TxtMoneda17.TextoSQL(PORCIENTODESCUENTO)
                TxtMoneda17.Focus()
                Exit Sub
            Else
                If CALCDESC <> 1 Then
                    Exit Sub
                End If
                If Not IsNumeric(TxtMoneda17.Text) Then
                    Exit Sub
                End If
                If detVentas.Rows.Count = 0 Then Exit Sub

                Dim cantidad, TotalNeto, PRECIOVENTA As Decimal
                For i = 0 To detVentas.Rows.Count - 1
                    cantidad = detVentas.Rows(i)("cantidad")
                    PRECIOVENTA = detVentas.Rows(i)("precioventabruto")
                    Porcentaje = ((PRECIOVENTA * CDec(TxtMoneda17.Text)) / 100)
                    Porcentaje = Math.Round(Porcentaje, canDecimales)
                    Descuento = cantidad * PRECIOVENTA * CDec(TxtMoneda17.Text) / 100
                    Descuento = Math.Round(Descuento, canDecimales)

                    detVentas.Rows(i)("PorDesc") = TxtMoneda17.Text
                    detVentas.Rows(i)("Descuento") = Descuento
                    detVentas.Rows(i)("precioventaneto") = PRECIOVENTA - Porcentaje
                    TotalNeto = CDec(detVentas.Rows(i)("PrecioVentaBruto")) - Math.Round(CDec(detVentas.Rows(i)("PrecioVentaBruto")) * CDec(TxtMoneda17.Text) / 100, canDecimales)
                    If CDec(detVentas.Rows(i)("PorIva")) > 0 Then
                        TotalNeto = Math.Round(TotalNeto / (1 + (CDec(detVentas.Rows(i)("PorIva")) / 100)), canDecimales)
                        precioIva = cantidad * TotalNeto * CDec(detVentas.Rows(i)("poriva")) / 100
                        detVentas.Rows(i)("iva") = precioIva
                    End If
                    detVentas.Rows(i)("PrecioVentaNeto") = TotalNeto
                Next

                MakeTotales()
            End If
        End If
    End Sub


    Private Sub TextBox8_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox8.Validated
        Dim codigo As New Label
        Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdAceptarPresupuesto, TextBox8, codigo, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
    End Sub
    Private Sub TextBox5_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox5.Validated
        Dim Codigo As New Label
        Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdAceptarPresupuesto, TextBox5, Codigo, "CODPRESUPUESTO", "PRESUPUESTOVENTAS WHERE CODCLIENTE = " & Val(TextBox2.Tag) & " AND CODCOMPROBANTE = " & Val(TextBox8.Tag) & " AND ESTADO = 0 AND NUMPRESUPUESTO = " & Val(TextBox5.Text) & " AND CODEMPRESA = " & Principal.EmpCodigo & " --", "FECHAPRESUPUESTO", "NUMORDENCOMPRA", EmpCodigo), WinPopup1)

        If TextBox5.Tag > 0 Then
            If Principal.funcion.Validar_Tabla_Sin_Empresa("CODPRESUPUESTO", "VENTASPRESUPUESTO", "CODPRESUPUESTO", TextBox5.Tag) > 0 Then
                Mensaje("Este presupuesto pertenece a otra Venta", WinPopup1)
                TextBox5.Tag = 0
                TextBox5.Text = ""
                TextBox5.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox19_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox19.Validated
        Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdAceptarEnvase, TextBox19, Label39, "CODENVASE", "ENVASE", "DESENVASE", "NUMENVASE", EmpCodigo), WinPopup1)

        If Not TextBox19.Text.Equals("") Then
            Dim peso As Decimal = Principal.funcion.Descripcion_Tabla("''), (PESO", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
            TxtMoneda26.TextoSQL(peso)
            If Not TxtMoneda28.Text.Equals("") Then
                TxtMoneda28_Validated(sender, e)
            Else
                TxtMoneda28.TextoSQL(1)
                TxtMoneda30.TextoSQL(0)
            End If


            'Habilita para el ingreso de la cantidad
            Dim pesocontrolar As Byte = Principal.funcion.Validar_Tabla("CONTROLARPESO", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
            Dim stockcontrolar As Byte = Principal.funcion.Validar_Tabla("CONTROLARSTOCK", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
            If pesocontrolar = 0 And stockcontrolar = 0 Then
                TxtMoneda28.ReadOnly = True

            Else
                TxtMoneda28.ReadOnly = False
            End If
        End If
    End Sub

    Private Sub TxtMoneda28_Validated(sender As System.Object, e As System.EventArgs) Handles TxtMoneda28.Validated

        If Not IsNumeric(TxtMoneda26.Text) Then
            Exit Sub
        End If

        If Not IsNumeric(TxtMoneda28.Text) Then
            Exit Sub
        End If
        TxtMoneda28.Text = Math.Floor(CDec(TxtMoneda28.Text))
        Dim peso As Decimal = TxtMoneda26.Text
        Dim cant As Decimal = TxtMoneda28.Text
        Dim total As Decimal = Math.Round(peso * cant, CInt(CANDECIMALESCANTIDAD))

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
    Public Sub CargarDetalle(Optional ByVal tipo As Integer = 0)
        Dim de As DataTable
        Dim i As Integer
        Dim PrecioBruto As Decimal
        Dim PrecioNeto As Decimal
        Dim moneda As String


        moneda = Principal.funcion.Descripcion_Tabla("CODMONEDA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo)

        If tipo = 0 Then
            limpiarDetalle()
            de = sentVentas.DsRecorrerDetalle(Val(TextBox1.Text), 0)
            detVentas.Rows.Clear()
        Else
            de = sentVentas.DsRecorrerDetalle(Val(TextBox5.Tag), 1)

        End If


        Try
            For v = 0 To de.Rows.Count - 1
                TextBox9.Tag = de.Rows(v)("CODPRODUCTO")
                TextBox9.Text = de.Rows(v)("CODIGOBARRA")
                TextBox10.Text = de.Rows(v)("DESPRODUCTO")
                TextBox10.Tag = de.Rows(v)("CODMONEDA")
                ClienteExento = de.Rows(v)("CLIENTEEXENTO")
                DecimalProducto()          ' busca la cantidad de decimales


                CotizacionMonedaProducto()
                TxtMoneda19.TextoSQL(CDec(de.Rows(v)("IVA")))                 '  % de IVA
                TxtMoneda20.TextoSQL(CDec(de.Rows(v)("COHEFICIENTE")))
                ' CARGAR CANTIDADES - PRECIO
                PrecioBruto = de.Rows(v)("CANTIDADBRUTA")
                TxtMoneda33.TextoSQL(PrecioBruto)

                PrecioBruto = de.Rows(v)("CANTIDADMINIMA")
                TxtMoneda35.TextoSQL(PrecioBruto)

                PrecioBruto = de.Rows(v)("CANTIDADENVASE")
                TxtMoneda35.Tag = PrecioBruto

                PrecioBruto = de.Rows(v)("CANTIDAD")
                TxtMoneda3.TextoSQL(PrecioBruto)              ' Cantidad
                PrecioNeto = CDec(de.Rows(v)("PRECIOVENTABRUTO"))
                If moneda = 2 Then
                    TxtMoneda4.TextoSQL(Math.Round(PrecioNeto, 3))              'PRECIO POR PACK
                Else
                    TxtMoneda4.TextoSQL(Math.Round(PrecioNeto, 0))              'PRECIO POR PACK

                End If
                TxtMoneda18.TextoSQL(CDec(de.Rows(v)("COSTOULTIMO")))             'Pc industria
                TxtMoneda21.TextoSQL(CDec(de.Rows(v)("DESC")))                    ' Descuento
                precioventalista = CDec(de.Rows(v)("PRECIOVENTALISTA"))      ' precio venta lista
                TxtMoneda31.TextoSQL(CDec(de.Rows(v)("COSTOPROMEDIO")))           ' costo promedio
                ' BUSCAR SI YA EXISTE EL CODIGO DENTRO DEL DETALLE - Y CARGA LA CANTIDAD DEL DETALLE

                If tipo = 1 Then
                    For i = 0 To detVentas.Rows.Count - 1
                        If detVentas.Rows(i)("CODIGOBARRA") = de.Rows(v)("CODIGOBARRA") Then
                            Dim TotalCantidad As Decimal = detVentas.Rows(i)("CANTIDAD")
                            Dim TotalCantidadDet As Decimal = CDec(de.Rows(v)("CANTIDAD"))
                            TxtMoneda3.TextoSQL(TotalCantidad + TotalCantidadDet)                  ' Cantidad 
                            PrecioBruto = CDec(TxtMoneda3.Text)
                            EstadoDetalle = 2
                            Linea = i + 1
                        End If
                    Next

                    'tipo de cambio
                    If Not (de.Rows(v)("MONEDAPRESUPUESTO") = TextBox6.Tag) Then
                        Dim cotiz_actual As Decimal = TxtMoneda1.Text
                        Dim CAMBIOPRECIO As Decimal = CDec(de.Rows(v)("PRECIOVENTABRUTO")) * CDec(de.Rows(v)("COTIZACION")) / cotiz_actual
                        TxtMoneda4.TextoSQL(CAMBIOPRECIO)
                        PrecioNeto = CDec(TxtMoneda4.Text)
                    End If
                End If

                If ClienteExento <> 1 Then
                    If de.Rows(v)("IVA") = 0 Then
                        TxtMoneda5.TextoSQL(Math.Round(PrecioNeto * PrecioBruto, canDecimales))             ' Importe
                        TxtMoneda6.Text = 0
                    Else
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(Math.Round(PrecioNeto * PrecioBruto, canDecimales))
                    End If
                Else
                    TxtMoneda5.TextoSQL(Math.Round(PrecioNeto * PrecioBruto, canDecimales))             ' Importe
                    TxtMoneda6.Text = 0
                End If

                Dim SeDeco As Decimal = de.Rows(v)("SEDECO")
                MakeDataSet(SeDeco)

                limpiarDetalle()

            Next

        Finally
            de.Rows.Clear()
            MakeDataStyle()

            Try
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = detVentas
                    Dim da As Integer = detVentas.Rows.Count - 1
                    Dim ff As New DataGridCell(da, 0)
                    dgDetalle.CurrentCell = ff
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
