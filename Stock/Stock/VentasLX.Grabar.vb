Imports sentVentas
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Imports Stock.BDConexion
Imports Stock.ComprasCreditos

Namespace Stock
Partial Public Class VentasLX
    Inherits System.Windows.Forms.Form

    Private Sub Grabar()

        Dim Cantidad As Decimal
        Dim CantidadTotal As Decimal
        Dim Sucursal As Integer
        Dim Cobranza As Decimal

        If TextBox13.Text <> 1 Then

            If TextBox28.Tag = 0 Then
                Mensaje("DEBE INDICAR LA FORMA DE PAGO DEL CLIENTE!!!")
                TextBox28.Focus()
                Exit Sub
            End If

        Else
            Dim existechequecartera As Short
            If TextBox28.Text = "CHE" Then
                existechequecartera = sentFuncion.Validar_Tabla("MANEJACHEQUE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo, "")
                If existechequecartera <> 1 Then
                    Mensaje("EL CLIENTE NO OPERA CON CHEQUES VERIFIQUE!!!")
                    TextBox28.Text = ""
                    TextBox28.Tag = 0
                    Label56.Text = ""
                    TextBox28.Focus()
                    Exit Sub
                End If
            ElseIf TextBox28.Text = "DIFER" Then
                existechequecartera = sentFuncion.Validar_Tabla("MANEJACHEQUE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo, "")
                If existechequecartera <> 1 Then
                    Mensaje("EL CLIENTE NO OPERA CON CHEQUES VERIFIQUE!!!")
                    TextBox28.Text = ""
                    TextBox28.Tag = 0
                    Label56.Text = ""
                    TextBox28.Focus()
                    Exit Sub
                End If
            ElseIf TextBox28.Text = "ECHE" Then
                existechequecartera = sentFuncion.Validar_Tabla("MANEJACHEQUE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo, "")
                If existechequecartera <> 1 Then
                    Mensaje("EL CLIENTE NO OPERA CON CHEQUES VERIFIQUE!!!")
                    TextBox28.Text = ""
                    TextBox28.Tag = 0
                    Label56.Text = ""
                    TextBox28.Focus()
                    Exit Sub
                End If
            End If
        End If
        '
        Dim tipoFactura = New frmMensaje
        tipoFactura.lblMensaje.Text = "¿Esta factura será enviada?"
        tipoFactura.ShowDialog()
        If tipoFactura.DialogResult = Windows.Forms.DialogResult.Yes Then
            tipoFactura.lblMensaje.Focus()
            If TxtMoneda17.Text > 0& And codpresuX = 0 Then
                MsgBox("Se recalculará la factura puesto que tiene descuento y será enviada", MsgBoxStyle.Information, "Envío")
            End If
            Dim pred As String = ""
            pred = InputBox("Ingrese la Dirección de envío", "Envios")
            If pred <> "" Then
                TextBox18.Text = pred
            End If
            'constante 002 en la bd
            'si el cliente es a enviar observacion sucursal de transferencia
            TextBox20.Text = "002"
            TextBox20_Validated(Nothing, Nothing)
            TxtMoneda29.ReadOnly = True
            TxtMoneda17.ReadOnly = True
        Else
            TextBox20.Text = "001"
            TextBox20_Validated(Nothing, Nothing)
            TextBox28.Focus()
            TxtMoneda29.ReadOnly = False
            TxtMoneda17.ReadOnly = False
        End If
        tipoFactura.Dispose()
        'CONTROLO EL ESTADO QUE TIENE EL CLIENTE,SI ES
        'BLOQUEADO NO PERMITE REALIZAR VENTAS
        'PREGUNTO SI LA FORMA DE PAGO ES DIFERENTE
        'EN CASO DE SER CHEQUE O EFECTIVO
        If TextBox28.Text <> "CHE" Then
            If TextBox28.Text <> "EFE" Then
                If TextBox28.Text <> "ECHE" Then
                    bloqueado = sentFuncion.Validar_Tabla("ISNULL(BLOQUEADO,0)", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo, "")
                    If bloqueado = 1 Then
                        MsgBox("Este cliente solo puede pagar con Efectivo o cheque al dia", MsgBoxStyle.Information, "Cliente bloqueado")
                        TextBox28.Focus()
                        Exit Sub
                    End If
                End If
            End If
        End If

        '
        If TextBox2.Tag = 0 Then
            Mensaje("Ingrese un Cliente")
            TextBox2.Focus()
            Exit Sub
        End If

        If TextBox3.Tag = 0 Then
            Mensaje("Ingrese un Tipo de Comprobante")
            TextBox3.Focus()
            Exit Sub
        End If

        If TextBox6.Tag = 0 Then
            Mensaje("Ingrese una Moneda")
            TextBox6.Focus()
            Exit Sub
        End If

        If TextBox7.Tag = 0 Then
            Mensaje("Ingrese un Vendedor")
            TextBox7.Focus()
            Exit Sub
        End If

        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda1.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda1.Focus()
            Exit Sub
        End If

        If TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda2.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda2.Focus()
            Exit Sub
        End If

        If detVentas.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
            Exit Sub
        End If

        If TextBox20.Tag = 0 Then
            Mensaje("Ingrese una Ruta")
            TextBox20.Focus()
            Exit Sub
        End If

        If TextBox21.Tag = 0 Then
            Mensaje("Ingrese una Lista de Precio")
            TextBox21.Focus()
            Exit Sub
        End If

        If TextBox23.Tag = 0 Then
            Mensaje("Ingrese un Repartidor")
            TextBox23.Focus()
            Exit Sub
        End If

        If TextBox24.Tag = 0 Then
            Mensaje("Ingrese una Condicion de pago")
            TextBox24.Focus()
            Exit Sub
        End If

        If TextBox17.Text = "" OrElse TextBox17.Text = 0 Then
            Mensaje("El comprobante no posee un Nro. de timbrado asignado, por favor verificar!!!")
            Exit Sub
        End If

        If Me.SentCierreCaja.VerificarCierreFecha(Principal.EmpCodigo, TextBox5.Text, "=") Then

            Mensaje("Ya existe un cierre de caja para esta fecha, favor verificar")
            Exit Sub
        End If

        If (detVentas.Rows.Count > cantidadLineas And EstadoDetalle = 0 And Me.Tag = 1) Or (detVentas.Rows.Count > cantidadLineas And EstadoDetalle = 0 And Me.Tag = 2) Then
            MsgBox("Ha llegado al lìmite de lineas: " & vbCrLf & "grabe este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
            Exit Sub
        End If

        'SI ES CREDITO PREGUNTAR POR EL LIMITE DE CREDITO DEL CLIENTE
        If TextBox13.Text = 1 Then
            bloqueado = sentFuncion.Validar_Tabla("ISNULL(BLOQUEADO,0)", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo, "")
            clientecredito = sentFuncion.Validar_Tabla("ISNULL(CLIENTECREDITO,0)", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo, "")
            If bloqueado = 1 Then
                MsgBox("Este cliente no puede facturar credito", MsgBoxStyle.Information, "Cliente bloqueado")
                Exit Sub
            ElseIf clientecredito = 0 Then
                MsgBox("Este cliente no es cliente a credito", MsgBoxStyle.Information, "Cliente a credito")
                TextBox24.Focus()
                Exit Sub
            End If
        Else
            bloqueado = sentFuncion.Validar_Tabla("ISNULL(BLOQUEADO,0)", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo, "")
            clientecredito = sentFuncion.Validar_Tabla("ISNULL(CLIENTECREDITO,0)", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo, "")
            If bloqueado = 1 And Label43.Text = "CREDITO" Then
                MsgBox("Este cliente no puede facturar credito", MsgBoxStyle.Information, "Cliente bloqueado")
                TextBox24.Focus()
                Exit Sub
            ElseIf clientecredito = 0 And Label43.Text = "CREDITO" Then
                MsgBox("Este cliente no es cliente a credito", MsgBoxStyle.Information, "Cliente a credito")
                TextBox24.Focus()
                Exit Sub
            End If
        End If

        If TextBox13.Text = 1 Then
            Dim sw As Integer = 0
            autorizavenci = 0
            If ControlLimite = 1 Then
                Dim totf = 0D
                Dim can1 As Decimal = TxtMoneda1.Text
                Dim can15 As Decimal = TxtMoneda12.Text
                totf = totalcheques + (can15 * can1)
                Dim Limite As Integer = Convert.ToInt64(TxtMoneda25.Text.Replace(".", "").Replace(",", ""))
                If totf > Limite Then
                    sw = 2
                End If
            End If
            Dim textoMensaje As String
            Select Case sw
                Case 1
                    textoMensaje = "El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días, necesita autorización para facturar!!!"
                    MessageBox.Show(textoMensaje)
                    Exit Sub
                Case 2
                    textoMensaje = "Este cliente supera su límite de crédito definido... Usted necesita autorización para facturar!!"
                    MessageBox.Show(textoMensaje)
                    Exit Sub
                Case 3
                    textoMensaje = "Este cliente supera su límite de crédito definido y tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días... Usted necesita autorización para facturar!!"
                    MessageBox.Show(textoMensaje)
                    Exit Sub
            End Select
        End If
        TextBox22.Text = ""
        If TextBox13.Text = 1 Then

            If detCobranza.Rows.Count = 0 Then
                cuotas()
                Exit Sub
            Else
                MakeTotalesCobranza2()

                'CONTROLO EL IMPORTE TOTAL DEL COMPROBANTE
                'CON EL IMPORTE DEL CREDITO

                Dim TotalImporte1 As Decimal = TxtMoneda14.Text
                Dim TotalComprobante As Decimal = TxtMoneda12.Text
                If TotalImporte1 <> TotalComprobante Then
                    Mensaje("El importe total del Crédito debe coincidir con el importe total del Comprobante")
                    CargarFormaPago = 3
                    RadioButton2.Focus()
                    Exit Sub
                End If

            End If
        Else
            MakeDataStyleCobranza()
            myDataSet2 = New DataSet("detCobranza")
            DgCuotas.DataSource = myDataSet2.tables("detCobranza")

        End If

        UsuarioVenta = Principal.UsuCodigo

        If Me.Tag = 2 Then
        End If


        If cmdGrabar.Text = "&Grabar" Then

            If sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODSUCURSAL = " & Val(txtNumSucursal.Tag) & " and FECHAVENTA > cast('31/03/2013 23:59:59 ' as datetime) and CODCOMPROBANTE = " & Val(TextBox3.Tag) & " and NUMVENTA", TextBox4.Text, Principal.EmpCodigo) = TextBox4.Text Then
                Mensaje("Número Comprobante ya Existe")
                Exit Sub
            End If


        End If
        Dim ImporteTotal, Cotizacion As Decimal
        If Me.Tag = 1 Then
            ImporteTotal = 0
            Cotizacion = TxtMoneda1.Text
            ImporteTotal = TxtMoneda12.Text
            ImporteTotal = ImporteTotal * Cotizacion
            If (TextBox3.Text.Trim = "14" And ImporteTotal < 200000 And TextBox7.Text.Trim <> "1") Or (TextBox3.Text.Trim = "15" And ImporteTotal < 100000 And TextBox7.Text.Trim <> "1") Then

                ConfirmarVendedor()
                If sino = "SI" Then
                    TextBox7.Text = "1"
                    Label29.Text = ""
                    TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Principal.EmpCodigo, "")
                    If TextBox7.Tag = 0 Then
                        Mensaje("Codigo no existe...Verifique!!!")
                        TextBox7.Focus()
                        Exit Sub
                    End If
                    Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Principal.EmpCodigo)
                    comision = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Principal.EmpCodigo)
                End If



            End If

        End If


        contadortransferencia = 0
        For ii = 0 To detVentas.Rows.Count - 1
            If detVentas.Rows(ii)("suc") = "002" Then
                contadortransferencia = contadortransferencia + 1
            End If
        Next

        'VERIFICAR SI HAY STOCK DE CADA PRODUCTO EN CADA SUCURSAL
        For ii = 0 To detVentas.Rows.Count - 1

            If detVentas.Rows(ii)("suc") = "001" Then

                Sucursal = 17

            ElseIf detVentas.Rows(ii)("suc") = "002" Then

                Sucursal = 18

            End If

            dtCantidad = sentVentas.Producto_SucursalNuevo(Val(detVentas.Rows(ii)("Codproducto")), Sucursal)

            Cobranza = detVentas.Rows(ii)("Cantidad")

            If sentFuncion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODPRODUCTO", detVentas.Rows(ii)("Codproducto"), Principal.EmpCodigo, "") = 1 Then
                For c = 0 To dtCantidad.Rows.Count - 1

                    Cantidad = dtCantidad.Rows(c)("CANTIDAD")
                    If Cantidad < 0D Then
                        CantidadTotal = Cobranza
                    Else
                        CantidadTotal = Cobranza - Cantidad ' CANTIDAD EN FACTURA
                    End If
                    If StockNegativo = 0 Then
                        If CantidadTotal > 0D And Sucursal = 17 And CantidadTotal <> detVentas.Rows(ii)("CantAuto") Then
                            confirmarVentaMercaderiaStockNegativo(Convert.ToInt64(CantidadTotal))
                            If sino = "NO" Or sino = "" Then
                                TxtMoneda3.Focus()
                                Exit Sub
                            Else

                                Using acceso As New AccesoAutorizado
                                acceso.ShowDialog()
                                If acceso.Tag = True Then
                                    Principal.ModuloCodigo = "Facturar Negativo"
                                    If sentFuncion.Entrar_OpciondeMenu(acceso.TextBox1.Tag, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
                                        MsgBox("Acceso Denegado... Usted no puede Autorizar esta Operacion Verifique con el Administrador !!!", MsgBoxStyle.Critical, "Control de Acceso")
                                        TextBox9.Focus()
                                        Exit Sub
                                    End If
                                Else
                                    TextBox9.Focus()
                                    Exit Sub
                                End If
                                End Using

                            End If
                        Else
                            If Cantidad <= 0D And Sucursal <> 17 Then
                                MsgBox("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                                TextBox9.Focus()
                                Exit Sub
                            ElseIf detVentas.Rows(ii)("Cantidad") > Cantidad And Sucursal <> 17 Then
                                MsgBox("Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!")
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        End If
                    End If
                Next
            End If
        Next

        If contadortransferencia <> 0 Then
            GenerarTransferencia()
        End If

        If contadortransferencia <> 0 And CODTRANS = 0 Then
            controltrans()
            Exit Sub
        End If

        If cmdGrabar.Text = "&Grabar" Then

            If TextBox1.Text = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                If CODTRANS > 0 Then
                    dtDetalleTransferencia = Me.SentTransferencias.DsRecorrerDetalle(CODTRANS)
                    EliminarTransferencia(CODTRANS)

                    CODTRANS = 0
                    contadortransferencia = 0
                End If
                Exit Sub
            Else
                numero = sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo)
                If numero <> TextBox4.Text Then
                    Mensaje("Registro grabado con Numero de Comprobante: " & numero)
                Else
                    Mensaje("Registro grabado correctamente")
                End If
                EliminarPedidoNoCubierto()
                CODTRANS = 0
                contadortransferencia = 0
            End If
        End If

        If cmdGrabar.Text = "&GrabarMod." Then

            If sentVentas.Modificar(TextBox1.Text, TextBox6.Tag, UsuarioVenta, Principal.EmpCodigo, txtNumSucursal.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, CDate(TextBox5.Text), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.Tag, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, TxtMoneda29.TxtMonedaBase, TextBox7.Tag, Estado, TextBox11.Text, detVentas, detCobranza, TextBox13.Text, Principal.IpMaquina, tipoprecio, TextBox18.Text, Principal.IpMaquina2, codcompro, TxtMoneda27.TxtMonedaBase, TextBox29.Tag, TextBox20.Tag, TextBox24.Tag, TextBox21.Tag, TextBox23.Tag, txtNumSucursal.Text, promediocomision, numSucursalPertenece, 0) = True Then

                Mensaje("Registro grabado correctamente")
            Else
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            End If

        End If

        CheckBox1.Enabled = True
        GroupBox2.Enabled = True
        GroupBox7.Enabled = True
        HabilitarCliente(True)
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True

        If sentdetpc.ModificarDescuento(Principal.EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, Principal.UsuCodigo) = False Then
            Mensaje("Ha ocurrido un error al tratar de modificar")

        End If
        If autorizavenci = 1 Or autorizalimi = 1 Then
            If sentautorizacion.Limpiar(Principal.IpMaquina, Principal.EmpCodigo, txtNumSucursal.Tag, Principal.UsuCodigo) = False Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
        End If


        If detVentas.Rows.Count = 1 Then
            For i As Integer = 0 To detVentas.Rows.Count - 1
                If Principal.funcion.Validar_Tabla("CODLINEA", "PRODUCTOS", "CODPRODUCTO", detVentas.Rows(i)("CODPRODUCTO"), Principal.EmpCodigo, "") <> 165 Then
                    ImprimirComprobante()
                End If
            Next

        Else
            ImprimirComprobante()
        End If

        Dim comprobar As String
        comprobar = Principal.funcion.ExecuteScalar("SELECT COUNT(CANTIDADAUTORIZADA) FROM VENTASDETALLE WHERE  ISNULL(CANTIDADAUTORIZADA,0) > 0 AND CODVENTA = " & CLng(Val(TextBox1.Text)) & " ")
        If comprobar <> 0 Then
            ImprimirTicketStockNegativo()
        End If

        Nuevo()
    End Sub

End Class
End Namespace
