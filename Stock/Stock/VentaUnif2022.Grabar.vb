Option Compare Text

Imports stock.SentVentas
Imports stock.Funcion
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ProgressBar
Imports stock.BD
Imports stock.TxtConta
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Threading
Imports MetroFramework
Imports FacturacionElectronica
Imports FnFE
Namespace stock
Partial Public Class VentaUnif2022
    Inherits System.Windows.Forms.Form

#Region "Procedimientos"
    Private Sub Grabar()
        'INICIO VERIFICACION FECHA

        Dim fechamaquina As String = TXTFechaVenta.Text.Trim
        Dim fechan As String = sentfuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),GETDATE(),103)) As DESCRIPCION ----", "---LOCO", "---LOCO", "0", 1, True)
        If CDate(fechan) > CDate(fechamaquina) Then
            Dim pesos As Long = CDate(fechan).Subtract(CDate(fechamaquina)).Days
            If pesos > 0 Then
                MsgBox("Esto es una validacián del Servidor de la Casa Central.." + vbCrLf + _
                       "La Fecha de tu Máquina no es igual a la fecha del Servidor." + vbCrLf + _
                       "Consulte con el Departamento de Informática...", MsgBoxStyle.Critical, "Error")
                If MsgBox("Eres Administrador?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Dim passingreso As String = InputBox("Ingrese su Password de Administrador")
                    If passingreso <> "" Then
                        If sentfuncion.Validar_Tabla("NIVELCUENTA", "USUARIO", "PASSUSUARIO", passingreso, 1, True) = 1 Then
                        Else
                            TXTFechaVenta.Focus()
                            Exit Sub
                        End If
                    Else
                        TXTFechaVenta.Focus()
                        Exit Sub
                    End If
                Else
                    TXTFechaVenta.Focus()
                    Exit Sub
                End If
            End If
        ElseIf CDate(fechan) < CDate(fechamaquina) Then
            Dim pesos As Long = CDate(fechamaquina).Subtract(CDate(fechan)).Days
            If pesos > 0 Then
                MsgBox("Esto es una validación del Servidor de la Casa Central.." + vbCrLf + _
                       "La Fecha de tu Máquina no es igual a la fecha del Servidor." + vbCrLf + _
                       "Consulte con el Departamento de Informática...", MsgBoxStyle.Critical, "Error")
                If MsgBox("Eres Administrador?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Dim passingreso As String = InputBox("Ingrese su Password de Administrador")
                    If passingreso <> "" Then
                        If sentfuncion.Validar_Tabla("NIVELCUENTA", "USUARIO", "PASSUSUARIO", passingreso, 1, True) = 1 Then
                        Else
                            TXTFechaVenta.Focus()
                            Exit Sub
                        End If
                    Else
                        TXTFechaVenta.Focus()
                        Exit Sub
                    End If
                Else
                    TXTFechaVenta.Focus()
                    Exit Sub
                End If
            End If
        End If

        'FIN VERFICACION FECHA

        Dim hay As Integer
        Dim exx As Decimal
        Dim renglon As Integer

        If TXTCliente.Tag = 0 Or TXTCliente.Text.Trim = "1" Then
            Mensaje("Ingrese un Cliente")
            TXTCliente.Focus()
        ElseIf TxtCondicionVenta.Tag = 0 Then
            Mensaje("Ingrese una condición de pago")
            TxtCondicionVenta.Focus()
        ElseIf TxtCondicionPago.Tag = 0 And ModalidadPago = 0 Then
            Mensaje("Ingrese la Condicion de Venta")
            TxtCondicionPago.Focus()
        ElseIf TxtMonedaPrincipal.Tag = 0 Then
            Mensaje("Ingrese una Moneda")
            TxtMonedaPrincipal.Focus()
        ElseIf TxtCotizacion1.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtCotizacion1.Focus()
        ElseIf Val(TxtCotizacion1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtCotizacion1.Focus()
        ElseIf TxtCotizacion2.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtCotizacion2.Focus()
        ElseIf Val(TxtCotizacion2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtCotizacion2.Focus()
        ElseIf Val(Txt_Transaccion.Tag) = 0 Then
            Mensaje("Debe ingresar un tipo de transacción")
            Txt_Transaccion.Focus()
        ElseIf TXTNumVenta.TextLength <> 13 Then
            Mensaje("El número de comprobante debe tener 13 digitos")
            TXTNumVenta.Focus()
        Else
            'INICIO VERIFICACION RUC - C.I
            ruc = ""
            cedula = ""
            ruc = sentfuncion.Descripcion_Tabla("RUC", "CLIENTES", "NUMCLIENTE", TXTCliente.Text, EmpCodigo, True)
            cedula = sentfuncion.Descripcion_Tabla("NUMCEDULA", "CLIENTES", "NUMCLIENTE", TXTCliente.Text, EmpCodigo, True)
            If ruc = "" And cedula = "" Then
                ConfirmarCliente()
                If sino = "NO" Or sino = "" Then
                    TXTCliente.Focus()
                    Exit Sub
                End If
            End If
            'FIN VERIFICACION RUC - C.I


            If detVentas.Rows.Count = 0 Then
                Mensaje("El comprobante número " + TXTNumVenta.Text + " no contiene lineas de Detalle ")

            Else
                If textomsj.Trim.Length > 0 Then
                    Mensaje(textomsj.Trim)
                Else
                    Dim cantidadrenglon As Decimal
                    'Verificar que el ProductoVenta sea Vendido En la Misma Sucursar que se Emite del comprobante VERIFICAR PARAMETROS POR CONDICION
                    If Me.Tag <= 2 Then
                        hay = detVentas.Rows.Count

                        For renglon = 1 To hay
                            dr = sentVentas.Producto_Sucursal(detVentas.Rows(renglon - 1)("codproducto"), TxtSucursal.Tag)
                            cantidadrenglon = detVentas.Rows(renglon - 1)("cantidad")
                            exx = 0

                            While dr.Read
                                exx = dr("cantidad")
                            End While
                            dr.Close()

                            If cantidadrenglon > exx And detVentas.Rows(renglon - 1).Item("FACTURAR") <> "SI" Then
                                ConfirmarVentaMercaderiaSinStock23(detVentas.Rows(renglon - 1)("CODIGO") + " - " + detVentas.Rows(renglon - 1)("DESCRIPCION"))
                                If sino = "SI" Or sino = "" Then
                                    detVentas.Rows(renglon - 1)("FACTURAR") = "SI"
                                    Verexistencias(detVentas.Rows(renglon - 1)("codproducto"))
                                Else
                                    detVentas.Rows(renglon - 1)("FACTURAR") = "NO"
                                    Exit Sub
                                End If
                            End If
                        Next
                    End If
                    Dim hayy As Integer
                    Dim renglonn As Integer
                    hayy = detVentas.Rows.Count

                    For renglonn = 1 To hayy
                        ultimoinventario = ""
                        ultimoinventario = sentfuncion.fechaUltimoInventario(detVentas.Rows(renglonn - 1)("codproducto"), TxtSucursal.Tag)

                        If ultimoinventario <> "" Then
                            If CDate(TxtFechaVenta.Text) < CDate(ultimoinventario) Then
                                Mensaje("Fecha de comprobante menor a fecha de ultimo inventario del producto " + detVentas.Rows(renglonn - 1)("codigo") + "...!")
                                TxtProducto.Focus()
                                Exit Sub
                            End If
                        End If
                        If Not sentfuncion.Validar_Tabla("ISNULL(SUCURSALPERTENECE, " & TxtSucursal.Tag & ")", "PRODUCTOS", "CODPRODUCTO", detVentas.Rows(renglonn - 1)("CodProducto"), EmpCodigo, True) = TxtSucursal.Tag Then
                            Mensaje("Producto " & detVentas.Rows(renglonn - 1)("Codigo") + " - " + detVentas.Rows(renglonn - 1)("Descripcion") + " no válido para la carga en esta sucursal.")
                            Exit Sub
                        End If
                    Next

                    'Verificar si se Emite un Comprobante con Cierre de Caja
                    If SentCierreCaja.VerificarCierreFecha(1, EmpCodigo, TxtFechaVenta.Text, "=") Then
                        ConfirmarCierreCaja()
                        If sino = "NO" Or sino = "" Then
                            Exit Sub
                        End If
                    End If
                    autorizadescu = 1
                    'VERIFICAR SI NO REQUIERE AUTORIZACION PARA FACTUAR EL CLIENTE

                    If tipoprecio = 1 Then
                        If porcen = 0 And Not CONSULTADESC = 0 Then
                            porcen = CONSULTADESC
                        End If
                        'Usuario que Realiza la Venta
                        If porcen > sentautorizacion.MaximoDescuento(TxtTipoComprobante.Tag, IpMaquina, EmpCodigo, SucCodigo) Then
                            Mensaje("UD. necesita autorización para realizar este Descuento")
                            sentautorizacion.Solicitud_Condicion(IpMaquina, EmpCodigo, SucCodigo, TxtCondicionVenta.Tag, TxtCliente.Tag, UsuCodigo, TxtTotalFactura.TxtMonedaBase, False, False, True)
                            Exit Sub
                        End If
                    Else
                        If porcen = 0 And Not CONSULTADESC = 0 Then
                            porcen = CONSULTADESC
                        End If

                        If porcen > PorcientoDescuento + sentautorizacion.MaximoDescuento(TxtTipoComprobante.Tag, IpMaquina, EmpCodigo, SucCodigo) Then
                            Mensaje("UD. necesita autorización para realizar este Descuento")
                            sentautorizacion.Solicitud_Condicion(IpMaquina, EmpCodigo, SucCodigo, TxtCondicionVenta.Tag, TxtCliente.Tag, UsuCodigo, TxtTotalFactura.TxtMonedaBase, False, False, True)
                            Exit Sub
                        End If
                    End If

                    'fin descuentos
                    TxtDescuento.Focus()
                    Dim sumatotal As Decimal = TxtTotal.Text
                    Dim sumatotaldesc As Decimal = TxtTotalDescuento.Text
                    If Math.Round((sumatotal * porcen) / 100, canDecimales) - sumatotaldesc > 2 Then
                    End If

                    If ModalidadPago = 1 Then
                        Dim valor As Integer = 0
                        autorizavenci = 0

                        If minimafecha <> "" Then
                            Dim DIFERENCIA As Long
                            DIFERENCIA = DateDiff(DateInterval.Day, CDate(minimafecha), CDate(TxtFechaVenta.Text))
                            If DIFERENCIA > VencimientoFactura Then
                                autorizavenci = sentfuncion.Validar_Tabla("AUTORIZAVENCIMIENTO", "AUTORIZACION", "IP", IpMaquina, EmpCodigo & " And CODSUCURSAL = " & SucCodigo & " And CODCLIENTE = " & TxtCliente.Tag & " ", True)
                                If autorizavenci = 0 Then
                                    sentautorizacion.Solicitud_Condicion(IpMaquina, EmpCodigo, SucCodigo, TxtCondicionVenta.Tag, TxtCliente.Tag, UsuCodigo, TxtTotalFactura.TxtMonedaBase, True, False, False)
                                    valor = 1
                                End If
                            End If
                        End If
                        'VERIFICAR SI REQUIERE AUTORIZACION PARA EMITIR EL COMPROBANTE
                        'O EXIGE AUTORIZACION DEL ADMINISTRADOR CUANDO EL CLIENTE SOBREPASE EL LIMITE DE CREDITO
                        If ControlLimite = 1 Then
                            Dim sumadeuda As Decimal = 0
                            Dim cotizacion As Decimal = TxtCotizacion1.Text
                            Dim totaldeuda As Decimal = TxtTotalFactura.Text
                            sumadeuda = totalsaldo + (totaldeuda * cotizacion)
                            If sumadeuda > LimiteCredito Then
                                autorizalimi = sentfuncion.Validar_Tabla("AUTORIZALIMITE", "AUTORIZACION", "IP", IpMaquina, EmpCodigo & " And CODSUCURSAL = " & SucCodigo & " And CODCLIENTE = " & TxtCliente.Tag & " ", True)
                                If autorizalimi = 0 Then
                                    sentautorizacion.Solicitud_Condicion(IpMaquina, EmpCodigo, SucCodigo, TxtCondicionVenta.Tag, TxtCliente.Tag, UsuCodigo, TxtTotalFactura.TxtMonedaBase, False, True, False)
                                    If valor = 1 Then
                                        valor = 3
                                    Else
                                        valor = 2
                                    End If
                                End If
                            End If
                        End If
                        Dim mensj As String
                        Select Case valor
                            Case 1
                                mensj = "El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días, necesita autorización para facturar!!!"
                                MessageBox.Show(mensj)
                                Exit Sub
                            Case 2
                                mensj = "Este cliente supera su límite de crédito definido... Usted necesita autorización para facturar!!"
                                MessageBox.Show(mensj)
                                Exit Sub
                            Case 3
                                mensj = "Este cliente supera su límite de crédito definido y tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días... Usted necesita autorización para facturar!!"
                                MessageBox.Show(mensj)
                                Exit Sub
                        End Select
                    End If

                    'fin de descuentos
                    TextBox22.Text = ""

                    'Verificar el Vencimiento de la fecha para Facturas a Credito
                    If ModalidadPago = 1 Then
                        If detCobranza.Rows.Count = 0 Then
                            CargarVencimiento()
                            If IsDate(TextBox22.Text) Then
                                TextBox22.Text = CDate(TextBox22.Text)
                                GeneraCuotas()
                            Else
                                Mensaje("Configurar en ventas el Vencimiento de facturas")
                            End If
                        Else
                            MakeTotalesCobranza2()
                            Dim totalcredito As Decimal = TxtMoneda14.Text
                            Dim totalcomprobante As Decimal = TxtTotalFactura.Text
                            If totalcredito <> totalcomprobante Then
                                Mensaje("El importe total del Crédito debe coincidir con el importe total del Comprobante")
                                CargarFormaPago = 3
                                RadioButton2.Focus()
                                Exit Sub
                            End If
                        End If
                    Else
                        'Si la Factura fue a Contado, Resetear los Valores de la grilla de Detalle Cobranza
                        MakeDataStyleCobranza()
                        myDataSet2 = New DataSet("detCobranza")
                        DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
                    End If

                    'En esta Fracción Solicita una Clave para Autorizar la Operación
                    If CmdGrabar.Text = "&Grabar" Then
                        UsuarioVenta = 0
                        Using FrmAccesoAutorizado As New AccesoAutorizado
                        FrmAccesoAutorizado.ShowDialog()
                        If FrmAccesoAutorizado.Tag = True Then ' detecta exito
                            Principal.ModuloCodigo = "Ventas"
                            If sentfuncion.Entrar_OpciondeMenu(FrmAccesoAutorizado.TextBox1.Tag, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
                                MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Control de Acceso")
                                Exit Sub
                            End If
                            UsuarioVenta = FrmAccesoAutorizado.TextBox1.Tag
                            If TxtComisionProfesional.Text.Length > 0 Then
                                DescuentaPrecioNeto()
                            End If
                            'final autorizacion
                            Dim resul7 As String
                            resul7 = sentfuncion.ChequeRechazado(TxtCliente.Text, EmpCodigo)

                            If resul7 <> 0 Then
                                Mensajecheque()
                                If sino = "NO" Or sino = "" Then
                                    TxtCliente.Text = ""
                                    TxtCliente.Focus()
                                    Exit Sub
                                End If

                            End If
                            Dim resul9 As String
                            resul9 = sentfuncion.ChequeNodepositado(TxtCliente.Text, EmpCodigo)

                            If resul9 <> 0 Then
                                MensajechequeND()
                                If sino = "NO" Or sino = "" Then
                                    TxtCliente.Text = ""
                                    TxtCliente.Focus()
                                    Exit Sub
                                End If
                            End If


                            Dim montoexenta As Decimal = 0
                            If VentaAnticipo = True Then
                                montoexenta = CDec(TxtSubTotalExenta.Text) - sentfuncion.Ajuste(descuentoexe, canDecimales)
                            End If
                            If ModalidadPago <> 1 Then
                            End If
                            Traerdatosempresa()
                            If CONSULTADESC <> 0 Then

                                TxtDescuento.Text = CONSULTADESC
                                TxtDescuento.textoSQL(CONSULTADESC)
                            End If

                            'verificar si la cantidad es 0 para no guradar el pocicion en el detalle
                            detVentas.DefaultView.RowFilter = "Cantidad <> '0'"
                            If detVentas.DefaultView.Count = 0 Then
                                detVentas.DefaultView.RowFilter = ""
                                Mensaje("Ingrese Cantidad")
                                Exit Sub
                            End If
                            detVentas = detVentas.DefaultView.ToTable

                            TxtCodventa.Text = sentVentas.insertar(Timbrado, TxtCondicionVenta.Tag, TxtMonedaPrincipal.Tag, UsuarioVenta, EmpCodigo, TxtSucursal.Tag, TxtCliente.Tag, TxtTipoComprobante.Tag, TXTNumVenta.Text, TxtFechaVenta.Text, TxtCotizacion1.TxtMonedaBase, TxtCotizacion2.TxtMonedaBase, TxtSubTotalExenta.Tag, TxtSubTotalGravada.Tag, TxtTotalIva.Tag, TxtTotalDescuento.Tag, TxtDescuento.TxtMonedaBase, TxtVendedor.Tag, Estado, TxtTipoventa.Text, detVentas, detCobranza, ModalidadPago, IpMaquina, tipoprecio, TxtDirEnvio.Text, IpMaquinaFinal, codcompro, TxtObra.Tag, TxtComisionProfesional.TxtMonedaBase, TxtProfesional.Tag, TxtCondicionPago.Text, Tipoventaneta, principal.SucursalTimbrado, principal.PuntoExpedicion, IMPDESC, presuParaRemision, dtRemision, nroserie, iniciovigencia, Val(Txt_Transaccion.Tag), Principal.NroVersion, Codindicadorpresencia, TxtCodPresupuesto.Tag, TxtCondicionPago.Tag, dtPresupuestos, TxtPorcenAnticipo.Tag, TxtTotalAnticipo.Text.Trim(), VentaConAnticipo)
                            If TxtCodventa.Text = 0 Then
                                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                                Exit Sub

                            Else
                                numero = sentfuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", TxtCodventa.Text, EmpCodigo, True)
                                If numero <> "" Then
                                    TXTNumVenta.Text = numero
                                    Dim frmMensaje As New frmMensaje
                                    frmMensaje.cmdNo.Visible = False
                                    frmMensaje.cmdSi.Location = New Point(144, 104)
                                    frmMensaje.lblmensaje2.Visible = True
                                    frmMensaje.lblmensaje2.text = "FACTURA N°: " + numero.Substring(numero.Length - 6, 6)
                                    frmMensaje.cmdSi.Text = "Ok"
                                    frmMensaje.ShowDialog()
                                    If frmMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
                                        frmMensaje.cmdSi.Text = "Si"
                                    End If
                                    frmMensaje.lblmensaje2.Visible = False
                                    frmMensaje.Dispose()
                                Else
                                    Mensaje("Registro grabado correctamente")
                                End If
                            End If
                        Else
                            MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Control de Acceso")
                            Exit Sub
                        End If
                        End Using
                    End If

                    CheckBox1.Enabled = True
                    GroupBox2.Enabled = True
                    GroupBox7.Enabled = True
                    HabilitarBotones()
                    CmdNuevo.Focus()
                    CargarDatos = True
                    If Not sentdetpc.ModificarDescuento(EmpCodigo, TXTNumVenta.Tag, TxtCodventa.Text, TXTFechaVenta.Tag, 0, 0, UsuCodigo) Then
                        MENSAJE("Ha ocurrido un error al tratar de modificar")
                    End If
                    If autorizavenci = 1 Or autorizalimi = 1 Or autorizadescu = 1 Then
                        If Not sentautorizacion.Limpiar(IpMaquina, EmpCodigo, SucCodigo, UsuCodigo) Then
                            Mensaje("Ha ocurrido un error al tratar de modificar")
                        End If
                    End If
                    If ModalidadPago = 1 Then
                        EnviarComprobanteElectronico(TxtCodventa.Text, TxtSucursal.Tag)
                        Thread.Sleep(1000)
                        ImprimirComprobante2(False)
                    End If
                    Nuevo()
                End If
            End If
        End If

    End Sub


#End Region
End Class
End Namespace
