' Prints the wholesale sale's receipt and keeps the detail grid in step when its last line is
' removed. Imprimir reads per-machine print settings from DETPC, keyed by branch, voucher type and
' machine IP. For the AUI and 310 voucher types it prints tickets through informe or sentVentas
' and then calls actualizarImpreso to bump the sale's print counter. Every other type goes to a
' Crystal report. EliminarDetalleLimite deletes the last line, renumbers "Lin" in both detVentas
' and dtEnvase so container rows stay tied to their lines, recalculates totals and rebinds the
' grid.
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class VentasMayoristas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Setting imprimirboleta forces the ticket path even when the configured format is not a
    ''' ticket. It also lets a sale without a CDC print a non-electronic delivery ticket instead of
    ''' showing the error.
    ''' </summary>
    Private Sub Imprimir(Optional imprimirboleta As Boolean = False)
        Dim objFuncion As New Funcion.Sistema
        Dim AppPath As String = objFuncion.AppPath(False)
        ' ISNULL turns a missing copy count into "0". CInt of that value later sets how often the
        ' ticket loops run, so "0" means nothing prints in those loops. The filter text ends with
        ' the IP column, and IpMaquina supplies its value.
        cant_impresion = funcion.Descripcion_Tabla("ISNULL(CANT_IMPRESION, '0')", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
        Dim num_doc As Short = funcion.Validar_Tabla("IMPRIMIR_KUDE", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
        ' This check runs before any report or ticket is built, so a machine without a configured
        ' printer only gets the message.
        If nomImpresora = "" Then
            Mensaje("Comprobante no impreso", WinPopup1)
            Exit Sub
        End If

        Dim puerto As String
        ' The Crystal report is only prepared for types other than AUI and 310. If neither option
        ' is checked, reporte is not reassigned here.
        If TextBox3.Text.Trim <> "AUI" And TextBox3.Text.Trim <> "310" Then

            If RadioButton1.Checked = True Then
                reporte = New Reportes.impFacturaMayoristaContado
            ElseIf RadioButton2.Checked = True Then
                reporte = New Reportes.impFacturaMayorista
            End If

            reporte.SetDataSource(informe.ImpFacturaVentaMayorista(TextBox1.Text, canDecimales, Label63.Text, True, TxtMoneda34.Text, TxtMoneda39.Text, codSucursalPertenece, IpMaquina))
        End If
        ' Style 103 formats the validity dates as dd/mm/yyyy. The timbrado and both dates are
        ' passed to every ticket call below.
        NroTimbrado = funcion.Descripcion_Tabla("NROTIMBRADO", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo)
        FechaValidezInicio = funcion.Descripcion_Tabla("convert(varchar(10),INICIOVALIDEZ,103)", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

        FechaValidez = funcion.Descripcion_Tabla("convert(varchar(10),VALIDEZ,103)", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

        Dim formato As String = funcion.Descripcion_Tabla("FORMATO_KUDE", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
        ' This first read of the CDC is used for the format test only after being read again once
        ' the send task has been awaited.
        Dim cdc As String = funcion.Descripcion_Tabla("CDC", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo)

        If TextBox3.Text.Trim = "AUI" Or TextBox3.Text.Trim = "310" Then
            If num_doc = 1 Then
                Try
                    ' Any exception from waiting on the send task is swallowed so printing still
                    ' goes ahead. The CDC is read again after this wait.
                    enviarComprobante.Wait()
                Catch ex As Exception
                    'si está abierto el archivo a enviar, se genera la excepción...
                End Try
                cdc = funcion.Descripcion_Tabla("CDC", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo)
                ' The test compares strings, so "0", an empty CDC and Nothing fail it, while a CDC
                ' such as "01…" passes because it is longer than "0" with the same leading
                ' character.
                If imprimirboleta OrElse ((formato = "FACTURA_TICKET" Or formato = "FORMATO_TICKET") And cdc > "0") Then
                    If RadioButton2.Checked Then
                        Dim respuesta As DialogResult = System.Windows.Forms.DialogResult.No
                        ' Each iteration prints one copy. For example, a cant_impresion of "2"
                        ' runs i = 1 and i = 2.
                        For i As Integer = 1 To CInt(cant_impresion)
                            puerto = puertoTicket
                            ' Without a CDC, only imprimirboleta leads to a print, here a credit
                            ' delivery ticket with no QR. Otherwise the error box appears once per
                            ' copy.
                            If cdc = Nothing Or cdc = "" Or cdc = "0" Then
                                If imprimirboleta Then
                                    If imprimirboleta Then
                                        respuesta = System.Windows.Forms.DialogResult.Yes
                                    End If

                                    If respuesta = System.Windows.Forms.DialogResult.Yes Then
                                        Dim usuario As String = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)
                                        informe.impresionEntregaMercaderiasCredito(nomImpresora, Val(TextBox1.Text), SucCodigo, usuario, canDecimales, EmpCodigo, UsuCodigo, TxtMoneda27.TxtMonedaBase, TxtMoneda25.TxtMonedaBase, puerto, TxtMoneda34.Text, NroTimbrado, FechaValidez, FechaValidezInicio, TxtMoneda1.TxtMonedaBase, "", TextBox3.Text.Trim, "", Nothing, Nothing)
                                        Mensaje("Imprimiendo comprobante", WinPopup1)
                                    End If
                                Else
                                    MessageBox.Show("Error al imprimir el KUDE." & vbCrLf & "El comprobante no ha sido enviado, no posee CDC" &
                                                    vbCrLf & "FAVOR REENVIAR", "Impresión de Comprobantes", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                            Else 'si tiene CDC
                                ' The signed XML is stored base64-encoded. It is decoded with the
                                ' system default code page and parsed, and RucConsulta.Necesito
                                ' turns it into the text drawn as the QR image. A malformed
                                ' document makes LoadXml throw, and that exception leaves Imprimir
                                ' uncaught.
                                Dim XMLFIRMADO As String = funcion.Descripcion_Tabla("XML_FIRMADO", "VENTAS", "CDC", cdc, EmpCodigo)
                                Dim xmlAsFileBytes() As Byte
                                xmlAsFileBytes = System.Convert.FromBase64String(XMLFIRMADO)
                                Dim xmlAsString As String = System.Text.Encoding.Default.GetString(xmlAsFileBytes)
                                Dim doc As New Xml.XmlDocument()
                                doc.LoadXml(xmlAsString)
                                Dim resultado As String
                                resultado = RucConsulta.Necesito(doc)
                                Dim qr As Image = funcion.GenerarQRVectorial(resultado)
                                Dim usuario As String = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)
                                puerto = puertoTicket

                                ' These conversions from the text boxes throw InvalidCastException
                                ' if the text is not numeric. Only vuelto is passed on.
                                Dim pagacon As Decimal = TxtMoneda8.Text
                                Dim vuelto As Decimal = TxtMoneda39.Text

                                ''''''TICTET KUDE IMAGEN DEL TICKET'''''''''''''''''''
                                Dim ipDvr As String
                                Dim puertoDvr As Integer
                                ' The camera recorder settings are optional. IP and port are only
                                ' read when a CONFIGURACION_NVR row exists for this branch and IP;
                                ' otherwise ipDvr stays Nothing and puertoDvr stays 0. Single
                                ' quotes in the IP are doubled before being placed in the SQL
                                ' text.
                                Dim cantReg As Integer = funcion.ExecuteScalar("SELECT COUNT(*) FROM CONFIGURACION_NVR WHERE CODSUCURSAL = " & codSucursalPertenece & " AND [IP] = '" & Replace(IpMaquina, "'", "''") & "'")
                                If cantReg > 0 Then
                                    ipDvr = funcion.ExecuteScalar("SELECT IP_DVR FROM CONFIGURACION_NVR WHERE CODSUCURSAL = " & codSucursalPertenece & " AND [IP] = '" & Replace(IpMaquina, "'", "''") & "'")
                                    puertoDvr = funcion.ExecuteScalar("SELECT PUERTO_DVR FROM CONFIGURACION_NVR WHERE CODSUCURSAL = " & codSucursalPertenece & " AND [IP] = '" & Replace(IpMaquina, "'", "''") & "'")
                                End If
                                ' This flag is true only on the final copy. With three copies it
                                ' is False, False, True.
                                Dim ultimoComprobante As Boolean = (i = cant_impresion)
                                informe.ComprobanteImpTkt_ELECTRONICOMCREDITO(nomImpresora, Val(TextBox1.Text), SucCodigo, usuario, canDecimales, EmpCodigo, UsuCodigo, TxtMoneda27.TxtMonedaBase, TxtMoneda25.TxtMonedaBase, puerto, TxtMoneda34.Text, NroTimbrado, FechaValidez, FechaValidezInicio, vuelto, TxtMoneda1.TxtMonedaBase, "", "", TextBox3.Text.Trim, qr, Nothing, ipDvr, puertoDvr, IpMaquina, ultimoComprobante)
                                Mensaje("Imprimiendo comprobante", WinPopup1)
                            End If

                        Next
                    Else
                        ' The cash branch mirrors the credit one but uses the cash delivery and
                        ' electronic ticket methods, which take no change amount.
                        Dim respuesta As DialogResult = System.Windows.Forms.DialogResult.No
                        For i As Integer = 1 To CInt(cant_impresion)

                            puerto = puertoTicket
                            If cdc = Nothing Or cdc = "" Or cdc = "0" Then
                                If imprimirboleta Then
                                    If imprimirboleta Then
                                        respuesta = System.Windows.Forms.DialogResult.Yes
                                    End If

                                    If respuesta = System.Windows.Forms.DialogResult.Yes Then
                                        Dim usuario As String = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)
                                        informe.ImpresionDeEntregaDeMercaderias500Contado(nomImpresora, Val(TextBox1.Text), SucCodigo, usuario, canDecimales, EmpCodigo, UsuCodigo, TxtMoneda27.TxtMonedaBase, TxtMoneda25.TxtMonedaBase, puerto, TxtMoneda34.Text, NroTimbrado, FechaValidez, FechaValidezInicio, TxtMoneda1.TxtMonedaBase, "", TextBox3.Text.Trim, Nothing, Nothing, Nothing)
                                        Mensaje("Imprimiendo comprobante", WinPopup1)
                                    End If
                                Else
                                    MessageBox.Show("Error al imprimir el KUDE." & vbCrLf & "El comprobante no ha sido enviado, no posee CDC" &
                                                    vbCrLf & "FAVOR REENVIAR", "Impresión de Comprobantes", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                            Else 'si tiene CDC
                                Dim XMLFIRMADO As String = funcion.Descripcion_Tabla("XML_FIRMADO", "VENTAS", "CDC", cdc, EmpCodigo)
                                Dim xmlAsFileBytes() As Byte
                                xmlAsFileBytes = System.Convert.FromBase64String(XMLFIRMADO)
                                Dim xmlAsString As String = System.Text.Encoding.Default.GetString(xmlAsFileBytes)
                                Dim doc As New Xml.XmlDocument()
                                doc.LoadXml(xmlAsString)
                                Dim resultado As String
                                resultado = RucConsulta.Necesito(doc)
                                Dim qr As Image = funcion.GenerarQRVectorial(resultado)
                                Dim usuario As String = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)
                                puerto = puertoTicket

                                ''''''TICTET KUDE IMAGEN DEL TICKET'''''''''''''''''''
                                Dim ipDvr As String
                                Dim puertoDvr As Integer
                                Dim cantReg As Integer = funcion.ExecuteScalar("SELECT COUNT(*) FROM CONFIGURACION_NVR WHERE CODSUCURSAL = " & codSucursalPertenece & " AND [IP] = '" & Replace(IpMaquina, "'", "''") & "'")
                                If cantReg > 0 Then
                                    ipDvr = funcion.ExecuteScalar("SELECT IP_DVR FROM CONFIGURACION_NVR WHERE CODSUCURSAL = " & codSucursalPertenece & " AND [IP] = '" & Replace(IpMaquina, "'", "''") & "'")
                                    puertoDvr = funcion.ExecuteScalar("SELECT PUERTO_DVR FROM CONFIGURACION_NVR WHERE CODSUCURSAL = " & codSucursalPertenece & " AND [IP] = '" & Replace(IpMaquina, "'", "''") & "'")
                                End If
                                Dim ultimoComprobante As Boolean = (i = cant_impresion)

                                informe.ComprobanteImpTkt_ELECTRONICOCONTADO(nomImpresora, Val(TextBox1.Text), SucCodigo, usuario, canDecimales, EmpCodigo, UsuCodigo, TxtMoneda27.TxtMonedaBase, TxtMoneda25.TxtMonedaBase, puerto, TxtMoneda34.Text, NroTimbrado, FechaValidez, FechaValidezInicio, TxtMoneda1.TxtMonedaBase, "", TextBox3.Text.Trim, "", qr, Nothing, Nothing, ipDvr, puertoDvr, IpMaquina, ultimoComprobante)
                                Mensaje("Imprimiendo comprobante", WinPopup1)
                            End If
                        Next
                    End If 'End Else If RadioButton1 é 2
                Else
                    ' For formats other than the ticket ones, the KUDE is printed by
                    ' sentVentas.Imprimir_kuDE using the application path and the copy count. Its
                    ' returned text is shown with a trailing space.
                    If cdc = Nothing Or cdc = "" Or cdc = "0" Then
                        MessageBox.Show("Error al imprimir el KUDE." & vbCrLf & "El comprobante no ha sido enviado, no posee CDC" &
                                        vbCrLf & "FAVOR REENVIAR", "Impresión de Comprobantes", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        Dim err As String = sentVentas.Imprimir_kuDE(TextBox1.Text, EmpCodigo, AppPath, nomImpresora, 2, cant_impresion) & " "
                        Mensaje(err, WinPopup1)
                    End If
                End If
                ' Both the printing and the error outcomes above reach this line, so the print
                ' counter goes up either way. Exit Sub keeps the Crystal printing below from
                ' running.
                Call actualizarImpreso()
                Exit Sub
            End If
        End If

        ' This is reached for AUI or 310 only when the IMPRIMIR_KUDE lookup is not 1. It prints a
        ' temporary ticket with no CDC, QR or copy loop.
        If TextBox3.Text.Trim = "AUI" Or TextBox3.Text.Trim = "310" Then


            Dim usuario As String = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)
            puerto = puertoTicket
            If RadioButton2.Checked = True Then

                Dim pagacon As Decimal = TxtMoneda8.Text
                Dim vuelto As Decimal = TxtMoneda39.Text

                informe.ImprimirTiketTmuCredito_Mayorista_temporal(nomImpresora, Val(TextBox1.Text), SucCodigo, usuario, canDecimales, EmpCodigo, UsuCodigo, TxtMoneda27.TxtMonedaBase, TxtMoneda25.TxtMonedaBase, puerto, TxtMoneda34.Text, NroTimbrado, FechaValidez, FechaValidezInicio, vuelto, "", TextBox3.Text.Trim)
                Mensaje("Imprimiendo comprobante", WinPopup1)

            Else
                puerto = puertoTicket
                informe.ImprimirTiketTmu_MAYORISTA_temporal(nomImpresora, Val(TextBox1.Text), SucCodigo, usuario, canDecimales, EmpCodigo, UsuCodigo, TxtMoneda27.TxtMonedaBase, TxtMoneda25.TxtMonedaBase, puerto, TxtMoneda34.Text, NroTimbrado, FechaValidez, FechaValidezInicio, "", TextBox3.Text.Trim)
                Mensaje("Imprimiendo comprobante", WinPopup1)
            End If
            actualizarImpreso()

            Exit Sub
        End If

        ' Only types other than AUI and 310 get here, so reporte was set above. This path does not
        ' call actualizarImpreso.
        reporte.PrintOptions.PrinterName = nomImpresora 'La impresora que queremos usar
        Mensaje("Imprimiendo comprobante", WinPopup1)
        ' Custom margins l, t, r and b are applied only when predeterminado is 0; otherwise the
        ' report's own margins stay.
        If predeterminado = 0 Then
            Dim margins As New CrystalDecisions.Shared.PageMargins(l, t, r, b)

            reporte.PrintOptions.ApplyPageMargins(margins)
        End If
        ' The arguments print one uncollated copy, and the zero page bounds print all pages. Close
        ' and Dispose release the report, so the next print must create a new one.
        reporte.PrintToPrinter(1, False, 0, 0)
        reporte.Close()
        reporte.Dispose()

    End Sub

    ''' <summary>
    ''' This does a read-then-write on IMPRESO, with NULL read as 0. A stored 2 becomes 3. The sale
    ''' is chosen by the numeric value of TextBox1.
    ''' </summary>
    Public Sub actualizarImpreso()
        Dim imp As Integer = 0
        Dim act As Integer = 0
        imp = funcion.ExecuteScalar("SELECT ISNULL(IMPRESO, 0) FROM VENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & "")
        act = imp + 1
        funcion.ExecuteScalar(" UPDATE VENTAS SET IMPRESO = " & act & " WHERE CODVENTA = " & Val(TextBox1.Text) & " ")
    End Sub

    ''' <summary>
    ''' The title shows the current date and time, refreshed on each tick.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Me.Text = "Ventas Mayoristas - " & Now
    End Sub

#Region "Actualizacion de Estado Detalles-Sentencias"

    ''' <summary>
    ''' The line number is read from column 0 of the last grid row, and CargarLinea loads that line
    ''' into the entry fields. When the number is 0 nothing is deleted, but the grid refresh further
    ''' down still runs.
    ''' </summary>
    Private Sub EliminarDetalleLimite()
        Linea = dgDetalle.Item(detVentas.Rows.Count - 1, 0)
        dgDetalle.Select(detVentas.Rows.Count - 1)
        Call CargarLinea()
        If Linea <> 0 Then
            Dim a As Integer
            Dim i, j As Integer


            ' Subtracting 1 converts the 1-based "Lin" into a row index, which assumes line
            ' numbers match row positions.
            a = Linea - 1
            Linea = 0
            Dim LineaActual, LineaOrig As String

            Try
                If EstadoDetalle = 2 Then
                    ' In state 2 the container rows for that line and product are removed. Index 0
                    ' is deleted repeatedly because each delete shrinks the filtered view, and the
                    ' loop count was fixed before the first delete.
                    dtEnvase.DefaultView.RowFilter = "Lin = " & (a + 1) & " and CodProducto = " & TextBox9.Tag
                    For i = 0 To dtEnvase.DefaultView.Count - 1
                        dtEnvase.DefaultView.Delete(0)
                    Next
                End If
                ' Errors are shown to the user and the renumbering still runs on whatever rows
                ' remain.
                detVentas.Rows.Item(a).Delete()
            Catch ex As System.Exception
                MsgBox(ex.ToString)
                Mensaje("Seleccione una linea!", WinPopup1)
            End Try

            For i = 0 To detVentas.Rows.Count - 1
                LineaOrig = detVentas.Rows(i)("Lin")
                LineaActual = i + 1
                For j = 0 To dtEnvase.Rows.Count - 1
                    If dtEnvase.Rows.Item(j)("Lin") = LineaOrig Then
                        dtEnvase.Rows.Item(j)("Lin") = LineaActual
                    End If
                Next
                detVentas.Rows.Item(i)("Lin") = LineaActual
            Next

            EstadoDetalle = 0
            MakeTotales()
            ' The customer field reopens only when no lines remain, so the customer cannot change
            ' while the sale has lines.
            If detVentas.Rows.Count = 0 Then
                TextBox6.Enabled = True
                TextBox6.ReadOnly = False
                TxtMoneda1.ReadOnly = False
            Else
                TextBox6.Enabled = False
            End If
            ' After a deletion a fresh entry line is prepared.
            agregarNuevoDetalle()
        End If

        ' The grid is rebound and the cursor moves to the last row. When the table is empty, the
        ' styles and data source are cleared instead.
        If detVentas.Rows.Count <> 0 Then
            'También debemos actualizar la propiedad DataSource
            dgDetalle.DataSource = detVentas
            Dim rowNo As Integer = detVentas.Rows.Count - 1
            Dim colNo As Integer = 0
            Dim cell As New DataGridCell(rowNo, colNo)
            dgDetalle.CurrentCell = cell
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        ' The container summary is rebuilt after the grid changes, and focus returns to the
        ' product box for the next entry.
        ResumenEnvase()
        TextBox9.Focus()
    End Sub

