Imports SentAuditoria.Auditoria
Imports QuaneRio.ProductoInventario
Imports SentCierreCaja.CierreCaja
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class VentasOrdenes
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"

#End Region

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
        If cmdGrabar.Enabled = True And TextBox3.ReadOnly = False Then
            If Not TextBox3.Tag = 0 Then
                nomImpresora = ""
                Try
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC",
                                                             "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP",
                                                             IpMaquina, EmpCodigo)
                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & _
                                                        " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                        TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & _
                                                                  " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Else
                        TextBox4.Text = ""
                    End If
                    If Not (TextBox4.Text = "") Then
                        TextBox4.Text = Val(TextBox4.Text) + 1
                        If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & _
                                                                      " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                            TextBox4.Text = ""
                        Else
                            TextBox4.Tag = TextBox4.Text
                            TextBox4.Text = ""
                            If Len(SucCodigo.ToString) > 1 Then
                                TextBox4.Text = TextBox4.Text & "0"
                            Else
                                TextBox4.Text = TextBox4.Text & "00"
                            End If
                            Sucursal = TextBox4.Text & SucCodigo.ToString
                            TextBox4.Text = "001" & IpMaquina & CStr(TextBox4.Tag).PadLeft(7, "0")
                        End If
                    End If
                Catch
                    Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox4.Text = ""
                Finally
                    If nomImpresora = "" Or nomImpresora = "0" Then
                        Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                    Else
                        Dim p As New System.Drawing.Printing.PrintDocument 'creamos un objeto para evaluar impresoras
                        p.PrinterSettings.PrinterName = nomImpresora 'el nombre de la impresora a evaluar
                        If Not p.PrinterSettings.IsValid Then
                            Mensaje("La impresora especificada no es válida", WinPopup1)
                            nomImpresora = ""
                        End If
                        p.Dispose()
                    End If

                End Try
            Else
                nomImpresora = ""
                TextBox4.Text = ""
            End If
        End If
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, WinPopup1)
        If Not IsDate(Fecha1.FechaCadena) Then
            Fecha1.Focus()
            Exit Sub
        End If

        If cmdGrabar.Enabled = True Then
            Dim FechaServer As Date
            FechaServer = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10), GETDATE(), 103)", "EMPRESA", "CODEMPRESA = " & EmpCodigo & " ---", EmpCodigo, EmpCodigo)
            If Fecha1.FechaDate > FechaServer Then
                MsgBox("La fecha ingresada es mayor a la fecha del servidor." + vbCrLf + "No puede ingresar movimientos con fecha mayor.", MsgBoxStyle.Information, "Control de Fecha")
                Fecha1.ResetText()
                Fecha1.Focus()
                Exit Sub
            End If

            If SentCierreCaja.VerificarCierre(NumCaja, EmpCodigo, Fecha1.FechaCadena, "<", CodTurno) = True Then
                MsgBox("Hay un cierre con fecha posterior a la fecha ingresada.", MsgBoxStyle.Information, "Control de Fecha")
                If UsuNivel <> 1 Then
                    Fecha1.ResetText()
                    Fecha1.Focus()
                End If
            End If
        End If

    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox2.Validated
        Dim variable As String
        variable = TextBox2.Text
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label19, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMCLIENTE", EmpCodigo), WinPopup1)
        If cmdGrabar.Enabled = True Then
            If TextBox2.Text <> "" Then
                TextBox11.Text = funcion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)
                LimiteCredito = funcion.Descripcion_Tabla("'') AS NADA,ISNULL(LIMCREDITO,0", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)
                diasVencimiento = Val(funcion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo))
                descuentoCliente = funcion.Descripcion_Tabla("'') AS NADA,ISNULL(PORCENTAJE,0", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)

                If diasVencimiento = 0 Then diasVencimiento = 30
                PrimerVencimiento()
                TextBox18.Text = funcion.Descripcion_Tabla("DIRENVIO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                ClienteExento = Val(funcion.Descripcion_Tabla("CLIENTEEXENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo))

                TextBox7.Tag = funcion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)
                TextBox7.Text = funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo)
                Label29.Text = funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text.Trim, EmpCodigo)

                If descuentoCliente > 0 Then
                    TxtMoneda17.TextoSQL(descuentoCliente)
                    TxtMoneda17_Validated(Nothing, Nothing)
                End If
            Else
                If Not variable = "" Then ClienteNuevo(variable)
            End If
        End If
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox6.Validated
        Dim Label As New Label
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, Label, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), Nothing)
        If TextBox6.Tag = 0 Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox9.Validated
        If MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If

        Dim prioridad As Integer

        If Not TextBox9.Text = "" Then
            If detVentas.Rows.Count = 10 And dtPresupuestoVenta.Rows.Count = 0 And EstadoDetalle = 0 Then
                MsgBox("Ha llegado al Límite de Productos en el Detalle", MsgBoxStyle.Information, "Venta")
                limpiarDetalle()
                TextBox9.Focus()
                Exit Sub
            End If
            If TextBox9.Text.Length = 13 Then
                CodigoBarra()
                Exit Sub
            End If
            TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")
            Dim precioUnitario As Decimal
            Dim cantidadItem As Decimal
            Dim descuentoTotalItem As Decimal

            If Val(TextBox9.Tag) = 0 Then
                Mensaje("El codigo de producto no existe", WinPopup1)
                limpiarDetalle()
                TextBox9.Focus()
                Exit Sub
            End If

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

            If productoDescuento = False Then
                TxtMoneda4.TextoSQL(SugerirPrecio(TextBox9.Tag, TextBox17.Tag, TextBox14.Tag, prioridad))
                If MODIFICAPRECIO = 0 And TxtMoneda4.Text = "0" And RetornarPrioridad = 0 And prioridad = 0 Then
                    TxtMoneda4.TextoSQL(SugerirPrecio(TextBox9.Tag, 0, TextBox14.Tag, prioridad))
                    If TxtMoneda4.Text = "0" Then
                        Mensaje("Producto no tiene precio", WinPopup1)
                        If prioridad = 0 Then
                            limpiarDetalle()
                            TextBox9.Focus()
                        End If
                        Exit Sub
                    End If
                End If
                PrecioSinIva = CType(TxtMoneda4.Text, Decimal)
                precioventalista = CType(TxtMoneda4.Text, Decimal)
                If ClienteExento = 1 Then
                    TxtMoneda4.TextoSQL(precioventalista)
                Else
                    If CType(TxtMoneda20.Text, Decimal) = 0 Then TxtMoneda20.Text = 1
                    If TextBox6.Text.Trim = MONEDA1 Then
                        TxtMoneda4.TextoSQL(Math.Round(precioventalista * CType(TxtMoneda20.Text, Decimal), 0))
                    Else
                        TxtMoneda4.TextoSQL(Math.Round(precioventalista * CType(TxtMoneda20.Text, Decimal), 5))
                    End If
                End If
                precioventalista = TxtMoneda4.Text
            Else
                If TxtMoneda3.Text = "" Then
                    TxtMoneda3.TextoSQL(1)
                End If
                TxtMoneda4.TextoSQL(0)
            End If
            Dim descuentoItem As Decimal = funcion.TraeImporte("IMPORTEDESCUENTO", "DESCUENTOCLIENTEPRODUCTO", "CODCLIENTE", TextBox2.Tag, EmpCodigo & " AND CODPRODUCTO = " & TextBox9.Tag & " ")
            precioUnitario = CType(TxtMoneda4.Text, Decimal)
            precioUnitario = precioUnitario - descuentoItem
            TxtMoneda4.TextoSQL(precioUnitario)

            If cmdGrabar.Enabled = True And TxtMoneda3.Text <> "" Then
                cantidadItem = CType(TxtMoneda3.Text, Decimal)
                descuentoTotalItem = CType(TxtMoneda4.Text, Decimal)
                If MODIFICAPRECIO = 2 Then
                    If descuentoTotalItem < precioventalista Then
                        Mensaje("El precio ingresado no puede ser menor al precio de lista", WinPopup1)
                        TxtMoneda4.TextoSQL(precioventalista)
                        descuentoTotalItem = precioventalista
                        TxtMoneda4.Focus()
                    End If
                End If
                If ClienteExento = 1 Then
                    TxtMoneda5.TextoSQL(Math.Round((cantidadItem * descuentoTotalItem), canDecimales))
                    TxtMoneda6.Text = 0
                    TxtMoneda5.ReadOnly = False
                    TxtMoneda6.ReadOnly = True
                Else
                    If CType(TxtMoneda19.Text, Double) = 0 Then
                        TxtMoneda5.TextoSQL(Math.Round((cantidadItem * descuentoTotalItem), canDecimales))
                        TxtMoneda6.Text = 0
                        TxtMoneda5.ReadOnly = False
                        TxtMoneda6.ReadOnly = True
                    Else
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(Math.Round((cantidadItem * descuentoTotalItem), canDecimales))
                        TxtMoneda5.ReadOnly = True
                        TxtMoneda6.ReadOnly = False
                    End If
                End If
            End If
        End If
    End Sub

End Class
End Namespace
