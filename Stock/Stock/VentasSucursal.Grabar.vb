Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Diagnostics.Process
Imports CrystalDecisions.CrystalReports.Engine
Imports System.IO.StringWriter
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.CompilerServices.RuntimeHelpers
Imports CrystalDecisions.Windows.Forms

Namespace Stock
    Partial Public Class VentasSucursal
        Inherits System.Windows.Forms.Form

        Private Sub Grabar()
            Dim frev As frmMensaje
            Dim electro As String

            If TextBox30.Tag > 0 And Me.Tag = 2 Then
                Dim importefactura As Decimal = TxtMoneda12.Text
                If importefactura <> TotalCompra Then
                    MsgBox("El total de la compra es:  " & TotalCompra & " y no coincide con el total de la factura")
                    TextBox7.Focus()
                    Exit Sub
                End If
                If RadioButton2.Checked = False Then
                    MsgBox("Verifique la modalidad de pago debe ser credito")
                    RadioButton2.Focus()
                    Exit Sub
                End If
            End If

            If TextBox13.Text <> 1 Then
                If TextBox28.Tag = 0 Then
                    Mensaje("DEBE INDICAR LA FORMA DE PAGO DEL CLIENTE!!!")
                    TextBox28.Focus()
                    Exit Sub
                End If
            Else
                Dim manejo As Int16
                If TextBox28.Text = "CHE" Then
                    manejo = sentFuncion.Validar_Tabla("MANEJACHEQUE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
                    If manejo <> 1 Then
                        Mensaje("EL CLIENTE NO OPERA CON CHEQUES VERIFIQUE!!!")
                        TextBox28.Text = ""
                        TextBox28.Tag = 0
                        Label56.Text = ""
                        TextBox28.Focus()
                        Exit Sub
                    End If
                ElseIf TextBox28.Text = "DIFER" Then
                    manejo = sentFuncion.Validar_Tabla("MANEJACHEQUE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
                    If manejo <> 1 Then
                        Mensaje("EL CLIENTE NO OPERA CON CHEQUES VERIFIQUE!!!")
                        TextBox28.Text = ""
                        TextBox28.Tag = 0
                        Label56.Text = ""
                        TextBox28.Focus()
                        Exit Sub
                    End If
                ElseIf TextBox28.Text = "ECHE" Then
                    manejo = sentFuncion.Validar_Tabla("MANEJACHEQUE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
                    If manejo <> 1 Then
                        Mensaje("EL CLIENTE NO OPERA CON CHEQUES VERIFIQUE!!!")
                        TextBox28.Text = ""
                        TextBox28.Tag = 0
                        Label56.Text = ""
                        TextBox28.Focus()
                        Exit Sub
                    End If
                End If
            End If

            frev = New frmMensaje
            frev.lblMensaje.Text = "Esta factura sera enviada?"
            frev.ShowDialog()
            If frev.DialogResult = Windows.Forms.DialogResult.Yes Then
                frev.lblMensaje.Focus()
                If TxtMoneda17.Text > 0 And codpresuX = 0 Then
                    MsgBox("Se recalculará la factura puesto que tiene descuento y sera enviada", MsgBoxStyle.Information, "Envio")
                End If
                Dim direnvio As String = ""
                direnvio = InputBox("Ingrese la Direccion de envio", "Envios")
                If direnvio <> "" Then
                    TextBox18.Text = direnvio
                End If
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
            frev.Dispose()

            If TextBox28.Text <> "CHE" Then
                If TextBox28.Text <> "EFE" Then
                    If TextBox28.Text <> "ECHE" Then
                        bloqueado = sentFuncion.Validar_Tabla("ISNULL(BLOQUEADO,0)", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
                        If bloqueado = 1 Then
                            MsgBox("Este cliente solo puede pagar con Efectivo o cheque al dia", MsgBoxStyle.Information, "Cliente bloqueado")
                            TextBox28.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            End If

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
            End If
            If Val(TxtMoneda1.Text) = 0 Then
                Mensaje("La cotizacion no puede ser 0")
                TxtMoneda1.Focus()
                Exit Sub
            End If
            If TxtMoneda2.Text = "" Then
                Mensaje("Ingrese una Cotizacion")
                TxtMoneda2.Focus()
                Exit Sub
            End If
            If Val(TxtMoneda2.Text) = 0 Then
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
                Mensaje("El comprobante no posee un nro de timbrado asignado, por favor verificar!!!")
                Exit Sub
            End If

            If (detVentas.Rows.Count > cantidadLineas And EstadoDetalle = 0 And Me.Tag = 1) Or (detVentas.Rows.Count > cantidadLineas And EstadoDetalle = 0 And Me.Tag = 2) Then
                MsgBox("Ha llegado al lìmite de lineas: " & vbNewLine & "grabe este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
                Exit Sub
            End If

            If TextBox13.Text = 1 Then
                bloqueado = sentFuncion.Validar_Tabla("ISNULL(BLOQUEADO,0)", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo)
                clientecredito = sentFuncion.Validar_Tabla("ISNULL(CLIENTECREDITO,0)", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo)
                If bloqueado = 1 Then
                    MsgBox("Este cliente no puede facturar credito", MsgBoxStyle.Information, "Cliente bloqueado")
                    Exit Sub
                ElseIf clientecredito = 0 Then
                    MsgBox("Este cliente no es cliente a credito", MsgBoxStyle.Information, "Cliente a credito")
                    TextBox24.Focus()
                    Exit Sub
                End If
            Else
                bloqueado = sentFuncion.Validar_Tabla("ISNULL(BLOQUEADO,0)", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo)
                clientecredito = sentFuncion.Validar_Tabla("ISNULL(CLIENTECREDITO,0)", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo)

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

            Dim tienedeuda As Int32 = 0
            Dim mensajedeuda As String


            If TextBox13.Text = 1 Then
                autorizavenci = 0
                If ControlLimite = 1 Then
                    Dim totalPago As Decimal = 0
                    Dim multipli As Decimal
                    Dim tcpv As Decimal
                    Dim totalapagarconplaz As Decimal
                    Dim limitecre As Int64
                    multipli = TxtMoneda1.Text
                    tcpv = TxtMoneda12.Text
                    totalapagarconplaz = totalcheques + (tcpv * multipli)
                    limitecre = TxtMoneda25.Text.Replace(".", "").Replace(",", "")

                    If Convert.ToDouble(totalapagarconplaz) > limitecre Then
                        tienedeuda = 2
                    End If
                End If

                Select Case tienedeuda
                    Case 1
                        mensajedeuda = "El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días, necesita autorización para facturar!!!"
                        MessageBox.Show(mensajedeuda)
                        Exit Sub
                    Case 2
                        mensajedeuda = "Este cliente supera su límite de crédito definido... Usted necesita autorización para facturar!!"
                        MessageBox.Show(mensajedeuda)
                        Exit Sub
                    Case 3
                        mensajedeuda = "Este cliente supera su límite de crédito definido y tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días... Usted necesita autorización para facturar!!"
                        MessageBox.Show(mensajedeuda)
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
                    Dim TCCR As Decimal
                    Dim TCPV As Decimal
                    TCCR = TxtMoneda14.Text
                    TCPV = TxtMoneda12.Text
                    If TCCR <> TCPV Then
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

            If Me.Tag = 2 Then 'va en modificacion 15/12/2014
            End If

            Dim numserie As String
            numserie = Principal.funcion.ExecuteScalar("select isnull(NROTIMBRADO, '') from empresa WHERE CODEMPRESA= " & Principal.EmpCodigo & " ")

            Dim codigocomprobante As String = sentFuncion.Descripcion_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo)

            electro = sentFuncion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigocomprobante, Principal.EmpCodigo)

            If cmdGrabar.Text = "&Grabar" Then
                If sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODSUCURSAL = " & Val(txtNumSucursal.Tag) & " " & vbCrLf & " and NROTIMBRADO = '" & TextBox17.Text.Replace("'", "''") & "' " & vbCrLf & " and CODCOMPROBANTE = " & Val(TextBox3.Tag) & " and NUMVENTA", TextBox4.Text, Principal.EmpCodigo) = TextBox4.Text Then
                    Mensaje("Número Comprobante ya Existe")
                    Exit Sub
                End If
            End If


            If Me.Tag = 1 Then 'va en facturacion 

                Dim multipli As Decimal = 0
                Dim tcpv As Decimal
                Dim tc As Decimal

                multipli = 0
                tc = TxtMoneda1.Text
                tcpv = TxtMoneda12.Text
                multipli = tcpv * tc

                '15-06-2009: Si al ingresar un vendedor en una factura 14 a contado, debera consultarse si ese vendedor esta activo; se debera 
                'comprobar si el vendedor posee un tipo para esa condicion de Facturacion, caso contrario se debera reemplazar con el vendedor "VENTAS DE MOSTRADOR";
                'esto se efectua para evitar que vendedores inactivos generen facturaciones de ventas a contado
                If TextBox3.Text.Trim = "14" And multipli < 200000 And TextBox7.Text.Trim <> "1" Or TextBox3.Text.Trim = "15" And multipli < 100000 And TextBox7.Text.Trim <> "1" Then
                    ConfirmarVendedor()
                    If sino = "SI" Then
                        TextBox7.Text = "1"
                        Label29.Text = ""
                        TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Principal.EmpCodigo)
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

            '08-02-2013: A efectos de evitar que el sistema al momento de facturar elimine registros
            'de la tabla movilstock, sin consultar el tipo de comprobante de la transferencia (Transf por venta-tipo comprobante 58)
            'que genera el sistema, se deber verificar antes de eliminar el registro de cual sucursal sale mercaderia, 
            'en el caso que de la sucursal "N° 17" (SOLO EN ESTE CASO CUANDO LA FUNTIONALIDAD ESTA ACTIVA PARA LA SUCURSAL "N° 17"),
            'debera consultar a la entidad y realizar la transferencia correspondiente

            For ii = 0 To detVentas.Rows.Count - 1
                If detVentas.Rows(ii)("suc") = "002" Then
                    contadortransferencia = contadortransferencia + 1
                End If
            Next
            Dim estock As Decimal
            Dim codsuc As Int32
            For ii = 0 To detVentas.Rows.Count - 1
                If detVentas.Rows(ii)("suc") = "001" Then
                    codsuc = 17
                ElseIf detVentas.Rows(ii)("suc") = "002" Then
                    codsuc = 18
                End If
                dr = sentVentas.Producto_Sucursal(Val(detVentas.Rows(ii)("Codproducto")), codsuc)
                Dim cantidadcomp As Decimal
                cantidadcomp = detVentas.Rows(ii)("Cantidad")

                While dr.Read
                    estock = dr("cantidad")
                    If StockNegativo = 0 Then
                        If estock <= 0 Then
                            MsgBox("Exiten productos que no tienen existencia en esta Sucursal... Verifique!!!")
                            TextBox9.Focus()
                            dr.Close()
                            Exit Sub
                        Else
                            If detVentas.Rows(ii)("Cantidad") > estock Then
                                MsgBox("Exiten productos que no tienen existencia en esta Sucursal... Verifique!!!")
                                TextBox9.Focus()
                                dr.Close()
                                Exit Sub
                            End If
                        End If
                    End If

                End While
                dr.Close()
            Next
            If contadortransferencia <> 0 Then
                GenerarTransferencia()
            End If

            If contadortransferencia <> 0 And CODTRANS = 0 Then
                controltrans()
                Exit Sub
            End If

            If cmdGrabar.Text = "&Grabar" Then
                TextBox1.Text = sentVentas.insertar(TextBox17.Text, TextBox6.Tag, UsuarioVenta, Principal.EmpCodigo, txtNumSucursal.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, TextBox5.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.Tag, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, TxtMoneda29.TxtMonedaBase, TextBox7.Tag, Estado, TextBox11.Text, detVentas, detCobranza, TextBox13.Text, Principal.IpMaquina, tipoprecio, TextBox18.Text, Principal.IpMaquina2, codcompro, TxtMoneda27.TxtMonedaBase, TextBox29.Tag, TextBox20.Tag, TextBox24.Tag, TextBox21.Tag, TextBox23.Tag, txtNumSucursal.Text, promediocomision, numSucursalPertenece, Principal.NroTimbrado, detallePedido, todoentregado, codremision, CODTRANS, TextBox28.Tag, serie, fechainciovalidez, Principal.CODINDICADORPRESENCIA, Principal.CODTIPOTRANSACCION, Val(lblPedido.Tag), 0, 0, 0, 1, TextBox31.Tag)

                If TextBox1.Text = 0 Then
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                    Exit Sub
                End If

                If Me.Tag = 2 Then
                    If ModificarCompanyDatosFactura() = True Then
                        Mensaje("Registro modificado correctamente en Pelratec Company")
                    Else
                        Mensaje("Registro no fue modificado correctamente en Pelratec Company")
                    End If
                End If

                numero = sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo)
                If numero <> TextBox4.Text Then
                    Mensaje("Registro grabado con Numero de Comprobante: " & numero)
                Else
                    Mensaje("Registro grabado correctamente")
                End If
                codigocomprobante = sentFuncion.Descripcion_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo)
                electro = sentFuncion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigocomprobante, Principal.EmpCodigo)
                If electro = "1" Then
                    If Me.RadioButton2.Checked = True Then
                        EnviarVentaElectronica(TextBox1.Text)
                    End If
                End If


                EliminarPedidoNoCubierto()
                CODTRANS = 0
                contadortransferencia = 0
            End If
            If cmdGrabar.Text = "&GrabarMod." Then
                If sentVentas.Modificar(TextBox1.Text, TextBox6.Tag, UsuarioVenta, Principal.EmpCodigo, txtNumSucursal.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, TextBox5.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.Tag, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, TxtMoneda29.TxtMonedaBase, TextBox7.Tag, Estado, TextBox11.Text, detVentas, detCobranza, TextBox13.Text, Principal.IpMaquina, tipoprecio, TextBox18.Text, Principal.IpMaquina2, codcompro, TxtMoneda27.TxtMonedaBase, TextBox29.Tag, TextBox20.Tag, TextBox24.Tag, TextBox21.Tag, TextBox23.Tag, txtNumSucursal.Text, promediocomision, numSucursalPertenece, 0) = True Then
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
            ' 05-10-2016 
            If sentdetpc.ModificarDescuento(Principal.EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, Principal.UsuCodigo) = False Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
            If autorizavenci = 1 Or autorizalimi = 1 Then
                If sentautorizacion.Limpiar(Principal.IpMaquina, Principal.EmpCodigo, txtNumSucursal.Tag, Principal.UsuCodigo) = False Then
                    Mensaje("Ha ocurrido un error al tratar de modificar")
                End If
            End If
            If detVentas.Rows.Count = 1 Then
                Dim nula As Int32
                For nula = 0 To detVentas.Rows.Count - 1
                    If Principal.funcion.Validar_Tabla("CODLINEA", "PRODUCTOS", "CODPRODUCTO", detVentas.Rows(nula)("CODPRODUCTO"), Principal.EmpCodigo) <> 165 Then

                        codigocomprobante = sentFuncion.Descripcion_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo)
                        electro = sentFuncion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigocomprobante, Principal.EmpCodigo)
                        If electro = 0 Then
                            ImprimirComprobante()
                        End If
                    End If
                Next

            Else
                codigocomprobante = sentFuncion.Descripcion_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo)
                electro = sentFuncion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigocomprobante, Principal.EmpCodigo)
                If electro = 0 Then
                    ImprimirComprobante()
                End If
            End If

            Nuevo()
        End Sub
    End Class
End Namespace
