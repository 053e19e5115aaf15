Imports BD.Funciones

Namespace Stock
Partial Public Class VentasMinoristas
    Inherits System.Windows.Forms.Form

    Private Sub txtFocus_GotFocus(sender As Object, e As EventArgs) Handles txtFocus.GotFocus
        If banIgnorarFocusPorStock = True Then
            banIgnorarFocusPorStock = False
            Return
        End If
        If NoForzarBajaLineaParaPoderAplicarLosDescuentos = True Then
            Exit Sub
        End If
        NoForzarBajaLineaParaPoderAplicarLosDescuentos = False
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
            If CONTROLLIMITE = 1 And RadioButton2.Checked = True Then
                If CDec(TxtMoneda39.Text) < 0 Then
                    If UsuNivel = 1 Then
                        If MsgBox("El Cliente ha superado el Límite de Crédito establecido." & vbCrLf & "¿Desea Continuar?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "Venta Salón") = MsgBoxResult.No Then
                            EliminarDetalleLimite()
                            Exit Sub
                        End If
                    Else
                        If MsgBox("El Cliente ha superado el Límite de Crédito establecido." & vbCrLf & "Se eliminará el ultimo detalle...", MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "Venta Salón") = MsgBoxResult.Ok Then
                            EliminarDetalleLimite()
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If

        ' CONTROL PARA LISTA :: GSUARDAR EL ULTIMO DETALLE 

        ControlLista()
    End Sub
    Private Sub ControlLista()
        Try

            Dim UltLista As String = ""
            UltLista = funcion.Descripcion_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", TipoCliDescuento, EmpCodigo)
            If Val(TextBox2.Tag) = CLIENTESGENERALES Then
            Else
                If SucDescuento = TextBox17.Text.Trim And RadioButton1.Checked = True Then
                    If TipoCliDescuento <> "0" Then
                        If TextBox11.Text <> UltLista Then
                            If TextBox11.Text = funcion.Descripcion_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", "2", EmpCodigo) Then
                                If Val(TxtMoneda12.TxtMonedaBase) >= Val(LimiteDescuento) Then
                                    TextBox11.Text = UltLista & ""
                                    MsgBox("El cliente ha llegado a los " & LimiteDescuento & " Gs. Se aplicaran los descuentos!", MsgBoxStyle.OkOnly, "Descuentos!!!")

                                    ' para el caso de lista, no implicara el borrado de lineas, sino que de acuerdo a lo que exista en la tabla consultarloo directamente en al mismo detalle de la venta 
                                    NoForzarBajaLineaParaPoderAplicarLosDescuentos = True
                                    Dim tamanio As Integer = detVentas.Rows.Count - 1
                                    For c As Integer = 0 To tamanio
                                        Dim codprd As String = detVentas.Rows(c)("CODPRODUCTO")
                                        Dim codtipoclt As String = funcion.Descripcion_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", UltLista, EmpCodigo)
                                        Dim validacion As String = funcion.Descripcion_Tabla("PRECIOVENTA", "PRECIO", "CODPRODUCTO = " & detVentas.Rows(c)("CODPRODUCTO") & " AND CODSUCURSAL = " & codSucursalPertenece & " AND CODTIPOCLIENTE ", UltLista, EmpCodigo)
                                        If validacion <> "0" Then
                                            Linea = c + 1
                                            CargarLinea()

                                            ' aqui salto el "Txt9.validated"
                                            NoForzarBajaLineaParaPoderAplicarLosDescuentos = True ' para no forzar el llamado del evento enter de la descusion ( " txtFocus_Gotfocus " )
                                            vueltaregalo = 1
                                            TextBox9_Validated(TextBox9, Nothing)
                                            vueltaregalo = 0
                                            MakeDataSet(0)
                                        Else
                                            Linea = c + 1
                                        End If
                                    Next
                                    dgDetalle.DataSource = detVentas
                                    agregarNuevoDetalle()
                                    TextBox9.Focus()
                                    NoForzarBajaLineaParaPoderAplicarLosDescuentos = False
                                End If
                            End If
                        End If
                    End If
                End If
            End If


        Catch ex As Exception
            vueltaregalo = 0
            NoForzarBajaLineaParaPoderAplicarLosDescuentos = False
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub MonedaPredeterminada()
        Try
            Dim dsMon As New DataSet
            dsMon = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            TextBox6.DataBindings.Add(New Binding("Text", dsMon, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", dsMon, "Table.CODMONEDA")) 'campo Tag
            codmoneda = TextBox6.Tag 'dataset
            DecimalMoneda()
            DecimalCotizacion()
            MonedaCotizacion()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una", Me.WinPopup1)
            End If
        End Try
    End Sub
    Private Sub MonedaCotizacion()
        Try
            Dim dscotizacion As New DataSet
            dscotizacion = funcion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", dscotizacion, "Table.Cotizacion1Venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dscotizacion, "Table.Cotizacion2Venta"))
            TxtMoneda1.DataBindings.Clear() 'campo Text
            TxtMoneda2.DataBindings.Clear() 'campo Text
            'se actualiza los valores al abandonar el control para realizar los calculos necesarios 
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            TextBox15.DataBindings.Add(New Binding("Tag", dscotizacion, "Table.MONEDA1")) 'campo Tag
            TextBox16.DataBindings.Add(New Binding("Tag", dscotizacion, "Table.MONEDA2")) 'campo Tag
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", Me.WinPopup1)
            End If
        End Try
    End Sub

    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim dscotizacion As New DataSet
        dscotizacion = funcion.Moneda_Cotizacion(EmpCodigo, moneda, Fecha1.FechaCadena)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", dscotizacion, "Table.Cotizacion1Venta"))

        TxtMoneda24.DataBindings.Clear() 'campo Text
        'se actualiza los valores al abandonar el control para realizar los calculos necesarios 
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub

    Public Sub CotizacionMonedaProducto()
        Dim dscotizacion As New DataSet
        dscotizacion = funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", dscotizacion, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear() 'campo Text
        'se actualiza los valores al abandonar el control para realizar los calculos necesarios 
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

    Public Sub DecimalMoneda()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo) = 0 Then
            canDecimales = 0
            decimalesVentaMoneda(canDecimales)
        Else
            canDecimales = CANDECIMALESIMPORTE
            decimalesVentaMoneda(canDecimales)
        End If
    End Sub
    Private Sub decimalesVentaMoneda(ByVal deecimalesventamoneda As Integer)
        TxtMoneda4.TxtMonedaDecimales = deecimalesventamoneda
        TxtMoneda5.TxtMonedaDecimales = deecimalesventamoneda
        TxtMoneda6.TxtMonedaDecimales = deecimalesventamoneda
        TxtMoneda7.TxtMonedaDecimales = deecimalesventamoneda
        TxtMoneda8.TxtMonedaDecimales = deecimalesventamoneda
        TxtMoneda9.TxtMonedaDecimales = deecimalesventamoneda
        TxtMoneda10.TxtMonedaDecimales = deecimalesventamoneda
        TxtMoneda11.TxtMonedaDecimales = deecimalesventamoneda
        TxtMoneda12.TxtMonedaDecimales = deecimalesventamoneda
        TxtMoneda13.TxtMonedaDecimales = deecimalesventamoneda
        TxtMoneda14.TxtMonedaDecimales = deecimalesventamoneda
        TxtMoneda25.TxtMonedaDecimales = deecimalesventamoneda
        TxtMoneda27.TxtMonedaDecimales = deecimalesventamoneda
        TxtMoneda32.TxtMonedaDecimales = deecimalesventamoneda
    End Sub

    Public Sub DecimalCotizacion()
        If funcion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
            TxtMoneda15.TxtMonedaDecimales = 0
        End If

    End Sub
    Public Sub DecimalProducto()
        TxtMoneda18.TxtMonedaDecimales = 5
        TxtMoneda31.TxtMonedaDecimales = 5
    End Sub
    Public Sub DecimalPrecio(ByVal moneda As Long)
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) = 0 Then
            TxtMoneda24.TxtMonedaDecimales = 0
        Else
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        txtPrecio.TxtMonedaDecimales = 5
    End Sub

    Private Sub IvaPredeterminado()
        Try
            Dim dsiva As New DataSet
            Dim dtIva As New DataSet
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            dsiva = funcion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")
            TextBox12.DataBindings.Add(New Binding("Text", dsiva, "Table.CODIVA"))
            dtIva = sentIva.DsRecorrerDescripcion2(Val(TextBox12.Text), EmpCodigo)
            TxtMoneda22.DataBindings.Add(New Binding("Text", dtIva, "Table.PORCENTAJEIVA")) 'campo Text
            TxtMoneda23.DataBindings.Add(New Binding("Text", dtIva, "Table.COHEFICIENTE")) 'campo Text
            TxtMoneda22.DataBindings.Clear() 'campo Text
            TxtMoneda23.DataBindings.Clear() 'campo Text
            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno", Me.WinPopup1)
            End If
        End Try
    End Sub

    Private Sub OrdenPrioridad()
        Try
            Dim dtPrioridad As New DataTable
            dtPrioridad = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo).Tables(0)
            TextBox14.Tag = dtPrioridad.Rows(0).Item("CODPRIORIDAD")
        Catch
        Finally
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique", Me.WinPopup1)
            End If
        End Try
    End Sub

    Private Sub PrimerVencimiento()
        frecuencia = 0
        cantidadcuotas = 0
        If diasVencimiento <= 30 Then
            frecuencia = diasVencimiento
            cantidadcuotas = 0
        Else
            cantidadcuotas = diasVencimiento / 30
            If Int(cantidadcuotas) = cantidadcuotas Then
                frecuencia = 30
                cantidadcuotas = Int(cantidadcuotas)
            Else
                frecuencia = diasVencimiento
                cantidadcuotas = 0
            End If
        End If
    End Sub


    Private Sub Nuevo()
        ConfiguracionVenta()

        If IpMaquina.Equals("014") Or IpMaquina.Equals("015") Then ' SI LA IP MAQUINA EL LA DE ADMINISTRACION
            MODIFICAPRECIO = 1
            TextBox17.ReadOnly = False
        Else
            If UsuNivel = 3 Then
                TextBox17.ReadOnly = True
            Else
                TextBox17.ReadOnly = False
            End If
            ' ES PARA EDITAR LA SUCURSAL POR QUE SI EL USUARIO ENTRA EN VENTA DEL MINORISTA DESDE UNA SUC PODRÁ VER LA SUC Y PODRÁ SABER FACTURAR 
        End If


        btn_ReenvioVenta.Enabled = False
        If CONTROLLIMITE = 0 Then
            Label49.Visible = False
            Label48.Visible = False
            Label47.Visible = False
            Label46.Visible = False
            TxtMoneda36.Visible = False
            TxtMoneda37.Visible = False
            TxtMoneda38.Visible = False
            TxtMoneda39.Visible = False
        Else
            Label49.Visible = True
            Label48.Visible = True
            Label47.Visible = True
            Label46.Visible = True
            TxtMoneda36.Visible = True
            TxtMoneda37.Visible = True
            TxtMoneda38.Visible = True
            TxtMoneda39.Visible = True
        End If

        limpiar()
        limpiarDetalle()
        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"
        DeshabilitarBotones()
        HabilitarPaneles()
        Me.cmdGrabar.Text = "&Grabar"
        TextBox17.Text = codSucursalMinorista.Trim
        TextBox17_Validated(Nothing, Nothing)
        TextBox3.Tag = funcion.Validar_Tabla("RANGOCOMPROBANTE", "VENTASCONFIG", "CODCONFIG", "1", EmpCodigo)
        TextBox3.Text = funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", compminorista, EmpCodigo)
        Label20.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", compminorista, EmpCodigo)
        TextBox2.Tag = funcion.Validar_Tabla("CLIENTE", "VENTASCONFIG", "CODCONFIG", "1", EmpCodigo)
        TextBox2.Text = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
        Label19.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
        TextBox20.Text = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODSUCURSAL= " & codSucursalPertenece & " AND IP" & "" & "", IpMaquina, EmpCodigo)
        Fecha1.Text = Now.ToShortDateString
        MonedaPredeterminada()
        TextBox6_Validated(Nothing, Nothing)
        If MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If
        If CALCIVA = 1 Then
            IvaPredeterminado()
        End If
        If CALCDESC = 1 Then
            TxtMoneda17.ReadOnly = False
        Else
            TxtMoneda17.ReadOnly = True
        End If
        OrdenPrioridad()
        Label45.Text = UsuDescripcion
        TextBox3_Validated(Nothing, Nothing)
        TextBox2_Validated(Nothing, Nothing)

        NoForzarBajaLineaParaPoderAplicarLosDescuentos = False
        banIgnorarFocusPorStock = False

        cmdImportacion.Focus()
        dtTDJRegalo.Rows.Clear()

    End Sub

End Class
End Namespace
