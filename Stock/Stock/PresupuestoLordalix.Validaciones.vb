Imports TxtMoneda
Imports SentPresupuesto
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class PresupuestoLordalix
    Inherits MetroFramework.Forms.MetroForm

#Region "Propiedades"
#End Region

    Private Sub TextBox3_Validated(sender As Object, e As EventArgs) Handles TextBox3.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "VENTAS = 0 AND NUMTIPOCOMPRO", Principal.EmpCodigo), WinPopup1)
        If cmdGrabar.Enabled And Not TextBox3.ReadOnly Then
            If Not TextBox3.Tag = 0 Then
                Principal.nomImpresora = ""
                Try
                    Principal.nomImpresora = Principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)
                    If Principal.funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo) Then
                        TextBox4.Text = Principal.funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)
                    Else
                        TextBox4.Text = ""
                    End If
                    If TextBox4.Text <> "" Then
                        TextBox4.Text = Val(TextBox4.Text) + 1
                        If Val(TextBox4.Text) > Principal.funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo) Then TextBox4.Text = ""
                    End If
                Catch ex As Exception
                    Principal.Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                    Principal.nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox4.Text = ""
                Finally
                    If Principal.nomImpresora = "" Or Principal.nomImpresora = "0" Then
                        Principal.Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                    Else
                        Dim documento As New System.Drawing.Printing.PrintDocument
                        documento.PrinterSettings.PrinterName = Principal.nomImpresora
                        If Not documento.PrinterSettings.IsValid Then
                            Principal.Mensaje("La impresora especificada no es válida", WinPopup1)
                            Principal.nomImpresora = ""
                        End If
                        documento.Dispose()
                    End If
                End Try
            Else
                Principal.nomImpresora = ""
                TextBox4.Text = ""
            End If
        End If
    End Sub

    Private Sub Fecha1_Validated(sender As Object, e As EventArgs) Handles Fecha1.Validated
        Principal.Mensaje(Fecha1.Mensaje, WinPopup1)
        If Not IsDate(Fecha1.FechaCadena) Then Fecha1.Focus()
    End Sub

    Private Sub TextBox2_Validated(sender As Object, e As EventArgs) Handles TextBox2.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label19, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMCLIENTE", Principal.EmpCodigo), WinPopup1)
        If cmdGrabar.Enabled Then
            If TextBox2.Text <> "" Then
                TextBox11.Text = Principal.funcion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, Principal.EmpCodigo)
                LimiteCredito = CDec(Principal.funcion.Descripcion_Tabla("'') AS NADA,ISNULL(LIMCREDITO,0", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, Principal.EmpCodigo))
                diasVencimiento = CInt(Val(Principal.funcion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, Principal.EmpCodigo)))
                If diasVencimiento = 0 Then diasVencimiento = 30
                PrimerVencimiento()
                TextBox18.Text = Principal.funcion.Descripcion_Tabla("DIRENVIO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo)
                ClienteExento = CInt(Val(Principal.funcion.Descripcion_Tabla("CLIENTEEXENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, Principal.EmpCodigo)))
                TextBox7.Tag = Principal.funcion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, Principal.EmpCodigo)
                TextBox7.Text = Principal.funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, Principal.EmpCodigo)
                Label29.Text = Principal.funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text.Trim, Principal.EmpCodigo)
                txtTipoLista.Tag = Principal.funcion.Validar_Tabla("CODLISTA", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, Principal.EmpCodigo)
                txtTipoLista.Text = Principal.funcion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", txtTipoLista.Tag, Principal.EmpCodigo)
                Label39.Text = Principal.funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", txtTipoLista.Tag, Principal.EmpCodigo)
            End If
        End If
    End Sub

    Private Sub TextBox7_Validated(sender As Object, e As EventArgs) Handles TextBox7.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", Principal.EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox6_Validated(sender As Object, e As EventArgs) Handles TextBox6.Validated
        Dim etiqueta As New MetroFormCustomControls.CustomControl1
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, etiqueta, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", Principal.EmpCodigo), Nothing)
        If TextBox6.Tag = 0 Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub

    Private Sub TextBox9_Validated(sender As Object, e As EventArgs) Handles TextBox9.Validated
        If Principal.funcion.Entrar_OpciondeMenu(Principal.UsuCodigo, "Modificar Precio", Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If
        Dim tipoCliente As Integer
        Dim porcentaje As Decimal
        If TextBox9.Text <> "" Then
            TextBox9.Tag = Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo & "AND PRODUCTOACTIVO = 1")
            Dim utilidad, utilidad2, costo, precio As Decimal
            If Not Val(TextBox9.Tag) = 0 Then
                If EstadoDetalle = 0 Then
                    If ProductoYaIngresado(CLng(TextBox9.Tag)) Then
                        MsgBox("Producto ya ingresado", MsgBoxStyle.Information, "Venta")
                        limpiarDetalle()
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If
                If Principal.funcion.Validar_Tabla("CODCONFIG", "VENTASCONFIG", "PRODUCTODESCUENTO", Val(TextBox9.Tag), Principal.EmpCodigo) > 0 Then
                    productoDescuento = True
                    TxtMoneda4.ReadOnly = False
                Else
                    productoDescuento = False
                End If
                dtDatos.Rows.Clear()
                dtDatos = sentPresupuesto.ProductoDatos(CLng(TextBox9.Tag))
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
                    tipoCliente = CInt(Val(Principal.funcion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, Principal.EmpCodigo)))
                    costo = CDec(dtDatos.Rows(0)("ULTIMOCOSTO"))
                    utilidad = CDec(dtDatos.Rows(0)("PORCUTILIDAD"))
                    utilidad2 = CDec(dtDatos.Rows(0)("PORCUTILIDAD2"))
                    If tipoCliente = 1 Then
                        If txtFormaCobro.Text.Trim.ToUpper = "TAR" Then
                            porcentaje = utilidad
                        Else
                            If utilidad2 > 0 Then
                                porcentaje = utilidad2
                            Else
                                porcentaje = utilidad
                            End If
                        End If
                    ElseIf tipoCliente = 2 Then
                        porcentaje = utilidad
                    Else
                        SugerirPrecio(CLng(TextBox9.Tag), CLng(txtTipoLista.Tag))
                    End If
                    If tipoCliente = 1 Or tipoCliente = 2 Then
                        precio = costo + costo * (porcentaje / 100)
                        If Principal.funcion.Validar_Tabla("RECARGOTARJETA", "TIPOLISTA", "CODLISTA", txtTipoLista.Tag, Principal.EmpCodigo) = 1 Then precio = agregarRecargo(precio, CInt(TextBox9.Tag))
                        TxtMoneda4.TextoSQL(Math.Round(precio, canDecimales, MidpointRounding.AwayFromZero))
                    End If
                    If Principal.MODIFICAPRECIO = 0 And TxtMoneda4.Text = "0" And RetornarPrioridad = 0 Then
                        SugerirPrecio(CLng(TextBox9.Tag), CLng(txtTipoLista.Tag))
                        If TxtMoneda4.Text = "0" Then
                            Principal.Mensaje("Producto no tiene precio", WinPopup1)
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
                    If TxtMoneda3.Text = "" Then TxtMoneda3.TextoSQL(1)
                    TxtMoneda4.TextoSQL(0)
                    precioventalista = 0
                End If
                If cmdGrabar.Enabled And TxtMoneda3.Text <> "" Then
                    Dim cantidad As Decimal = CDec(TxtMoneda3.Text)
                    Dim precioIngresado As Decimal = CDec(TxtMoneda4.Text)
                    If Principal.MODIFICAPRECIO = 2 Then
                        If precioIngresado < precioventalista Then
                            Principal.Mensaje("El precio ingresado no puede ser menor al precio de lista", WinPopup1)
                            TxtMoneda4.TextoSQL(precioventalista)
                            precioIngresado = precioventalista
                            TxtMoneda4.Focus()
                        End If
                    End If
                    If Not ClienteExento = 1 Then
                        If CDbl(TxtMoneda19.Text) = 0 Then
                            TxtMoneda5.TextoSQL(Math.Round(cantidad * precioIngresado, canDecimales))
                            TxtMoneda6.Text = 0
                        Else
                            TxtMoneda5.Text = 0
                            TxtMoneda6.TextoSQL(Math.Round(cantidad * precioIngresado, canDecimales))
                        End If
                    Else
                        TxtMoneda5.TextoSQL(Math.Round(cantidad * precioIngresado, canDecimales))
                        TxtMoneda6.Text = 0
                    End If
                End If
            Else
                Principal.Mensaje("El codigo de producto no existe", WinPopup1)
                limpiarDetalle()
                TextBox9.Focus()
            End If
        End If
    End Sub

    Private Sub TxtMoneda3_Validated(sender As Object, e As EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Then TxtMoneda3.TextoSQL(1)
        If TxtMoneda4.Text = "" Then Exit Sub
        Dim existencia As Decimal
        Dim cantidad As Decimal = CDec(TxtMoneda3.Text)
        TxtMoneda3.TextoSQL(cantidad)
        If cmdGrabar.Enabled Then
            existencia = sentPresupuesto.ProductoSucursal(CLng(TextBox9.Tag), CLng(TextBox17.Tag))
            Dim precio, cantidadMinima, porcentajeDescuento As Decimal
            If cantidad > existencia And Principal.STOCKNEGATIVO = 0 Then
                Principal.Mensaje("Este producto no tiene suficiente existencia en esta Sucursal", WinPopup1)
                TxtMoneda3.TextoSQL(existencia)
                cantidad = existencia
                TxtMoneda3.Focus()
            End If
            precio = CDec(TxtMoneda4.Text)
            If Not ClienteExento = 1 Then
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
            cantidadMinima = Principal.funcion.TraeImporte("CANTIDAD", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            If Not cantidad < cantidadMinima Then
                porcentajeDescuento = Principal.funcion.TraeImporte("porcencantidad", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
                txtDescuento.Text = porcentajeDescuento
                txtDescuento.TextoSQL(txtDescuento.Text)
            Else
                txtDescuento.TextoSQL(0)
            End If
        End If
    End Sub
End Class
End Namespace
