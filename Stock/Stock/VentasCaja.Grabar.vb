Imports FnFE
Imports System.Drawing.Printing
Imports Funcion
Imports ClasesNegocio
Imports BaseDatos
Imports ClasesConsultas
Imports System.Data.SqlClient
Namespace stock
Partial Public Class VentasCaja
    Inherits System.Windows.Forms.Form

    Private Sub Grabar()
        Dim myhora As String = Now.ToShortDateString()
        Dim HoraBase As String

        HoraBase = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),GETDATE(),103)) AS DESCRIPCION ----", "---LOCO", "---LOCO", 0, 1)
        Dim Fecha, FechaBase As Date
        Dim Dias As Integer
        Dim Dias2 As Long
        Dim nivel, nivel2 As String

        Fecha = CDate(HoraBase)
        FechaBase = CDate(myhora)

        If Fecha > FechaBase Then
            Dias = Fecha.Subtract(FechaBase).Days
            If Dias > 0 Then
                MsgBox("Esto es una validacion del Servidor de la Casa Central.." & vbCrLf &
                       "La Fecha de tu Maquina no es igual a la fecha del Servidor." & vbCrLf &
                       "Consulte con el Departamento de Informatica...", MsgBoxStyle.Critical, "Error")
                If MsgBox("Eres Administrador?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    nivel = InputBox("Ingrese su Password de Administrador", "")
                    If nivel <> "" Then
                        If sentFuncion.Validar_Tabla("NIVELCUENTA", "USUARIO", "PASSUSUARIO", nivel, 1) <> 1 Then
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End If
        ElseIf Fecha < FechaBase Then
            Dias2 = FechaBase.Subtract(Fecha).Days
            If Dias2 > 0 Then
                MsgBox("Esto es una validacion del Servidor de la Casa Central.." & vbCrLf &
                       "La Fecha de tu Maquina no es igual a la fecha del Servidor." & vbCrLf &
                       "Consulte con el Departamento de Informatica...", MsgBoxStyle.Critical, "Error")
                If MsgBox("Eres Administrador?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    nivel2 = InputBox("Ingrese su Password de Administrador", "")
                    If nivel2 <> "" Then
                        If sentFuncion.Validar_Tabla("NIVELCUENTA", "USUARIO", "PASSUSUARIO", nivel2, 1) <> 1 Then
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End If
        End If
        'Verificar si existe un cliente cargado
        If TextBox2.Tag = 0 Then
            Mensaje("Ingrese un Cliente")
            TextBox2.Focus()
            Exit Sub
        End If
        'Verificar si existe una moneda
        If TextBox6.Tag = 0 Then
            Mensaje("Ingrese una Moneda")
            TextBox6.Focus()
            Exit Sub
        End If
        'Verificar si existe un comprobante
        If TextBox4.Text.Trim.Length = 0 Then
            Mensaje("Debe tener número de comprobante")
            TextBox3.Focus()
            Exit Sub
        End If
        'Verificar si existe una cotizacion cargada
        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda1.Focus()
            Exit Sub
        Else
            If Val(TxtMoneda1.Text) = 0 Then
                Mensaje("La cotizacion no puede ser 0")
                TxtMoneda1.Focus()
                Exit Sub
            End If
        End If
        'Verificar si existe una cotizacion cargada
        If TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda2.Focus()
            Exit Sub
        Else
            If Val(TxtMoneda2.Text) = 0 Then
                Mensaje("La cotizacion no puede ser 0")
                TxtMoneda2.Focus()
                Exit Sub
            End If
        End If
        '*****************************************************************************
        'Verifica si hay registros detallados en la grilla detVentas (Detalle de Presupuestos)
        '*****************************************************************************
        If detVentas.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
            Exit Sub
        End If
        '***********************************************************************************
        If detVentas.Rows.Count > 32 And EstadoDetalle = 0 Then
            MsgBox("Ha llegado al lìmite de lineas: " & vbCrLf & "** 32 líneas de detalle" & vbCrLf & "grabe este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
            Exit Sub
        End If
        Dim ValidaCredito As Short
        Dim ValidaTicket As Short
        Dim valida As Integer
        'valida ventas a credito
        If TextBox13.Text = 1 Then
            ValidaCredito = sentFuncion.Validar_Tabla("MODALIDADPAGO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(TextBox3.Tag), CStr(Principal.EmpCodigo))
            ValidaTicket = sentFuncion.Validar_Tabla("FTICKET", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(TextBox3.Tag), CStr(Principal.EmpCodigo))
            If (ValidaCredito <> 0 And ValidaTicket <> 0) Or TextBox3.Text = "FCRE" Or TextBox3.Text = "RCRE" Or TextBox3.Text = "TICE" Or TextBox3.Text = "TICE2" Or TextBox3.Text = "TICE3" Then
                valida = sentFuncion.Descripcion_Tabla("CLIENTE_CREDITO", "CLIENTES", "NUMCLIENTE", CStr(TextBox2.Text), Principal.EmpCodigo)
                If valida = 0 Then
                    Mensaje("El cliente no esta habilitado para ventas credito, por favor verificar")
                    TextBox2.Focus()
                    Exit Sub
                End If
            End If
            'consulta la vigencia del vencimientoFactura
            Dim dif As Long
            Dim flag As Integer = 0
            autorizavenci = 0
            If minimafecha <> "" Then
                dif = DateDiff(DateInterval.Day, CDate(minimafecha), CDate(TextBox5.Text))
                If dif > VencimientoFactura Then
                    autorizavenci = sentFuncion.Validar_Tabla("AUTORIZAVENCIMIENTO", "AUTORIZACION", "IP",
                                                              Principal.IpMaquina,
                                                              CStr(Principal.EmpCodigo & " AND CODSUCURSAL = " & Principal.SucCodigo & " AND CODCLIENTE = " &
                                                                   TextBox2.Tag & " AND TOTALFACTURA = " & TxtMoneda12.TxtMonedaBase & " "))
                    If autorizavenci = 0 Then
                    End If
                End If
            End If
            'descontar saldo del lmite credito
            If ControlLimite = 1 Then
                Dim totalneto As Decimal = 0
                Dim cotiz As Decimal
                cotiz = CType(TxtMoneda1.Text, Decimal)
                Dim total As Decimal = CType(TxtMoneda12.Text, Decimal)
                totalneto = totalsaldo + (total * cotiz)
                If totalneto > LimiteCredito Then
                    autorizalimi = sentFuncion.Validar_Tabla("AUTORIZALIMITE", "AUTORIZACION", "IP",
                                                             Principal.IpMaquina,
                                                             CStr(Principal.EmpCodigo & " AND CODSUCURSAL = " & Principal.SucCodigo & " AND CODCLIENTE = " &
                                                                  TextBox2.Tag & " AND TOTALFACTURA = " & TxtMoneda12.TxtMonedaBase & " "))
                    If autorizalimi = 0 Then
                        If flag = 1 Then
                            flag = 3
                        Else
                            flag = 2
                        End If
                    End If
                End If
            End If
            Select Case flag
                Case 1
                Case 2
                    Dim texto = "Este cliente supera su límite de crédito definido... Usted necesita autorización para facturar!!"
                    MessageBox.Show(texto)
                    Exit Sub
                Case 3
                    Dim texto = "Este cliente supera su límite de crédito definido y tiene facturas pendientes de pago mayores a " &
                                           VencimientoFactura &
                                           " días... Usted necesita autorización para facturar!!"
                    MessageBox.Show(texto)
                    Exit Sub
            End Select
        End If

        TextBox22.Text = ""
        If TextBox13.Text = 1 Then
            Dim valida1, valida2 As Short
            valida1 = sentFuncion.Validar_Tabla("MODALIDADPAGO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(TextBox3.Tag), CStr(Principal.EmpCodigo))
            valida2 = sentFuncion.Validar_Tabla("FTICKET", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(TextBox3.Tag), CStr(Principal.EmpCodigo))
            If detCobranza.Rows.Count = 0 Then
                If (valida1 <> 0 And valida2 <> 0) Or TextBox3.Text = "VTP" Then
                    TextBox22.Text = CDate(TextBox5.Text).AddDays(30)
                    If IsDate(TextBox22.Text) Then
                        TextBox22.Text = CDate(TextBox22.Text)
                        GeneraCuotas()
                    Else
                        Mensaje("Configurar en ventas el Vencimiento de facturas")
                    End If
                Else
                    CargarVencimiento()
                    If IsDate(TextBox22.Text) Then
                        TextBox22.Text = CDate(TextBox22.Text)
                        GeneraCuotas()
                    Else
                        Mensaje("Configurar en ventas el Vencimiento de facturas")
                    End If
                End If
            Else
                MakeTotalesCobranza2()
                Dim importecobrar As Decimal = CType(TxtMoneda14.Text, Decimal)
                Dim Importe As Decimal = CType(TxtMoneda12.Text, Decimal)
                If importecobrar <> Importe Then
                    Mensaje("El importe total del Crédito debe coincidir con el importe total del Comprobante")
                    CargarFormaPago = 3
                    RadioButton2.Focus()
                    Exit Sub
                End If
            End If
        Else
            MakeDataStyleCobranza()
            myDataSet2 = New DataSet("detCobranza")
            DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
            detCobranza.Rows.Clear()
            DgCuotas.TableStyles.Clear()
            DgCuotas.DataSource = Nothing
            Dim Ffecha1 As Date = CDate(TextBox5.Text)
            Select Case Ffecha1

                Case Is = Date.Now.ToShortDateString
                    If SentCierreCaja.VerificarCierre(Principal.NumCaja, Principal.EmpCodigo, TextBox5.Text, "=") Then
                        Mensaje("Atención.!!! La Caja " & Principal.NumeroCaja & " ya está cerrada el dia hoy.!")
                        If Principal.UsuNivel = 1 Then
                        Else
                            TextBox5.Focus()
                            Exit Sub
                        End If
                    End If

                Case Is > Date.Now.ToShortDateString
                    Mensaje("Atención.!!! No puede ingresar movimientos con fecha mayor a la del día!")
                    If Principal.UsuNivel = 1 Then
                    Else
                        TextBox5.Focus()
                        Exit Sub
                    End If


                Case Else

                    Dim cierre = SentCierreCaja.VerificarCierre(Principal.NumCaja, Principal.EmpCodigo, TextBox5.Text, "<=")
                    If cierre = True Then

                        If Principal.UsuNivel = 1 Then
                        Else
                            Mensaje("Atención.!!! No puede ingresar movimientos " & vbCrLf &
                                            "por que existe un cierre con fecha mayor a la ingresada")
                            TextBox5.Focus()
                            Exit Sub
                        End If
                        Mensaje("Atención.!!! Ya existe un cierre con fecha mayor a la ingresada")

                    End If
            End Select
            If importeTotal > importeIngresado Then
                Mensaje("El importe cobrado debe ser " & vbCrLf & " mayor o igual al importe total!")
                Panel3.Visible = True
                MostrarDataGridCaja()
                Exit Sub
            End If
        End If


        If (detCobranza.Rows.Count > 0 And dtFormaCobro.Rows.Count > 0) Then

            MsgBox("No puede generar cuotas y realizar el cobro de esta Factura al mismo tiempo", MsgBoxStyle.Critical, "Venta")
            TextBox9.Focus()


        Else
            UsuarioVenta = Principal.UsuCodigo

            '*************************************************************
            '                       Verifica Comprobante en la BD
            '*************************************************************
            If Me.cmdGrabar.Text = "&Grabar" Then
                If sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "FECHAVENTA = '" & TextBox5.Text.Replace("'", "''") & "' AND NUMVENTA", TextBox4.Text, Principal.EmpCodigo) = TextBox4.Text Then
                    Mensaje("Comprobante ya Existe")
                End If
            End If
            '*************************************************************
            '                       Fin- Controla Comprobante en la BD
            '*************************************************************
            '********** Verifica si hay descuento **********************
            If TxtMoneda27.Text.Length > 0 Then
                descuentaPrecioNeto() 'descuenta en las lineas de ventasde para que no incluya el descuento
            End If
            Dim contraseña As String = TextBox35.Text

            Traerdatosempresa()
            '********** Fin de - Verifica si hay descuento
            Principal.ParametrosContables()
            '********** Grabando LA Venta ****************************
            If Me.cmdGrabar.Text = "&Grabar" Then
                '*************************************************************
                TextBox1.Text = sentVentas.insertar(CLng(TextBox6.Tag), UsuarioVenta, Principal.EmpCodigo, CInt(TextBox17.Tag), CLng(TextBox2.Tag), CInt(TextBox3.Tag), Me.TextBox4.Text, CDate(TextBox5.Text), Me.TxtMoneda1.TxtMonedaBase, Me.TxtMoneda2.TxtMonedaBase, CStr(TxtMoneda7.Tag), CStr(TxtMoneda8.Tag), CStr(TxtMoneda11.Tag),
                                  Me.TxtMoneda10.TxtMonedaBase, Me.TxtMoneda17.TxtMonedaBase, CInt(Me.TextBox7.Tag), Me.Estado, Me.TextBox11.Text, Me.detVentas, Me.detCobranza, Me.TextBox13.Text, Principal.IpMaquina,
                                  Me.tipoprecio, Me.TextBox18.Text, Principal.IpMaquina2, codcompro, TxtMoneda27.TxtMonedaBase, CStr(TextBox29.Tag), CLng(TextBox20.Tag), Me.TextBox17.Text, Principal.NumCaja, Me.vuelto,
                                  dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito, Principal.IVA_VENTAS, Principal.IRE_VENTAS, Principal.IRP_RSP_VENTAS, Principal.NOIMPUTA_VENTAS, iniciovigencia, nroserie, 0, contraseña)

                If CDbl(Me.TextBox1.Text) = 0 Then
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                    Exit Sub
                End If
                '************************************************
                ' ACTUALIZAR EL NUMERO DEL COMPROBANTE EN CASO DE HABER CAMBIADO
                numero = sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo)
                If numero <> TextBox4.Text Then
                    Mensaje("Registro grabado con Numero de Comprobante: " & numero)
                Else
                    Mensaje("Registro grabado correctamente")
                End If
                    Dim CANT As Integer = sentFuncion.ExecuteScalar("SELECT COUNT(TC.CODCOMPROBANTE) FROM TIPOCOMPROBANTE TC WHERE TC.CODEMPRESA = " & Principal.EmpCodigo & " AND TC.CODCOMPROBANTE= " & TextBox3.Tag & "  AND ISNULL(TC.VENTAS,0) = 1 AND ISNULL(TC.ENVIOSET,0) = 1 ")
                    If CANT <> 0 Then
                        EnviarComprobanteElectronico(TextBox1.Text.Trim(), TextBox17.Tag)
                    End If
            End If
            If Me.cmdGrabar.Text = "&GrabarMod." Then
                '*************************************************************
                ' ** MODIFICACION ***
                If sentVentas.Modificar(CLng(TextBox1.Text), CLng(TextBox6.Tag), UsuarioVenta, Principal.EmpCodigo, CInt(TextBox17.Tag), CLng(TextBox2.Tag), CInt(TextBox3.Tag), Me.TextBox4.Text, CDate(TextBox5.Text), Me.TxtMoneda1.TxtMonedaBase, Me.TxtMoneda2.TxtMonedaBase, CStr(TxtMoneda7.Tag), CStr(TxtMoneda8.Tag), CStr(TxtMoneda11.Tag),
                                       Me.TxtMoneda10.TxtMonedaBase, Me.TxtMoneda17.TxtMonedaBase, Me.TextBox7.Tag, CStr(Me.Estado), CLng(Me.TextBox11.Text), Me.detVentas, Me.detCobranza, Me.TextBox13.Text, Principal.IpMaquina,
                                       Me.tipoprecio, Me.TextBox18.Text, Principal.IpMaquina2, Me.codcompro, TxtMoneda27.TxtMonedaBase, CStr(TextBox29.Tag), CLng(TextBox20.Tag), Principal.NumCaja, Me.vuelto,
                                       dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito) = False Then
                    Mensaje("La venta no se ha podido modificar, vuelva a intentarlo !!")
                    Exit Sub
                End If
                Mensaje("Venta Modificada correctamente")
            End If
            CheckBox1.Enabled = True
            GroupBox2.Enabled = True
            GroupBox7.Enabled = True
            HabilitarBotones()
            Me.cmdNuevo.Focus()
            CargarDatos = True

            If Not sentdetpc.ModificarDescuento(Principal.EmpCodigo, CLng(TextBox4.Tag), Me.TextBox1.Text, TextBox5.Tag, 0, 0, Principal.UsuCodigo) Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If

            If autorizavenci = 1 Or autorizalimi = 1 Then
                If Not sentautorizacion.Limpiar(Principal.IpMaquina, Principal.EmpCodigo, TextBox17.Tag, Principal.UsuCodigo) Then
                    Mensaje("Ha ocurrido un error al tratar de modificar")
                End If
            End If
            Dim ELECTRONICO As Integer = sentFuncion.Validar_Tabla("ISNULL(ELECTRONICO,0)", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(TextBox3.Tag), CStr(Principal.EmpCodigo))
            If sentFuncion.Validar_Tabla("FFACTURA", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(TextBox3.Tag), CStr(Principal.EmpCodigo)) = 1 Then
                If ELECTRONICO = 0 Then
                    Call ImprimirAutoComprobante()
                Else
                    ImprimirComprobanteDE(TextBox1.Text)
                End If
            Else
                Call cmdImprimirTicket_Click(Me, Nothing)
            End If
            btnEnviar.Visible = False
            Dim cant2 As Integer = sentFuncion.ExecuteScalar("SELECT COUNT(TC.CODCOMPROBANTE) FROM TIPOCOMPROBANTE TC WHERE TC.CODEMPRESA = " & Principal.EmpCodigo & " AND TC.CODCOMPROBANTE= " & TextBox3.Tag & "  AND ISNULL(TC.VENTAS,0) = 1 AND ISNULL(TC.REMISION,0) = 1 ")

            If cant2 >= 1 Then
                Dim Aprobado = sentFuncion.ExecuteScalar("SELECT ISNULL(MAX(ESTADOSET),'') FROM VENTASDE WHERE CODVENTA = " & TextBox1.Text.Trim()).ToUpper()
                If Aprobado = "APROBADO" Then
                    btnEnviar.Visible = False
                Else
                    Principal.ModuloCodigo = "ENVIAR COMPROBANTE A LA SET"
                    Dim Resultado3 = sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas)

                    If Resultado3 = 0 Then
                        btnEnviar.Visible = False
                    Else
                        btnEnviar.Visible = True
                    End If
                End If
            End If
        End If
    End Sub

    Private Function EnviarComprobanteElectronico(CodVenta As Long, CodSucursal As Short) As Boolean
        Dim venta As FacturacionElectronica.IDocumentoElectronico

        venta = New FacturacionElectronica.VentaDE(Principal.EmpCodigo)

        If FacturacionElectronica.Configuracion.config.Asincrono = 1 Then
            Dim tabla As DataTable = FnFE.FuncionFE.makeDataTable("CODVENTA")
            tabla.Rows.Add(CodVenta)
            Dim tipoFactura As String = TextBox4.Text.Trim().Substring(0, 3)

            venta.ProcesarDocumentoElectronicoAsincrono(tabla, tipoFactura, CInt(TextBox3.Tag), FacturacionElectronica.Ws.TipoProcesado.Normal, True)
            Exit Function
        End If

        venta.ProcesarDocumentoElectronicoSincrono(CodVenta, True)
    End Function

    Public Sub Traerdatosempresa()
        Try
            dr = sentdetpc.Ultimo(codcompro, Principal.IpMaquina,
                                  Principal.EmpCodigo, Principal.SucCodigo)
            Try
                While dr.Read()
                    Principal.HabTimbrado = CStr(dr("HABTIMBRADO"))
                    Timbrado = CStr(dr("NROTIMBRADO"))
                    iniciovigencia = CStr(dr("FECHAVALIDEZINICIO"))
                    finvigencia = CStr(dr("FECHAVALIDEZFIN"))
                    nroserie = CStr(dr("SERIE"))

                End While
            Catch vEx As Exception
            Finally
                dr.Close()
            End Try
        Catch vEx As Exception
        End Try

    End Sub

End Class
End Namespace
