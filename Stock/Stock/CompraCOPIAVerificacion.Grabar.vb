Namespace Stock
Partial Public Class CompraCOPIAVerificacion
    Inherits System.Windows.Forms.Form

    Private Sub Grabar()
        ''Verificar validez del timbrado
        If TextBox3.Text = "AUC" Then
            validez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOSACTIVOS", _
        " CODCOMPROBANTE = " & Val(TextBox3.Tag) & "  AND " & Val(TextBox4.Text) & " BETWEEN RANGO1 AND RANGO2  AND ACTIVO ", 1, EmpCodigo)
            If validez <> "0" Then
                FechaValidez = CDate(validez)
                HOY = Fecha1.Text
                If CDate(FechaValidez) < HOY Then
                    Mensaje("El timbrado del comprobante ya vencio", WinPopup1)
                    Fecha1.Focus()
                    Exit Sub
                End If
            Else
                Mensaje("El comprobante no tiene fecha de validez", WinPopup1)
                TextBox3.Focus()
                Exit Sub
            End If
        End If
        ''Valida si el periodo esta dentro del estandar de fechas del proceso de compra
        If PERIODO1 <> "0" And PERIODO2 <> "0" Then
            FechaPeriodo1 = CDate(PERIODO1)
            FechaPeriodo2 = CDate(PERIODO2)
            FECHAVAL = Fecha1.Text
            If FECHAVAL < FechaPeriodo1 Or FECHAVAL > FechaPeriodo2 Then
                Mensaje("La Fecha no se encuentra dentro del periodo establecido", WinPopup1)
                Fecha1.Text = Now.ToShortDateString
                Fecha1.Focus()
                Exit Sub
            End If
        Else
            Mensaje("No se cuenta con el periodo de validez de comprobantes", WinPopup1)
            Exit Sub
        End If

        If TextBox8.Text = "" Then
            Mensaje("Ingrese una Sucursal", WinPopup1)
            TextBox8.Focus()
            Exit Sub
        End If
        If TextBox2.Tag = 0 Then
            Mensaje("Ingrese un Proveedor", WinPopup1)
            TextBox2.Focus()
            Exit Sub
        End If

        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Tipo de Comprobante", WinPopup1)
            TextBox3.Focus()
            Exit Sub
        End If

        If TextBox4.Text = "" Then
            Mensaje("Ingrese un Número de Comprobante", WinPopup1)
            TextBox4.Focus()
            Exit Sub
        End If

        If Len(TextBox4.Text.Trim) < 13 And TextBox3.Text.Trim <> "EX" Then
            Mensaje("Cantidad de Digitos del Nro de Factura debe ser igual a 13..", WinPopup1)
            TextBox4.Focus()
            Exit Sub
        End If

        If Fecha1.FechaCadena = "" Then
            Mensaje("Ingrese una fecha", WinPopup1)
            Fecha1.Focus()
            Exit Sub
        End If

        If TextBox6.Tag = 0 Then
            Mensaje("Ingrese una Moneda", WinPopup1)
            TextBox6.Focus()
            Exit Sub
        End If

        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotización", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        End If
        If Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        End If
        If TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        End If
        If Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        End If
        If TextBox7.Text = "" Then
            Mensaje("Ingrese un Responsable", WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If
        Dim FormaPago As Integer
        If RadioButton1.Checked Then 'AL  CONTADO

            FormaPago = 0
            If detFormaPago.Rows.Count = 0 Then
                If MsgBox("No se ingreso la Forma de Pago" & vbNewLine & " ¿Desea ingresar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Forma de Pago") = MsgBoxResult.Yes Then
                    cmdFormaPago_Click(Nothing, Nothing)
                    Exit Sub
                End If
            Else
                If Not TotalFormaPago() Then
                    Mensaje("El total de Forma de Pago ingresado no coincide con el total de la Factura", WinPopup1)
                    cmdFormaPago.Focus()
                    Exit Sub
                End If
            End If
        Else    'AL  CREDITO
            FormaPago = 1
            detFormaPago.Rows.Clear()
            dtTarjeta.Rows.Clear()
            dtNotaCredito.Rows.Clear()
            dtCheque.Rows.Clear()
            dtRetencion.Rows.Clear()
            If detPaganza.Rows.Count = 0 Then
                Mensajes("Debe indicar la cantidad de cuotas antes de grabar")
                Exit Sub
            End If
            Dim TotalCredito As Decimal
            Dim TotalCobros As Decimal
            MakeTotalesCobranza2()
            TotalCredito = TxtMoneda14.Text ' Importe total del credito
            TotalCobros = TxtMoneda12.Text ' Total descuentos y cobros
            If TotalCredito <> TotalCobros Then
                Mensajes("El importe total del Crédito debe coincidir con el importe total del Comprobante")
                RadioButton2.Focus()
                Exit Sub
            End If
        End If

        If detCompra.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text.Trim & " no contiene " _
            & "lineas de Detalle ", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If

        ''Verificar cierres para los movimientos al contado

        Dim i As Integer

        Dim fechaPago As Date
        Dim existeCierre As Boolean
        For i = 0 To detFormaPago.Rows.Count - 1
            If detFormaPago.Rows(i)("NUMTIPOPAGO") = "EFE" Or detFormaPago.Rows(i)("NUMTIPOPAGO") = "AVxxx" Then

                fechaPago = cmdFormaPago.Tag
                ''Verificar fecha

                If fechaPago = Now.ToShortDateString Then

                    If sentCierreCaja.VerificarCierre(detFormaPago.Rows(i)("NUMCAJA"), EmpCodigo, cmdFormaPago.Tag, "=") Then
                        Mensaje("Atención.!!! La Caja " & detFormaPago.Rows(i)("NUMEROCAJA") & " ya está cerrada.!", WinPopup1)
                        If UsuNivel = 1 Then 'para poder grabar

                        Else
                            Exit Sub

                        End If

                    End If
                ElseIf fechaPago > Now.ToShortDateString Then
                    Dim codcob As Long
                    Dim descaja As String
                    codcob = funcion.Validar_Tabla("CODCOBRADOR", "CAJA", "NUMEROCAJA ", detFormaPago.Rows(i)("NUMEROCAJA"), EmpCodigo)
                    descaja = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "CODCOBRADOR ", codcob, EmpCodigo)

                    If Not descaja.StartsWith("CAJA CHICA", StringComparison.Ordinal) Then
                        Mensaje("Atención.!!! No puede ingresar movimientos con fecha mayor a la del día!", WinPopup1)

                        Exit Sub
                    End If

                Else

                    If sentCierreCaja.VerificarCierre(detFormaPago.Rows(i)("NUMCAJA"), EmpCodigo, cmdFormaPago.Tag, "<=") Then
                        If UsuNivel <> 1 Then 'para poder grabar
                            Mensaje("Atención.!!! No puede ingresar movimientos " & vbNewLine & "porque existe un cierre con fecha mayor a la ingresada", WinPopup1)

                            Exit Sub
                        Else
                            Mensaje("Atención.!!! Ya existe un cierre con fecha mayor a la ingresada", WinPopup1)

                        End If

                    End If

                End If
            End If
        Next

        Dim registro As Long
        Dim ImprimeCheck As String

        If cmdGrabar.Text = "&Grabar" Then
            ''Comprueba si los controles especiales estas como control en el comprobante
            Dim controlTimbrado As String
            controlTimbrado = funcion.Descripcion_Tabla("CONTROLTIMBRADO", "TIPOCOMPROBANTE", " CODCOMPROBANTE ", TextBox3.Tag, EmpCodigo)
            If controlTimbrado = 1 Then
                registro = funcion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", TextBox4.Text, _
                                             EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND CODPROVEEDOR = " & TextBox2.Tag & " AND NROTIMBRADO = " & Val(TextBox24.Text) & "")
            Else


                registro = funcion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", TextBox4.Text, _
                                             EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND CODPROVEEDOR = " & TextBox2.Tag & " ")

            End If


            If registro <> 0 Then
                Mensaje("Comprobante ya Existe", WinPopup1)
                Exit Sub
            End If
        End If

        If cmdGrabar.Text = "&Grabar" Then
            If TextBox23.Text.Trim.Length <> 0 Then
                TextBox23.Text = funcion.Descripcion_Tabla("NROORDEN", "ORDENPAGO", _
                                     "NROORDEN = " & Val(TextBox23.Text) & " AND CODEMPRESA = " & EmpCodigo & " AND CODCOMPRA IS NULL ----", "", EmpCodigo)
                If TextBox23.Text = "0" Then
                    Mensaje("Número Orden Pago no Existe...", WinPopup1)
                    TextBox23.Text = ""
                    TextBox23.Focus()
                    Exit Sub
                End If
            End If

        End If
        If CheckBox1.Checked = True Then


            TextBox28.Text = "1"


        Else
            TextBox28.Text = "0"


        End If
        If cmdGrabar.Text = "&Grabar" Then

        Else


            If sentCompras.ModificarFormaPagoCOPIAVerificacion(Val(TextBox1.Text), TextBox6.Tag, UsuCodigo, EmpCodigo, CInt(TextBox8.Tag), TextBox2.Tag, TextBox3.Tag, TextBox4.Text, Fecha1.FechaCadena, _
            TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda12.TxtMonedaBase, TxtMoneda10.TxtMonedaBase, TxtMoneda23.TxtMonedaBase, _
            TextBox7.Text, detCompra, detPaganza, IpMaquina, TextBox11.Tag, TextBox12.Tag, _
            FormaPago, detOrdenCompra, detGastoCompra, detPorcentajePrecio, detFormaPago, dtCheque, dtTarjeta, dtNotaCredito, dtRetencion, Label29.Text.Trim, _
            UsuDescripcion, TxtMoneda30.TxtMonedaBase, TxtMoneda33.TxtMonedaBase, candecimales, TextBox24.Text.Trim, cmdFormaPago.Tag, Label19.Text, SucCodigo, IpMaquina, TextBox26.Text.Trim, False, detTarjeta, detDsn, detSimcard, TextBox28.Text.Trim, _
            TextBox23.Text.Trim) = False Then
                Mensaje("El registro no se ha modificado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            Else

                Mensaje("Registro modificado correctamente", WinPopup1)

                If TextBox3.Text <> "EX" Then


                    ImprimirOrden()
                End If


            End If
        End If
        GroupBox2.Enabled = True
        HabilitarBotones()
        HabilitarShow()
        cmdNuevo.Focus()
        CargarDatos = True
        cmdGrabar.Text = ""
        actualizaDetalle = False
        actualizaDetalle = True
        AsignarDataBindsBuscar(CLng(TextBox1.Text))
        If TextBox3.Text <> "EX" Then


            ImprimirComprobante()
        End If
        ''ESTO ES PARA PROVECER A COLOCAR LOS CABALLETAS PERSONALIZADOS
        GIROSTIGO()
    End Sub
    Private Sub MakeTotalesCobranza2()
        Dim impDebe As Decimal

        Dim i As Integer
        Dim row As DataRow
        Dim largoCobros As Integer
        largoCobros = detPaganza.Rows.Count
        For i = 1 To largoCobros
            impDebe += detPaganza.Rows(i - 1).Item("Importe")
        Next

        TxtMoneda14.Text = impDebe
        TxtMoneda14.TextoText(TxtMoneda14.Text)
    End Sub
    Private Sub ImprimirOrden()

        Dim frmMsg As New frmMensaje
        frmMsg.lblMensaje.Text = "Desea Imprimir el Comprobante de Orden de Pago?"
        frmMsg.ShowDialog()
        If frmMsg.DialogResult = Windows.Forms.DialogResult.Yes Then
            ImprimirOrdenPago()
        Else
            Mensaje("Comprobante no Impreso...", WinPopup1)
        End If
        frmMsg.Dispose()

    End Sub
    Private Sub ImprimirOrdenPago()
        Dim condicion1 As String
        condicion1 = " AND O.CODCOMPRA = " & Val(TextBox1.Text.Trim) & " "
        Ver = New VerInformes

        reporte = New Reportes.infOrdenPago
        reporte.SetDataSource(informe.InfOrdenPago(condicion1))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.ShowDialog()


    End Sub
    Private Sub VerConsulta()

    End Sub
    Private Sub Cancelar()
        detCompra.Clear()
        limpiar()
        GroupBox2.Enabled = True
        HabilitarBotones()
        CargarDatos = True
        VerificarDatos()
        HabilitarShow()
        cmdNuevo.Focus()
    End Sub

End Class
End Namespace
