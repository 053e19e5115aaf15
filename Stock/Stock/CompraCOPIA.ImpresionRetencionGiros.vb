Imports System.Management
Imports Funcion.Sistema
Imports SentInformes.Informes
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports Microsoft.Win32
Imports BD.GeneralBD


Namespace Stock
Partial Public Class CompraCOPIA
    Inherits System.Windows.Forms.Form

#Region "METODOS Y FUNCIONES"

    Private Sub PorcentajePredeterminado()
        Dim Ds As New DataSet
        Try
            'Inicio: Buscar los datos del porcentaje de retención a aplicar al asiento automático de la compra
            TxtMoneda30.Text = ""
            Ds = Funcion.Predeterminado("CODTIPORETEN", "PORCENTAJE", "BASEMINIMA", "TIPORETENCION", EmpCodigo, "PRIORIDAD")
            Me.TxtMoneda30.DataBindings.Clear()
            Me.TxtMoneda31.DataBindings.Clear()
            TxtMoneda30.TxtMonedaDecimales = 2
            TxtMoneda31.TxtMonedaDecimales = candecimales
            Me.TxtMoneda30.DataBindings.Add(New Binding("Text", Ds, "Table.PORCENTAJE"))
            Me.TxtMoneda31.DataBindings.Add(New Binding("Text", Ds, "Table.BASEMINIMA"))
            TxtMoneda30.TextoSQL(TxtMoneda30.Text)
            TxtMoneda31.TextoSQL(TxtMoneda31.Text)

            TxtMoneda31.Text = Math.Round(CDec(TxtMoneda31.Text) / CDec(TxtMoneda1.Text), candecimales)
            TxtMoneda31.TextoSQL(TxtMoneda31.Text)
            'Fin: Buscar los datos del porcentaje de retención a aplicar al asiento automático de la compra
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If TxtMoneda30.Text = "" Then
                Mensaje("No existe un porcentaje predeterminado, por favor ingrese uno")
            End If
        End Try
    End Sub

    Private Sub TxtMoneda11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda11.TextChanged
        If cmdGrabar.Enabled Then
            If Funcion.Validar_Tabla("EXENTO", "PROVEEDOR", "NUMPROVEEDOR", TextBox2.Text, EmpCodigo) = 0 Then
                Me.VerificaRetencion()
            Else
                TxtMoneda32.Text = 0
                TxtMoneda33.Text = 0
            End If
        End If
    End Sub

    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        If MsgBox("¿Desea imprimir la Orden de Pago?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Orden de Pago") = MsgBoxResult.Yes Then
            Me.ImprimirOrdenPago()
            Me.Mensajes("Imprimiendo...")
        Else
            Me.Mensajes("Orden de Pago no impreso")
        End If
        If MsgBox("¿Desea imprimir el Comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Compra") = MsgBoxResult.Yes Then
            While nomImpresora = ""
                Me.Mensajes("No ha seleccionado una impresora")
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox8.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Dim PrDoc As New PrintDocument()
                    PrDoc.PrinterSettings.PrinterName = nomImpresora
                    If Not PrDoc.PrinterSettings.IsValid Then
                        Me.Mensajes("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If
                    PrDoc.Dispose()
                Else
                    Exit While
                End If
            End While
            If nomImpresora = "" Then
                Me.Mensajes("Comprobante no impreso")
            Else
                Me.Mensajes("Imprimiendo...")
                Me.PrintReport(nomImpresora)
            End If
        Else
            Me.Mensajes("Comprobante no impreso")
        End If
    End Sub

    Private Sub cmdImprimirRetencion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimirRetencion.Click
        Dim codReten As Long = Funcion.Maximo("RF.CODRETEN", "PAGORETENFACTURA RF INNER JOIN PAGORETENCION PR ON RF.CODRETEN = PR.CODRETEN WHERE PR.ESTADO = 0 AND RF.CODCOMPRA = " & Val(TextBox1.Text) & "  ")
        If codReten <> 0 Then
            If MsgBox("¿Desea imprimir la Retención?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Retención") = MsgBoxResult.Yes Then
                Me.ImprimirRetencion(codReten)
            End If
        End If
    End Sub

    Sub ImprimirRetencion(ByVal codReten As Long)
        Dim Archivo As String
        Dim sist As New Funcion.Sistema
        Dim inf As New SentInformes.Informes
        Dim crReporte As New Reportes.impRetencionCompraNF
        Dim comprobante As Object

        comprobante = funcion.Maximo("CODCOMPROBANTE", "PAGORETENCION PR WHERE PR.ESTADO = 0 AND PR.CODRETEN = " & codReten & "  ")
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox8.Tag & " AND CODCOMPROBANTE = " & comprobante & " AND IP", IpMaquina, EmpCodigo)
        If nomImpresora = "" Then
            Exit Sub
        End If
        'Seleccion de tipo de impresión del informe de retención
        Dim mensaje2 As String = "¿Desea imprimir la Retención en formato auto-impresor?"
        Dim Caption2 As String = "Retención"
        Dim buttons2 As MsgBoxStyle = MsgBoxStyle.YesNo + MsgBoxStyle.Question
        Dim Response2 As MsgBoxResult = MsgBox(mensaje2, buttons2, Caption2)

        If Response2 = MsgBoxResult.Yes Then ' User chose Yes.

            Dim preview2 As New System.Windows.Forms.PrintDialog
            preview2 = New System.Windows.Forms.PrintDialog()
            Try
                preview2.Document = Nothing
                preview2.AllowSomePages = False
            Catch exep As Exception
                MsgBox(exep.ToString)
                Exit Sub
            End Try

            If preview2.ShowDialog() = DialogResult.OK Then
                nomImpresora = preview2.PrinterSettings.PrinterName
                inf.ImpTicketRetencionCompra(EmpCodigo, EmpDescripcion, codReten, candecimales, nomImpresora)
                Mensaje("Imprimiendo...", WinPopup1)
            Else
                Mensaje("Impresión cancelada", WinPopup1)
            End If
        Else
            Archivo = sist.AppPath(False)
            Try
                Dim strTemp As String = Archivo.Substring(Archivo.Length - 3, 3)
                If strTemp = "bin" Then
                    Archivo = Archivo.Substring(0, Archivo.Length - 4)
                End If

            Finally

            End Try
            Archivo &= "\DsBalance.xsd"

            crReporte.SetDataSource(inf.ImpRetencionCompra(EmpCodigo, EmpDescripcion, codReten, candecimales))
            crReporte.PrintOptions.PrinterName = nomImpresora
            inf.ImpRetencionCompra(EmpCodigo, EmpDescripcion, codReten, candecimales)
            Mensaje("Imprimiendo...", WinPopup1)

            crReporte.PrintToPrinter(1, False, 0, 0)
        End If
        crReporte.Close()
        crReporte.Dispose()

    End Sub

    Private Sub TextBox26_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox26.Validated
        If cmdGrabar.Enabled Then
            TextBox26.Text = funcion.Descripcion_Tabla("ISNULL(NUMEROTOL,'')", "PROVEEDOR", "NUMEROTOL", TextBox26.Text, EmpCodigo)
            If TextBox26.Text = "" Then
                Mensaje("El PDA no existe", WinPopup1)
                Exit Sub
            End If
            Label64.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "PROVEEDOR", "NUMEROTOL", TextBox26.Text, EmpCodigo)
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
        Dim Mensaje As New frmMensaje
        Dim nombres As String
        Dim x As String
        Dim cedula As String
        Dim ruc As String
        Dim referencia As String
        Mensaje.lblMensaje.Text = "Desea imprimir el Comprobante " & TextBox3.Text & " - " & TextBox4.Text
        Mensaje.ShowDialog()
        If Mensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
            While nomImpresora = ""
                Me.Mensajes("No ha seleccionado una impresora")
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Dim PrDoc As New PrintDocument()
                    PrDoc.PrinterSettings.PrinterName = nomImpresora
                    If Not PrDoc.PrinterSettings.IsValid Then
                        Me.Mensajes("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If
                    PrDoc.Dispose()
                Else
                    Exit While
                End If
            End While

            If nomImpresora = "" Then
                Me.Mensajes("Comprobante no impreso")
            Else
                Me.Mensajes("Imprimiendo Comprobante")
                If TipoImpresion = "Ticket" Then
                    x = TextBox13.Text

                    Dim blanco As New ClienteGiros
                    Enabled = False

                    'Recupera la pantalla
                    blanco.TextBox2.Text = nombres
                    blanco.TextBox4.Text = cedula
                    blanco.TextBox6.Text = ruc
                    blanco.TextBox5.Text = referencia

                    If blanco.ShowDialog = Windows.Forms.DialogResult.OK Then
                        nombres = blanco.TextBox2.Text
                        cedula = blanco.TextBox4.Text
                        ruc = blanco.TextBox6.Text
                        referencia = blanco.TextBox5.Text
                        blanco.Dispose()
                        Enabled = True
                    Else

                        Mensajes("Comprobante no impreso")
                        Mensaje.Dispose()
                        blanco.Dispose()
                        Enabled = True
                        Exit Sub
                    End If
                    informe.ImprimirBoletaGirosExtraccion(nomImpresora, Val(TextBox1.Text), SucCodigo, DesCobrador, CANDECIMALESIMPORTE, EmpCodigo, "0", PuertoTicket, NroTimbrado, FechaValidez, "", nombres, cedula, ruc, referencia, TextBox4.Text, "")
                End If
            End If
        Else
            Me.Mensajes("Comprobante no impreso")
        End If
        Mensaje.Dispose()
    End Sub

#End Region

    Private Sub dgDsn_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDsn.Navigate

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
        Dim Key As Short = Asc(e.KeyChar)
        Dim strValidKeyChars As String = "0123456789+" & vbBack & vbCr & " "
        If InStr(strValidKeyChars, Chr(Key)) = 0 Then Key = 0
        If Key = 13 Then
            Me.TextBox3.Focus()
        End If
        If Key = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox27_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox27.Validated
        If cmdGrabar.Enabled Then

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


    Private Sub TextBox35_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox35.Validated
        TextBox35.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox35.Text, EmpCodigo)
        If TextBox35.Tag = 0 Then
            Mensajes("Código no Existe..")
            TextBox35.Text = ""
            TextBox35.Focus()
            Exit Sub
        End If
        If funcion.Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", TextBox35.Tag, EmpCodigo) > 0 Then
            If TextBox8.Tag <> TextBox35.Tag Then
                If TextBox8.Tag <> funcion.Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", TextBox35.Tag, EmpCodigo) Then
                    Mensajes("Este depósito no pertenece a la Sucursal..")
                    TextBox35.Text = ""
                    TextBox35.Focus()
                    Exit Sub
                End If
            End If
        End If
    End Sub

    Private Sub TextBox35_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox35.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                Me.TxtMoneda34.Focus()
        End Select
    End Sub

    Private Sub TextBox35_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox35.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        Dim strValidKeyChars As String = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " *"
        If InStr(strValidKeyChars, Chr(Key)) = 0 Then Key = 0
        If Key = 13 Then
            Me.TxtMoneda34.Focus()
        End If
        If Key = 42 And TextBox35.ReadOnly = False Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", " (CODSUCURSALPERTENECE =  " & TextBox8.Tag & " or CODSUCURSALPERTENECE IS NULL) AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox35.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox35.Text = MdBuscador.Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If Key = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda34_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda34.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox35.Focus()
            Case Keys.Down
                If manejavenc = 1 Then
                    Me.Fecha3.Focus()
                Else
                    Me.TxtMoneda3.Focus()
                End If
        End Select
    End Sub

    Private Sub TxtMoneda34_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda34.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then
            If manejavenc = 0 Then
                Me.TxtMoneda3.Focus()
            Else
                Me.Fecha3.Focus()
            End If
        End If
        If Key = 0 Then e.Handled = True
    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TextBox35_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox35.TextChanged

    End Sub

    Private Sub TxtMoneda34_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda34.TextChanged

    End Sub

    Private Sub Nuevo1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo1.Click


    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        compraverificacion()
    End Sub
#Region "VERIFICACION DE COMPRA"

    Private Sub compraverificacion()
        Dim textocod As String
        textocod = TextBox1.Text.Trim
        If textocod = "" Then Exit Sub
        Ver = New VerInformes
        reporte = New Reportes.infControlCompraVerificacion
        reporte.SetDataSource(informe.infControlCargaComprasVerificacion(CInt(textocod), candecimales, TextBox6.Tag, TxtMoneda1.Text.Trim, TxtMoneda2.Text.Trim, 0))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.ShowDialog()
    End Sub

#End Region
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

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

    End Sub

    Private Sub TextBox22_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox22.TextChanged

    End Sub

    Private Sub Panel8_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel8.Paint

    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged

    End Sub

    Private Sub Label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.Click

    End Sub

    Private Sub Fecha3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda34.Focus()
            Case Keys.Down
                Me.TextBox29.Focus()
        End Select
    End Sub

    Private Sub Fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then
            Me.TextBox29.Focus()
        End If
        If Key = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha3.TextChanged

    End Sub

End Class
End Namespace
