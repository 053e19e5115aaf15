' Prints the sale document shown in this retail sales form and maintains the form's detail grid.
' Imprimir reads the copy count from DETPC. For the electronic type ("310") it also reads the KUDE
' flag and format from DETPC and the sale's CDC from VENTAS. It then routes to Imprimir_Ticket, a
' KUDE print through sentVentas, a per-copy electronic ticket built from the signed XML and its QR
' code, a temporary wholesale ticket, or a Crystal Reports boleta or factura. RadioButton2 selects
' the credit variant throughout, and each route taken once a printer name is set ends in
' actualizarImpreso. EliminarDetalleLimite removes the last detail line with its envase rows and
' renumbers the remaining lines, while the timer keeps the title clock current.
Namespace Stock
Partial Public Class VentasMinoristas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Chooses the output by the document text in TextBox3. imprimirboleta only matters on the
    ''' electronic route, where it skips the KUDE format check and turns a missing CDC into a
    ''' delivery note instead of an error.
    ''' </summary>
    Private Sub Imprimir(Optional ByVal imprimirboleta As Boolean = False)

        ' The DETPC row is keyed on this form's branch, the document code in TextBox3.Tag and this
        ' machine's IP. A null count reads as '0', so the per-copy loops below then run zero
        ' times.
        cant_impresion = Principal.funcion.Descripcion_Tabla("ISNULL(CANT_IMPRESION, '0')", _
                                               "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & _
                                               TextBox3.Tag & " AND IP", Principal.IpMaquina, _
                                               Principal.EmpCodigo) ' cantidad de comprobantes a imprimir

        ' With no printer name, nothing is printed and actualizarImpreso is not called, so the
        ' sale is left unmarked.
        If Principal.nomImpresora = "" Then
            Call Principal.Mensaje("Comprobante no impreso", WinPopup1)
        Else ' se imprime el comprobante
            Dim BAND As Integer = 0
            ' Imprimir_Ticket does the printing here; control then falls through to the
            ' actualizarImpreso call at the end of the outer Else.
            If TextBox3.Text = "AUI" Then 'FACTURA MENUDEO Y FACTURA MAYORISTA
                Imprimir_Ticket()
            ElseIf TextBox3.Text = "310" Then 'ELECTRONICO
                Dim sistema As New Funcion.Sistema
                ' AppPath is used only by the KUDE file print under no_tiket.
                Dim AppPath As String = sistema.AppPath(False)

                Dim imprimirKUDE As Int16 = Principal.funcion.Validar_Tabla("IMPRIMIR_KUDE", _
                                                                           "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & _
                                                                           TextBox3.Tag & " AND IP", Principal.IpMaquina, _
                                                                           Principal.EmpCodigo) ' opcion para imprimir o no el kude
                Dim FORMATO_KUDE As String = Principal.funcion.Descripcion_Tabla("FORMATO_KUDE", _
                                                                    "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & _
                                                                    TextBox3.Tag & " AND IP", Principal.IpMaquina, _
                                                                    Principal.EmpCodigo) 'formato del kude tamaño A4 A5 TICKET ETC.

                ' The CDC comes from the sale row whose CODVENTA is the number in TextBox1.
                ' Nothing, empty or "0" is treated below as a document without a CDC.
                Dim CDC As String = Principal.funcion.Descripcion_Tabla("CDC", "VENTAS", "CODVENTA",
                                                                        TextBox1.Text, Principal.EmpCodigo)

                ' Any flag value other than 1 skips all KUDE handling and goes to the temporary
                ' wholesale ticket section further down.
                If imprimirKUDE = 1 Then
                    Try
                        ' Blocks until the enviarComprobante task finishes. Any exception it
                        ' raises is discarded, so printing continues either way.
                        enviarComprobante.Wait()
                    Catch ex As Exception

                    End Try
                    If imprimirboleta = True Then

                    Else
                        ' Unless a boleta is forced, any format other than the two ticket names
                        ' jumps to no_tiket for a file-based KUDE print.
                        If FORMATO_KUDE <> "FACTURA_TICKET" And FORMATO_KUDE <> "FORMATO_TICKET" Then
                            GoTo no_tiket
                        End If
                    End If

                    Dim DescCobrador As String = Principal.funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", Principal.NumCobrador, Principal.EmpCodigo)

                    If RadioButton2.Checked Then 'credito

                        Dim respuesta As DialogResult = DialogResult.No

                        ' One pass per configured copy; the CDC check is repeated inside each
                        ' pass, so its outcome is the same for every copy.
                        For a As Integer = 1 To cant_impresion

                            puerto = Principal.puertoTicket


                            ' Without a CDC, no QR can be built from signed XML, so this branch
                            ' prints either a delivery note or nothing.
                            If CDC = Nothing Or CDC = "" Or CDC = "0" Then
                                ' When imprimirboleta is set, respuesta is forced to Yes, so the
                                ' credit delivery note prints once per copy without asking.
                                If imprimirboleta = True Then
                                    If imprimirboleta = False And a = 1 Then
                                        respuesta = MessageBox.Show("Error al imprimir el KUDE." + vbCrLf +
                                      "¿Desea Imprimir Una Nota de Entrega de Mercaderías?", "Impresión de Comprobantes", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
                                    End If
                                    If imprimirboleta = True Then
                                        respuesta = DialogResult.Yes
                                    End If
                                    If respuesta = DialogResult.Yes Then
                                        Principal.informe.impresionEntregaMercaderiasCredito(Principal.nomImpresora, Val(TextBox1.Text),
                                                                     Principal.SucCodigo, DescCobrador,
                                                                     canDecimales, Principal.EmpCodigo, Principal.UsuCodigo, TxtMoneda27.TxtMonedaBase,
                                                                           TxtMoneda25.TxtMonedaBase, puerto, CDec(TxtMoneda34.Text),
                                                                           Principal.NroTimbrado, Principal.FechaValidez, Principal.FechaValidezInicio,
                                                                           CDec(TxtMoneda1.TxtMonedaBase), "", TextBox3.Text.Trim, "", Nothing, Nothing)
                                        Call Principal.Mensaje("Imprimiendo comprobante", WinPopup1)
                                    End If
                                Else
                                    ' Shown once per copy, so a count of 3 raises this dialog
                                    ' three times.
                                    MessageBox.Show("Error al imprimir el KUDE." + vbCrLf +
                                        "El comprobante no ha sido enviado, no posee CDC" + vbCrLf +
                                        "FAVOR REENVIAR", "Impresión de Comprobantes", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                            Else
                                'se obtiene informacion del xml necesaria para enviar como parametros 
                                Dim xmlText As String = Principal.funcion.Descripcion_Tabla("XML_FIRMADO", "VENTAS", "CDC",
                                                                                       CDC, Principal.EmpCodigo)
                                ' XML_FIRMADO is stored as base64 text. It is decoded to bytes and
                                ' then to a string with Encoding.Default before being parsed.
                                Dim blob As Byte() = Convert.FromBase64String(xmlText)
                                Dim textoXml As String = System.Text.Encoding.Default.GetString(blob)

                                Dim doc As New Xml.XmlDocument
                                doc.LoadXml(textoXml)
                                ' The QR payload comes from RucConsulta.Necesito applied to the
                                ' parsed document, and GenerarQRVectorial turns it into the image
                                ' passed to the report.
                                Dim qr As String = RucConsulta.Necesito(doc)
                                Dim img As Image = funcion.GenerarQRVectorial(qr)


                                Dim VALOR As Decimal = CDec(TxtMoneda8.Text)
                                Dim diferencia As Decimal = CDec(TxtMoneda39.Text)

                                ' Keeps the form's diferencia field equal to the value sent on
                                ' this ticket, which is taken from TxtMoneda39 rather than
                                ' computed from the credit limit.
                                Me.diferencia = diferencia

                                ' The count and the two reads below all filter on the branch
                                ' this form belongs to.
                                Dim limiteIP As Integer = Principal.funcion.ExecuteScalar("SELECT COUNT(*) FROM CONFIGURACION_NVR WHERE CODSUCURSAL = " & codSucursalPertenece & " AND [IP] = '" & Principal.IpMaquina & "'")
                                ' When no NVR row matches, these keep their defaults, Nothing and
                                ' 0, and are passed on unchanged.
                                Dim ip_dvr As String
                                Dim puerto_dvr As Integer

                                If limiteIP > 0 Then
                                    ip_dvr = Principal.funcion.ExecuteScalar("SELECT IP_DVR FROM CONFIGURACION_NVR WHERE CODSUCURSAL = " & codSucursalPertenece & " AND [IP] = '" & Principal.IpMaquina & "'")
                                    puerto_dvr = Principal.funcion.ExecuteScalar("SELECT PUERTO_DVR FROM CONFIGURACION_NVR WHERE CODSUCURSAL = " & codSucursalPertenece & " AND [IP] = '" & Principal.IpMaquina & "'")
                                End If

                                ' True only on the final pass: with a count of 2 it is False for a
                                ' = 1 and True for a = 2.
                                Dim bajarCaja As Boolean = a = cant_impresion

                                Principal.informe.ComprobanteImpTkt_ELECTRONICOMCREDITO(Principal.nomImpresora, Val(TextBox1.Text),
                                                                     Principal.SucCodigo, DescCobrador,
                                                                     canDecimales, Principal.EmpCodigo, Principal.UsuCodigo, TxtMoneda27.TxtMonedaBase,
                                                                           TxtMoneda25.TxtMonedaBase, puerto, CDec(TxtMoneda34.Text),
                                                                           Principal.NroTimbrado, Principal.FechaValidez, Principal.FechaValidezInicio,
                                                                           diferencia,
                                                                           TxtMoneda1.TxtMonedaBase, "", "", TextBox3.Text.Trim, img, Nothing,
                                                                           ip_dvr, puerto_dvr, Principal.IpMaquina, bajarCaja)
                                Call Principal.Mensaje("Imprimiendo comprobante", WinPopup1)
                            End If
                        Next
                    Else
                        ' Cash path. It mirrors the credit loop but calls the cash routines, which
                        ' receive no diferencia.
                        Dim respuesta As DialogResult = DialogResult.No
                        For a As Integer = 1 To cant_impresion

                            puerto = Principal.puertoTicket


                            If CDC = Nothing Or CDC = "" Or CDC = "0" Then
                                ' As in the credit loop, a forced boleta prints the cash delivery
                                ' note on every pass without prompting.
                                If imprimirboleta = True Then
                                    If imprimirboleta = False And a = 1 Then
                                        respuesta = MessageBox.Show("Error al imprimir el KUDE." + vbCrLf +
                                      "¿Desea Imprimir Una Nota de Entrega de Mercaderías?", "Impresión de Comprobantes", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
                                    End If
                                    If imprimirboleta = True Then
                                        respuesta = DialogResult.Yes
                                    End If
                                    If respuesta = DialogResult.Yes Then
                                        Principal.informe.ImpresionDeEntregaDeMercaderias500Contado(Principal.nomImpresora, Val(TextBox1.Text),
                                                                    Principal.SucCodigo, DescCobrador, canDecimales,
                                                                    Principal.EmpCodigo, Principal.UsuCodigo,
                                                                    TxtMoneda27.TxtMonedaBase, TxtMoneda25.TxtMonedaBase, puerto, CDec(TxtMoneda34.Text),
                                                                        Principal.NroTimbrado, Principal.FechaValidez, Principal.FechaValidezInicio,
                                                                        TxtMoneda1.TxtMonedaBase, "", TextBox3.Text.Trim, Nothing, Nothing, Nothing)
                                        Call Principal.Mensaje("Imprimiendo comprobante", WinPopup1)
                                    Else

                                    End If
                                Else

                                    MessageBox.Show("Error al imprimir el KUDE." + vbCrLf +
                                        "El comprobante no ha sido enviado, no posee CDC" + vbCrLf +
                                        "FAVOR REENVIAR", "Impresión de Comprobantes", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                            Else
                                'se obtiene informacion del xml necesaria para enviar como parametros 
                                Dim xmlText As String = Principal.funcion.Descripcion_Tabla("XML_FIRMADO", "VENTAS", "CDC",
                                                                                       CDC, Principal.EmpCodigo)
                                ' Same base64-to-XML decode and QR build as the credit path.
                                Dim blob As Byte() = Convert.FromBase64String(xmlText)
                                Dim textoXml As String = System.Text.Encoding.Default.GetString(blob)

                                Dim doc As New Xml.XmlDocument
                                doc.LoadXml(textoXml)
                                Dim qr As String = RucConsulta.Necesito(doc)
                                Dim img As Image = funcion.GenerarQRVectorial(qr)

                                Dim limiteIP As Integer = Principal.funcion.ExecuteScalar("SELECT COUNT(*) FROM CONFIGURACION_NVR WHERE CODSUCURSAL = " & codSucursalPertenece & " AND [IP] = '" & Principal.IpMaquina & "'")
                                Dim ip_dvr As String
                                Dim puerto_dvr As Integer

                                If limiteIP > 0 Then
                                    ip_dvr = Principal.funcion.ExecuteScalar("SELECT IP_DVR FROM CONFIGURACION_NVR WHERE CODSUCURSAL = " & codSucursalPertenece & "AND [IP] = '" & Principal.IpMaquina & "'")
                                    puerto_dvr = Principal.funcion.ExecuteScalar("SELECT PUERTO_DVR FROM CONFIGURACION_NVR WHERE CODSUCURSAL = " & codSucursalPertenece & "AND [IP] = '" & Principal.IpMaquina & "'")
                                End If

                                ' As above, True only on the last copy.
                                Dim bajarCaja As Boolean = a = cant_impresion

                                Principal.informe.ComprobanteImpTkt_ELECTRONICOCONTADO(Principal.nomImpresora, Val(TextBox1.Text),
                                                                         Principal.SucCodigo, DescCobrador,
                                                                         canDecimales, Principal.EmpCodigo, Principal.UsuCodigo, TxtMoneda27.TxtMonedaBase,
                                                                         TxtMoneda25.TxtMonedaBase, puerto, CDec(TxtMoneda34.Text),
                                                                         Principal.NroTimbrado, Principal.FechaValidez, Principal.FechaValidezInicio,
                                                                         TxtMoneda1.TxtMonedaBase, "", TextBox3.Text.Trim, "", img, Nothing, Nothing,
                                                                         ip_dvr, puerto_dvr, Principal.IpMaquina, bajarCaja)
                                Call Principal.Mensaje("Imprimiendo comprobante", WinPopup1)
                            End If
                        Next
                    End If

                    ' Marks the sale as printed after all copies, including the case where every
                    ' pass only showed an error.
                    Call actualizarImpreso()

                    Return
' Reached only by the GoTo when no boleta is forced and the format is not a ticket format.
no_tiket:
                    If CDC = Nothing Or CDC = "" Or CDC = "0" Then
                        MessageBox.Show("Error al imprimir el KUDE." + vbCrLf +
                                        "El comprobante no ha sido enviado, no posee CDC" + vbCrLf +
                                        "FAVOR REENVIAR", "Impresión de Comprobantes", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        Dim resultado As String
                        ' The copy count is passed to Imprimir_kuDE, which handles the copies
                        ' itself. The returned text, plus a trailing space, is shown as the popup
                        ' message.
                        resultado = sentVentas.Imprimir_kuDE(TextBox1.Text, Principal.EmpCodigo, AppPath,
                                                     Principal.nomImpresora, 2, cant_impresion) & " "
                        Call Principal.Mensaje(resultado, WinPopup1)
                    End If
                    Call actualizarImpreso()

                    Return
                End If


                ' --------------------TICKET-----------------------------

                'Ticket venta mayorista pendiente de ticket
                '------------------------------------------
                Dim DescCobrador2 As String = Principal.funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", Principal.NumCobrador, Principal.EmpCodigo)
                ' Temporary wholesale ticket, reached only when the electronic document's KUDE
                ' flag is not 1.
                puerto = Principal.puertoTicket
                If RadioButton2.Checked Then
                    Dim valor As Decimal = CDec(TxtMoneda8.Text)
                    Dim diferencia As Decimal = CDec(TxtMoneda39.Text)

                    ' As in the KUDE credit path, diferencia comes from TxtMoneda39 and is also
                    ' stored on the form.
                    Me.diferencia = diferencia
                    Principal.informe.ImprimirTiketTmuCredito_Mayorista_temporal(Principal.nomImpresora, Val(TextBox1.Text),
                                                                               Principal.SucCodigo, DescCobrador2,
                                                                               canDecimales, Principal.EmpCodigo, Principal.UsuCodigo, TxtMoneda27.TxtMonedaBase,
                                                                               TxtMoneda25.TxtMonedaBase, puerto, CDec(TxtMoneda34.Text),
                                                                               Principal.NroTimbrado, Principal.FechaValidez, Principal.FechaValidezInicio,
                                                                               diferencia, "", TextBox3.Text.Trim)  '' Envio de la descripcion del comprobante para impresion temporal...
                    Call Principal.Mensaje("Imprimiendo comprobante", WinPopup1)
                Else
                    ' --------------------TICKET-----------------------------
                    'llamado al reporte ImprimirTiketTmu_MAYORISTA_temporal
                    'para su impresion de ticket para el comprobante de venta de mayorista.
                    puerto = Principal.puertoTicket
                    ' The cash variant takes no diferencia argument.
                    Principal.informe.ImprimirTiketTmu_MAYORISTA_temporal(Principal.nomImpresora, Val(TextBox1.Text),
                                                                                 Principal.SucCodigo, DescCobrador2,
                                                                                 canDecimales, Principal.EmpCodigo, Principal.UsuCodigo, TxtMoneda27.TxtMonedaBase,
                                                                                 TxtMoneda25.TxtMonedaBase, puerto, CDec(TxtMoneda34.Text),
                                                                                 Principal.NroTimbrado, Principal.FechaValidez, Principal.FechaValidezInicio,
                                                                                  "", TextBox3.Text.Trim)  '' Envio de la descripcion del comprobante para impresion temporal...
                    Call Principal.Mensaje("Imprimiendo comprobante", WinPopup1)
                End If

                ' Returns here so the closing actualizarImpreso of the outer Else does not run a
                ' second time.
                Call actualizarImpreso()

                Return
            Else

                '---------------------ticket Menudeo---------------------
                ''''''actualizar nombre impresora'''''''''''
                If TextBox3.Tag = Principal.RANGOTICKET Then
                    ' The boleta branch is chosen when the document code equals RANGOTICKET. Both
                    ' cases use the impBoletaVenta layout, and whether dtEnvase has rows only
                    ' changes the data source.
                    If dtEnvase.Rows.Count = 0 Then
                        Principal.reporte = New Reportes.impBoletaVenta
                        Principal.reporte.SetDataSource(Principal.informe.ImpBoletaVenta(TextBox1.Text, canDecimales, Label63.Text, True))
                    Else
                        Principal.reporte = New Reportes.impBoletaVenta
                        Principal.reporte.SetDataSource(Principal.informe.ImpBoletaMinorista(TextBox1.Text, canDecimales, Label63.Text, True))
                    End If
                Else
                    ' exenta is 0 when RadioButton1 is checked and 1 otherwise, and it is passed
                    ' to either factura data source.
                    Dim exenta As Integer

                    If RadioButton1.Checked Then
                        exenta = 0
                    Else
                        exenta = 1
                    End If

                    ' The remaining credit, for example LimiteCredito 1,000,000 and saldo 250,000
                    ' give 750,000 for the factura.
                    diferencia = (LimiteCredito - saldo)

                    ' An empty dtEnvase uses impFacturaVenta. Otherwise impFacturaMinorista is
                    ' used, and it also receives TxtMoneda34.
                    If dtEnvase.Rows.Count = 0 Then
                        Principal.reporte = New Reportes.impFacturaVenta
                        Principal.reporte.SetDataSource(Principal.informe.ImpFacturaVenta(TextBox1.Text, canDecimales, Label63.Text, True, diferencia, exenta, codSucursalPertenece, Principal.IpMaquina))
                    Else
                        Principal.reporte = New Reportes.impFacturaMinorista
                        Principal.reporte.SetDataSource(Principal.informe.ImpFacturaVentaMinorista(TextBox1.Text, canDecimales, Label63.Text, True, CDec(TxtMoneda34.Text), diferencia, exenta, codSucursalPertenece, Principal.IpMaquina))
                    End If

                End If

                Principal.reporte.PrintOptions.PrinterName = Principal.nomImpresora
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                Call Principal.Mensaje("Imprimiendo comprobante", WinPopup1)

                ' Custom margins from Principal are applied only when predeterminado is 0.
                ' Otherwise the printer's own defaults are kept.
                If Principal.predeterminado = 0 Then
                    Dim pageMargins As New CrystalDecisions.Shared.PageMargins(Principal.l, Principal.t, Principal.r, Principal.b)
                    'opcion de configuraciones predeterminadas de la impresora
                    Principal.reporte.PrintOptions.ApplyPageMargins(pageMargins)
                End If

                ' Prints a single uncollated copy with page bounds 0 and 0, which in Crystal
                ' Reports means all pages. cant_impresion is not used on this route. The report is
                ' then closed and disposed so the next print starts with a fresh one.
                Principal.reporte.PrintToPrinter(1, False, 0, 0)
                Principal.reporte.Close()
                Principal.reporte.Dispose()
            End If

            ' Reached after the Imprimir_Ticket route and the Crystal report route. The other
            ' routes return before this line.
            Call actualizarImpreso()
        End If
    End Sub

    ''' <summary>
    ''' Rewrites the window title with the current date and time on each tick, so the clock's
    ''' precision follows the timer interval.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Me.Text = "Ventas Salón - " & Now
    End Sub

    ''' <summary>
    ''' Deletes the last grid line and its envase rows, renumbers every remaining line from 1, then
    ''' recalculates totals and the envase summary. A zero in the first column of the last row skips
    ''' the delete but still rebinds the grid.
    ''' </summary>
    Private Sub EliminarDetalleLimite()

        ' The first-column value of the last row is used as the line number: the envase filter
        ' uses it directly, and Linea - 1 serves as the detVentas row index.
        Linea = dgDetalle.Item(detVentas.Rows.Count - 1, 0)
        dgDetalle.Select(detVentas.Rows.Count - 1)
        ' CargarLinea runs before the delete, so TextBox9.Tag and EstadoDetalle describe the
        ' selected line when they are used below.
        CargarLinea()

        Dim LineaSgte As Integer

        If Linea <> 0 Then
            LineaSgte = Linea - 1
            Linea = 0
            Dim LineaActual, i, linDet As String
            Try
                If EstadoDetalle = 2 Then
                    ' For EstadoDetalle 2, only the envase rows with this line number and this
                    ' product code are removed.
                    dtEnvase.DefaultView.RowFilter = "Lin = " & LineaSgte + 1 & " and CodProducto = " & TextBox9.Tag

                    For l = 0 To dtEnvase.DefaultView.Count - 1
                        ' Always deletes index 0 because each delete drops the row from the
                        ' filtered view. The loop bound is read once, so it runs exactly the
                        ' original count.
                        dtEnvase.DefaultView.Delete(0)
                    Next
                End If
                detVentas.Rows(LineaSgte).Delete()
            Catch ex As Exception
                ' On failure, the full exception text and a popup are shown, and renumbering still
                ' runs on whatever rows remain.
                MsgBox(ex.ToString)
                Call Principal.Mensaje("Seleccione una linea!", WinPopup1)
            End Try
            For j = 0 To detVentas.Rows.Count - 1

                LineaActual = detVentas.Rows(j).Item("Lin")
                i = j + 1

                For k = 0 To dtEnvase.Rows.Count - 1
                    If dtEnvase.Rows(k).Item("Lin") = LineaActual Then
                        dtEnvase.Rows(k).Item("Lin") = i
                    End If
                Next
                detVentas.Rows(j).Item("Lin") = i

            Next
            EstadoDetalle = 0
            MakeTotales()

            ' With the detail empty, TextBox6 and TxtMoneda1 become editable again. Any remaining
            ' line keeps TextBox6 disabled.
            If detVentas.Rows.Count = 0 Then
                TextBox6.Enabled = True
                TextBox6.ReadOnly = False
                TxtMoneda1.ReadOnly = False
            Else
                TextBox6.Enabled = False
            End If
            ' agregarNuevoDetalle runs after totals are recomputed, and only when a line was
            ' removed.
            agregarNuevoDetalle()
        End If
        ' Rebinds the grid and moves the current cell to the last row. An empty table instead
        ' clears the styles and unbinds the grid.
        If detVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = detVentas
            Dim cellActual As New DataGridCell(detVentas.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = cellActual
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        ResumenEnvase()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Prints the AUI temporary ticket, in its credit or cash variant, on the ticket port. When
    ''' called from Imprimir the printer name is already set, so the prompt loop is skipped.
    ''' </summary>
    Private Sub Imprimir_Ticket()

        ' Repeats until a valid printer name is found or the user cancels. Cancel leaves the name
        ' empty, and nothing is printed.
        Do While Principal.nomImpresora = ""
            Call Principal.Mensaje("No ha seleccionado una impresora", WinPopup1)
            If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", vbCritical + vbOKCancel, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                ' Reloads the name from DETPC using IpMaquina2, not IpMaquina, as the machine key.
                Principal.nomImpresora = Principal.funcion.Descripcion_Tabla("IMPRESORA", _
                                               "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & _
                                               TextBox3.Tag & " AND IP", Principal.IpMaquina2, _
                                               Principal.EmpCodigo) ' impresora

                Dim p As New System.Drawing.Printing.PrintDocument
                p.PrinterSettings.PrinterName = Principal.nomImpresora

                ' An invalid name is cleared so the loop asks again, and the PrintDocument used
                ' for the check is disposed on every pass.
                If Not p.PrinterSettings.IsValid Then
                    Call Principal.Mensaje("La impresora especificada no es válida", WinPopup1)
                    Principal.nomImpresora = ""
                End If
                p.Dispose()

            Else
                Exit Do
            End If
        Loop

        If Principal.nomImpresora = "" Then
            Call Principal.Mensaje("Comprobante no impreso", WinPopup1)
        Else
            If RadioButton2.Checked Then ' Credito

                ' diferencia here is LimiteCredito minus saldo, unlike the electronic path, which
                ' takes it from TxtMoneda39.
                diferencia = (LimiteCredito - saldo)

                If TextBox3.Text = "AUI" Then
                    Dim DescCobrador As String = Principal.funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", _
                                                    "NUMCOBRADOR", Principal.NumCobrador, Principal.EmpCodigo)
                    puerto = Principal.puertoTicket
                    Principal.informe.ImprimirTiketTmuCredito_temporal(Principal.nomImpresora, Val(TextBox1.Text),
                                                                          Principal.SucCodigo, DescCobrador, canDecimales,
                                                                          Principal.EmpCodigo, Principal.UsuCodigo,
                                                                          TxtMoneda27.TxtMonedaBase, TxtMoneda25.TxtMonedaBase,
                                                                          puerto, CDec(TxtMoneda34.Text),
                                                                          Principal.NroTimbrado, Principal.FechaValidez,
                                                                          Principal.FechaValidezInicio, diferencia, "")  '' Envio de la descripcion del comprobante para impresion temporal...
                End If

                Call Principal.Mensaje("Imprimiendo comprobante", WinPopup1)
            Else

                If TextBox3.Text = "AUI" Then
                    Dim DescCobrador As String = Principal.funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR",
                                                                                     Principal.NumCobrador, Principal.EmpCodigo)
                    puerto = Principal.puertoTicket
                    Principal.informe.ImprimirTiketTmu_temporal(Principal.nomImpresora, Val(TextBox1.Text), Principal.SucCodigo,
                                                                  DescCobrador, canDecimales, Principal.EmpCodigo,
                                                                  Principal.UsuCodigo, TxtMoneda27.TxtMonedaBase,
                                                                  TxtMoneda25.TxtMonedaBase, puerto, CDec(TxtMoneda34.Text),
                                                                  Principal.NroTimbrado, Principal.FechaValidez,
                                                                  Principal.FechaValidezInicio, "")  '' Envio de la descripcion del comprobante para impresion temporal...
                End If

                Call Principal.Mensaje("Imprimiendo comprobante", WinPopup1)
            End If
        End If
    End Sub

End Class
End Namespace
