Imports System.Drawing.Printing
Imports JalreNix
Imports Funcion
Imports BD
Imports System.Windows.Forms.DataGridTableStyle
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports System.Net.Mail
Imports System.ComponentModel.ByteConverter
Namespace Stock
Partial Public Class VentasMayoristas
    Inherits System.Windows.Forms.Form

    Private Sub Grabar()
        Dim punto As String
        Dim tipoImpresion, tipoVenta, imprimeCI As Integer
        Dim procesado As Boolean
        Dim mensaje As String

        If TextBox3.Text = "" Then
            Principal.Mensaje("Ingrese un Comprobante", WinPopup1)
            TextBox3.Focus()
            Exit Sub
        End If

        Try
            If CDate(Principal.funcion.Descripcion_Tabla(" CONVERT(VARCHAR(10),VALIDEZ,103)", "DETPC", "CODCOMPROBANTE = " & TextBox3.Tag & " AND IP= " & Principal.IpMaquina & " AND CODSUCURSAL", CStr(codSucursalPertenece), Principal.EmpCodigo)) < CDate(Fecha1.Text) Then
                Principal.Mensaje("El timbrado ha vencido. Por favor cambielo", WinPopup1)
                TextBox3.Focus()
                Exit Sub
            End If
            If CDate(Principal.funcion.Descripcion_Tabla(" CONVERT(VARCHAR(10),INICIOVALIDEZ,103)", "DETPC", "CODCOMPROBANTE = " & TextBox3.Tag & " AND IP= " & Principal.IpMaquina & " AND CODSUCURSAL", CStr(codSucursalPertenece), Principal.EmpCodigo)) > CDate(Fecha1.Text) Then
                Principal.Mensaje("La fecha del comprobante no esta en el rango de validez del timbrado", WinPopup1)
                TextBox3.Focus()
                Exit Sub
            End If
        Catch ex As Exception
            Principal.Mensaje("El comprobante no posee Fecha de Validez. Favor verifiquelo en la pantalla Rango comprobantes", WinPopup1)
            Exit Sub
        End Try

        If TextBox4.Text = "" Then
            Principal.Mensaje("Ingrese un Número", WinPopup1)
            TextBox4.Focus()
            Exit Sub
        End If

        If Not IsDate(Fecha1.FechaCadena) Then
            Principal.Mensaje("Ingrese una fecha", WinPopup1)
            Fecha1.Focus()
            Exit Sub
        End If

        If Not Principal.ControlFechaCierre(Fecha1.FechaCadena) Then
            Principal.Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual", WinPopup1)
            Fecha1.Text = ""
            Fecha1.Focus()
            Exit Sub
        End If

        If Fecha1.FechaDate > CDate(Principal.funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", Principal.EmpCodigo)) Then
            If Principal.UsuNivel = 1 Then
                MsgBox("La fecha ingresada es mayor a la fecha del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
            Else
                MsgBox("La fecha ingresada es mayor a la fecha del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
                Fecha1.ResetText()
                Fecha1.Focus()
                Exit Sub
            End If
        ElseIf Fecha1.FechaDate < CDate(Principal.funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", Principal.EmpCodigo)) Then
            If Principal.UsuNivel = 1 Then
                MsgBox("La fecha ingresada es menor a la fecha del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
            Else
                MsgBox("La fecha ingresada es menor a la fecha del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
                Fecha1.ResetText()
                Fecha1.Focus()
                Exit Sub
            End If
        End If

        If TextBox2.Text = "" Then
            Principal.Mensaje("Ingrese un Cliente", Nothing)
            TextBox2.Focus()
            Exit Sub
        End If

        If TextBox6.Text = "" Then
            Principal.Mensaje("Ingrese una Moneda", WinPopup1)
            TextBox6.Focus()
            Exit Sub
        End If

        If TxtMoneda1.Text = "" Then
            Principal.Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Principal.Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        ElseIf TxtMoneda2.Text = "" Then
            Principal.Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Principal.Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        ElseIf TextBox7.Text.Length = 0 Then
            Principal.Mensaje("Ingrese un Vendedor", WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If

        If TextBox7.Text.Trim = "" Then
            Principal.Mensaje("Ingrese un Vendedor", Nothing)
            TextBox7.Focus()
            Exit Sub
        End If

        If TextBox7.Tag = 0 Then
            Principal.Mensaje("Ingrese un Vendedor Valido", Nothing)
            TextBox7.Text = ""
            TextBox7.Focus()
            Exit Sub
        End If

        If detVentas.Rows.Count = 0 Then
            Principal.Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If

        If Label42.Text = "" Then
            If TextBox3.Text <> "AUI" And TextBox3.Text <> "310" Then
                If detVentas.Rows.Count > 10 And dtPresupuestoVenta.Rows.Count = 0 Then
                    MsgBox("La cantidad de Productos en el detalle supera el limite de impresión de la Factura", MsgBoxStyle.Information, "Venta")
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If
        Else
            If TextBox3.Text <> "AUI" And TextBox3.Text <> "310" Then
                If detVentas.Rows.Count > 10 And dtPresupuestoVenta.Rows.Count = 0 Then
                    MsgBox("La cantidad de Productos en el detalle supera el limite de impresión de la Factura", MsgBoxStyle.Information, "Venta")
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If
        End If

        If TextBox4.Text <> "" Then
            If Principal.funcion.Validar_Tabla("CODVENTA", "VENTAS", "CODCOMPROBANTE = " & TextBox3.Tag & " AND (FECHAVENTA = '" & Fecha1.Text & "' OR ( MONTH(FECHAVENTA) = " & CDate(Fecha1.Text).Month & " AND YEAR(FECHAVENTA) = " & CDate(Fecha1.Text).Year & " ) ) AND NUMVENTA", TextBox4.Text, CStr(Principal.EmpCodigo)) > 0 Then
                MsgBox("El rango de comprobante utilizado ya pertenece a una venta", MsgBoxStyle.Information, "Ventas Mayoristas")
                TextBox3.Text = ""
                TextBox4.Text = ""
                TextBox3.Focus()
                Exit Sub
            End If
        End If

        If Principal.CONTROLLIMITE = 1 And RadioButton2.Checked Then
            If CDec(TxtMoneda39.Text) < 0 Then
                If Principal.UsuNivel = 1 Then
                    If MsgBox("El Cliente ha superado el Límite de Crédito establecido" & vbCrLf & "¿Desea continuar?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2, "Venta") = MsgBoxResult.No Then
                        cmdGrabar.Focus()
                        Exit Sub
                    End If
                Else
                    If MsgBox("El Cliente ha superado el Límite de Crédito establecido" & vbCrLf & "No Puede Continuar", MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2, "Venta") = MsgBoxResult.Ok Then
                        cmdGrabar.Focus()
                        Exit Sub
                    End If
                End If
            End If
        End If

        If TextBox3.Text = "AUI" Or TextBox3.Text = "310" Then
            punto = Principal.PuntoExpedicion2
            tipoImpresion = 7
        Else
            punto = Principal.PuntoExpedicion
            tipoImpresion = 7
        End If

        If RadioButton2.Checked Then
            If detVentas.Rows.Count = 0 Then
                cmdCancelar.Focus()
            Else
                VerificaContadoCredito()
            End If
        End If

        If RadioButton1.Checked Then
            detCobranza.Rows.Clear()
            DgCuotas.TableStyles.Clear()
            DgCuotas.DataSource = Nothing
        End If

        If RadioButton1.Checked Then
            tipoVenta = 0
        Else
            tipoVenta = 1
            If TextBox2.Tag = Principal.CLIENTESGENERALES Then
                Principal.Mensaje("No puede hacer una venta crédito al Cliente Salón", WinPopup1)
                TextBox2.Tag = 0
                TextBox2.Text = ""
                Label19.Text = ""
                TextBox2.Focus()
                Exit Sub
            End If
        End If

        If CIUsa_chk Then
            imprimeCI = 1
        Else
            imprimeCI = 0
        End If

        If Principal.funcion.Verifica_TIPOCLIENTE(CStr(TextBox2.Tag)) = "55" Or Principal.funcion.Verifica_TIPOCLIENTE(CStr(TextBox2.Tag)) = "1" Then
            If Not Principal.funcion.Verifica_Suc_Dis(CStr(TextBox2.Tag)) Then
                Principal.Mensaje("No se puede grabar esta venta en la base de distribucion, porque los datos del cliente estan incompletos", WinPopup1)
            End If
        End If

        Principal.ParametrosContables()
        mensaje = ""

        If cmdGrabar.Text = "&Grabar" Then
            If TextBox6.Text.Trim <> "DL" Then
                Dim descuento As Object = sentVentas.AgregarDescuentoSedeco(CDec(TxtMoneda12.Text.Trim), detVentas, Me.Name, Principal.EmpCodigo)
                MakeTotales()
                TextBox1.Text = CStr(sentVentas.Insertar(codSucursalPertenece, CLng(TextBox6.Tag), Principal.UsuCodigo, Principal.EmpCodigo, CInt(TextBox17.Tag), Sucursal, CLng(TextBox2.Tag), CInt(TextBox3.Tag), CStr(TextBox4.Tag), TextBox4.Text, CDate(Fecha1.FechaCadena), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, CStr(TxtMoneda8.Tag), CStr(TxtMoneda11.Tag), TxtMoneda10.TxtMonedaBase, TxtMoneda17.TxtMonedaBase, CInt(TextBox7.Tag), 0, TextBox11.Text, detVentas, detCobranza, CStr(tipoVenta), TextBox18.Text, Principal.IpMaquina, dtPresupuestoVenta, dtEnvase, 2, punto, Principal.CodSucursalTimbrado, CStr(Principal.IVA_VENTAS), CStr(Principal.IRE_VENTAS), CStr(Principal.IRP_RSP_VENTAS), CStr(Principal.NOIMPUTA_VENTAS), imprimeCI, mensaje, Nothing, Nothing, Nothing, Nothing, Nothing, "0", "0", 7, 0, CStr(codTransferencia), dtTDJRegalo))
                If TextBox1.Text = "0" Then
                    Principal.Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                    If descuento IsNot Nothing Then
                        sentVentas.revertirDescuentoSedeco(CInt(descuento), canDecimales, detVentas, Me.Name, Principal.EmpCodigo)
                        MakeTotales()
                    End If
                    If mensaje <> "" Then MsgBox(mensaje, MsgBoxStyle.Information)
                    Exit Sub
                End If
                Principal.Mensaje("Registro grabado correctamente", WinPopup1)
                Dim electronico As Short = CShort(Principal.funcion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(TextBox3.Tag), CStr(Principal.EmpCodigo)))
                If electronico = 1 Then
                    Dim sistema As New Funcion.Sistema
                    Principal.FAC_URL = sentFuncion.Descripcion_Tabla("FAC_URL", "VENTASCONFIG", " CODEMPRESA = " & Principal.EmpCodigo & "---AVE MARIA", "", Principal.EmpCodigo)
                    Dim formatoKude As String = Principal.funcion.Descripcion_Tabla("FORMATO_KUDE", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)
                    FacturacionElectronicaServices = New Ws(Principal.FAC_URL)
                    procesado = FacturacionElectronicaServices.ProcesarLotePorFactura(CLng(TextBox1.Text), formatoKude, CShort(Principal.EmpCodigo), 2).Result
                    If Not procesado Then
                        btn_ReenvioVenta.Enabled = True
                        cmdGrabar.Enabled = False
                        cmdNuevo.Enabled = True
                        btn_ReenvioVenta.Focus()
                        Exit Sub
                    End If
                End If
            Else
                TextBox1.Text = CStr(sentVentas.Insertar(codSucursalPertenece, CLng(TextBox6.Tag), Principal.UsuCodigo, Principal.EmpCodigo, CInt(TextBox17.Tag), Sucursal, CLng(TextBox2.Tag), CInt(TextBox3.Tag), CStr(TextBox4.Tag), TextBox4.Text, CDate(Fecha1.FechaCadena), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, CStr(TxtMoneda8.Tag), CStr(TxtMoneda11.Tag), TxtMoneda10.TxtMonedaBase, TxtMoneda17.TxtMonedaBase, CInt(TextBox7.Tag), 0, TextBox11.Text, detVentas, detCobranza, CStr(tipoVenta), TextBox18.Text, Principal.IpMaquina, dtPresupuestoVenta, dtEnvase, 2, punto, Principal.CodSucursalTimbrado, CStr(Principal.IVA_VENTAS), CStr(Principal.IRE_VENTAS), CStr(Principal.IRP_RSP_VENTAS), CStr(Principal.NOIMPUTA_VENTAS), imprimeCI, mensaje, Nothing, Nothing, Nothing, Nothing, Nothing, "0", "0", 7, 0, CStr(codTransferencia), dtTDJRegalo))
                If TextBox1.Text = "0" Then
                    Principal.Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                    If mensaje <> "" Then MsgBox(mensaje, MsgBoxStyle.Information)
                    Exit Sub
                End If
                Principal.Mensaje("Registro grabado correctamente", WinPopup1)
                Dim electronico As Short = CShort(Principal.funcion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(TextBox3.Tag), CStr(Principal.EmpCodigo)))
                If electronico = 1 Then
                    Dim sistema As New Funcion.Sistema
                    Principal.FAC_URL = sentFuncion.Descripcion_Tabla("FAC_URL", "VENTASCONFIG", " CODEMPRESA = " & Principal.EmpCodigo & "---AVE MARIA", "", Principal.EmpCodigo)
                    Dim formatoKude As String = Principal.funcion.Descripcion_Tabla("FORMATO_KUDE", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)
                    FacturacionElectronicaServices = New Ws(Principal.FAC_URL)
                    procesado = FacturacionElectronicaServices.ProcesarLotePorFactura(CLng(TextBox1.Text), formatoKude, CShort(Principal.EmpCodigo), 2).Result
                    If Not procesado Then
                        btn_ReenvioVenta.Enabled = True
                        btn_ReenvioVenta.Focus()
                        Exit Sub
                    End If
                End If
            End If
        End If

        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        TextBox6.ReadOnly = False
        TxtMoneda1.ReadOnly = False
        TextBox2.ReadOnly = False
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            AsignarDataBindsBuscar(CLng(TextBox1.Text))
        End If
        Imprimir(False)
        Nuevo()
    End Sub
End Class
End Namespace