#End Region
#Region "Deshabilitar Paneles"

    ''' <summary>
    ''' These header and entry controls and Panel2 are disabled together, freezing the sale's data
    ''' entry.
    ''' </summary>
    Private Sub DeshabilitarPanelesLimite()
        TextBox17.Enabled = False
        TextBox3.Enabled = False
        TextBox4.Enabled = False
        TextBox6.Enabled = False
        Fecha1.Enabled = False
        TxtMoneda17.Enabled = False
        TextBox2.Enabled = False
        TextBox7.Enabled = False
        TextBox18.Enabled = False
        TextBox9.Enabled = False
        TextBox10.Enabled = False
        TxtMoneda1.Enabled = False
        TxtMoneda3.Enabled = False
        TxtMoneda4.Enabled = False
        TxtMoneda5.Enabled = False
        TxtMoneda6.Enabled = False
        Panel2.Enabled = False
    End Sub

#End Region
#Region "Enfoques"
    ''' <summary>
    ''' Once the invoice has lines, entering the customer box is redirected to the product box so
    ''' the customer stays unchanged.
    ''' </summary>
    Private Sub TextBox2_GotFocus(sender As System.Object, e As System.EventArgs) Handles TextBox2.GotFocus
        If detVentas.Rows.Count > 0 Then
            Mensaje("No se puede cambiar el cliente, porque la fatura tiene lineas de detalle", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If

    End Sub
#End Region
#Region "KeyPress"

    ''' <summary>
    ''' Enter (13) adds the container from this box. Character code 0 is marked handled so it does
    ''' not reach the control.
    ''' </summary>
    Private Sub TextBox20_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox20.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13 : AgregarEnvase()
            Case 0 : e.Handled = True
        End Select
    End Sub

#End Region

End Class
End Namespace
