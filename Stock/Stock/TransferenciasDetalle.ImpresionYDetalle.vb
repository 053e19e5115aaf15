' Prints a stock transfer's voucher and loads its detail lines into the form's grid, as part of
' the TransferenciasDetalle form. ImprimirComprobante picks the output by the voucher code in
' TextBox3. It can print a balanced-transfer report, an electronic ticket or document driven by
' per-machine DETPC settings and the CDC stored on the transfer, or a ticket or report the user
' chooses. CargarDetalle reads the detail rows for the transfer number in TextBox8, passes each
' through the form's entry controls into detTransferencias, and binds that table to dgDetalle.
' MakeTable builds that table and must have run before CargarDetalle, which clears its rows first.
Imports System.Xml
Imports System.Math
Imports System.Text
Imports JalreNix
Namespace Stock
Partial Public Class TransferenciasDetalle
    Inherits System.Windows.Forms.Form

#Region "Tablas MVC"
    ''' <summary>
    ''' A printer name in nomImpresora is required. The copy count cant_impresion comes from the
    ''' DETPC row that matches this branch, the voucher code in TextBox3.Tag and the machine IP.
    ''' imprimirBoleta only matters on the electronic path, where it lets a transfer without a CDC
    ''' still print a delivery note instead of showing an error.
    ''' </summary>
    Private Sub ImprimirComprobante(Optional ByVal imprimirBoleta As Boolean = False)
        Dim kude As String
        'Impresión de Comprobante 
        cant_impresion = funcion.Descripcion_Tabla("ISNULL(CANT_IMPRESION, '0')", "DETPC",
                    "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
        ' ISNULL turns a null column into '0', and a missing row gives ''. Both become one copy,
        ' so the copy loops below run at least once.
        If cant_impresion = "0" Or cant_impresion = "" Then
            cant_impresion = "1"
        End If
        ' With no printer configured, nothing is printed for any voucher type and only a notice is
        ' shown.
        If nomImpresora = "" Or nomImpresora = "0" Then
            Mensaje("Comprobante no impreso", WinPopup1)
        Else
            If TextBox3.Text = "75" Then
                'TRANSFERENCIA BALANCEADA
                reporte = New Reportes.impTransferenciaBalanceadoProductoVs2010
                ' Report data is taken for transfer number TextBox8 at the rate in TxtMoneda34.
                ' Exactly one copy is printed, whatever cant_impresion says.
                reporte.SetDataSource(informe.ImpTransferenciaBalanceadoProducto(Val(TextBox8.Text), CDec(TxtMoneda34.Text)))
                reporte.PrintOptions.PrinterName = nomImpresora
                reporte.PrintToPrinter(1, False, 0, 0)
            ElseIf TextBox3.Text = "315" Then
                'TRANSFERENCIA BALANCEADA PRODUCTOS IMPRESION TICKET
                Dim Impresioticketlc As Int16
                Dim strFormato As String
                Dim cdc As String

                Dim objSistema As New Funcion.Sistema()
                Dim appPathv As String = objSistema.AppPath(False)
                ' Whether to print and which format to use both come from the origin branch's
                ' DETPC settings. Each one falls back to the destination branch's settings below
                ' when the origin gives 0 or an empty format.
                Impresioticketlc = CInt(funcion.Validar_Tabla("IMPRIMIR_KUDE", "DETPC",
                    "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo))
                strFormato = funcion.Descripcion_Tabla("UPPER(ISNULL(FORMATO_KUDE,''))", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)


                If Impresioticketlc = "0" Then
                    Impresioticketlc = funcion.Validar_Tabla("IMPRIMIR_KUDE", "DETPC",
                    "CODSUCURSAL = " & codSucursalPerteneceDestino & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                End If

                If strFormato = "" Then
                    strFormato = funcion.Descripcion_Tabla("UPPER(ISNULL(FORMATO_KUDE,''))", "DETPC", "CODSUCURSAL = " & codSucursalPerteneceDestino & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                End If


                ' Under a debugger the settings are overridden: printing is forced on, the ticket
                ' format is chosen, a fixed printer name is used and two copies are printed.
                If Debugger.IsAttached Then
                    Impresioticketlc = 1
                    strFormato = "REMISION_TICKET"
                    nomImpresora = "PrimoPDF"
                    cant_impresion = "2"
                End If


                ' Any other value, including 0 from both branches, prints nothing and shows no
                ' message.
                If Impresioticketlc = 1 Then
                    Try
                        ' Waits for the pending send task so the CDC read below sees its result. A
                        ' failure in that task is swallowed here and left to the CDC check.
                        enviarComprobante.Wait()
                    Catch ex As Exception

                    End Try

                    If strFormato = "REMISION_TICKET".ToUpper Then
REINTENTAR:
                        cdc = ""
                        ' A CDC that is null, empty or '0' means the transfer has no electronic
                        ' code yet. The REINTENTAR label is also reached from the other format
                        ' branch when imprimirBoleta is set, so that path ends here with either
                        ' the ticket or the delivery note.
                        cdc = sentFuncion.Descripcion_Tabla("ISNULL(CDC,'')", "TRANFERENCIA", "CODTRANSFERENCIA", Val(TextBox8.Text), EmpCodigo)

                        If Not (cdc = Nothing Or cdc = "" Or cdc = "0") Then

                            ' Each copy re-reads and re-parses the signed XML and builds a fresh
                            ' QR. With cant_impresion = '2', the database is queried twice.
                            For ival As Integer = 1 To Val(cant_impresion)
                                Dim xmlFirmado = funcion.Descripcion_Tabla("XML_FIRMADO", "TRANFERENCIA", "CODTRANSFERENCIA", Val(TextBox8.Text), EmpCodigo)

                                ' XML_FIRMADO holds the signed XML as Base64. It is decoded with
                                ' the platform default encoding and parsed, and the text
                                ' RucConsulta.Necesito returns from it is drawn as the QR.
                                Dim dataBytes As Byte() = Convert.FromBase64String(xmlFirmado)
                                Dim strXML = Encoding.Default.GetString(dataBytes)
                                Dim xmlFacturaFirmada As XmlDocument = New XmlDocument
                                xmlFacturaFirmada.LoadXml(strXML)
                                Dim textoQR As String = RucConsulta.Necesito(xmlFacturaFirmada)

                                Dim pic As System.Drawing.Image = sentFuncion.GenerarQRVectorial(textoQR)
                                Dim picOriginal As System.Drawing.Image = pic

                                ' The QR is rescaled to a 150×150 bitmap and the original is
                                ' disposed. The Finally disposes the scaled one even when printing
                                ' throws.
                                pic = New System.Drawing.Bitmap(picOriginal, 150, 150)
                                picOriginal.Dispose()

                                Try
                                    informe.ImpTCElectronicoTransferencia(Val(TextBox8.Text), pic, EmpCodigo, NomImpresora, CDec(TxtMoneda34.Text), codSucursalPertenece, CodTicketBal)
                                Finally
                                    pic.Dispose()
                                End Try

                            Next

                            Mensaje("Comprobante Impreso", WinPopup1)
                        Else
                            'Si no pudo enviar ningunas veces, imprimimos el KUDE
                            If imprimirBoleta = True Then
                                ' Prints a single delivery note without a QR image, regardless of
                                ' cant_impresion.
                                informe.imprimirBoletaDeEntregaRemision500(CLng(TextBox8.Text), Nothing, EmpCodigo, nomImpresora, CDec(TxtMoneda34.Text), codSucursalPertenece, 1)

                                Mensaje("Imprimiendo Comprobante", WinPopup1)
                            Else
                                MessageBox.Show("Error al imprimir el KUDE." & vbCrLf & "El comprobante no ha sido enviado, no posee CDC" & vbCrLf & "FAVOR REENVIAR", "Impresión de Comprobantes", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
REINTENTAR2:
                        cdc = sentFuncion.Descripcion_Tabla("ISNULL(CDC,'')", "TRANFERENCIA", "CODTRANSFERENCIA", Val(TextBox8.Text), EmpCodigo)
                        ' For any other format, a missing CDC either jumps into the ticket branch,
                        ' which re-reads the CDC and may print the delivery note, or shows a
                        ' resend error. That jump never comes back here, so it cannot loop.
                        If cdc = Nothing Or cdc = "" Or cdc = "0" Then

                            If imprimirBoleta = True Then
                                GoTo REINTENTAR
                            Else
                                MessageBox.Show("Error al imprimir el KUDE." & vbCrLf & "El comprobante no ha sido enviado, por favor reenvíelo" & vbCrLf & "FAVOR REENVIAR", "Impresión de Comprobantes", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If

                        Else

                            ' Imprimir_kuDE receives the copy count and the application path, and
                            ' returns the text shown as the result message.
                            kude = sentVentas.Imprimir_kuDE(CLng(TextBox8.Text), EmpCodigo, appPathv, nomImpresora, CShort(1), cant_impresion)
                            Mensaje(kude, WinPopup1)
                        End If
                    End If

                End If

            Else
                ' Cancel, or closing the box, prints nothing.
                Dim impresionComprobante As MsgBoxResult = MsgBox("¿Desea emitir un ticket para esta transferencia?" & vbCrLf & _
                                                                  "Al Presionar SI se imprimira el ticket, si persiona NO se imprimirá en formato impresora LX300",
                                                                  MsgBoxStyle.YesNoCancel, "Impresión de Transferencia")
                If impresionComprobante = MsgBoxResult.Yes Then
                    'Impresión de Comprobante 
                    Mensaje("Imprimiendo ticket", WinPopup1)
                    ' The ticket uses the user's branch SucCodigo, not codSucursalPertenece.
                    informe.ImprimirTiketTmuTransferencias(nomImpresora, Val(TextBox8.Text), SucCodigo, CDec(TxtMoneda34.Text), Candecimales, EmpCodigo, UsuCodigo)

                ElseIf impresionComprobante = MsgBoxResult.No Then
                    Mensaje("Imprimiendo comprobante", WinPopup1)
                    reporte = New Reportes.impTransferenciaInterna
                    reporte.SetDataSource(informe.ImpTransferenciaInterna(Val(TextBox8.Text), CDec(TxtMoneda34.Text), Candecimales))
                    reporte.PrintOptions.PrinterName = nomImpresora
                    reporte.PrintToPrinter(1, False, 0, 0)
                Else

                End If

            End If
        End If
    End Sub
#End Region

#Region "Declaraciones/DataSet/DataTable"
    'imprimir ticket trans

#End Region
    ''' <summary>
    ''' Rebuilds the grid from the database for the transfer number in TextBox8, discarding any rows
    ''' already in detTransferencias.
    ''' </summary>
    Public Sub CargarDetalle()
        Dim Cont As Int32
        Dim dtTransferencias As DataTable
        detTransferencias.Rows.Clear()
        dtTransferencias = SentTransferencias.DsRecorrerDetalle(Val(TextBox8.Text))
        LimpiarDetalle()
        Try
            For Cont = 0 To dtTransferencias.Rows.Count - 1
                ' Each row is written into the entry controls as if typed. MakeDataSet is then
                ' called, and LimpiarDetalle empties the controls for the next row.
                TextBox6.Tag = dtTransferencias.Rows(Cont).Item("CODPRODUCTO")
                TextBox6.Text = dtTransferencias.Rows(Cont).Item("CODIGO")
                TextBox7.Text = dtTransferencias.Rows(Cont).Item("DESCRIPCION")
                TextBox7.Tag = dtTransferencias.Rows(Cont).Item("CODMONEDA")
                ' These run after the product and currency fields are set and before any quantity
                ' or cost is written.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda33.TextoSQL(CDec(dtTransferencias.Rows(Cont).Item("CANTIDADBRUTA")))
                TxtMoneda35.TextoSQL(CDec(dtTransferencias.Rows(Cont).Item("CANTIDADMINIMA")))
                TxtMoneda35.Tag = CDec(dtTransferencias.Rows(Cont).Item("CANTIDADENVASE"))
                TxtMoneda3.Text = CDec(dtTransferencias.Rows(Cont).Item("CANTIDAD"))
                TxtMoneda4.Text = CDec(dtTransferencias.Rows(Cont).Item("COSTOULTIMO"))
                TxtMoneda18.Text = CDec(dtTransferencias.Rows(Cont).Item("COSTOULTIMO"))
                TxtMoneda8.Text = CDec(dtTransferencias.Rows(Cont).Item("COSTOPROMEDIO"))
                ' Total is quantity times average cost, rounded to Candecimales. For example, 4 ×
                ' 2.3456 = 9.3824 gives 9.38 with two decimals. The last cost is copied into both
                ' TxtMoneda4 and TxtMoneda18.
                TxtMoneda5.Text = Round(CDec(dtTransferencias.Rows(Cont).Item("CANTIDAD")) * CDec(dtTransferencias.Rows(Cont).Item("COSTOPROMEDIO")), Candecimales)
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda8.TextoSQL(TxtMoneda8.Text)
                TxtMoneda5.TextoSQL(TxtMoneda5.Text)
                MakeDataSet()
                LimpiarDetalle()
            Next
        Finally
            ' Runs even if a row fails to load, so the grid is rebound every time. With rows, the
            ' current cell moves to the first column of the last row. With none, the grid's styles
            ' and source are cleared.
            MakeDataStyle()
            dgDetalle.DataSource = detTransferencias
            If detTransferencias.Rows.Count <> 0 Then
                Dim Ctrow As Int32 = detTransferencias.Rows.Count - 1
                Dim fecelda As New DataGridCell(Ctrow, 0)
                dgDetalle.CurrentCell = fecelda
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try
        cmdNuevo.Focus()
    End Sub

    Private Sub MakeTable()
        ' Replaces any previous table and its rows. The column order is the order of the Add calls
        ' below (Lin, Descripcion, CodProducto, Codigo, then quantities and costs), not the order
        ' of the declarations.
        detTransferencias = New DataTable("detTransferencias")

        Dim dbcLin As Data.DataColumn = New DataColumn("Lin", GetType(Long))
        Dim dbcCodigo As Data.DataColumn = New DataColumn("Codigo", GetType(String))
        Dim dbcCodProd As Data.DataColumn = New DataColumn("CodProducto", GetType(Long))
        Dim dbcDescripcion As Data.DataColumn = New DataColumn("Descripcion", GetType(String))
        ' Quantities, costs and total are string columns, so their values are stored as text
        ' rather than decimals.
        Dim dbcCantidadBruta As Data.DataColumn = New DataColumn("CantidadBruta", GetType(String))
        Dim dbcCantidadMinima As Data.DataColumn = New DataColumn("CantidadMinima", GetType(String))
        Dim dbcCantidad As Data.DataColumn = New DataColumn("Cantidad", GetType(String))
        Dim dbcCantidadEnvase As Data.DataColumn = New DataColumn("CantidadEnvase", GetType(String))
        Dim dbcCostoUlt As Data.DataColumn = New DataColumn("CostoUltimo", GetType(String))
        Dim dbcCostoProm As Data.DataColumn = New DataColumn("CostoPromedio", GetType(String))
        Dim dbcTotal As Data.DataColumn = New DataColumn("Total", GetType(String))

        detTransferencias.Columns.Add(dbcLin)
        detTransferencias.Columns.Add(dbcDescripcion)
        detTransferencias.Columns.Add(dbcCodProd)
        detTransferencias.Columns.Add(dbcCodigo)
        detTransferencias.Columns.Add(dbcCantidadBruta)
        detTransferencias.Columns.Add(dbcCantidadMinima)
        detTransferencias.Columns.Add(dbcCantidad)
        detTransferencias.Columns.Add(dbcCantidadEnvase)
        detTransferencias.Columns.Add(dbcCostoUlt)
        detTransferencias.Columns.Add(dbcCostoProm)
        detTransferencias.Columns.Add(dbcTotal)

    End Sub

End Class
End Namespace
