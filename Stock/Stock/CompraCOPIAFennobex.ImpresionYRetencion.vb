Imports System.Data.SqlClient
Imports BD.Datos
Namespace Stock
Partial Public Class CompraCOPIAFennobex
    Inherits System.Windows.Forms.Form

    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click

        If MsgBox("¿Desea imprimir la Orden de Pago?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Orden de Pago") = MsgBoxResult.Yes Then
            ImprimirOrdenPago()
            Mensajes("Imprimiendo...")
        Else
            Mensajes("Orden de Pago no impreso")
        End If
        If MsgBox("¿Desea imprimir el Comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Compra") = MsgBoxResult.Yes Then
            Do While nomImpresora = ""
                Mensajes("No ha seleccionado una impresora")
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox8.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Dim impre As Printing.PrintDocument = New Printing.PrintDocument
                    impre.PrinterSettings.PrinterName = nomImpresora
                    If Not impre.PrinterSettings.IsValid Then
                        Mensajes("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If
                    impre.Dispose()
                Else : Exit Do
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
        Dim CodRetener As Long = funcion.Maximo("RF.CODRETEN", "PAGORETENFACTURA RF INNER JOIN PAGORETENCION PR ON RF.CODRETEN = PR.CODRETEN WHERE PR.ESTADO = 0 AND RF.CODCOMPRA = " & Val(TextBox1.Text) & "  ")
        If CodRetener <> Nothing Then
            If MsgBox("¿Desea imprimir la Retención?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Retención") = MsgBoxResult.Yes Then
                ImprimirRetencion(CodRetener)
            End If
        End If

    End Sub
    Public Sub ImprimirRetencion(ByVal codReten As Long)
        Dim pathApp As String
        Dim cSis As New Funcion.Sistema()
        Dim objInforme As New SentInformes.Informes
        Dim groRetencionVenta As New Reportes.impRetencionCompraNF
        Dim nomImpresora As String
        Try
        Dim codcomprtRetVenta As Object = funcion.Maximo("CODCOMPROBANTE", "PAGORETENCION PR WHERE PR.ESTADO = 0 AND PR.CODRETEN = " & codReten & "  ")
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox8.Tag & " AND CODCOMPROBANTE = " & codcomprtRetVenta & " AND IP", IpMaquina, EmpCodigo)
        If nomImpresora = "" Then
            Exit Sub
        End If

        If MsgBox("¿Desea imprimir la Retención en formato auto-impresor?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Retención") = MsgBoxResult.Yes Then

            Dim PrintDialog1 As New System.Windows.Forms.PrintDialog
            PrintDialog1 = New PrintDialog()
            Try
                PrintDialog1.Document = Nothing
                PrintDialog1.AllowSomePages = False
            Catch ex As Exception
                MsgBox(ex.ToString)
                Exit Sub
            End Try

            If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                nomImpresora = PrintDialog1.PrinterSettings.PrinterName
                objInforme.ImpTicketRetencionCompra(EmpCodigo, EmpDescripcion, codReten, candecimales, nomImpresora)
                Principal.Mensaje("Imprimiendo...", WinPopup1)

            Else
                Principal.Mensaje("Impresión cancelada", WinPopup1)
            End If
        Else
            pathApp = cSis.AppPath(False)
            Try
                Dim auxStr As String = pathApp.Substring(pathApp.Length - 3, 3)
                If auxStr = "bin" Then
                    pathApp = pathApp.Substring(0, pathApp.Length - 4)
                End If
            Finally

            End Try

            pathApp = pathApp + "\DsBalance.xsd"
            groRetencionVenta.SetDataSource(objInforme.ImpRetencionCompra(EmpCodigo, EmpDescripcion, codReten, candecimales))
            groRetencionVenta.PrintOptions.PrinterName = nomImpresora
            objInforme.ImpRetencionCompra(EmpCodigo, EmpDescripcion, codReten, candecimales)
            Principal.Mensaje("Imprimiendo...", WinPopup1)
            groRetencionVenta.PrintToPrinter(1, False, 0, 0)
        End If
        Finally
            groRetencionVenta.Close()
            groRetencionVenta.Dispose()
        End Try
    End Sub
    Private Sub TextBox26_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox26.Validated
        If cmdGrabar.Enabled = True Then
            TextBox26.Text = funcion.Descripcion_Tabla("ISNULL(NUMEROTOL,'')", "PROVEEDOR", "NUMEROTOL", TextBox26.Text, EmpCodigo)
            If TextBox26.Text = "" Then
                Principal.Mensaje("El PDA no existe", WinPopup1)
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

        Dim mens As frmMensaje = New frmMensaje
        mens.lblMensaje.Text = "Desea imprimir el Comprobante " & TextBox3.Text & " - " & TextBox4.Text
        mens.ShowDialog()
        If mens.DialogResult = Windows.Forms.DialogResult.Yes Then
            Do While nomImpresora = ""
                Mensajes("No ha seleccionado una impresora")
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Dim impre As Printing.PrintDocument = New Printing.PrintDocument
                    impre.PrinterSettings.PrinterName = nomImpresora
                    If Not impre.PrinterSettings.IsValid Then
                        Mensajes("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If
                    impre.Dispose()
                Else : Exit Do
                End If
            Loop
            If nomImpresora = "" Then
                Mensajes("Comprobante no impreso")
            Else
                Mensajes("Imprimiendo Comprobante")
                If TipoImpresion = "Ticket" Then 'Formato de Impresión Habilitada para Ticket
                    Dim Cierre As String = TextBox13.Text

                    Dim Rs As String
                    Dim Dato4 As String
                    Dim Dato6 As String
                    Dim Dato5 As String
                    Dim Clientegiros As ClienteGiros
                    Clientegiros = New ClienteGiros
                    Me.Enabled = False
                    Clientegiros.TextBox2.Text = Rs

                    Clientegiros.TextBox4.Text = Dato4
                    Clientegiros.TextBox6.Text = Dato6
                    Clientegiros.TextBox5.Text = Dato5

                    If Clientegiros.ShowDialog = System.Windows.Forms.DialogResult.OK Then

                        Rs = Clientegiros.TextBox2.Text
                        Dato4 = Clientegiros.TextBox4.Text
                        Dato6 = Clientegiros.TextBox6.Text
                        Dato5 = Clientegiros.TextBox5.Text
                        Clientegiros.Dispose()

                        Me.Enabled = True

                    Else
                        Mensajes("Comprobante no impreso")
                        mens.Dispose()
                        Clientegiros.Dispose()
                        Me.Enabled = True
                        Exit Sub
                    End If
                    informe.ImprimirBoletaGirosExtraccion(nomImpresora, Val(TextBox1.Text), SucCodigo, DesCobrador, CANDECIMALESIMPORTE, EmpCodigo, "0", PuertoTicket, NroTimbrado, FechaValidez, "", Rs, Dato4, Dato6, Dato5, TextBox4.Text, "")
                End If
            End If
        Else
            Mensajes("Comprobante no impreso")
        End If
        mens.Dispose()
    End Sub
    Private Sub dgDsn_Navigate(ByVal sender As System.Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDsn.Navigate

    End Sub

    Private Sub GroupBox4_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox4.Enter

    End Sub

    Private Sub TextBox27_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox27.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox26.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox27.KeyPress
        Dim ValKeyAscii As Short = Asc(e.KeyChar)
        Dim Cadena As String = "0123456789+" & Chr(8) & Chr(13) & " "
        If InStr(Cadena, Chr(ValKeyAscii)) = 0 Then
            ValKeyAscii = 0
        Else
            If ValKeyAscii = 13 Then TextBox3.Focus()
        End If
        If ValKeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox27_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox27.Validated
        If cmdGrabar.Enabled = True Then
        End If
    End Sub
    Public Sub limpiar2()
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox26.Text = ""
        TextBox27.Text = ""
        Label20.Text = ""
    End Sub
    Private Sub consultaproductos()
        MdBuscador.Buscar_TablaF9COPIA("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'') ", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1, "", 0)
    End Sub
    Private Sub TextBox35_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox35.Validated
        TextBox35.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox35.Text, EmpCodigo)
        If TextBox35.Tag = 0 Then
            Mensajes("Código no Existe..")
            TextBox35.Text = ""
            TextBox35.Focus()
        Else
            'VERIFICACION DE SUCURSAL PERTENECIENTE A OTRA SUCURSAL
            Dim CodSucPerte As Long
            CodSucPerte = funcion.Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", TextBox35.Tag, EmpCodigo)

            If CodSucPerte > 0 Then
                If (TextBox8.Tag <> TextBox35.Tag) Then
                    If (TextBox8.Tag <> funcion.Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", TextBox35.Tag, EmpCodigo)) Then
                        Mensajes("Este depósito no pertenece a la Sucursal..")
                        TextBox35.Text = ""
                        TextBox35.Focus()
                    End If
                End If

            Else

                If (TextBox8.Tag <> TextBox35.Tag) Then
                    Mensajes("Esta es una Sucursal principal, unicamente puede utilizar depósitos dependientes..")
                    TextBox35.Text = ""
                    TextBox35.Focus()
                End If
            End If

        End If
    End Sub

    Private Sub TextBox35_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox35.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TxtMoneda34.Focus()
        End Select
    End Sub

    Private Sub TextBox35_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox35.KeyPress
        Dim ValKeyAscii As Short = Asc(e.KeyChar)
        Dim Cadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(Cadena, Chr(ValKeyAscii)) = 0 Then ValKeyAscii = 0
        If ValKeyAscii = 13 Then
            TxtMoneda34.Focus()
        End If
        If ValKeyAscii = 42 And TextBox35.ReadOnly = False Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", " CODSUCURSALPERTENECE =  " & TextBox8.Tag & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox35.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox35.Text = MdBuscador.Campo_numero_tablas
            End If
            e.Handled = True
        End If

        If ValKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda34_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda34.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox35.Focus()
            Case Keys.Down
                If manejavenc = 1 Then
                    Fecha3.Focus()
                Else
                    TxtMoneda3.Focus()
                End If
        End Select
    End Sub


    Private Sub TxtMoneda34_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda34.KeyPress
        Dim ValKeyAscii As Short = Asc(e.KeyChar)
        If ValKeyAscii = 13 Then
            If manejavenc = 1 Then
                Fecha3.Focus()
            Else
                TxtMoneda3.Focus()
            End If
        End If
        If ValKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As System.Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TextBox35_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox35.TextChanged

    End Sub

    Private Sub TxtMoneda34_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda34.TextChanged

    End Sub

    Private Sub Nuevo1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo1.Click

    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        compraverificacion()
    End Sub

    Private Sub compraverificacion()
        Dim NumComp As String = TextBox1.Text.Trim
        Ver = New VerInformes
        reporte = New Reportes.infControlCompraVerificacion
        reporte.SetDataSource(informe.infControlCargaComprasVerificacion(NumComp, candecimales, TextBox6.Tag, TxtMoneda1.Text.Trim, TxtMoneda2.Text.Trim, 0))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.ShowDialog()
        reporte.Close()
        reporte.Dispose()
        Ver.Dispose()
    End Sub
    Private Sub TxtMoneda4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub TxtMoneda6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda6.TextChanged

    End Sub

    Private Sub TextBox20_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged

    End Sub

    Private Sub TextBox21_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox21.TextChanged

    End Sub

    Private Sub Label30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label30.Click

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub Label62_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label62.Click

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub Fecha3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox45.Focus()
        End Select
    End Sub

    Private Sub Fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim ValKeyAscii As Short = Asc(e.KeyChar)
        If ValKeyAscii = 13 Then
            TextBox45.Focus()
        End If
        If ValKeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub Fecha3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha3.TextChanged

    End Sub

    Private Sub Fecha3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha3.Validated
        If manejavenc = 1 Then
            If Fecha3.Text = "  /  /    " Then
                Principal.Mensaje("Debe ingresar fecha de vencimiento", WinPopup1)
                Fecha3.Focus()
            ElseIf IsDate(Fecha3.FechaCadena) = False Then
                Fecha3.Focus()
            Else
                If Fecha3.FechaDate < Now.ToShortDateString Then
                    Principal.Mensaje("La Fecha de Vencimiento es menor a la Fecha actual", WinPopup1)
                    Fecha3.Focus()
                ElseIf Fecha3.FechaDate = Now.ToShortDateString Then
                    Principal.Mensaje("La Fecha de Vencimiento es igual a la Fecha actual", WinPopup1)
                    Fecha3.Focus()
                Else
                    Dim dia, mes, anho As Integer
                    Dim fecha As Date = CDate(Fecha3.FechaCadena)
                    mes = fecha.Month
                    anho = fecha.Year
                    dia = Date.DaysInMonth(anho, mes)
                    Dim fechavcto As String
                    fechavcto = dia & "/" & mes & "/" & anho
                    If funcion.Descripcion_Tabla("LOTE", "PRODUCTOSUCURSALVENCIMIENTO", "CODPRODUCTO = " & TextBox9.Tag & " AND CODSUCURSAL = " & Me.TextBox35.Tag & " AND FECHAVCTO = '" & fechavcto & "'--", fechavcto, EmpCodigo) <> "0" Then
                        TextBox45.Text = funcion.Descripcion_Tabla("LOTE", "PRODUCTOSUCURSALVENCIMIENTO", "CODPRODUCTO = " & TextBox9.Tag & " AND CODSUCURSAL = " & Me.TextBox35.Tag & " AND FECHAVCTO = '" & fechavcto & "'--", fechavcto, EmpCodigo)
                    End If
                End If
            End If
        Else
            Fecha3.Text = ""
        End If
    End Sub

    Private Sub TextBox45_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox45.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha3.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox45_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox45.KeyPress
        Dim ValKeyAscii As Short = Asc(e.KeyChar)
        If ValKeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If ValKeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox45_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox45.TextChanged

    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub
End Class
End Namespace
