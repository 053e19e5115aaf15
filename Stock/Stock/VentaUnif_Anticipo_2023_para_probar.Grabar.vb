Option Compare Text

#Region "Imports"
Imports System.Threading
Imports System.Transactions

Imports MetroFramework

Imports ComprobanteElectronicoLibreria
Imports ComprobanteElectronicoLibreria.Entidades

Imports BD.BaseDatos

Imports CrystalDecisions.CrystalReports.Engine

Imports SentPC.PuntoDeCarga
Imports SentDetallePc.DetallePC
Imports SentVentas.Ventas
Imports SentAjustes.Ajustes
Imports SentIva.Iva
Imports SentInformes.Informes
Imports sentAutorizacionPresupuesto.Autorizacion

Imports SentClientes.Clientes
Imports SentCiudad.Ciudad
Imports SentCargoContacto.CargoContacto
Imports SentSaldoCliente.SaldoCliente

Imports sentColor.Color
Imports SentCompra.Compras
Imports SentFacturaAPagar.FacturaAPagar
Imports SentComprasImportacion.ComprasImportacion
Imports SentPrecioVenta.PrecioVenta
Imports SentComprasRecepcion.ComprasRecepcion
Imports SentComprobante.Comprobante
Imports SentConcepto.Conceptos
Imports SentCondicion.Condicion
Imports SentCondicionCompra.Condiciones_de_Compra
Imports SentConfiguracion.Configuracion
Imports SentProducto.Producto
Imports sentTalle.Talle
Imports SentSucursal.Sucursales
Imports SentDevolucionCompra.DevolucionCompra
Imports sentfuncion
#End Region

