Imports System.Data.SqlClient
Namespace stock
Partial Public Class EntregaMercaderiaRemisionCOPIA22
    Inherits System.Windows.Forms.Form

    Dim serie As String
    Dim Timbrado As String

    Dim numSucursalPertenece As String
    Dim codcompro As Integer

    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox

    Private Sub CargarComprobante()
        Dim resultadoTipoComprobante As String
        'CODIGO PARA COMPROBANTE TIPO S.I.
        resultadoTipoComprobante = sentFuncion.ExecuteScalar("SELECT CODCOMPROBANTE FROM TIPOCOMPROBANTE WHERE (ELECTRONICO = 0) And REMISION = 1 And CODCOMPROBANTE IN (SELECT CODCOMPROBANTE FROM DETPC WHERE CODSUCURSAL = " & SucCodigo & " And [IP] = '" & IpMaquina & "')")
        If resultadoTipoComprobante <> 0 Then
            TextBox35.Tag = resultadoTipoComprobante
            TextBox35.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox35.Tag, EmpCodigo)
            Label57.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox35.Tag, EmpCodigo)
            TextBox29.Enabled = False
            codcompro = TextBox35.Tag
        Else
            'CODIGO PARA COMPROBANTE TIPO ELECTRONICO
            resultadoTipoComprobante = sentFuncion.ExecuteScalar("SELECT CODCOMPROBANTE FROM TIPOCOMPROBANTE WHERE (ELECTRONICO = 1) And REMISION = 1 And CODCOMPROBANTE IN (SELECT CODCOMPROBANTE FROM DETPC WHERE CODSUCURSAL = " & SucCodigo & " And [IP] = '" & IpMaquina & "')")
            If resultadoTipoComprobante <> 0 Then
                TextBox35.Tag = resultadoTipoComprobante
                TextBox35.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox35.Tag, EmpCodigo)
                Label57.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox35.Tag, EmpCodigo)
                TextBox29.Enabled = False
                codcompro = TextBox35.Tag
            Else
                Cancelar()
                Mensaje("No existe el tipo de comprobante REM (Remisión) o TRANE (Remision Electronica) previsto para este movimiento!")
                TextBox35.Tag = 0
                TextBox35.Text = ""
                Exit Sub
            End If
        End If
        Try
            TextBox29.Text = ""
            dr = sentdetpc.Ultimo(TextBox35.Tag, IpMaquina, EmpCodigo, SucCodigo)
            Try
                While dr.Read
                    numero = dr("ultimo") + 1
                    nomImpresora = dr("impresora")
                    Timbrado = dr("NROTIMBRADO")
                    fechainciovalidez = dr("INICIOVALIDEZTIMBRADO")
                    serie = dr("SERIE")
                    If cmdGrabar.Text = "&Grabar" Then
                        TextBox29.Text = numero
                    End If
                End While
            Catch ex As Exception
            Finally
                dr.Close()
            End Try
        Catch ex As Exception
        End Try
        If numero = "" Then
            Mensaje("Debe crear el tipo de comprobante '" & TextBox35.Text & "' en la Maquina " & IpMaquina & " !!!")
            TextBox35.Tag = 0
            TextBox35.Text = ""
            Label57.Text = ""
            TextBox3.Focus()
            limpiar()
            limpiarDetalle()
            Exit Sub
        End If
        numSucursalPertenece = IpMaquinaSuc
        TextBox29.Text = IpMaquinaSuc & PuntoExpedicion & TextBox29.Text.PadLeft(7, "0")

        Dim valorCodigo = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),INICIOVALIDEZTIMBRADO,103)", "DETPC", " IP = " & IpMaquina & " AND CODSUCURSAL = " & SucCodigo & " and CODCOMPROBANTE", codcompro, EmpCodigo)

        If valorCodigo = "0" Then
            Mensaje("Debe definir una fecha de validez del Timbrado")
            TextBox3.Focus()
            Exit Sub
        Else
        End If

        If TextBox29.Text = "" Then
            limpiar()
            limpiarDetalle()
            Mensaje("Debe crear el tipo de comprobante '" & TextBox35.Text & "' en la Maquina " & IpMaquina & " !!!")
            TextBox35.Tag = 0
            TextBox35.Text = ""
            Label57.Text = ""
            TextBox3.Focus()
            Exit Sub
        End If
        If sentFuncion.Validar_NumCodigo("NUMREMISION", "REMISION", "NUMREMISION = '" & TextBox29.Text & "' " & " AND NROTIMBRADO = '" & Timbrado & "' AND CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox35.Tag & " " & " AND CODEMPRESA = ", EmpCodigo) = True Then
            Mensaje("El número de Remisión generado ya existe")
            limpiar()
            limpiarDetalle()
            TextBox3.Focus()
            Exit Sub
        Else

        End If

    End Sub

    Private Sub EntregaTotal()
        limpiar()
        limpiarDetalle()
        TextBox5.Text = funFecha()

        TextBox30.Text = funFecha()
        TextBox31.Text = funFecha()

        If TextBox30.Text = "" Then
            TextBox30.Text = funFecha()
        End If


        TextBox11.Text = 0
        TextBox13.Text = 0

        Dim codFun As String
        codFun = TextBox3.Text
        Nuevo = True
        nomImpresora = ""
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        Dim resultadoTipoComprobante As String

        'CODIGO PARA COMPROBANTE TIPO S.I.
        resultadoTipoComprobante = sentFuncion.ExecuteScalar("SELECT CODCOMPROBANTE FROM TIPOCOMPROBANTE WHERE (ELECTRONICO = 0) And REMISION = 1 And CODCOMPROBANTE IN (SELECT CODCOMPROBANTE FROM DETPC WHERE CODSUCURSAL = " & SucCodigo & " And [IP] = '" & IpMaquina & "')")
        If resultadoTipoComprobante <> 0 Then
            TextBox35.Tag = resultadoTipoComprobante
            TextBox35.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox35.Tag, EmpCodigo)
            Label57.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox35.Tag, EmpCodigo)
            TextBox29.Enabled = False
            codcompro = TextBox35.Tag
        Else
            'CODIGO PARA COMPROBANTE TIPO ELECTRONICO
            resultadoTipoComprobante = sentFuncion.ExecuteScalar("SELECT CODCOMPROBANTE FROM TIPOCOMPROBANTE WHERE (ELECTRONICO = 1) And REMISION = 1 And CODCOMPROBANTE IN (SELECT CODCOMPROBANTE FROM DETPC WHERE CODSUCURSAL = " & SucCodigo & " And [IP] = '" & IpMaquina & "')")
            If resultadoTipoComprobante <> 0 Then
                TextBox35.Tag = resultadoTipoComprobante
                TextBox35.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox35.Tag, EmpCodigo)
                Label57.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox35.Tag, EmpCodigo)
                TextBox29.Enabled = False
                codcompro = TextBox35.Tag
            Else
                Cancelar()
                Mensaje("No existe el tipo de comprobante REM (Remisión) o REME (Remision Electronica) previsto para este movimiento!")
                TextBox35.Tag = 0
                TextBox35.Text = ""
                Exit Sub
            End If
        End If
        Try
            TextBox29.Text = ""
            dr = sentdetpc.Ultimo(TextBox35.Tag, IpMaquina, EmpCodigo, SucCodigo)
            Try
                While dr.Read
                    numero = dr("ultimo") + 1

                    nomImpresora = dr("impresora")
                    If cmdGrabar.Text = "&Grabar" Then
                        TextBox29.Text = numero
                    End If
                End While
            Catch ex As Exception
            Finally
                dr.Close()
            End Try
        Catch ex As Exception

        End Try

        If numero = "" Then
            Mensaje("Debe crear el tipo de comprobante '" & TextBox35.Text & "' en la Maquina " & IpMaquina & " !!!")
            TextBox35.Tag = 0
            TextBox35.Text = ""
            Label57.Text = ""
            TextBox3.Focus()
            limpiar()
            limpiarDetalle()
            Exit Sub
        End If

        numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox29.Text = numSucursalPertenece & PuntoExpedicion & TextBox29.Text.PadLeft(7, "0")

        Dim valorCodigo = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),VALIDEZ,103)", "DETPC", " IP = " & IpMaquina & " AND CODSUCURSAL = " & SucCodigo & " and CODCOMPROBANTE", codcompro, EmpCodigo)
        If valorCodigo <> "0" Then
            If CDate(TextBox30.Text.Trim) > CDate(valorCodigo) And valorCodigo <> "" Then
                MsgBox("La fecha del Numero de Timbrado de este comprobante ha pasado su fecha de validez, " & vbCrLf & " favor verificar el mismo", MsgBoxStyle.Critical, "ATENCIÓN")
                TextBox29.Text = ""
                TextBox35.Text = ""
                TextBox35.Focus()
            End If
        Else
            Mensaje("Debe definir una fecha de validez del Timbrado")
            TextBox3.Focus()
            Exit Sub
        End If

        If TextBox29.Text = "" Then
            limpiar()
            limpiarDetalle()
            Mensaje("Debe crear el tipo de comprobante '" & TextBox35.Text & "' en la Maquina " & IpMaquina & " !!!")
            TextBox35.Tag = 0
            TextBox35.Text = ""
            Label57.Text = ""
            TextBox3.Focus()
            Exit Sub
        End If
        If sentFuncion.Validar_NumCodigo("NUMREMISION", "REMISION", "NUMREMISION = '" & TextBox29.Text & "' " & " AND NROTIMBRADO = '" & Timbrado & "' AND CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox35.Tag & " " & " AND CODEMPRESA = ", EmpCodigo) = True Then
            Mensaje("El número de Remisión generado ya existe")
            limpiar()
            limpiarDetalle()
            TextBox3.Focus()
            Exit Sub
        End If

        Label48.Visible = True
        Label49.Visible = True
        Label50.Visible = True
        Label51.Visible = True
        Label56.Visible = True
        Label57.Visible = True
        Label52.Visible = True
        Label59.Visible = True
        Label60.Visible = True
        TextBox29.Visible = True
        TextBox35.Visible = True
        TextBox30.Visible = True
        TextBox31.Visible = True
        TextBox32.Visible = True
        TextBox33.Visible = True
        TextBox37.Visible = True
        Label65.Visible = True
        TextBox40.Visible = True


        TextBox6.Enabled = True
        TextBox3.Enabled = True
        TextBox4.Enabled = True
        TextBox5.Enabled = True
        Label1.Text = "Cliente"

        If Me.cmb_motivoemision.SelectedIndex = 0 Then
            Me.cmb_motivoemision.SelectedValue = 0
            Me.cmb_motivoemision.Text = "Asigne un Motivo para la EMISION"
        End If
        TextBox3.Focus()
    End Sub

    Private Sub EntregaParcial()
        Dim resultadoConsulta As Long
        Dim idSentencia As Long = TextBox1.Text

        resultadoConsulta = sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & idSentencia & " ")

        If resultadoConsulta > 0 Then
            Mensaje("Esta venta no se puede modificar porque ya tiene cobros aplicados")
            Exit Sub
        End If

        Dim msg As New frmMensaje
        Dim res As DialogResult
        msg.lblMensaje.Text = "Desea modificar el Comprobante"
        msg.ShowDialog()
        res = msg.DialogResult
        If res = Windows.Forms.DialogResult.Yes Then
            DeshabilitarBotones()

            TextBox9.ReadOnly = True
            TextBox10.ReadOnly = True
            CType(TxtMoneda3, System.Windows.Forms.TextBoxBase).ReadOnly = True
            TextBox8.ReadOnly = True
            cmdGrabar.Text = "&Grabar"
        End If
        msg.Dispose()

    End Sub

    Private Sub Grabar()


        Dim resC As Integer
        Dim resS As Decimal


        Dim codVenta As Integer


        Dim aumenPorcentaje As Decimal

        Dim TxtMoneda1 As New TxtMoneda.TxtMoneda
        Dim fechaControl As String


        If detEntrega.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
            Exit Sub
        End If

        If TextBox35.Tag = 0 Then
            Mensaje("Ingrese un Tipo de Comprobante")
            TextBox3.Focus()
            Exit Sub
        End If

        If TextBox29.Text = "" Then
            Mensaje("Ingrese un Nro de remision")
            TextBox3.Focus()
            Exit Sub
        End If

        If RTrim(TextBox33.Text) = "" Then
            Mensaje("Ingrese un Chofer")
            TextBox33.Focus()
            Exit Sub
        End If

        If detEntrega.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox35.Text & " no contiene lineas de Detalle ")
            Exit Sub
        End If

        Dim tipoPersona As Long
        tipoPersona = 1


        Dim codTipoCompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox35.Text, EmpCodigo)


        If cmdGrabar.Text = "&Grabar" Then

            Dim resultado As Long

            resultado = sentEntregaMercaderiaManualDE.insertarRemision(EmpCodigo, SucCodigo, TextBox35.Tag, UsuCodigo, TextBox2.Tag, TextBox30.Text, detEntrega, IpMaquina, Nuevo, TextBox29.Text, TextBox31.Text, Val(TextBox32.Tag), Val(TextBox33.Tag), RTrim(TextBox6.Text), codTipoCompro, TextBox38.Tag, TextBox39.Text, TextBox40.Text, TextBox41.Text, TextBox42.Text, numSucursalPertenece, PuntoExpedicion, Timbrado, IpMaquina, cmb_motivoemision.SelectedValue, fechainciovalidez, serie, TxtResponsablecosto.Tag, TxtResponsableremision.Tag, TxtCondicionnegociacion.Tag, tipoPersona, TxtOtromotivo.Text)

            If resultado = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            Else
                CargarDatos = True
                numero = sentFuncion.ExecuteScalar("SELECT SUBSTRING(NUMREMISION,8,6) FROM REMISION WHERE CODREMISION = " & resultado & " ")

                If numero <> "" Then
                    Dim msg As New frmMensaje
                    Dim res As DialogResult
                    msg.cmdNo.Visible = False
                    msg.cmdSi.Location = New System.Drawing.Point(144, 104)
                    msg.lblMensaje.Visible = True
                    msg.lblMensaje.Text = "NOTA DE REMISION N°: " & numero

                    msg.cmdSi.Text = "Ok"
                    msg.ShowDialog()
                    res = msg.DialogResult
                    If res = Windows.Forms.DialogResult.Yes Then
                        msg.Dispose()

                        msg.cmdSi.Text = "Si"
                    End If
                    msg.lblMensaje.Visible = False
                    msg.Dispose()
                Else
                    Mensaje("Registro grabado correctamente")
                End If

                Dim rCodComprobante As String
                Dim rTipoComprobante As String

                rCodComprobante = sentFuncion.Descripcion_Tabla("CODCOMPROBANTE", "REMISION", "CODREMISION", resultado, EmpCodigo)
                rTipoComprobante = sentFuncion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", rCodComprobante, EmpCodigo)

                Try
                    If rTipoComprobante = "1" Then
                        log_remision.Register("EMPIEZA EL ENVIO", FacturacionElectronica.LogFE.LogType.TRACE)
                        EnviarRemisionElectronica(resultado)
                    End If

                Catch ex As Exception
                    log_remision.Register("+ No se pudo enviar la remision", FacturacionElectronica.LogFE.LogType.TRACE)
                    Mensaje("No se pudo enviar la remision electronica: " & ex.Message)
                End Try

                Me.cmdGrabar.Text = ""
            End If
        End If
        HabilitarBotones()

        TextBox3.Enabled = True
        TextBox4.Enabled = True

        nuevo2()
        TextBox2.Focus()

    End Sub

    Private Sub ImprimirTransferencia(ByVal nroTransferencia As String)
        Dim msg As New frmMensaje
        Dim res As DialogResult
        msg.lblMensaje.Text = "Desea imprimir el Comprobante de Transferencia Nº: " & nroTransferencia & ""
        msg.ShowDialog()
        res = msg.DialogResult
        If res = Windows.Forms.DialogResult.Yes Then
            nomImpresora = ""
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(72, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read

                            nomImpresora = dr("impresora")
                        End While
                    Catch ex As Exception
                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception

                End Try
            End If
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
                msg.Dispose()
                Exit Sub
            Else
                Me.PrintReport(nomImpresora)
            End If
        End If
        msg.Dispose()

    End Sub

    Private Sub PrintReport(ByVal printerName As String)
        Dim margins As CrystalDecisions.Shared.PageMargins
        Dim rptinformeimprimir As Object = New ImpTransferenciaAuto
        margins = rptinformeimprimir.PrintOptions.PageMargins
        With margins
            .bottomMargin = 350
            .leftMargin = 350
            .rightMargin = 350
            .topMargin = 350
        End With
        rptinformeimprimir.PrintOptions.ApplyPageMargins(margins)
        rptinformeimprimir.PrintOptions.PrinterName = printerName
        rptinformeimprimir.PrintToPrinter(1, False, 0, 0)
    End Sub

    Private Sub Cancelar()
        detEntrega.Clear()
        limpiar()
        limpiarDetalle()
        HabilitarBotones()
        CargarDatos = True
        EstadoDetalle = 1
        VerificarDatos()
        TextBox3.ReadOnly = True
        TextBox4.ReadOnly = True
        TextBox5.ReadOnly = True
        TextBox30.ReadOnly = True
        TextBox31.ReadOnly = True
    End Sub

End Class
End Namespace
