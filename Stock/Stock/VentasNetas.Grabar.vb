Option Compare Text

Imports MetroFramework
Imports Funcion
Imports System.Data.SqlClient
Imports SentAutorizacion
Imports System.Drawing
Imports SentCierreCaja
Imports BD
Imports FacturacionElectronica.FnFE
Imports SentDetallePc

Namespace stock
Partial Public Class VentasNetas
    Inherits System.Windows.Forms.Form

    Private Sub Grabar()

        Dim fechacomprobante = TextBox5.Text.Trim
        Dim fechaSistemaServidor = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),GETDATE(),103)) AS DESCRIPCION ----", "---LOCO", "---LOCO", 0, 1, True)

        'Comparamos la fecha del MODELO con la fecha actual en el servidor
        If Date.Compare(CDate(fechaSistemaServidor), CDate(fechacomprobante)) > 0 Then
            Dim cantdias As Long = CDate(fechaSistemaServidor).Subtract(CDate(fechacomprobante)).Days
            If cantdias > 0 Then
                MsgBox("Esto es una validaciòn del Servidor de la Casa Central.." + vbCrLf + "La Fecha de tu Màquina no es igual a la fecha del Servidor." + vbCrLf + _
                   "Consulte con el Departamento de Informàtica...", MsgBoxStyle.Critical, "Error")

                If MsgBox("Eres Administrador?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Dim pass As String = InputBox("Ingrese su Password de Administrador")
                    If pass <> "" Then
                        Dim resultado As Long = sentFuncion.Validar_Tabla("NIVELCUENTA", "USUARIO", "PASSUSUARIO", pass, 1, True)
                        If resultado = 1 Then
                            GoTo continuar
                        Else
                            TextBox5.Focus()
                            Exit Sub
                        End If
                    Else
                        TextBox5.Focus()
                        Exit Sub
                    End If
                Else
                    TextBox5.Focus()
                    Exit Sub
                End If
            End If
        ElseIf Date.Compare(CDate(fechaSistemaServidor), CDate(fechacomprobante)) < 0 Then
            Dim cantdias As Long = CDate(fechacomprobante).Subtract(CDate(fechaSistemaServidor)).Days
            If cantdias > 0 Then
                MsgBox("Esto es una validaciòn del Servidor de la Casa Central.." + vbCrLf + "La Fecha de tu Màquina no es igual a la fecha del Servidor." + vbCrLf + _
                   "Consulte con el Departamento de Informàtica...", MsgBoxStyle.Critical, "Error")

                If MsgBox("Eres Administrador?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Dim pass As String = InputBox("Ingrese su Password de Administrador")
                    If pass <> "" Then
                        Dim resultado As Long = sentFuncion.Validar_Tabla("NIVELCUENTA", "USUARIO", "PASSUSUARIO", pass, 1, True)
                        If resultado = 1 Then
                            GoTo continuar
                        Else
                            TextBox5.Focus()
                            Exit Sub
                        End If
                    Else
                        TextBox5.Focus()
                        Exit Sub
                    End If
                Else
                    TextBox5.Focus()
                    Exit Sub
                End If
            End If
        End If

continuar:
        If TextBox2.Tag = 0 Then
            Mensaje("Ingrese un Cliente")
            TextBox2.Focus()
        ElseIf TextBox20.Tag = 0 Then
            Mensaje("Ingrese una condición de pago")
            TextBox20.Focus()
        ElseIf TextBox30.Text = "" And TextBox13.Text = 0 Then
            Mensaje("Ingrese la Condicion de Venta")
            TextBox30.Focus()
        ElseIf TextBox6.Tag = 0 Then
            Mensaje("Ingrese una Moneda")
            TextBox6.Focus()
        ElseIf TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda1.Focus()
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda1.Focus()
        ElseIf TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda2.Focus()
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda2.Focus()
        ElseIf TextBox4.TextLength <> 13 Then
            Mensaje("El número de comprobante debe tener 13 digitos")
            TextBox4.Focus()
        ElseIf TxtMoneda17.Text > 50 Then
            confirmardescuento()
            If sino = "NO" Then
                TxtMoneda17.Focus()
                Exit Sub
            End If
            GoTo Validar
        Else
            GoTo Validar
        End If
        Exit Sub
Validar:
        If detVentas.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
        Else

            For i As Integer = 1 To detVentas.Rows.Count
                ultimoinventario = ""
                ultimoinventario = sentFuncion.fechaUltimoInventario(detVentas.Rows(i - 1).Item("codproducto"), TextBox17.Tag)

                If ultimoinventario <> "" Then
                    If Date.Compare(CDate(TextBox5.Text), CDate(ultimoinventario)) < 0 Then
                        Mensaje("Fecha de comprobante menor a fecha de ultimo inventario del producto " + detVentas.Rows(i - 1).Item("codigo") + "...!")
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If

            Next

            If SentCierreCaja.VerificarCierreFecha(1, EmpCodigo, TextBox5.Text, "=") Then
                confirmarCierreCaja()
                If sino = "NO" Or sino = "" Then
                    Exit Sub
                End If
            End If

            If detVentas.Rows.Count > 20 And EstadoDetalle = 0 Then
                MsgBox("Ha llegado al lìmite de lineas: " + vbCrLf + "** 20 líneas de detalle" + vbCrLf + "grabe este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
                Exit Sub
            Else

                'INICIO DEL CONTROL DE DESCUENTO
                autorizadescu = 1
                porcen = TxtMoneda17.Text
                Dim maxdesc As Decimal
                If tipoprecio = 1 Then
                    '--------------------------------------------------------------------------
                    maxdesc = sentautorizacion.MaximoDescuento(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                    If porcen > maxdesc Then
                        Mensaje("UD. necesita autorización para realizar este Descuento")
                        'Llama a la función para generar la solicitud de condicion especial----------------------------------------
                        sentautorizacion.Solicitud_NUEVA_Condicion(IpMaquina, EmpCodigo, SucCodigo, TextBox20.Tag, TextBox2.Tag, UsuCodigo, TxtMoneda12.TxtMonedaBase, TxtMoneda17.Text, False, False, True)
                        Exit Sub
                    End If
                    '--------------------------------------------------------------------------
                Else
                    maxdesc = sentautorizacion.MaximoDescuento(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                    If porcen > PorcientoDescuento + maxdesc Then
                        Mensaje("UD. necesita autorización para realizar este Descuento")
                        'Llama a la función para generar la solicitud de condicion especial----------------------------------------
                        sentautorizacion.Solicitud_NUEVA_Condicion(IpMaquina, EmpCodigo, SucCodigo, TextBox20.Tag, TextBox2.Tag, UsuCodigo, TxtMoneda12.TxtMonedaBase, TxtMoneda17.Text, False, False, True)
                        Exit Sub
                        '--------------------------------------------------------------------------
                    End If
                End If
                'FIN DEL CONTROL DE DESCUENTO

                Dim neto As Decimal = TxtMoneda9.Text
                Dim iva As Decimal = TxtMoneda10.Text
                If TextBox13.Text = 1 Then

                    Dim flag As Integer = 0
                    autorizavenci = 0

                    If minimafecha <> "" Then
                        Dim dias As Long = DateDiff(DateInterval.Day, CDate(minimafecha), CDate(TextBox5.Text))
                        If dias > VencimientoFactura Then
                            autorizavenci = sentFuncion.Validar_Tabla("AUTORIZAVENCIMIENTO", "AUTORIZACION", "IP", IpMaquina, EmpCodigo & " AND CODSUCURSAL = " & SucCodigo & " AND CODCLIENTE = " & TextBox2.Tag & "  ", True)
                            If autorizavenci = 0 Then
                                sentautorizacion.Solicitud_NUEVA_Condicion(IpMaquina, EmpCodigo, SucCodigo, TextBox20.Tag, TextBox2.Tag, UsuCodigo, TxtMoneda12.TxtMonedaBase, TxtMoneda17.Text, True, False, False)
                                flag = 1
                            End If
                        End If
                    End If

                    If ControlLimite = 1 Then
                        Dim montoven As Decimal = 0
                        Dim cot As Decimal = TxtMoneda1.Text
                        Dim Tot As Decimal = TxtMoneda12.Text
                        montoven = totalsaldo + (Tot * cot)
                        If montoven > LimiteCredito Then
                            autorizalimi = sentFuncion.Validar_Tabla("AUTORIZALIMITE", "AUTORIZACION", "IP", IpMaquina, EmpCodigo & " AND CODSUCURSAL = " & SucCodigo & " AND CODCLIENTE = " & TextBox2.Tag & "  ", True)
                            If autorizalimi = 0 Then
                                sentautorizacion.Solicitud_NUEVA_Condicion(IpMaquina, EmpCodigo, SucCodigo, TextBox20.Tag, TextBox2.Tag, UsuCodigo, TxtMoneda12.TxtMonedaBase, TxtMoneda17.Text, False, True, False)
                                If flag = 1 Then
                                    flag = 3
                                Else
                                    flag = 2
                                End If
                            End If
                        End If
                    End If
                    Dim textoMensaje As String
                    Select Case flag
                        Case 1 : textoMensaje = "El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días, necesita autorización para facturar!!!"
                            MessageBox.Show(textoMensaje) : Exit Sub
                        Case 2 : textoMensaje = "Este cliente supera su límite de crédito definido... Usted necesita autorización para facturar!!"
                            MessageBox.Show(textoMensaje) : Exit Sub
                        Case 3 : textoMensaje = "Este cliente supera su límite de crédito definido y tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días... Usted necesita autorización para facturar!!"
                            MessageBox.Show(textoMensaje) : Exit Sub
                    End Select

                End If

                TextBox22.Text = ""
                If TextBox13.Text = 1 Then
                    If detCobranza.Rows.Count = 0 Then
                        CargarVencimiento()
                        'Antes de armar la grilla, verificamos si configuro la grilla de Ventas para los Vencimientos de Facturas--------------------------------------------
                        If IsDate(TextBox22.Text) Then
                            TextBox22.Text = CDate(TextBox22.Text)
                            GeneraCuotas()
                        Else
                            Mensaje("Configurar en ventas el Vencimiento de facturas")
                        End If
                        '--------------------------------------------------------------------------------------------------------------------------------------
                    Else
                        MakeTotalesCobranza2()
                        Dim totalCredito As Decimal = TxtMoneda14.Text
                        Dim totalComprobante As Decimal = TxtMoneda12.Text
                        If totalCredito <> totalComprobante Then
                            Mensaje("El importe total del Crédito debe coincidir con el importe total del Comprobante")
                            CargarFormaPago = 3
                            RadioButton2.Focus()
                            Exit Sub
                        End If
                    End If
                Else

                    MakeDataStyleCobranza()
                    myDataSet2 = New System.Data.DataSet("detCobranza")
                    DgCuotas.DataSource = myDataSet2.tables("detCobranza")

                End If

                UsuarioVenta = 0
                Using Frm1 As New AccesoAutorizado
                Frm1.ShowDialog()
                If Frm1.Tag = True Then
                    ModuloCodigo = "Ventas"
                    If sentFuncion.Entrar_OpciondeMenu(Frm1.TextBox1.Tag, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
                        MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
                        Exit Sub
                    Else
                        'USUARIO QUE GRABA EL COMPROBANTE
                        UsuarioVenta = Frm1.TextBox1.Tag
                    End If
                Else
                    MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
                    Exit Sub
                End If
                End Using

                Dim reversor As Long = TextBox3.Tag

                If TxtMoneda27.Text.Length > 0 Then
                    descuentaPrecioNeto()
                End If

                If TextBox13.Text <> 1 Then
                    sino = ""
                    If porcen > 0 Then
                        confirmarImpresiondescuento()
                    End If
                End If

                'Validaciones
                Dim d1 As Integer
                Dim descuentoactual As Decimal = TxtMoneda17.Text
                For d1 = 1 To detVentas.Rows.Count
                    Dim descuentodet As Decimal = detVentas.Rows(d1 - 1).Item("PorDesc")
                    If descuentoactual <> descuentodet Then
                        MsgBox("Ocurrio un error favor contacte con su administrador de sistemas!", MsgBoxStyle.Critical, "Control de Descuento")
                        TxtMoneda17.Focus()
                        Exit Sub
                    End If
                Next

                If TxtMoneda10.TxtMonedaBase = 0 And TxtMoneda17.TxtMonedaBase <> 0 Then
                    MsgBox("Ocurrio un error en el DESCUENTO favor contacte con su administrador de sistemas!", MsgBoxStyle.Critical, "Control de Descuento")
                    TxtMoneda17.Focus()
                    Exit Sub
                End If

                If TextBox1.Text = 0 Then
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                    Exit Sub
                End If

                numero = sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo, True)

                If numero <> "" Then
                    TextBox4.Text = numero
                    Dim MiAviso As New frmMensaje

                    MiAviso.cmdNo.Visible = False
                    MiAviso.cmdSi.Location = New Point(144, 104)
                    MiAviso.lblmensaje2.Visible = True
                    MiAviso.lblmensaje2.Text = "FACTURA N°: " & numero.Substring(numero.Length - 6, 6)
                    MiAviso.cmdSi.Text = "Ok"

                    MiAviso.ShowDialog()
                    If MiAviso.DialogResult = Windows.Forms.DialogResult.Yes Then
                        MiAviso.Dispose()
                        MiAviso.cmdSi.Text = "Si"
                    End If
                    MiAviso.lblmensaje2.Visible = False

                    MiAviso.Dispose()
                Else
                    Mensaje("Registro grabado correctamente")
                End If

                CheckBox1.Enabled = True
                GroupBox2.Enabled = True
                GroupBox7.Enabled = True
                TextBox2.ReadOnly = False

                HabilitarBotones()
                cmdNuevo.Focus()
                CargarDatos = True
                If sentdetpc.ModificarDescuento(EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, "0", "0", UsuCodigo) = True Then
                Else
                    Mensaje("Ha ocurrido un error al tratar de modificar")
                End If

                If autorizavenci = 1 Or autorizalimi = 1 Or autorizadescu = 1 Then
                    If sentautorizacion.Limpiar(IpMaquina, EmpCodigo, SucCodigo, UsuCodigo) = True Then
                    Else
                        Mensaje("Ha ocurrido un error al tratar de modificar")
                    End If
                End If

                If Val(TextBox13.Text) = 1 And TextBox3.Text = "CRE" Then
                    ImprimirComprobante2()
                ElseIf TextBox3.Text <> "CON" Or TextBox3.Text = "CRE" Then
                    ImprimirComprobante()
                End If

                Nuevo()
            End If

        End If

    End Sub

    Private Sub PrimerVencimiento()

        frecuencia = 0
        cantidadcuotas = 0
        If diasVencimiento <= 30 Then
            frecuencia = diasVencimiento
            cantidadcuotas = 0
        Else
            cantidadcuotas = diasVencimiento / 30
            'Comparo que el decimal sea exactamente un entero
            If Int(cantidadcuotas) = cantidadcuotas Then
                frecuencia = 30
                cantidadcuotas = Int(cantidadcuotas)
            Else
                frecuencia = diasVencimiento
                cantidadcuotas = 0
            End If
        End If

        NumericUpDown1.Value = cantidadcuotas
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)

    End Sub

    Private Sub Cancelar()
        Dim MiAviso As New frmMensaje
        MiAviso.lblMensaje.Text = "Realmente desea Cancelar la carga de este Comprobante?"
        MiAviso.cmdNo.Select()
        MiAviso.ShowDialog()

        If MiAviso.DialogResult = Windows.Forms.DialogResult.Yes Then
            If sentdetpc.ModificarDescuento(EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, "0", "0", UsuCodigo) = True Then
            Else
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If

            If autorizavenci = 1 Or autorizalimi = 1 Or autorizadescu = 1 Then
                If sentautorizacion.Limpiar(IpMaquina, EmpCodigo, SucCodigo, UsuCodigo) = True Then
                Else
                    Mensaje("Ha ocurrido un error al tratar de modificar")
                End If
            End If

            detVentas.Clear()
            limpiar()
            limpiarDetalle()
            GroupBox2.Enabled = True
            GroupBox7.Enabled = True
            CheckBox1.Enabled = True
            HabilitarBotones()
            CargarDatos = True
            cmdNuevo.Focus()
        End If
        MiAviso.Dispose()
    End Sub

End Class
End Namespace