Namespace stock
Partial Public Class VentaUnif_Anticipo_2023_para_probar
    Inherits System.Windows.Forms.Form

    Private Sub Grabar()


        Dim fechaVenta As String = TxtFechaVenta.Text.Trim
        Dim hoy As String = Descripcion_Tabla("CONVERT(VARCHAR(10),GETDATE(),103)) As DESCRIPCION ----", "---LOCO", "---LOCO", 0, 1, True)

        If CDate(hoy) > CDate(fechaVenta) Then


            Dim differenceInDays As Long

            differenceInDays = CDate(hoy).Subtract(CDate(fechaVenta)).Days

            If differenceInDays > 0 Then
                MsgBox("Esto es una validacián del Servidor de la Casa Central.." +
                       vbCrLf + "La Fecha de tu Máquina no es igual a la fecha del Servidor." +
                       vbCrLf + "Consulte con el Departamento de Informática...", 16, "Error")

                If MsgBox("Eres Administrador?", 4 + 32) = vbYes Then
                    Dim contraseña As String, existen As Integer


                    contraseña = InputBox("Ingrese su Password de Administrador")

                    If Not contraseña = "" Then
                        existen = Validar_Tabla("NIVELCUENTA", "USUARIO", "PASSUSUARIO", contraseña.Replace("'", "''"), 1, True)

                        If existen <> 1 Then
                            TxtFechaVenta.Focus()
                            Exit Sub
                        End If
                    Else
                        TxtFechaVenta.Focus()
                        Exit Sub
                    End If
                Else
                    TxtFechaVenta.Focus()
                    Exit Sub
                End If
            End If


        ElseIf CDate(hoy) < CDate(fechaVenta) Then

            Dim differenceInDays As Long


            differenceInDays = CDate(fechaVenta).Subtract(CDate(hoy)).Days

            If differenceInDays > 0 Then
                MsgBox("Esto es una validación del Servidor de la Casa Central.." +
                       vbCrLf + "La Fecha de tu Máquina no es igual a la fecha del Servidor." +
                       vbCrLf + "Consulte con el Departamento de Informática...", 16, "Error")

                If MsgBox("Eres Administrador?", 4 + 32) = vbYes Then
                    Dim contraseña As String, existen As Integer


                    contraseña = InputBox("Ingrese su Password de Administrador")

                    If Not contraseña = "" Then
                        existen = Validar_Tabla("NIVELCUENTA", "USUARIO", "PASSUSUARIO", contraseña.Replace("'", "''"), 1, True)

                        If existen <> 1 Then
                            TxtFechaVenta.Focus()
                            Exit Sub
                        End If
                    Else
                        TxtFechaVenta.Focus()
                        Exit Sub
                    End If
                Else
                    TxtFechaVenta.Focus()
                    Exit Sub
                End If
            End If
        End If

        Dim contador, j As Integer
        Dim costomin As Decimal, precio, existencia As Decimal
        Dim total As Decimal, total2 As Decimal

        If TxtCliente.Tag = 0 Or TxtCliente.Text.Trim = "1" Then
            Mensaje("Ingrese un Cliente")
            TxtCliente.Focus()
            Exit Sub
        End If

        If TxtCondicionVenta.Tag = 0 Then
            Mensaje("Ingrese una condición de pago")
            TxtCondicionVenta.Focus()
            Exit Sub
        End If

        If TxtCondicionPago.Tag = 0 And ModalidadPago = 0 Then
            Mensaje("Ingrese la Condicion de Venta")
            TxtCondicionPago.Focus()
            Exit Sub
        End If

        If TxtMonedaPrincipal.Tag = 0 Then
            Mensaje("Ingrese una Moneda")
            TxtMonedaPrincipal.Focus()
            Exit Sub
        End If

        If TxtCotizacion1.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtCotizacion1.Focus()
            Exit Sub
        End If

        If Val(TxtCotizacion1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtCotizacion1.Focus()
            Exit Sub
        End If

        If TxtCotizacion2.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtCotizacion2.Focus()
            Exit Sub
        End If

        If Val(TxtCotizacion2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtCotizacion2.Focus()
            Exit Sub
        End If

        If Val(Txt_Transaccion.Tag) = 0 Then
            Mensaje("Debe ingresar un tipo de transacción")
            Txt_Transaccion.Focus()
            Exit Sub
        End If

        If Not TxtNumVenta.TextLength = 13 Then
            Mensaje("El número de comprobante debe tener 13 digitos")
            TxtNumVenta.Focus()
            Exit Sub
        End If

        ruc = ""
        cedula = ""

        ruc = Descripcion_Tabla("RUC", "CLIENTES", "NUMCLIENTE", TxtCliente.Text.Replace("'", "''"), EmpCodigo, True)
        cedula = Descripcion_Tabla("NUMCEDULA", "CLIENTES", "NUMCLIENTE", TxtCliente.Text.Replace("'", "''"), EmpCodigo, True)
        If ruc = "" And cedula = "" Then
            ConfirmarCliente()
            If sino = "NO" Or sino = "" Then
                TxtCliente.Focus()
                Exit Sub
            End If
        End If

        If detVentas.Rows.Count = 0 Then
            Mensaje("El comprobante número " + TxtNumVenta.Text + " no contiene lineas de Detalle ")
            Exit Sub
        End If

        If textomsj.Trim.Length > 0 Then
            Mensaje(textomsj.Trim)
            Exit Sub
        End If

        If Me.Tag <= 2 Then
            Dim filas As Integer = detVentas.Rows.Count
            For i As Integer = 1 To filas

                dr = sentVentas.Producto_Sucursal(detVentas.Rows(i - 1).Item("codproducto"), TxtSucursal.Tag)
                Dim comparar As Decimal = detVentas.Rows(i - 1).Item("cantidad")
                Dim existencia2 As Decimal = 0
                While dr.Read
                    existencia2 = dr.Item("cantidad")
                End While
                dr.Close()

                If comparar > existencia2 And detVentas.Rows(i - 1).Item("FACTURAR") <> "SI" Then

                    ConfirmarVentaMercaderiaSinStock23(detVentas.Rows(i - 1).Item("CODIGO") + " - " + detVentas.Rows(i - 1).Item("DESCRIPCION"))

                    If sino = "SI" Or sino = "" Then
                        detVentas.Rows(i - 1).Item("FACTURAR") = "SI"
                        Verexistencias(detVentas.Rows(i - 1).Item("codproducto"))
                    Else
                        detVentas.Rows(i - 1).Item("FACTURAR") = "NO"
                        Exit Sub
                    End If
                End If
            Next i
        End If

        Dim filas2 As Integer = detVentas.Rows.Count
        For j = 1 To filas2

            ultimoinventario = ""
            ultimoinventario = fechaUltimoInventario(detVentas.Rows(j - 1).Item("codproducto"), TxtSucursal.Tag)
            If Not ultimoinventario = "" Then
                If CDate(TxtFechaVenta.Text) < CDate(ultimoinventario) Then
                    Mensaje("Fecha de comprobante menor a fecha de ultimo inventario del producto " + detVentas.Rows(j - 1).Item("codigo") + "...!")
                    TxtProducto.Focus()
                    Exit Sub
                End If
            End If
        Next j


        If SentCierreCaja.VerificarCierreFecha(1, EmpCodigo, TxtFechaVenta.Text, "=") = True Then
            ConfirmarCierreCaja()
            If sino = "NO" Or sino = "" Then
                Exit Sub
            End If
        End If

        autorizadescu = 1
        If tipoprecio = 1 Then
            If porcen = 0 And Not CONSULTADESC = 0 Then
                porcen = CONSULTADESC
            End If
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

        TxtDescuento.Focus()

        total = TxtTotal.Text
        total2 = TxtTotalDescuento.Text

        If Math.Round(total * porcen / 100, canDecimales) - total2 > 2 Then
        End If


        If ModalidadPago = 1 Then
            Dim mensajefinal As String
            Dim vencimiento As Integer = 0
            autorizavenci = 0
            If minimafecha <> "" Then
                Dim aa As Long = DateDiff(DateInterval.Day, CDate(minimafecha), CDate(TxtFechaVenta.Text))
                If aa > VencimientoFactura Then
                    autorizavenci = Validar_Tabla("AUTORIZAVENCIMIENTO", "AUTORIZACION", "IP", IpMaquina, EmpCodigo & " And CODSUCURSAL = " & SucCodigo & " And CODCLIENTE = " & TxtCliente.Tag & " ", True)
                    If autorizavenci = 0 Then
                        sentautorizacion.Solicitud_Condicion(IpMaquina, EmpCodigo, SucCodigo, TxtCondicionVenta.Tag, TxtCliente.Tag, UsuCodigo, TxtTotalFactura.TxtMonedaBase, True, False, False)
                        vencimiento = 1
                    End If
                End If
            End If

            If ControlLimite = 1 Then

                Dim Saldofinal As Decimal = 0
                Dim factura, cotizacion1 As Decimal

                factura = 0
                cotizacion1 = TxtCotizacion1.Text
                factura = TxtTotalFactura.Text
                Saldofinal = totalsaldo + (factura * cotizacion1)
                If Saldofinal > LimiteCredito Then

                    autorizalimi = Validar_Tabla("AUTORIZALIMITE", "AUTORIZACION", "IP", IpMaquina, EmpCodigo & " And CODSUCURSAL = " & SucCodigo & " And CODCLIENTE = " & TxtCliente.Tag & " ", True)
                    If autorizalimi = 0 Then
                        sentautorizacion.Solicitud_Condicion(IpMaquina, EmpCodigo, SucCodigo, TxtCondicionVenta.Tag, TxtCliente.Tag, UsuCodigo, TxtTotalFactura.TxtMonedaBase, False, True, False)
                        If vencimiento = 1 Then
                            vencimiento = 3
                        Else
                            vencimiento = 2
                        End If
                    End If
                End If
            End If


            Select Case vencimiento
                Case 1
                    mensajefinal = "El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días, necesita autorización para facturar!!!"
                    MessageBox.Show(mensajefinal)
                    Exit Sub
                Case 2
                    mensajefinal = "Este cliente supera su límite de crédito definido... Usted necesita autorización para facturar!!"
                    MessageBox.Show(mensajefinal)
                    Exit Sub

                Case 3
                    mensajefinal = "Este cliente supera su límite de crédito definido y tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días... Usted necesita autorización para facturar!!"
                    MessageBox.Show(mensajefinal)
                    Exit Sub
            End Select

        End If


        TextBox22.Text = ""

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
                If Not totalcredito = totalcomprobante Then
                    Mensaje("El importe total del Crédito debe coincidir con el importe total del Comprobante")
                    CargarFormaPago = 3
                    RadioButton2.Focus()
                    Exit Sub
                End If
            End If
        Else
            MakeDataStyleCobranza()
            myDataSet2 = New System.Data.DataSet("detCobranza")
            DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
        End If

        If CmdGrabar.Text = "&Grabar" Then

            UsuarioVenta = 0
            Using modificarusuario As New AccesoAutorizado

            modificarusuario.ShowDialog()
            If modificarusuario.Tag = True Then

                ModuloCodigo = "Ventas"
                If Entrar_OpciondeMenu(modificarusuario.TextBox1.Tag, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
                    MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", 16, "Control de Acceso")
                    Exit Sub
                Else
                    UsuarioVenta = modificarusuario.TextBox1.Tag

                End If

                If TxtComisionProfesional.Text.Length > 0 Then
                    DescuentaPrecioNeto()
                End If
                Dim cheques As String = sentfuncion.ChequeRechazado(TxtCliente.Text,
                                                 CStr(EmpCodigo))
                If cheques <> 0 Then
                    Mensajecheque()
                    If sino = "NO" Or sino = "" Then
                        TxtCliente.Text = ""
                        TxtCliente.Focus()
                        Exit Sub

                    End If
                End If

                Dim chequesND As String = sentfuncion.ChequeNodepositado(TxtCliente.Text,
                                                           CStr(EmpCodigo))
                If chequesND <> 0 Then
                    MensajechequeND()
                    If sino = "NO" Or sino = "" Then
                        TxtCliente.Text = ""
                        TxtCliente.Focus()
                        Exit Sub

                    End If
                End If

                Dim NetoAnticipo As Decimal = 0


                If VentaAnticipo = True Then
                    NetoAnticipo = TxtSubTotalExenta.Text - sentfuncion.Ajuste(descuentoexe, canDecimales)
                End If

                If ModalidadPago = 1 Then

                Else

                End If

                Traerdatosempresa()

                If Not CONSULTADESC = 0 Then
                    TxtDescuento.Text = CONSULTADESC
                    TxtDescuento.TextoSQL(CONSULTADESC)
                End If

                detVentas.DefaultView.RowFilter = "Cantidad <> 0"
                detVentas = detVentas.DefaultView.ToTable

                TxtCodventa.Text = sentVentas.insertar(Timbrado,
                                                TxtCondicionVenta.Tag, TxtMonedaPrincipal.Tag,
                                                UsuarioVenta,
                                              EmpCodigo, TxtSucursal.Tag, TxtCliente.Tag, TxtTipoComprobante.Tag,
                                              TxtNumVenta.Text, TxtFechaVenta.Text,
                                              TxtCotizacion1.TxtMonedaBase,
                                              TxtCotizacion2.TxtMonedaBase,
                                                  TxtSubTotalExenta.Tag, TxtSubTotalGravada.Tag, TxtTotalIva.Tag,
                                              TxtTotalDescuento.Tag, TxtDescuento.TxtMonedaBase, TxtVendedor.Tag, Estado, TxtTipoventa.Text,
                                              detVentas, detCobranza, ModalidadPago, IpMaquina, tipoprecio, TxtDirEnvio.Text,
                                              IpMaquinafinal, codcompro, TxtObra.Tag, TxtComisionProfesional.TxtMonedaBase, TxtProfesional.Tag,
                                              TxtCondicionPago.Text, Tipoventaneta, SucursalTimbrado, PuntoExpedicion, IMPDESC, presuParaRemision, dtRemision, nroserie, iniciovigencia, Val(Txt_Transaccion.Tag), NroVersion, Codindicadorpresencia, TxtCodPresupuesto.Tag, TxtCondicionPago.Tag, dtPresupuestos, TxtPorcenAnticipo.Text.Replace(",", "."), NetoAnticipo, VentaConAnticipo)

                If CDbl(TxtCodventa.Text) = 0 Then
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                    Exit Sub
                End If
                numero = Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", TxtCodventa.Text, EmpCodigo, True)
                If numero <> "" Then
                    TxtNumVenta.Text = numero
                    Dim fm As New frmMensaje
                    fm.cmdNo.Visible = False
                    fm.cmdSi.Location = New Point(144, 104)

                    fm.lblmensaje2.Visible = True
                    fm.lblmensaje2.Text = "FACTURA N°: " & numero.Substring(numero.Length - 6, 6)
                    fm.cmdSi.Text = "Ok"
                    fm.ShowDialog()
                    If fm.DialogResult = Windows.Forms.DialogResult.Yes Then
                        fm.cmdSi.Text = "Si"
                    End If
                    fm.lblmensaje2.Visible = False
                    fm.Dispose()


                Else

                    Mensaje("Registro grabado correctamente")
                End If
            Else
                MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", 16, "Control de Acceso")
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
        If Not sentdetpc.ModificarDescuento(EmpCodigo, TxtNumVenta.Tag, TxtCodventa.Text, TxtFechaVenta.Tag, 0, 0, UsuCodigo) Then
            Mensaje("Ha ocurrido un error al tratar de modificar")
        End If

        If autorizavenci = 1 Or autorizalimi = 1 Or autorizadescu = 1 Then
            If Not sentautorizacion.Limpiar(IpMaquina, EmpCodigo, SucCodigo, UsuCodigo) Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
        End If

        If ModalidadPago = 1 Then
            EnviarComprobanteElectronico(TxtCodventa.Text, TxtSucursal.Tag)
            Thread.Sleep(1000)
            ImprimirComprobante2()
        Else
        End If

        Nuevo()


    End Sub

End Class
End Namespace
