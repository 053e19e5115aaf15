Imports BD.Datos
Imports Funcion.Sistema
Imports Reportes
Imports Microsoft.Office.Interop
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace Stock
Partial Public Class CompraCOPIAVerificacion
    Inherits System.Windows.Forms.Form

#Region "mantenimiento"
    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click

        If MsgBox("¿Desea imprimir la Orden de Pago?", 36, "Orden de Pago") = 6 Then
            ImprimirOrdenPago()
            Mensajes("Imprimiendo...")
        Else
            Mensajes("Orden de Pago no impreso")

        End If


        If MsgBox("¿Desea imprimir el Comprobante?", 36, "Compra") = 6 Then


            Do While nomImpresora = ""
                Mensajes("No ha seleccionado una impresora")
                Dim confirmar As MsgBoxResult = MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Comprobante")
                If confirmar = MsgBoxResult.Ok Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox8.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Dim Imprime As New PrintDocument
                    Imprime.PrinterSettings.PrinterName = nomImpresora
                    If Not Imprime.PrinterSettings.IsValid Then
                        Mensajes("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If
                    Imprime.Dispose()
                Else
                    Exit Do
                End If
            Loop
            If nomImpresora = "" Then
                Mensajes("Comprobante no impreso")
            Else
                Mensajes("Imprimiendo...")
                PrintReport(nomImpresora)
            End If
        Else
            Mensajes("Comprobante no impreso")
        End If
    End Sub
    Private Sub cmdImprimirRetencion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimirRetencion.Click
        Dim codReten As Long = funcion.Maximo("RF.CODRETEN", "PAGORETENFACTURA RF INNER JOIN PAGORETENCION PR ON RF.CODRETEN = PR.CODRETEN WHERE PR.ESTADO = 0 AND RF.CODCOMPRA = " & Val(TextBox1.Text) & "  ")
        If codReten <> 0 Then
            If MsgBox("¿Desea imprimir la Retención?", 36, "Retención") = 6 Then
                ImprimirRetencion(codReten)
            End If
        End If
    End Sub
    Sub ImprimirRetencion(ByVal codReten As Long)
        Dim Sistema As New Funcion.Sistema
        Dim strPath As String
        Dim imprime As New SentInformes.Informes
        Dim infRetCompraNF As New Reportes.impRetencionCompraNF
        Dim nomImpresora As String
        Try
        Dim codCompro = funcion.Maximo("CODCOMPROBANTE", "PAGORETENCION PR WHERE PR.ESTADO = 0 AND PR.CODRETEN = " & codReten & "  ")
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox8.Tag & " AND CODCOMPROBANTE = " & codCompro & " AND IP", IpMaquina, EmpCodigo)
        If nomImpresora = "" Then
            Exit Sub
        End If
        If MsgBox("¿Desea imprimir la Retención en formato auto-impresor?", 36, "Retención") = 6 Then
            Dim dlgPrint = New PrintDialog
            dlgPrint = New PrintDialog

            Try
                dlgPrint.Document = Nothing
                dlgPrint.AllowSomePages = False
            Catch ex As Exception
                MsgBox(ex.ToString)
                Exit Sub
            End Try

            If (dlgPrint.ShowDialog() = DialogResult.OK) Then
                nomImpresora = dlgPrint.PrinterSettings.PrinterName
                imprime.ImpTicketRetencionCompra(EmpCodigo, EmpDescripcion, codReten, candecimales, nomImpresora)
                Mensaje("Imprimiendo...", WinPopup1)
            Else
                Mensaje("Impresión cancelada", WinPopup1)
            End If
        Else
            strPath = Sistema.AppPath(False)
            Try
                Dim Q As String = strPath.Substring(strPath.Length - 3, 3)
                If Q = "bin" Then
                    strPath = strPath.Substring(0, strPath.Length - 4)
                End If
            Finally
            End Try

            strPath = strPath + "\DsBalance.xsd"

            infRetCompraNF.SetDataSource(imprime.ImpRetencionCompra(EmpCodigo, EmpDescripcion, codReten, candecimales))
            infRetCompraNF.PrintOptions.PrinterName = nomImpresora
            imprime.ImpRetencionCompra(EmpCodigo, EmpDescripcion, codReten, candecimales)
            Mensaje("Imprimiendo...", WinPopup1)
            infRetCompraNF.PrintToPrinter(1, 0, 0, 0)
        End If
        Finally
            infRetCompraNF.Close()
            infRetCompraNF.Dispose()
        End Try
    End Sub
    Private Sub TextBox26_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox26.Validated
        If cmdGrabar.Enabled = True Then
            TextBox26.Text = funcion.Descripcion_Tabla("ISNULL(NUMEROTOL,'')", "PROVEEDOR", "NUMEROTOL", TextBox26.Text, EmpCodigo)
            If TextBox26.Text = "" Then
                Mensaje("El PDA no existe", WinPopup1)
            Else
                Label64.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "PROVEEDOR", "NUMEROTOL", TextBox26.Text, EmpCodigo)
            End If
        End If
    End Sub
    Private Sub cmdimpgiros_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdimpgiros.Click
        GIROSTIGO()
    End Sub
    Private Sub GIROSTIGO()
        If TextBox3.Text = "EX" Then
            ImprimirComprobantegirosextraccion()
        End If
    End Sub
    Private Sub ImprimirComprobantegirosextraccion()
        Dim frm As New frmMensaje
        frm.lblMensaje.Text = "Desea imprimir el Comprobante " & TextBox3.Text & " - " & TextBox4.Text
        frm.ShowDialog()
        If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
            Do While nomImpresora = ""
                Mensajes("No ha seleccionado una impresora")
                Dim confirmar As MsgBoxResult = MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Comprobante")
                If confirmar = MsgBoxResult.Ok Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Dim Imprime As New PrintDocument
                    Imprime.PrinterSettings.PrinterName = nomImpresora
                    If Not Imprime.PrinterSettings.IsValid Then
                        Mensajes("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If
                    Imprime.Dispose()
                Else
                    Exit Do
                End If
            Loop
            If nomImpresora = "" Then
                Mensajes("Comprobante no impreso")
            Else
                Mensajes("Imprimiendo Comprobante")
                If TipoImpresion = "Ticket" Then
                    Dim marca As String
                    Dim producto As String
                    Dim presentacion As String
                    Dim nrobarra As String
                    Dim numimpre As String = TextBox13.Text
                    Dim infGiros As New ClienteGiros
                    Me.Enabled = False
                    infGiros.TextBox2.Text = marca
                    infGiros.TextBox4.Text = producto
                    infGiros.TextBox6.Text = presentacion
                    infGiros.TextBox5.Text = nrobarra
                    If infGiros.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        marca = infGiros.TextBox2.Text
                        producto = infGiros.TextBox4.Text
                        presentacion = infGiros.TextBox6.Text
                        nrobarra = infGiros.TextBox5.Text
                        infGiros.Dispose()
                        Me.Enabled = True
                    Else
                        Mensajes("Comprobante no impreso")
                        frm.Dispose()
                        infGiros.Dispose()
                        Me.Enabled = True
                        Exit Sub
                    End If

                    informe.ImprimirBoletaGirosExtraccion(nomImpresora, Val(TextBox1.Text), SucCodigo, DesCobrador, CANDECIMALESIMPORTE, EmpCodigo, "0", PuertoTicket, NroTimbrado, FechaValidez, "", marca, producto, presentacion, nrobarra, TextBox4.Text, "")

                End If
            End If
        Else
            Mensajes("Comprobante no impreso")
        End If
        frm.Dispose()
    End Sub
    Private Sub dgDsn_Navigate(ByVal sender As System.Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDsn.Navigate

    End Sub
    Private Sub GroupBox4_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox4.Enter

    End Sub
    Private Sub TextBox27_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox27.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox26.Focus()
            Case 40
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox27.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim cValores As String
        cValores = "0123456789+" & Chr(8) & Chr(13) & Chr(32)
        If InStr(cValores, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox27_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox27.Validated
        If cmdGrabar.Enabled = True Then

        End If
    End Sub

    Sub limpiar2()
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox26.Text = ""
        TextBox27.Text = ""
        Label20.Text = ""
    End Sub
    Private Sub consultaproductos()
        Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'') ", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1)
    End Sub
    Private Sub TextBox35_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox35.Validated
        If TextBox35.Text.Trim.Length = 0 Then
            TextBox35.Tag = TextBox8.Tag
            TextBox35.Text = TextBox8.Text
        Else
            TextBox35.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox35.Text, EmpCodigo)
            If TextBox35.Tag = 0 Then
                Mensajes("Código no Existe..")
                TextBox35.Text = ""
                TextBox35.Focus()
            Else
                If TextBox8.Tag <> funcion.Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", TextBox35.Tag, EmpCodigo) Then
                    Mensajes("Este depósito no pertenece a la Sucursal..")
                    TextBox35.Text = ""
                    TextBox35.Focus()
                Else
                End If
            End If
        End If
    End Sub
    Private Sub TextBox35_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox35.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox10.Focus()
            Case 40
                TxtMoneda34.Focus()
        End Select
    End Sub
    Private Sub TextBox35_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox35.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim cValores = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & Chr(32) & "*"
        If InStr(cValores, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TxtMoneda34.Focus()
        End If
        If KeyAscii = 42 And Not TextBox35.ReadOnly Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", " CODSUCURSALPERTENECE =  " & TextBox8.Tag & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox35.Tag = Val(Campo_clave_tablas)
                TextBox35.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda34_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda34.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox35.Focus()
            Case 40
                TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda34_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda34.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub dgDetalle_Navigate(ByVal sender As System.Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate
    End Sub
    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged
    End Sub
    Private Sub TextBox35_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox35.TextChanged
    End Sub
    Private Sub cmdconfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdconfirmar.Click
        CONFIRMAR()
    End Sub
    Private Sub CONFIRMAR()
        If PERIODO1 <> "0" And PERIODO2 <> "0" Then
            FechaPeriodo1 = PERIODO1
            FechaPeriodo2 = PERIODO2
            FECHAVAL = Fecha1.Text
            If FECHAVAL < FechaPeriodo1 Or FECHAVAL > FechaPeriodo2 Then
                Mensaje("La Fecha no se encuentra dentro del periodo establecido", WinPopup1)
                cmdCancelar.Enabled = True
                Exit Sub
            End If
        Else
            Mensaje("No se cuenta con el periodo de validez de comprobantes", WinPopup1)
            cmdCancelar.Enabled = True
            Exit Sub
        End If
        If TextBox3.Text = "AUC" Then

            validez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOSACTIVOS", " CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND " & Val(TextBox4.Text) & " BETWEEN RANGO1 AND RANGO2 AND ACTIVO ", 1, EmpCodigo)
            If validez <> "0" Then
                FechaValidez = CDate(validez)
                HOY = Fecha1.Text
                If CDate(FechaValidez) < HOY Then
                    Mensaje("El timbrado del comprobante ya vencio", WinPopup1)
                    cmdCancelar.Enabled = True
                    Exit Sub
                End If
            Else
                Mensaje("El comprobante no tiene fecha de validez", WinPopup1)
                cmdCancelar.Enabled = True
                Exit Sub
            End If

        End If
        If TextBox1.Text.Trim.Length = 0 Then
            Exit Sub
        End If
        Dim codCompra As Long = CLng(TextBox1.Text)
        Dim codCompraRRHH = funcion.Maximo("CODCOMPRA", "COMPRASRRHH WHERE CODRETEN IS NOT NULL AND CODCOMPRA = " & codCompra & " ")
        If codCompraRRHH > 0 Then
            Mensaje("Esta compra no se puede modificar porque la Retención ya fue generada en Recursos Humanos", WinPopup1)
            Exit Sub
        Else
            Dim numero As Int64 = funcion.Maximo("ISNULL(CODCOMPRA,0)", "COMPRAS  WHERE MODALIDADPAGO = 1 AND CODCOMPRA = " & codCompra & " ")
            If numero > 0 Then
            Else
                Dim numero2 As Int64 = funcion.Maximo("ISNULL(CODCOMPRA,0)", "COMPRAS  WHERE MODALIDADPAGO = 0 AND CODCOMPRA = " & codCompra & " AND CODCOMPRA IN (SELECT CODCOMPRA FROM COMPRASFORMAPAGO WHERE CODCOMPRA = " & codCompra & ") ")
                If numero2 = 0 Then
                    Mensaje("Esta compra no puede ser confirmada porque no posee forma de pago, favor verificar... ", WinPopup1)
                    Exit Sub

                End If
            End If
            Dim numeroVerificacion As Int64 = funcion.Maximo("ISNULL(CODCOMPRA,0)", "COMPRAS  WHERE ISNULL(VERIFICADO,0) = 1 AND CODCOMPRA = " & codCompra & " ")
            If numeroVerificacion > 0 Then
                Mensaje("Esta compra ya fue verificada... ", WinPopup1)

            Else

                If MsgBox("¿Desea confirmar que los datos del comprobante están correctos?", 36, "Confirmación") = 6 Then
                    CheckBox1.Checked = True
                    TextBox28.Text = "1"
                    PorcentajePredeterminado()
                    cmdGrabar.Text = "&GrabarMod."
                    Grabar()

                Else

                    Exit Sub
                End If




            End If

        End If


    End Sub
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        compraverificacion()

    End Sub
    Private Sub compraverificacion()
        Dim codCompra As String = Me.TextBox1.Text.Trim()
        Ver = New VerInformes
        reporte = New Reportes.infControlCompraVerificacion
        reporte.SetDataSource(informe.infControlCargaComprasVerificacion(codCompra, candecimales, CLng(TextBox6.Tag), Me.TxtMoneda1.Text.Trim, Me.TxtMoneda2.Text.Trim, 1))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.ShowDialog()
        reporte.Close()
        reporte.Dispose()
        Ver.Dispose()
    End Sub

    Private Sub TextBox8_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub Label62_Click(sender As System.Object, e As System.EventArgs) Handles Label62.Click

    End Sub

    Private Sub TextBox9_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox9.MouseClick

    End Sub

#End Region
End Class
End Namespace
