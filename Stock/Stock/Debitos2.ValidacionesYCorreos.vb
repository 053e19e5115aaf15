Imports System.Data.SqlClient
Imports Funcion

Namespace Stock
    Partial Public Class Debitos2
        Inherits System.Windows.Forms.Form

        Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    TxtMoneda3.Focus()
                Case Keys.Down
                    TxtMoneda5.Focus()
            End Select
        End Sub

        Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
            Dim KeyAscii As Short
            KeyAscii = Asc(e.KeyChar)
            If KeyAscii = 13 Then
                TxtMoneda6.Focus()
            End If
            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End Sub
        Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
            Dim KeyAscii As Short
            KeyAscii = Asc(e.KeyChar)
            If KeyAscii = 13 Then
                txtFocus.Text = "linea"
                txtFocus.Focus()
            End If
            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End Sub
        Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    TxtMoneda5.Focus()
                Case Keys.Down
                    TextBox9.Focus()
            End Select
        End Sub

        Private Sub TextBox2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
            TextBox2.Text = TextBox2.Text.ToUpper
            Label19.Text = ""
            If TextBox2.Text <> "" Then
                TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo)
                If TextBox2.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    Exit Sub
                Else
                    Dim bco As String = Principal.funcion.ExecuteScalar("SELECT ISNULL(BCO,'') AS BCO FROM CLIENTES WHERE CODCLIENTE = " & TextBox2.Tag)
                    txtbcocliente.Text = bco
                    Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO))", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
                    tipocliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo)
                    listaprecio = sentFuncion.Validar_Tabla("CODLISTA", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo)
                    LimiteCredito = sentFuncion.TraeImporte("LIMCREDITO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo)
                    diasVencimiento = sentFuncion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo)
                    TextBox18.Text = sentFuncion.Descripcion_Tabla("DIRENVIO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo)
                    TextBox23.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo)
                    ClienteExento = sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo)

                    Label31.Text = "Ruc:"
                    txtRuc.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(RUC))", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
                    TextBox17.Text = sentFuncion.Descripcion_Tabla("RECORDATORIO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
                    Label56.Text = sentFuncion.Descripcion_Tabla("BARRIO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
                    Label57.Text = sentFuncion.Descripcion_Tabla("CONDICIONVENTA", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
                    TextBox27.Tag = sentFuncion.Descripcion_Tabla("CODCIUDAD", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
                    TextBox27.Text = sentFuncion.Descripcion_Tabla("NUMCIUDAD", "CIUDAD", "CODCIUDAD", TextBox27.Tag, Principal.EmpCodigo)
                    Label54.Text = sentFuncion.Descripcion_Tabla("DESCIUDAD", "CIUDAD", "CODCIUDAD", TextBox27.Tag, Principal.EmpCodigo)
                    GroupBox14.Tag = sentFuncion.Descripcion_Tabla("ISNULL(CLIENTEEXENTO,0)", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
                    If sentFuncion.Validar_Tabla("WHATSAPP", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo) = 1 Then
                        TxtWhatsapp.Text = "W"
                    Else
                        TxtWhatsapp.Text = ""
                    End If
                    If GroupBox14.Tag = "1" Then
                        RadioButton10.Checked = True
                        RadioButton9.Checked = False
                    Else
                        RadioButton10.Checked = False
                        RadioButton9.Checked = True
                    End If
                    VerificarCorreos()

                    TextBox20.Text = ""
                    Label36.Text = ""
                    TextBox20.Tag = sentFuncion.Validar_Tabla("CODRUTA", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo)
                    If TextBox20.Tag = 0 Then
                    Else
                        TextBox20.Text = sentFuncion.Descripcion_Tabla("NUMRUTA", "RUTAS", "CODRUTA", TextBox20.Tag, Principal.EmpCodigo)
                        Label36.Text = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "NUMRUTA", TextBox20.Text, Principal.EmpCodigo)
                    End If

                    TextBox21.Tag = listaprecio
                    TextBox21.Text = ""
                    Label39.Text = ""
                    If TextBox21.Tag = 0 Then
                    Else
                        TextBox21.Text = sentFuncion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", listaprecio, Principal.EmpCodigo)
                        Label39.Text = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", listaprecio, Principal.EmpCodigo)
                    End If

                    TextBox23.Text = ""
                    Label41.Text = ""
                    If TextBox23.Tag = 0 Then
                    Else
                        TextBox23.Text = sentFuncion.Descripcion_Tabla("NUMCHOFER", "CHOFERES", "CODCHOFER", TextBox23.Tag, Principal.EmpCodigo)
                        Label41.Text = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", TextBox23.Tag, Principal.EmpCodigo)
                    End If
                    minimafecha = ""
                    saldocliente()
                    If TextBox13.Text = 1 Then ' VERIFICA SI ES UNA FACTURA A CREDITO
                        If minimafecha <> "" Then ' SI TIENE FECHA ANTERIOR
                            Dim diferenciaFecha As Long = DateDiff(DateInterval.Day, CType(minimafecha, Date), CType(TextBox5.Text, Date))
                            If diferenciaFecha > VencimientoFactura Then
                                Mensaje("El cliente tiene facturas pendientes de pago mayores a " & CStr(VencimientoFactura) & " días, necesita autorización para facturar!!!")
                            End If
                        End If
                    End If
                End If

            Else ' Sino hay Cliente
                Mensaje("Debe cargar un Cliente")
                TextBox2.Focus()
            End If

        End Sub
        Sub VerificarCorreos()
            Dim rowsCorreos As DataTable = Principal.funcion.GetCorreos(TextBox2.Tag)
            If rowsCorreos.Rows.Count = 0 Then
                If MsgBox("Este cliente no posee correos registrados, desea registrar uno?", MsgBoxStyle.YesNo, Nothing) = vbYes Then
                    txtEmailSet.Focus()
                End If
            End If


            If rowsCorreos.Rows.Count = 0 Then
                lblCorreo.Text = "Correo: No Posee"
                lblCorreo.ForeColor = Color.DarkRed
                lblCorreo.Font = New Font(lblCorreo.Font, FontStyle.Bold)
                txtEmail.Text = ""
                txtEmail2.Text = ""
                txtEmailSet.Text = ""
            Else

                Dim rowCorreo As DataRow = Principal.funcion.Generar_dt("SELECT ISNULL(EMAIL,'')EMAIL, ISNULL(EMAIL2,'')EMAIL2," & vbCrLf & " ISNULL(EMAILSET,'')EMAILSET FROM CLIENTES WHERE CODCLIENTE = " & TextBox2.Tag).Rows(0)

                txtEmail.Text = CStr(rowCorreo("EMAIL")).Trim
                txtEmail2.Text = CStr(rowCorreo("EMAIL2")).Trim
                txtEmailSet.Text = CStr(rowCorreo("EMAILSET")).Trim

            End If
        End Sub

        Private Sub TextBox3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.Validated

            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo))

            If TextBox3.Text.Trim() <> "" And Me.cmdGrabar.Enabled Then

                If TextBox3.Text = "TIK" Or TextBox3.Text = "TIK2" Then
                    nombrereport = "impFacturaNuevoFormatoContinuo"
                Else
                    nombrereport = "infactura"
                    cantidadLineas = 19
                End If

                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, Principal.EmpCodigo)

                If TextBox3.Text = "14" Or TextBox3.Text = "15" Or TextBox3.Text = "20" Then
                    numcompro = "14"
                Else
                    numcompro = TextBox3.Text
                End If

                If sentFuncion.Validar_Tabla("MODALIDADPAGO", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, Principal.EmpCodigo) = 0 Then
                    TextBox13.Text = 0
                Else
                    TextBox13.Text = 1
                End If
                codcompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numcompro, Principal.EmpCodigo)
                If codcompro = 0 Then
                    Mensaje("No existe el tipo de comprobante " & numcompro & " para la secuencia !!!")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    TextBox3.Focus()
                    Exit Sub
                End If

                Principal.nomImpresora = ""
                Try


                    TextBox4.Text = ""
                    dr = sentdetpc.Ultimo(codcompro, Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
                    Try
                        While dr.Read()
                            numero = dr.Item("ultimo") + 1
                            Principal.nomImpresora = dr.Item("impresora")
                            If Me.cmdGrabar.Text = "&Grabar" Then TextBox4.Text = numero
                        End While
                    Catch
                    Finally
                        dr.Close()
                    End Try
                Catch

                End Try

                If TextBox4.Text <> "" Or cmdGrabar.Text <> "&Grabar" Then TextBox4.Text = numSucursalPertenece & Principal.PuntoExpedicion2 & TextBox4.Text.PadLeft(7, "0")

                Dim Validez As String = Principal.funcion.Descripcion_Tabla("VALIDEZ", "DETPC", " IP = " & Principal.IpMaquina & " And CODSUCURSAL = " & Principal.SucCodigo & " And CODCOMPROBANTE", codcompro, Principal.EmpCodigo)        ' aviso si es que el comprobante expiró
                If Validez <> "" AndAlso CDate(TextBox5.Text.Trim) > CDate(Validez) Then
                    MsgBox("La fecha del Numero de Timbrado de este comprobante ha pasado su fecha de validez, " & vbCrLf &
                       " favor verificar el mismo", MsgBoxStyle.Critical, "ATENCIÓN")
                    TextBox4.Text = ""
                    TextBox3.Focus()
                    Exit Sub
                End If


                If TextBox4.Text = "" Then
                    Mensaje("Debe crear el tipo de comprobante " & numcompro & " en la Maquina " & Principal.IpMaquina & " !!!")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                    Exit Sub
                End If

                If Me.cmdGrabar.Text = "&Grabar" Then

                    If sentdetpc.ModificarActivoDetpc(Principal.EmpCodigo, Principal.SucCodigo, Principal.IpMaquina, 0, Principal.UsuCodigo, 0) Then
                    Else
                        Mensaje("Ha ocurrido un error al intentar activar esta máquina")
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label20.Text = ""
                        TextBox3.Focus()
                        Exit Sub
                    End If

                    If sentdetpc.ModificarActivoDetpc(Principal.EmpCodigo, Principal.SucCodigo, Principal.IpMaquina, CType(TextBox3.Tag, Long), Principal.UsuCodigo, 1) Then

                    Else
                        Mensaje("Ha ocurrido un error al intentar activar esta máquina")
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label20.Text = ""
                        TextBox3.Focus()
                    End If

                End If

            End If
        End Sub
        Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated

            If Me.cmdGrabar.Enabled Then
                If Me.cmdGrabar.Text = "&Grabar" Then
                    If TextBox4.Text.Length > 0 Then
                        If TextBox4.Text.Length < 8 Then
                            Mensaje("El Número del Comprobante está incompleto")
                            TextBox4.Focus()
                            Exit Sub
                        End If
                        Dim sufijo As String = TextBox4.Text.Substring(8, TextBox4.TextLength - 8)

                        If TextBox4.Text.Substring(3, 1) = "-" And TextBox4.Text.Substring(7, 1) = "-" Then
                            TextBox4.Text = TextBox4.Text.Substring(0, 8) + sufijo.PadLeft(7, "0")
                        End If
                        If TextBox4.Text.Substring(8, 7) = "0000000" Then
                            Mensaje("El Número del Comprobante no puede ser 0 (Cero)")
                            TextBox4.Focus()
                            TextBox4.Select(8, 7)
                            Exit Sub
                        End If

                        Dim auxTagComprobant As Long = CType(TextBox3.Tag, Long)

                        Dim comprobanteyacreado As Long = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TextBox4.Text, Principal.EmpCodigo & " And CODSUCURSAL = " & Val(txtNumSucursal.Tag) & "  And CODCOMPROBANTE = " & auxTagComprobant & " ")

                        comprobanteyacreado = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TextBox4.Text, Principal.EmpCodigo & " And CODSUCURSAL = " & Val(txtNumSucursal.Tag) & " ")

                        comprobanteyacreado = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", (txtNumSucursal.Text & Principal.IpMaquina & TextBox4.Text.PadLeft(7, "0")), Principal.EmpCodigo & " And CODSUCURSAL = " & Val(txtNumSucursal.Tag) & " ")
                        comprobanteyacreado = sentFuncion.Validar_Tabla("codventa", "Ventas", "NROTIMBRADO = '" & TextBox45.Text.Trim.Replace("'", "''") & "' AND NUMVENTA", (TextBox4.Text.Substring(0, 3) & TextBox4.Text.Substring(4, 3) & TextBox4.Text.Substring(8, 7)), Principal.EmpCodigo)

                        If Len(TextBox4.Text) > 6 Then


                            Dim numR2
                            Dim linea, RUCnum

                            Dim largo
                            Dim large, inicioNumeracion, ultnumero
                            largo = Len(TextBox4.Text)


                            For x = 0 To largo - 1


                                linea = TextBox4.Text.Substring(x, 1)


                                If linea = "-" Then
                                    numR2 = x


                                    If numR2 <= 3 Then


                                        RUCnum = TextBox4.Text.Substring(0, 3)
                                    ElseIf numR2 > 3 And numR2 <= 7 Then


                                        RUCnum = RUCnum & TextBox4.Text.Substring(4, 3)


                                    End If
                                End If

                            Next


                            large = TextBox4.Text.Substring(numR2 + 1, largo - (numR2 + 1))


                            numero = CDec(large)


                            inicioNumeracion = Principal.funcion.Descripcion_Tabla("ISNULL(MAX(CAST(SUBSTRING(NUMVENTA,7,LEN(NUMVENTA)) AS NUMERIC(18,0))),0)", "VENTAS", "SUBSTRING(LTRIM(NUMVENTA),1,6) = '" & Replace(CStr(RUCnum), "'", "''") & "' AND LEN(NUMVENTA)> 7 AND CODVENDEDOR", TextBox7.Tag, Principal.EmpCodigo)
                            ultnumero = CDec(inicioNumeracion)
                            Dim dif = numero - ultnumero

                            If dif >= 5 And ultnumero <> 0 Then
                                MsgBox("El numero de comprobante ingresado no corresponde a la serie de los ultimos 5 registros guardados")
                            End If
                            If Not ValidarNumComprobanteFechaRango() Then
                                Exit Sub
                            End If
                        End If


                        If comprobanteyacreado = 0 Then
                            Mensaje("Codigo nuevo")
                            Exit Sub
                        Else
                            If Me.cmdGrabar.Text = "&Grabar" Then
                                TextBox1.Text = comprobanteyacreado
                                If Me.cmdGrabar.Enabled Then
                                    Mensaje("Comprobante ya Existe..!!!")
                                    TextBox4.Focus()
                                    TextBox4.SelectAll()
                                End If
                                Exit Sub
                            End If
                        End If
                    Else
                        Mensaje("Debe ingresar un numero de comprobante")
                        Exit Sub
                    End If
                End If

            Else
                If TextBox4.Text.Length > 0 Then
                    If TextBox3.Text.Length = 0 Then
                        Mensaje("Ingrese el Tipo de comprobante")
                        Exit Sub
                    End If
                    Dim auxTagComprobant As Long = CType(TextBox3.Tag, Long)
                    TextBox4.Text = TextBox4.Text.ToUpper
                    Dim comprobante As Long = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTATIMBRADO", TextBox4.Text, Principal.EmpCodigo & "  AND CODSUCURSAL = " & Val(txtNumSucursal.Tag) & "  AND CODCOMPROBANTE = " & auxTagComprobant & " ")
                    TextBox1.Text = comprobante
                    If comprobante = 0 Then
                        Mensaje("Comprobante no Existe!!!")
                    Else

                        HabilitarBotones()
                        AsignarDataBindsBuscar(CType(TextBox1.Text, Long))
                        CargarDatos = True
                        CargarDetalle()
                        saldocliente()
                    End If
                    Exit Sub
                End If
            End If

        End Sub

        Private Sub TextBox6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
            If Me.cmdGrabar.Enabled Then
                Label21.Text = ""
                TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, Principal.EmpCodigo)
                If TextBox6.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    TextBox6.Focus()
                Else
                    Dim desc As String = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, Principal.EmpCodigo)
                    Label21.Text = desc
                    DecimalMoneda()
                    DecimalCotizacion()
                    MonedaCotizacion()
                End If

            End If
        End Sub

        Private Sub TextBox20_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox20.Validated
            If Me.cmdGrabar.Enabled Then
                Label36.Text = ""
                TextBox20.Tag = sentFuncion.Validar_Tabla("CODRUTA", "RUTAS", "NUMRUTA", TextBox20.Text, Principal.EmpCodigo)
                If TextBox20.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")

                Else
                    Dim desc As String = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "NUMRUTA", TextBox20.Text, Principal.EmpCodigo)
                    Label36.Text = desc
                End If
            End If
        End Sub

    End Class
End Namespace
