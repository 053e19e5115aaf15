' Prints a stock transfer and reloads the transfer's detail grid. ImprimirComprobante reads this
' machine's settings from DETPC for the branch and voucher: copy count, the IMPRIMIR_KUDE flag and
' the KuDE format. It then picks one route: voucher "75" prints a Crystal report, the electronic
' remission voucher prints a KuDE or a QR ticket built from the signed XML, and any other voucher
' asks the user to choose ticket or report. CargarDetalle loads each stored detail row into the
' entry controls and calls MakeDataSet for it, then binds detTransferencias, whose schema
' MakeTable creates and which must exist before CargarDetalle runs.
#Region "Imports"
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports CrystalDecisions.Windows.Forms
Imports System.Xml
Imports System.Security.Cryptography
Imports JalreNix
#End Region

Namespace Stock
Partial Public Class TransferenciasProduccion
    Inherits System.Windows.Forms.Form
#Region "Variables"
#End Region

#Region "Controles"
#End Region


#Region "Impresion de comprobante"
    ''' <summary>
    ''' Passing imprimirboleta = True skips the IMPRIMIR_KUDE flag and the wait on
    ''' enviarComprobante, and jumps straight to the CDC-based printing below.
    ''' </summary>
    Private Sub ImprimirComprobante(Optional imprimirboleta As Boolean = False)
        'imprimir
        Me.cant_impresion = funcion.Descripcion_Tabla("ISNULL(CANT_IMPRESION, '0')", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
        ' Me.cant_impresion and CANT_IMPRESION are the same member, because VB names are
        ' case-insensitive.
        If CANT_IMPRESION = "0" Then
            Me.cant_impresion = funcion.Descripcion_Tabla("ISNULL(CANT_IMPRESION, '0')", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
        End If
        ' A missing or zero copy count becomes one copy, so the loop at the CDC ticket path runs
        ' at least once. A stored "3" gives three prints.
        If CANT_IMPRESION = "0" Or CANT_IMPRESION = "" Then
            Me.cant_impresion = "1"
        End If
        ' With no printer configured, only a message is shown and nothing is printed on any route.
        If nomImpresora = "" Or nomImpresora = "0" Then
            Mensaje("Comprobante no impreso", WinPopup1)
        Else
            If Me.TextBox3.Text = "75" Then
                reporte = New Reportes.impTransferenciaProductoVs2010_2
                reporte.SetDataSource(informe.ImpTransferenciaProducto(Val(Me.TextBox8.Text), Me.TxtMoneda34.Text))
                reporte.PrintOptions.PrinterName = nomImpresora
                ' In the Crystal call, the arguments mean one copy, no collation, and start and
                ' end page 0, which prints all pages.
                reporte.PrintToPrinter(1, False, 0, 0)
            ElseIf Me.TextBox3.Tag = codremisionelectronico Then
                Dim oSistema As New Funcion.Sistema()
                Dim sRutaInicio As String

                ' sRutaInicio is used only by the Imprimir_kuDE call at the imprimirKude label.
                sRutaInicio = oSistema.AppPath(False)
                Dim PREGUNTAR_KUDE As Int16
                PREGUNTAR_KUDE = funcion.Validar_Tabla("IMPRIMIR_KUDE", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                Dim tipoKude As String = funcion.Descripcion_Tabla("UPPER(ISNULL(FORMATO_KUDE,''))", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

                If PREGUNTAR_KUDE = "0" Then
                    PREGUNTAR_KUDE = funcion.Validar_Tabla("IMPRIMIR_KUDE", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                End If

                If tipoKude = "0" Then
                    tipoKude = funcion.Descripcion_Tabla("UPPER(ISNULL(FORMATO_KUDE,''))", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                End If

                ' The GoTo enters the block after the flag test, so the CDC check runs even when
                ' IMPRIMIR_KUDE is not 1.
                If imprimirboleta Then
                    GoTo imprimirboletaRemisionempresaxxi
                End If

                If PREGUNTAR_KUDE = 1 Then
                    Try
                        ' Blocks until the enviarComprobante task finishes. Any exception from it
                        ' is discarded, so printing goes on.
                        enviarComprobante.Wait()
                    Catch ex As Exception
                    End Try
                    ' tipoKude is uppercased in SQL. Every format except REMISION_TICKET_DISA
                    ' prints through Imprimir_kuDE, and the ticket format falls through to the CDC
                    ' ticket path.
                    If tipoKude <> "REMISION_TICKET_DISA".ToUpper Then
                        GoTo imprimirKude
                    End If
imprimirboletaRemisionempresaxxi:
                    Dim ConsultaCDC As String
                    ConsultaCDC = funcion.Descripcion_Tabla("ISNULL(CDC,'')", "TRANFERENCIA", "CODTRANSFERENCIA", Val(Me.TextBox8.Text), EmpCodigo)
                    If Not (ConsultaCDC = Nothing Or ConsultaCDC = "" Or ConsultaCDC = "0") Then
                        ' Val reads only leading digits. A CDC that starts with a non-digit yields
                        ' 0 and is reported as having no CDC.
                        If Val(ConsultaCDC) <> 0 Then
                            For j As Integer = 1 To Val(Me.cant_impresion)
                                ' The signed XML is stored base64-encoded. It is decoded with the
                                ' system default encoding, parsed, and handed to
                                ' RucConsulta.Necesito, whose result feeds the QR generator. All
                                ' of this is repeated for each copy.
                                Dim xmlText As String = funcion.Descripcion_Tabla("XML_FIRMADO", "TRANFERENCIA", "CODTRANSFERENCIA", Val(Me.TextBox8.Text), EmpCodigo)

                                Dim buffer() As Byte = Convert.FromBase64String(xmlText)

                                Dim lecturaxmlfirmado = System.Text.Encoding.Default.GetString(buffer)
                                Dim xmlDoc As New XmlDocument
                                xmlDoc.LoadXml(lecturaxmlfirmado)
                                Dim informacionQR = RucConsulta.Necesito(xmlDoc)


                                Dim qrUrlSend As Image = funcion.GenerarQRVectorial(informacionQR)
                                Dim qrVectorial As Image = qrUrlSend
                                ' The QR is copied into a new 150×150 bitmap before the source
                                ' image is disposed. The copy is then disposed after the print
                                ' call.
                                qrUrlSend = New Bitmap(qrUrlSend, 150, 150)
                                qrVectorial.Dispose()


                                informe.ImpTCElectronicoTransferencia(Val(Me.TextBox8.Text), qrUrlSend, EmpCodigo, nomImpresora, Me.TxtMoneda34.Text, codSucursalPertenece, codTickeTBal)
                                qrUrlSend.Dispose()
                            Next
                            Mensaje("Comprobante Impreso", WinPopup1)

                        Else
                            Mensaje("Este comprobante no posee CDC", WinPopup1)
                            Exit Sub
                        End If

                    Else
                        ' Without a CDC, only an explicit boleta request still prints, and without
                        ' any QR image.
                        If imprimirboleta = True Then
                            If tipoKude = "REMISION_TICKET_DISA" Then


                                ' The ticket format prints the delivery-note ticket. Nothing is
                                ' passed for the image argument.
                                informe.ImpTCElectronicoTransferenciaBoletaEntregaMercaderias(CLng(Me.TextBox8.Text), Nothing, EmpCodigo, nomImpresora, Me.TxtMoneda34.Text, codSucursalPertenece, 1)

                                Mensaje("Imprimiendo Comprobante", WinPopup1)


                            Else
                                ' Other formats print the REMISIONENTREGADEMERCADERIAS report. Its
                                ' printer comes from Principal.nomImpresora, not from
                                ' nomImpresora.
                                Dim Dataset As DataSet
                                Dataset = informe.infremisionnotadeentrega(CInt(Me.TextBox8.Text))
                                Dim ventas As New Reportes.REMISIONENTREGADEMERCADERIAS
                                ventas.SetDataSource(Dataset)
                                ventas.PrintOptions.PrinterName = Principal.nomImpresora
                                ventas.PrintToPrinter(1, False, 0, 0)
                                Mensaje("Imprimiendo Comprobante", WinPopup1)
                            End If

                        Else
                            ' A non-boleta print with no CDC shows an error box and prints
                            ' nothing.
                            MessageBox.Show("Error al imprimir el KUDE." & vbCrLf & "El comprobante no ha sido enviado, no posee CDC" & vbCrLf & "FAVOR REENVIAR", "Impresión de Comprobantes", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        End If
                    End If

                    ' Keeps the CDC path from falling through into the imprimirKude label.
                    Exit Sub
imprimirKude:
                    ' The message shown is the string returned by Imprimir_kuDE. The copy count
                    ' from DETPC is passed to it.
                    Mensaje(SentVentas.Imprimir_kuDE(CLng(Me.TextBox8.Text), EmpCodigo, sRutaInicio, nomImpresora, 1, CInt(Me.cant_impresion)), WinPopup1)

                End If
            Else
                ' Cancel, or closing the box, prints nothing and shows no message.
                Dim rpta As MsgBoxResult = MsgBox("¿Desea emitir un ticket para esta transferencia?" & vbCrLf & "Al Presionar SI se imprimira el ticket, si persiona NO se imprimirá en formato impresora LX300", MsgBoxStyle.YesNoCancel, "Impresión de Transferencia")
                If rpta = MsgBoxResult.Yes Then
                    Mensaje("Imprimiendo ticket", WinPopup1)
                    informe.ImprimirTiketTmuTransferencias(nomImpresora, Val(Me.TextBox8.Text), SucCodigo, Me.TxtMoneda34.Text, Candecimales, EmpCodigo, UsuCodigo)
                ElseIf rpta = MsgBoxResult.No Then
                    Mensaje("Imprimiendo comprobante", WinPopup1)
                    reporte = New Reportes.impTransferenciaInterna
                    reporte.SetDataSource(informe.ImpTransferenciaInterna(Val(Me.TextBox8.Text), Me.TxtMoneda34.Text, Candecimales))
                    reporte.PrintOptions.PrinterName = nomImpresora
                    reporte.PrintToPrinter(1, False, 0, 0)

                Else
                End If

            End If
        End If
        'Fin imprimir
    End Sub
#End Region

    
    ''' <summary>
    ''' Rebuilds the grid for the transfer number in TextBox8. Each stored row is staged into the
    ''' entry controls, then MakeDataSet and LimpiarDetalle run for it, so rows go through the same
    ''' controls one at a time.
    ''' </summary>
    Sub CargarDetalle()
        ' detTransferencias must already have been created by MakeTable, or Rows.Clear fails on a
        ' null reference.
        detTransferencias.Rows.Clear()
        Dim rowDetalle As DataTable = SentTransferenciasProduccion.DsRecorrerDetalle(Val(Me.TextBox8.Text))
        Call LimpiarDetalle()
        Try
            For fila = 0 To rowDetalle.Rows.Count - 1
                Me.TextBox6.Tag = rowDetalle.Rows(fila).Item("CODPRODUCTO")
                Me.TextBox6.Text = rowDetalle.Rows(fila).Item("CODIGO")
                Me.TextBox7.Text = rowDetalle.Rows(fila).Item("DESCRIPCION")

                Me.TextBox7.Tag = rowDetalle.Rows(fila).Item("CODMONEDA")

                ' Both routines run after the product and its currency code in TextBox7.Tag are
                ' set, and before the amounts are filled in.
                Call DecimalCotizacionProducto()
                Call CotizacionMonedaProducto()

                Me.TxtMoneda33.TextoSQL(CDec(rowDetalle.Rows(fila).Item("CANTIDADBRUTA")))
                Me.TxtMoneda35.TextoSQL(CDec(rowDetalle.Rows(fila).Item("CANTIDADMINIMA")))
                ' The container quantity is kept in the Tag of TxtMoneda35, not in its text.
                Me.TxtMoneda35.Tag = CDec(rowDetalle.Rows(fila).Item("CANTIDADENVASE"))

                Me.TxtMoneda3.Text = CDec(rowDetalle.Rows(fila).Item("CANTIDAD"))
                Me.TxtMoneda4.Text = CDec(rowDetalle.Rows(fila).Item("COSTOULTIMO"))
                Me.TxtMoneda18.Text = CDec(rowDetalle.Rows(fila).Item("COSTOULTIMO"))
                Me.TxtMoneda8.Text = CDec(rowDetalle.Rows(fila).Item("COSTOPROMEDIO"))
                ' Total is quantity times average cost, rounded to Candecimales. Decimal
                ' Math.Round uses banker's rounding, so with 0 decimals 3 × 0.5 = 1.5 gives 2,
                ' while 5 × 0.5 = 2.5 gives 2.
                Me.TxtMoneda5.Text = Math.Round(CDec(rowDetalle.Rows(fila).Item("CANTIDAD")) * CDec(rowDetalle.Rows(fila).Item("COSTOPROMEDIO")), Candecimales)

                Me.TxtMoneda3.TextoSQL(Me.TxtMoneda3.Text)
                Me.TxtMoneda4.TextoSQL(Me.TxtMoneda4.Text)
                Me.TxtMoneda18.TextoSQL(Me.TxtMoneda18.Text)
                Me.TxtMoneda8.TextoSQL(Me.TxtMoneda8.Text)
                Me.TxtMoneda5.TextoSQL(Me.TxtMoneda5.Text)

                Call MakeDataSet()
                Call LimpiarDetalle()
            Next
        Finally
            ' Styling and binding run even when a row fails to convert, for example a DBNull
            ' passed to CDec. The exception still propagates after the Finally block.
            Call MakeDataStyle()
            dgDetalle.DataSource = detTransferencias
            If detTransferencias.Rows.Count <> 0 Then
                Dim columNum As Integer = detTransferencias.Rows.Count - 1
                ' DataGridCell takes (row, column), so columNum is the last row index. Focus lands
                ' on the last loaded row, first column.
                Dim celda As DataGridCell = New DataGridCell(columNum, 0)
                dgDetalle.CurrentCell = celda
            Else
                ' An empty detail clears the table styles and unbinds the grid.
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try
        Me.cmdNuevo.Focus()

    End Sub

#Region "Crear Datatable"
    ''' <summary>
    ''' Each call replaces detTransferencias with a new, empty table. Columns are added in a
    ''' different order from their declarations: Descripcion comes before CodProducto and Codigo.
    ''' Lin and CodProducto are Long, and every quantity and amount is stored as a string.
    ''' </summary>
    Private Sub MakeTable()
        Me.detTransferencias = New DataTable("detTransferencias")
        Dim ColNum As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim ColCodBarra As DataColumn = New DataColumn("Codigo", GetType(String))
        Dim ColCodProd As DataColumn = New DataColumn("CodProducto", GetType(Long))
        Dim ColDesProd As DataColumn = New DataColumn("Descripcion", GetType(String))
        Dim ColCantidadBruta As DataColumn = New DataColumn("CantidadBruta", GetType(String))
        Dim ColCantidadMinima As DataColumn = New DataColumn("CantidadMinima", GetType(String))
        Dim ColCant As DataColumn = New DataColumn("Cantidad", GetType(String))
        Dim ColCantEnv As DataColumn = New DataColumn("CantidadEnvase", GetType(String))
        Dim ColCostoUlt As DataColumn = New DataColumn("CostoUltimo", GetType(String))
        Dim ColCostoPro As DataColumn = New DataColumn("CostoPromedio", GetType(String))
        Dim ColTotal As DataColumn = New DataColumn("Total", GetType(String))
        'Agregar Columnas a Tabla Detalle
        detTransferencias.Columns.Add(ColNum)
        detTransferencias.Columns.Add(ColDesProd)
        detTransferencias.Columns.Add(ColCodProd)
        detTransferencias.Columns.Add(ColCodBarra)
        detTransferencias.Columns.Add(ColCantidadBruta)
        detTransferencias.Columns.Add(ColCantidadMinima)
        detTransferencias.Columns.Add(ColCant)
        detTransferencias.Columns.Add(ColCantEnv)
        detTransferencias.Columns.Add(ColCostoUlt)
        detTransferencias.Columns.Add(ColCostoPro)
        detTransferencias.Columns.Add(ColTotal)
    End Sub
#End Region

End Class
End Namespace
