Namespace Stock
Partial Public Class VentasMayoristas
    Inherits System.Windows.Forms.Form

    '========================= CREDITO Y SALDO DEL CLIENTE =========================
    '========================= CLIENTE EXENTO DE IVA =========================
    '========================= DIAS DE VENCIMIENTO =========================

    '========================= PRODUCTO ASOCIADO =========================

    '===================DATOS PARA EL EXCEL======

    '============================BAN PARA VER SI SE DEBE HACER DESCUENTO AL PRODUCTO EN LA VENTA===========
    '=========================FORMATO DE DECIMALES===========================

    Private Sub SaldoCliente(ByVal CodCliente As Long, ByVal NumCliente As String, ByVal CodMoneda As Long, ByVal Cotizacion As String, ByVal HastaFecha As String, ByVal EmpCodigo As Long)
        LimiteCredito = funcion.Descripcion_Tabla("'') AS NADA,ISNULL(LIMCREDITO,0", "CLIENTES", "NUMCLIENTE", NumCliente.Trim, EmpCodigo)
        codClienteAso = funcion.Descripcion_Tabla("CODCLIENTEASOCIADO", "CLIENTES", "NUMCLIENTE", NumCliente.Trim, EmpCodigo)
        Dim AUXsino As Int16 = funcion.Validar_Tabla("ISNULL(LIMCREDITOINDP,0)", "CLIENTES", "ISNULL(CODCLIENTEASOCIADO,0) = " & codClienteAso & " AND CODCLIENTE", CodCliente, EmpCodigo)

        If TextBox2.Tag <> CLIENTESGENERALES Then
            If Val(codClienteAso) = 0 Then
                saldo = funcion.SaldoCliente(CodCliente, CodMoneda, Cotizacion, HastaFecha, EmpCodigo)
            Else
                If Val(AUXsino) = 0 Then
                    saldo = funcion.SaldoClienteAsociadoPRB_(CodCliente & " OR (CL.CODCLIENTEASOCIADO=" & codClienteAso & "AND ISNULL(CL.LIMCREDITOINDP,0) = 0 OR CL.CODCLIENTE = " & codClienteAso & ") ", CodMoneda, Cotizacion, HastaFecha, EmpCodigo)
                Else
                    saldo = funcion.SaldoCliente(CodCliente, CodMoneda, Cotizacion, HastaFecha, EmpCodigo)
                End If
            End If
        End If
        diasVencimiento = Val(funcion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", NumCliente.Trim, EmpCodigo))
        CalcularSaldo()
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Dim lblAux As New Label
        Dim auxMoneda As String
        Principal.Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, lblAux, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), Nothing)

        If TextBox6.Tag = 0 Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If

        auxMoneda = funcion.Descripcion_Tabla("MONEDA1", "CONFIGURACION", "MONEDA1", TextBox6.Tag, EmpCodigo)
        If TextBox6.Tag = auxMoneda Then
            TxtMoneda1.Text = 1
            TxtMoneda1.Enabled = False
        Else
            If UsuNivel = 1 Then
                TxtMoneda1.Enabled = True
            Else
                TxtMoneda1.Enabled = False
            End If
        End If
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Dim CodigoOriginal As String, unidad As String, pesable As String, iprod As Long, ctrolProd As Int32
        banlong12 = 0
        If cmdGrabar.Enabled = True Then
            If MODIFICAPRECIO = False Then
                TxtMoneda4.ReadOnly = True
            Else
                TxtMoneda4.ReadOnly = False
            End If

            If TextBox9.Text <> "" Then
                If TextBox3.Text <> "AUI" And TextBox3.Text <> "310" Then
                    If Label42.Text = "" Then
                        If detVentas.Rows.Count = 10 And dtPresupuestoVenta.Rows.Count = 0 And EstadoDetalle = 0 Then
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
                End If

                'verifica que si es producto mayorista.....
                If TextBox9.Text.Length = 6 Then ' codigo de 6 digitos podria ser un cod original
                    Dim prodMAY As Integer = funcion.Verificar_ValorEntero("UNIDAD", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo)
                    ctrolProd = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo & " AND PESOMAXIMO > 0 AND ACTUALIZARSTOCK = 1" & " AND PRODUCTOACTIVO = 1")
                    Dim CBAL As Int32 = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo & " AND ISNULL(CODIGOBALANZA, '') <> ''")
                    If prodMAY = 1 And ctrolProd > 0 And CBAL > 0 Then
                        banlong12 = 1
                    End If
                End If
                If TextBox9.Text.Length = 13 Then
                    CodigoOriginal = TextBox9.Text.Substring(1, 6)
                    pesable = funcion.Verificar_ValorEntero("ISNULL(PESABLE,0)", "PRODUCTOS", "CODIGOORIGINAL", CodigoOriginal, EmpCodigo)
                    unidad = funcion.Verificar_ValorEntero("ISNULL(UNIDAD,0)", "PRODUCTOS", "CODIGOORIGINAL", CodigoOriginal, EmpCodigo)

                    '----codigo para identificar los codigos de productos pesables.
                    ctrolProd = funcion.Validar_Tabla("ISNULL(CODPRODUCTO,0)", "PRODUCTOS", "CODIGOORIGINAL", CodigoOriginal, EmpCodigo & " AND PESOMAXIMO > 0 AND ACTUALIZARSTOCK = 1" & " AND PRODUCTOACTIVO = 1")
                    Dim CBAL As Int32 = funcion.Validar_Tabla("ISNULL(CODPRODUCTO,0)", "PRODUCTOS", "CODIGOORIGINAL", CodigoOriginal, EmpCodigo & " AND ISNULL(CODIGOBALANZA, '') <> ''")

                    If unidad = 1 And ctrolProd > 0 And CBAL > 0 Then ' al menos si se cumplen estas 3 condiciones ya se que es la stica de una balanza
                        CodigoBarraUnidad(unidad)
                        banlong12 = 1
                    Else

                        If pesable = 1 Or unidad = 1 Then
                            CodigoBarra(unidad)
                            If unidad = 1 Then
                                limitecredunidad()
                            End If
                            Exit Sub
                        Else

                            TextBox9.Tag = funcion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo)
                            ctrolProd = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo & " AND PESOMAXIMO > 0 AND ACTUALIZARSTOCK = 1 AND PESABLE=0" & " AND PRODUCTOACTIVO = 1")
                            If ctrolProd > 0 Then MostrarEnvase()
                            If pesable = -1 Or unidad = -1 Then
                                CodigoOriginal = TextBox9.Text.Substring(0, 4)
                                iprod = sentFuncion.Validar_Tabla("ISNULL(TDJREGALO,0) ", "PRODUCTOS", "CODIGOORIGINAL", CodigoOriginal, EmpCodigo)
                                If iprod = 1 And vueltaregalo = 0 Then
                                    ExistenciaTarjetadeRegalo(Val(TextBox9.Text), CodigoOriginal)
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                    '----------------------------------------------------------------------------------------
                End If
                If TextBox9.Text.Length = 12 And f10 = 0 Then
                    'PRODUCTOS PESABLES ENVASADOS A PARTIR DE CODIGO DE BARRAR.
                    pesable = funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo)
                    If pesable = 0 Then
                        banlong12 = 1
                        TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo & "AND PRODUCTOACTIVO = 1")
                        TextBox10.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
                        MostrarEnvase()
                    End If
                End If

                TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1") ' el 1 es para que no traiga los productos de baja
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

                    DecimalProducto() 'DECIMALES DEL PRODUCTO
                    CotizacionMonedaProducto() 'COTIZACION DEL DOLAR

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
                        'SUGERIR PRECIO-----------------------------
                        PrecioSinIva = SugerirPrecio(TextBox9.Tag, TextBox17.Tag, TextBox14.Tag)
                        If PrecioSinIva = 0 Then
                            PrecioSinIva = SugerirPrecio(TextBox9.Tag, 0, TextBox14.Tag)
                            If PrecioSinIva = 0 Then
                                Mensaje("Producto no tiene precio", WinPopup1)
                                limpiarDetalle()
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        End If
                        '-------------------------------------------

                        If ClienteExento = 1 Then
                            TxtMoneda4.TextoSQL(Math.Round(PrecioSinIva, canDecimales))
                        Else
                            If CDec(Me.TxtMoneda20.Text) = 0 Then  'coheficiente
                                Me.TxtMoneda20.Text = 1
                            End If
                            TxtMoneda4.TextoSQL(Math.Round(PrecioSinIva * CDec(Me.TxtMoneda20.Text), canDecimales))
                        End If
                        precioventalista = TxtMoneda4.Text
                    Else
                        If TxtMoneda3.Text = "" Then
                            TxtMoneda3.TextoSQL(1)
                        End If
                        TxtMoneda4.TextoSQL(0)
                    End If
                    If cmdGrabar.Enabled = True Then
                        If TxtMoneda3.Text <> "" Then
                            Dim CantSi As Decimal, CantNo, PU, monedacanbio As Decimal
                            CantSi = TxtMoneda35.Text 'cantidad x unidad
                            CantNo = TxtMoneda3.Text  'cantidad
                            If IsNumeric(TxtMoneda35.Tag) Then 'maneda cambio
                                monedacanbio = TxtMoneda35.Tag
                            Else
                                monedacanbio = 1
                            End If
                            PU = TxtMoneda4.Text
                            If MODIFICAPRECIO = 2 Then
                                If PU < precioventalista Then
                                    Mensaje("El precio ingresado no puede ser menor al precio de lista", WinPopup1)
                                    TxtMoneda4.TextoSQL(precioventalista)
                                    PU = precioventalista
                                    TxtMoneda4.Focus()
                                End If
                            End If

                            If CantSi > 0 Then
                                CantNo = (CantSi * monedacanbio)
                            End If
                            If ClienteExento <> 1 Then
                                If TxtMoneda19.Text = 0 Then
                                    TxtMoneda5.TextoSQL(Math.Round(((CantNo * PU)), canDecimales))
                                    TxtMoneda6.Text = 0
                                Else
                                    TxtMoneda5.Text = 0
                                    TxtMoneda6.TextoSQL(Math.Round(CantNo * PU, canDecimales))
                                End If
                            Else
                                TxtMoneda5.TextoSQL(Math.Round((CantNo * PU), canDecimales))
                                TxtMoneda6.Text = 0
                            End If
                        End If
                    End If
                    funcion.restringeCantDecimales(TextBox9.Tag, TxtMoneda3, CANDECIMALESCANTIDAD, EmpCodigo, Me.Name)
                Else
                    Mensaje("El codigo de producto no existe", WinPopup1)
                    limpiarDetalle()
                    TextBox9.Focus()
                End If
            End If
        End If
    End Sub
    Private Sub TxtMoneda33_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda33.Validated
        If cmdGrabar.Enabled = True Then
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
        End If
    End Sub
End Class
End Namespace
