' Prints the document for the current sale and removes detail lines from it. Imprimir reads the
' number of copies from DETPC for this branch, voucher and machine IP, and needs a configured
' printer. It then picks a path by voucher: Imprimir_Ticket for AUI, an electronic path for 310,
' or a Crystal Reports boleta or factura for the rest. The 310 path chooses between a KuDE, a QR
' ticket, a delivery note or a temporary ticket from DETPC flags, the stored CDC and the
' credit/cash radio button. Every path past the printer check ends in actualizarImpreso.
' EliminarDetalleLimite deletes the last grid line and its dtEnvase rows, renumbers Lin in both
' tables so they stay linked, then refreshes totals and the grid.
Imports BD.Datos
Imports Funcion.Fecha
Namespace Stock
Partial Public Class VentasMinoristasCaja
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region
#Region " Codigo agregado "

    ''' <summary>
    ''' imprimirboleta = True does two things on the 310 path: it opens the ticket branch whatever
    ''' the KuDE format, and it makes a missing CDC print a delivery note instead of only showing
    ''' the error box.
    ''' </summary>
    Private Sub Imprimir(Optional imprimirboleta As Boolean = False)
        ' ISNULL turns a missing copy count into '0', so the ticket loops below would run no times
        ' while actualizarImpreso still runs.
        cant_impresion = Principal.funcion.Descripcion_Tabla("ISNULL(CANT_IMPRESION, '0')", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP" _
                        , Principal.IpMaquina, Principal.EmpCodigo)
        ' With no printer name nothing prints and the voucher is not marked through
        ' actualizarImpreso.
        If Principal.nomImpresora = "" Then
            Principal.Mensaje("Comprobante no impreso", WinPopup1)
            Exit Sub
        End If
        If TextBox3.Text = "AUI" Then
            Imprimir_Ticket()
            actualizarImpreso()
            Exit Sub
        End If
        ' Voucher 310 has its own electronic flow and always returns before the Crystal Reports
        ' section at the end.
        If TextBox3.Text = "310" Then
            Dim appPath As String = New Funcion.Sistema().AppPath(False)
            Dim imprimirKude As Int16 = Principal.funcion.Validar_Tabla("IMPRIMIR_KUDE", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)
            Dim formatoImprimir As String = Principal.funcion.Descripcion_Tabla("FORMATO_KUDE", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)
            ' The CDC is read here, before the wait below, so every later test sees the value
            ' stored at this point.
            Dim cdc As String = Principal.funcion.Descripcion_Tabla("CDC", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo)
            If imprimirKude = 1 Then
                Try
                    ' Blocks until enviarComprobante finishes; any exception it raises is dropped
                    ' so printing goes on.
                    enviarComprobante.Wait()
                Catch ex As Exception

                End Try

                ' This is a string comparison, so an empty CDC or "0" fails it and, unless
                ' imprimirboleta is set, control goes to the KuDE branch.
                If imprimirboleta = True OrElse ((formatoImprimir = "FACTURA_TICKET" Or formatoImprimir = "FORMATO_TICKET") And cdc > "0") Then
                    Dim cobrador As String = Principal.funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", Principal.NumCobrador, Principal.EmpCodigo)
                    puerto = Principal.puertoTicket
                    If RadioButton2.Checked = True Then
                        Dim answer As DialogResult

                        answer = DialogResult.No
                        Dim i As Integer
                        ' One pass per copy from DETPC; puerto is reset to the ticket port on each
                        ' pass.
                        For i = 1 To cant_impresion
                            puerto = Principal.puertoTicket
                            ' No CDC means the voucher was not sent; only imprimirboleta leads to
                            ' a printout here.
                            If cdc = Nothing Or cdc = "" Or cdc = "0" Then 'SI NO SE TRANSMITIO EN EL MOMENTO.
                                If imprimirboleta = True Then
                                    If imprimirboleta = False And i = 1 Then
                                        answer = MessageBox.Show("Error al imprimir el KUDE." + vbCrLf + "¿Desea Imprimir Una Nota de Entrega de Mercaderías?", "Impresión de Comprobantes", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
                                    End If
                                    If imprimirboleta = True Then
                                        answer = DialogResult.Yes
                                    End If
                                    ' answer only becomes Yes through imprimirboleta, so the
                                    ' delivery note prints once per copy in that case.
                                    If answer = DialogResult.Yes Then
                                        Principal.informe.impresionEntregaMercaderiasCredito(Principal.nomImpresora, Val(TextBox1.Text), Principal.SucCodigo, cobrador, canDecimales, Principal.EmpCodigo, Principal.UsuCodigo, _
                                        TxtMoneda27.TxtMonedaBase, _
                                        TxtMoneda25.TxtMonedaBase, puerto, CType(TxtMoneda34, TextBox).Text, Principal.NroTimbrado, Principal.FechaValidez, _
                                        Principal.FechaValidezInicio, CType(TxtMoneda1.TxtMonedaBase, Decimal), "", TextBox3.Text.Trim, "", Nothing, Nothing)
                                        Principal.Mensaje("Imprimiendo comprobante", WinPopup1)
                                    End If
                                Else
                                    MessageBox.Show("Error al imprimir el KUDE." + vbCrLf + "El comprobante no ha sido enviado, no posee CDC" + vbCrLf + "FAVOR REENVIAR", "Impresión de Comprobantes", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                            Else
                                Dim totv As Decimal = CType(TxtMoneda8, TextBox).Text
                                Dim saldo As Decimal = CType(TxtMoneda39, TextBox).Text
                                ' For credit tickets the balance shown in TxtMoneda39 is passed on
                                ' as diferencia.
                                diferencia = saldo
                                ' The signed XML is stored in VENTAS as Base64. It is decoded with
                                ' the system default encoding and parsed, and RucConsulta.Necesito
                                ' takes the QR URL from it.
                                Dim xmution As String = Principal.funcion.Descripcion_Tabla("XML_FIRMADO", "VENTAS", "CDC", cdc, Principal.EmpCodigo)
                                Dim bytes() As Byte = System.Convert.FromBase64String(xmution)
                                Dim ascii As String = System.Text.Encoding.Default.GetString(bytes)
                                Dim xdoc As New Xml.XmlDocument
                                xdoc.LoadXml(ascii)
                                Dim URL_QR As String = RucConsulta.Necesito(xdoc)
                                Dim codQR As Image = Principal.funcion.GenerarQRVectorial(URL_QR)

                                ' Counts the NVR/DVR setting rows for this branch and machine IP;
                                ' doubling any apostrophe keeps the IP a single SQL literal.
                                Dim dvr As Integer = Principal.funcion.ExecuteScalar("SELECT COUNT(*) FROM CONFIGURACION_NVR WHERE CODSUCURSAL = " + codSucursalPertenece.ToString + " AND [IP] = '" + Replace(Principal.IpMaquina, "'", "''") + "'")

                                ' With no setting row, dvr_url stays Nothing and dvr_port stays 0
                                ' when passed to the print call.
                                Dim dvr_url As String
                                Dim dvr_port As Integer

                                If dvr > 0 Then
                                    dvr_url = Principal.funcion.ExecuteScalar("SELECT IP_DVR FROM CONFIGURACION_NVR WHERE CODSUCURSAL = " + codSucursalPertenece.ToString + " AND [IP] = '" + Replace(Principal.IpMaquina, "'", "''") + "'")
                                    dvr_port = Principal.funcion.ExecuteScalar("SELECT PUERTO_DVR FROM CONFIGURACION_NVR WHERE CODSUCURSAL = " + codSucursalPertenece.ToString + " AND [IP] = '" + Replace(Principal.IpMaquina, "'", "''") + "'")
                                End If

                                ' ultimo is a Boolean that is True only on the last copy, e.g.
                                ' with 3 copies it is False, False, True.
                                Dim ultimo = i = CType(cant_impresion, Double)
                                Principal.informe.ComprobanteImpTkt_ELECTRONICOMCREDITO(Principal.nomImpresora, Val(TextBox1.Text), Principal.SucCodigo, cobrador, canDecimales, Principal.EmpCodigo, Principal.UsuCodigo, _
                                TxtMoneda27.TxtMonedaBase, TxtMoneda25.TxtMonedaBase, puerto, CType(TxtMoneda34, TextBox).Text, Principal.NroTimbrado, Principal.FechaValidez, _
                                Principal.FechaValidezInicio, diferencia, TxtMoneda1.TxtMonedaBase, "", "", TextBox3.Text.Trim, codQR, Nothing, dvr_url, dvr_port, Principal.IpMaquina, ultimo)
                                Principal.Mensaje("Imprimiendo comprobante", WinPopup1)

                            End If
                        Next
                    Else
                        ' The cash branch repeats the credit loop, with the cash delivery-note and
                        ' ticket routines and no balance argument.
                        Dim answer As DialogResult

                        answer = DialogResult.No
                        Dim i As Integer
                        For i = 1 To cant_impresion
                            puerto = Principal.puertoTicket
                            If cdc = Nothing Or cdc = "" Or cdc = "0" Then 'SI NO SE TRANSMITIO EN EL MOMENTO.

                                If imprimirboleta = True Then
                                    If imprimirboleta = False And i = 1 Then
                                        answer = MessageBox.Show("Error al imprimir el KUDE." + vbCrLf + "¿Desea Imprimir Una Nota de Entrega de Mercaderías?", "Impresión de Comprobantes", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
                                    End If
                                    If imprimirboleta = True Then
                                        answer = DialogResult.Yes
                                    End If
                                    If answer = DialogResult.Yes Then
                                        Principal.informe.ImpresionDeEntregaDeMercaderias500Contado(Principal.nomImpresora, Val(TextBox1.Text), Principal.SucCodigo, cobrador, canDecimales, Principal.EmpCodigo, Principal.UsuCodigo, _
                                        TxtMoneda27.TxtMonedaBase, _
                                        TxtMoneda25.TxtMonedaBase, puerto, CType(TxtMoneda34, TextBox).Text, Principal.NroTimbrado, Principal.FechaValidez, _
                                        Principal.FechaValidezInicio, TxtMoneda1.TxtMonedaBase, "", TextBox3.Text.Trim, Nothing, Nothing, Nothing)
                                        Principal.Mensaje("Imprimiendo comprobante", WinPopup1)
                                    End If
                                Else
                                    MessageBox.Show("Error al imprimir el KUDE." + vbCrLf + "El comprobante no ha sido enviado, no posee CDC" + vbCrLf + "FAVOR REENVIAR", "Impresión de Comprobantes", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                            Else
                                ' Same QR build as the credit branch: decode the signed XML, take
                                ' the URL, draw the code.
                                Dim xmution As String = Principal.funcion.Descripcion_Tabla("XML_FIRMADO", "VENTAS", "CDC", cdc, Principal.EmpCodigo)
                                Dim bytes() As Byte = System.Convert.FromBase64String(xmution)
                                Dim ascii As String = System.Text.Encoding.Default.GetString(bytes)
                                Dim xdoc As New Xml.XmlDocument
                                xdoc.LoadXml(ascii)
                                Dim URL_QR As String = RucConsulta.Necesito(xdoc)
                                Dim codQR As Image = Principal.funcion.GenerarQRVectorial(URL_QR)

                                puerto = Principal.puertoTicket
                                Dim dvr As Integer = Principal.funcion.ExecuteScalar("SELECT COUNT(*) FROM CONFIGURACION_NVR WHERE CODSUCURSAL = " + codSucursalPertenece.ToString + " AND [IP] = '" + Replace(Principal.IpMaquina, "'", "''") + "'")

                                Dim dvr_url As String
                                Dim dvr_port As Integer

                                If dvr > 0 Then
                                    dvr_url = Principal.funcion.ExecuteScalar("SELECT IP_DVR FROM CONFIGURACION_NVR WHERE CODSUCURSAL = " + codSucursalPertenece.ToString + "AND [IP] = '" + Replace(Principal.IpMaquina, "'", "''") + "'")
                                    dvr_port = Principal.funcion.ExecuteScalar("SELECT PUERTO_DVR FROM CONFIGURACION_NVR WHERE CODSUCURSAL = " + codSucursalPertenece.ToString + "AND [IP] = '" + Replace(Principal.IpMaquina, "'", "''") + "'")
                                End If

                                Dim ultimo = i = CType(cant_impresion, Double)
                                Principal.informe.ComprobanteImpTkt_ELECTRONICOCONTADO(Principal.nomImpresora, Val(TextBox1.Text), Principal.SucCodigo, cobrador, canDecimales, Principal.EmpCodigo, Principal.UsuCodigo, _
                                TxtMoneda27.TxtMonedaBase, TxtMoneda25.TxtMonedaBase, puerto, CType(TxtMoneda34, TextBox).Text, Principal.NroTimbrado, Principal.FechaValidez, _
                                Principal.FechaValidezInicio, TxtMoneda1.TxtMonedaBase, "", TextBox3.Text.Trim, "", codQR, Nothing, Nothing, dvr_url, dvr_port, Principal.IpMaquina, ultimo)
                                Principal.Mensaje("Imprimiendo comprobante", WinPopup1)

                            End If
                        Next
                    End If
                Else
                    ' KuDE format (not ticket): with no CDC the error box at the end always shows,
                    ' even after an NVR ticket prints.
                    If cdc = Nothing Or cdc = "" Or cdc = "0" Then 'SI NO SE TRANSMITIO EN EL MOMENTO.
                        Dim dvr As Integer = Principal.funcion.ExecuteScalar("SELECT COUNT(*) FROM CONFIGURACION_NVR WHERE CODSUCURSAL = " + codSucursalPertenece.ToString + " AND [IP] = '" + Replace(Principal.IpMaquina, "'", "''") + "'")

                        Dim dvr_url As String
                        Dim dvr_port As Integer

                        ' The NVR ticket prints only when this branch and IP have a DVR setting;
                        ' credit or cash is chosen from RadioButton2.
                        If dvr > 0 Then
                            Dim cobrador As String = Principal.funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", Principal.NumCobrador, Principal.EmpCodigo)
                            dvr_url = Principal.funcion.ExecuteScalar("SELECT IP_DVR FROM CONFIGURACION_NVR WHERE CODSUCURSAL = " + codSucursalPertenece.ToString + "AND [IP] = '" + Replace(Principal.IpMaquina, "'", "''") + "'")
                            dvr_port = Principal.funcion.ExecuteScalar("SELECT PUERTO_DVR FROM CONFIGURACION_NVR WHERE CODSUCURSAL = " + codSucursalPertenece.ToString + "AND [IP] = '" + Replace(Principal.IpMaquina, "'", "''") + "'")
                            If RadioButton2.Checked = True Then
                                Principal.informe.ComprobanteImpTkt_ELECTRONICOMCREDITO_NVR(Principal.nomImpresora, Val(TextBox1.Text), Principal.SucCodigo, cobrador, canDecimales, Principal.EmpCodigo, Principal.UsuCodigo, _
                                TxtMoneda27.TxtMonedaBase, TxtMoneda25.TxtMonedaBase, puerto, CType(TxtMoneda34, TextBox).Text, Principal.NroTimbrado, Principal.FechaValidez, _
                                Principal.FechaValidezInicio, diferencia, Principal.NumeroCaja, dvr_url, dvr_port, Principal.IpMaquina, TxtMoneda1.TxtMonedaBase, "", TextBox3.Text.Trim)
                            Else
                                Principal.informe.ComprobanteImpTkt_ELECTRONICOCONTADO_NVR(Principal.nomImpresora, Val(TextBox1.Text), Principal.SucCodigo, cobrador, canDecimales, Principal.EmpCodigo, Principal.UsuCodigo, _
                                            TxtMoneda27.TxtMonedaBase, TxtMoneda25.TxtMonedaBase, puerto, CType(TxtMoneda34, TextBox).Text, Principal.NroTimbrado, Principal.FechaValidez, _
                                            Principal.FechaValidezInicio, Principal.NumeroCaja, dvr_url, dvr_port, Principal.IpMaquina, TxtMoneda1.TxtMonedaBase, "", TextBox3.Text.Trim)
                            End If
                        End If
                        MessageBox.Show("Error al imprimir el KUDE." + vbCrLf + "El comprobante no ha sido enviado, no posee CDC" + vbCrLf + "FAVOR REENVIAR", "Impresión de Comprobantes", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        ' sentVentas.Imprimir_kuDE does the KuDE printing for all copies and
                        ' returns the text shown in the popup.
                        Dim mensaje As String = sentVentas.Imprimir_kuDE(TextBox1.Text, Principal.EmpCodigo, appPath, Principal.nomImpresora, 2, cant_impresion) & " "
                        Principal.Mensaje(mensaje, WinPopup1)
                    End If
                End If

                ' Both ticket and KuDE outcomes mark the voucher and return, so the report code
                ' below never runs for 310.
                actualizarImpreso()
                Return
            End If

            ' When the KuDE flag is off, a temporary ticket prints once, using no CDC or QR.
            Dim cobrador2 As String = Principal.funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", Principal.NumCobrador, Principal.EmpCodigo)
            puerto = Principal.puertoTicket
            If RadioButton2.Checked = True Then
                Dim totv As Decimal = CType(TxtMoneda8, TextBox).Text
                Dim saldo As Decimal = CType(TxtMoneda39, TextBox).Text
                diferencia = saldo

                Principal.informe.ImprimirTiketTmuCredito_Mayorista_temporal(Principal.nomImpresora, Val(TextBox1.Text), Principal.SucCodigo, cobrador2, canDecimales, Principal.EmpCodigo, Principal.UsuCodigo, _
               TxtMoneda27.TxtMonedaBase, TxtMoneda25.TxtMonedaBase, puerto, CType(TxtMoneda34, TextBox).Text, Principal.NroTimbrado, Principal.FechaValidez, _
               Principal.FechaValidezInicio, diferencia, "", TextBox3.Text.Trim)
                Principal.Mensaje("Imprimiendo comprobante", WinPopup1)

            Else

                puerto = Principal.puertoTicket
                Principal.informe.ImprimirTiketTmu_MAYORISTA_temporal(Principal.nomImpresora, Val(TextBox1.Text), Principal.SucCodigo, cobrador2, canDecimales, Principal.EmpCodigo, Principal.UsuCodigo, _
                  TxtMoneda27.TxtMonedaBase, TxtMoneda25.TxtMonedaBase, puerto, CType(TxtMoneda34, TextBox).Text, Principal.NroTimbrado, Principal.FechaValidez, _
                  Principal.FechaValidezInicio, "", TextBox3.Text.Trim)
                Principal.Mensaje("Imprimiendo comprobante", WinPopup1)

            End If
            actualizarImpreso()
            Return
        End If

        ' A voucher whose Tag equals RANGOTICKET prints as a boleta; any other prints as a
        ' factura.
        If TextBox3.Tag = Principal.RANGOTICKET Then
            ' With no envase rows the plain sale source is used; otherwise the variant that takes
            ' the envases.
            If dtEnvase.Rows.Count = 0 Then
                Principal.reporte = New Reportes.impBoletaVenta
                Principal.reporte.SetDataSource(Principal.informe.ImpBoletaVenta(TextBox1.Text, canDecimales, Label63.Text, True))
            Else
                Principal.reporte = New Reportes.impBoletaVenta
                Principal.reporte.SetDataSource(Principal.informe.ImpBoletaMinorista(TextBox1.Text, canDecimales, Label63.Text, True))
            End If
        Else
            Dim Impresion As Integer
            ' Impresion is 0 when RadioButton1 is checked and 1 otherwise, and is passed to the
            ' factura data source.
            If RadioButton1.Checked = True Then
                Impresion = 0
            Else
                Impresion = 1
            End If
            ' The remaining credit uses the saldo field, not a local. E.g. LimiteCredito 1,000,000
            ' and saldo 250,000 give 750,000.
            diferencia = LimiteCredito - saldo
            If dtEnvase.Rows.Count = 0 Then
                Principal.reporte = New Reportes.impFacturaVenta
                Principal.reporte.SetDataSource(Principal.informe.ImpFacturaVenta(TextBox1.Text, canDecimales, Label63.Text, True, diferencia,
                Impresion, codSucursalPertenece, Principal.IpMaquina))
            Else
                Principal.reporte = New Reportes.impFacturaMinorista
                Principal.reporte.SetDataSource(Principal.informe.ImpFacturaVentaMinorista(TextBox1.Text, canDecimales, Label63.Text, True, CType(TxtMoneda34, TextBox).Text,
                diferencia, Impresion, codSucursalPertenece, Principal.IpMaquina))
            End If
        End If
        Principal.reporte.PrintOptions.PrinterName = Principal.nomImpresora
        Principal.Mensaje("Imprimiendo comprobante", WinPopup1)
        ' Custom margins from Principal are applied only when predeterminado is 0; otherwise the
        ' report keeps its own.
        If Principal.predeterminado = 0 Then
            Dim intrec2 As CrystalDecisions.Shared.PageMargins
            intrec2 = New CrystalDecisions.Shared.PageMargins(Principal.l, Principal.t, Principal.r, Principal.b)
            Principal.reporte.PrintOptions.ApplyPageMargins(intrec2)
        End If
        ' One copy, not collated; start and end page 0 print all pages.
        Principal.reporte.PrintToPrinter(1, False, 0, 0)
        ' Each call builds a new report object, so it is closed and disposed here after printing.
        Principal.reporte.Close()
        Principal.reporte.Dispose()
        actualizarImpreso()
    End Sub

    ''' <summary>
    ''' Refreshes the window title with the current date and time on every tick.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.Text = "Ventas Salón - " & Now
    End Sub
    ''' <summary>
    ''' Removes the last detail line shown in the grid, along with its envase rows when
    ''' EstadoDetalle is 2, and keeps Lin numbering continuous.
    ''' </summary>
    Private Sub EliminarDetalleLimite()
        ' Reads the Lin value from column 0 of the grid's last row; CargarLinea then loads that
        ' selected line.
        Linea = dgDetalle.Item(detVentas.Rows.Count - 1, 0)
        dgDetalle.Select(detVentas.Rows.Count - 1)
        CargarLinea()
        ' A Lin of 0 means no line to delete, so only the grid refresh and envase summary below
        ' run.
        If Linea <> 0 Then
            Dim RowDelete As Integer
            ' Lin values are numbered from 1, so the line number minus one gives its row index.
            RowDelete = Linea - 1
            Linea = 0
            Dim i, rowcant As Integer
            Dim nrolinea, nlinea As String
            Try
                If EstadoDetalle = 2 Then
                    dtEnvase.DefaultView.RowFilter = "Lin = " & RowDelete + 1 & " and CodProducto = " & TextBox9.Tag
                    ' Deleting shrinks the filtered view, so index 0 always holds the next match.
                    ' The loop count is fixed from the view size at the start.
                    For i = 0 To dtEnvase.DefaultView.Count - 1
                        dtEnvase.DefaultView.Delete(0)
                    Next
                End If
                detVentas.Rows(RowDelete).Delete()
            Catch ex As Exception
                MsgBox(ex.ToString)
                Principal.Mensaje("Seleccione una linea!", WinPopup1)
            End Try

            rowcant = detVentas.Rows.Count - 1
            For RowDelete = 0 To rowcant
                nrolinea = detVentas.Rows(RowDelete).Item("Lin")
                nlinea = RowDelete + 1
                ' dtEnvase.Rows walks the whole table, so the RowFilter left on the default view
                ' above does not hide rows from this pass.
                For i = 0 To dtEnvase.Rows.Count - 1
                    If dtEnvase.Rows(i).Item("Lin") = nrolinea Then
                        dtEnvase.Rows(i).Item("Lin") = nlinea
                    End If
                Next
                detVentas.Rows(RowDelete).Item("Lin") = nlinea
            Next
            ' Resets the edit state before the totals are recalculated.
            EstadoDetalle = 0
            MakeTotales()

            ' Count compared to Nothing means zero lines; TextBox6 can only be edited while the
            ' sale has no lines.
            If detVentas.Rows.Count = Nothing Then
                TextBox6.Enabled = True
            Else
                TextBox6.Enabled = False
            End If
            agregarNuevoDetalle()
        End If

        ' Rebinds the grid and moves the current cell to the last line; an empty table clears the
        ' grid and its styles instead.
        If Not detVentas.Rows.Count = Nothing Then
            dgDetalle.DataSource = detVentas
            Dim row As Integer
            row = detVentas.Rows.Count - 1
            Dim dc As New DataGridCell(row, 0)
            dgDetalle.CurrentCell = dc
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        ' The envase summary and focus on TextBox9 run whether or not a line was deleted.
        ResumenEnvase()
        TextBox9.Focus()
    End Sub

#End Region
End Class
End Namespace
