' Lets the user pick a voucher type and one of its active sales (ESTADO = 0), then resend that
' sale to the printer set up for its branch, voucher type and this machine's IP. Each field is
' resolved either by typing and pressing Enter or leaving it, or by pressing '*' to open a search
' list. Resolved codes live in form-level fields that are cleared whenever the user edits the
' matching text box. The cargandoDatos flag stops those clears while the code itself fills the
' boxes. Printing goes through ReimprimirTicket or ReimprimirFacturaAutoimpresor: a voucher type
' equal to the configured RANGOTICKET prints a ticket, and any other type prints a Crystal Reports
' invoice.
Namespace Stock
Partial Public Class ReImpresionComprobantes

    ''' <summary>
    ''' One helper instance serves every table lookup and scalar query on this form; each call
    ''' passes Principal.EmpCodigo to scope it to the current company.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion

    ''' <summary>
    ''' Resolved voucher type code; 0 means none is resolved. It also filters sale lookups and is
    ''' sent to printer and invoice queries.
    ''' </summary>
    Private codComprobanteSeleccionado As Long = 0
    ''' <summary>
    ''' Resolved sale code, set only by CargarDatosVenta. A positive value lets ValidarVenta skip
    ''' its database lookup.
    ''' </summary>
    Private codVentaSeleccionada As Long = 0
    ''' <summary>
    ''' Branch of the loaded sale. ObtenerImpresora refuses to pick a printer while this is 0.
    ''' </summary>
    Private codSucursalVenta As Long = 0
    Private codClienteVenta As Long = 0
    ''' <summary>
    ''' Cobrador of the loaded sale; 0 leaves the ticket's cobrador name blank.
    ''' </summary>
    Private codCobradorVenta As Long = 0
    ''' <summary>
    ''' Net sale total computed in CargarDatosVenta; it is shown in txtTotal and passed to the
    ''' ticket printer as text.
    ''' </summary>
    Private totalVentaSeleccionada As Decimal = 0
    ''' <summary>
    ''' While True, both TextChanged handlers return at once, so text set by code does not wipe the
    ''' codes just resolved.
    ''' </summary>
    Private cargandoDatos As Boolean = False

    Private Sub ReImpresionComprobantes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LimpiarTodo()
        txtComprobante.Focus()
    End Sub

    Private Sub ReImpresionComprobantes_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        txtComprobante.Focus()
        txtComprobante.SelectAll()
    End Sub

    ''' <summary>
    ''' Resets voucher and sale state together. The flag keeps the cleared text from re-entering the
    ''' TextChanged handlers mid-reset.
    ''' </summary>
    Private Sub LimpiarTodo()
        cargandoDatos = True

        codComprobanteSeleccionado = 0
        codVentaSeleccionada = 0
        codSucursalVenta = 0
        codClienteVenta = 0
        codCobradorVenta = 0
        totalVentaSeleccionada = 0

        txtComprobante.Tag = 0
        txtComprobante.Text = ""
        lblDescripcionComprobante.Text = ""

        txtNumeroVenta.Tag = 0
        txtNumeroVenta.Text = ""

        txtCliente.Text = ""
        txtTotal.Text = "0"

        cargandoDatos = False
    End Sub

    ''' <summary>
    ''' Clears only the sale part. It is called whenever the voucher changes, because a sale code is
    ''' valid only under the voucher type it was found with.
    ''' </summary>
    Private Sub LimpiarVenta()
        cargandoDatos = True

        codVentaSeleccionada = 0
        codSucursalVenta = 0
        codClienteVenta = 0
        codCobradorVenta = 0
        totalVentaSeleccionada = 0

        txtNumeroVenta.Tag = 0
        txtNumeroVenta.Text = ""
        txtCliente.Text = ""
        txtTotal.Text = "0"

        cargandoDatos = False
    End Sub

    ''' <summary>
    ''' A user edit here makes the resolved voucher and any loaded sale stale, so both are dropped
    ''' until the text is validated again.
    ''' </summary>
    Private Sub txtComprobante_TextChanged(sender As Object, e As EventArgs) Handles txtComprobante.TextChanged
        If cargandoDatos Then Exit Sub

        codComprobanteSeleccionado = 0
        txtComprobante.Tag = 0
        lblDescripcionComprobante.Text = ""
        LimpiarVenta()
    End Sub

    ''' <summary>
    ''' Drops only the sale data. The voucher type stays resolved, so the user can type another sale
    ''' number under it.
    ''' </summary>
    Private Sub txtNumeroVenta_TextChanged(sender As Object, e As EventArgs) Handles txtNumeroVenta.TextChanged
        If cargandoDatos Then Exit Sub

        codVentaSeleccionada = 0
        txtNumeroVenta.Tag = 0
        codSucursalVenta = 0
        codClienteVenta = 0
        codCobradorVenta = 0
        totalVentaSeleccionada = 0
        txtCliente.Text = ""
        txtTotal.Text = "0"
    End Sub

    Private Sub txtComprobante_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtComprobante.KeyPress
        ' The key's character code is compared against Keys.Enter, whose value 13 is also the
        ' Enter character code.
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                If ValidarComprobante(True) Then
                    txtNumeroVenta.Focus()
                    txtNumeroVenta.SelectAll()
                End If
                ' Marking the key handled stops the control from processing the Enter character
                ' itself.
                e.Handled = True

            Case 42 ' *
                BuscarComprobante()
                ' Handled keeps the '*' from being typed into the box after the search list
                ' closes.
                e.Handled = True

            ' Other keys pass through to the text box unchanged.
            Case Else

        End Select
    End Sub

    Private Sub txtNumeroVenta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumeroVenta.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                If ValidarVenta(True) Then
                    ' On success the sale data is already loaded by ValidarVenta, so focus moves
                    ' straight to the reprint button.
                    btnReimprimir.Focus()
                End If
                e.Handled = True

            Case 42 ' *
                BuscarVenta()
                e.Handled = True

            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Silent check when focus leaves the box. It is skipped for an empty box or a code already
    ''' resolved by Enter or the search list, to avoid a second lookup.
    ''' </summary>
    Private Sub txtComprobante_Validated(sender As Object, e As EventArgs) Handles txtComprobante.Validated
        If txtComprobante.Text.Trim() = "" Then Exit Sub
        If codComprobanteSeleccionado > 0 Then Exit Sub

        ValidarComprobante(False)
    End Sub

    ''' <summary>
    ''' Same silent check for the sale number. A sale loaded earlier through the search or Enter is
    ''' not queried again.
    ''' </summary>
    Private Sub txtNumeroVenta_Validated(sender As Object, e As EventArgs) Handles txtNumeroVenta.Validated
        If txtNumeroVenta.Text.Trim() = "" Then Exit Sub
        If codVentaSeleccionada > 0 Then Exit Sub

        ValidarVenta(False)
    End Sub

    ''' <summary>
    ''' Opens the generic search over TIPOCOMPROBANTE. The chosen row's key comes back in
    ''' MdBuscador.Campo_clave_tablas and its visible number in Campo_numero_tablas.
    ''' </summary>
    Private Sub BuscarComprobante()
        Try
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")


            ' A non-positive key means the user closed the search without picking a row; current
            ' state is kept.
            If Val(MdBuscador.Campo_clave_tablas) <= 0 Then Exit Sub

            ' The flag is raised before setting the text, so txtComprobante_TextChanged does not
            ' zero the code stored on the previous line.
            cargandoDatos = True

            codComprobanteSeleccionado = CLng(MdBuscador.Campo_clave_tablas)
            txtComprobante.Tag = codComprobanteSeleccionado
            txtComprobante.Text = MdBuscador.Campo_numero_tablas.ToString().Trim()

            lblDescripcionComprobante.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESCOMPROBANTE)", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobanteSeleccionado, Principal.EmpCodigo).ToString().Trim()

            cargandoDatos = False

            ' Called only after the flag is lowered, because LimpiarVenta raises and lowers the
            ' flag itself.
            LimpiarVenta()

            txtNumeroVenta.Focus()

        Catch ex As Exception
            ' Lowers the flag if the failure came between raising and lowering it, so later user
            ' edits still reach the TextChanged handlers.
            cargandoDatos = False
            MessageBox.Show("No se pudo buscar el comprobante." & vbCrLf & ex.Message,
                            "Reimpresión",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Maps the typed voucher number (NUMTIPOCOMPRO) to its CODCOMPROBANTE and shows its
    ''' description. When mostrarMensaje is False no dialogs appear and focus is not moved, for use
    ''' on the Validated event.
    ''' </summary>
    Private Function ValidarComprobante(ByVal mostrarMensaje As Boolean) As Boolean
        Try
            Dim codComprobante As Long = 0
            Dim numeroComprobante As String = txtComprobante.Text.Trim()

            If numeroComprobante = "" Then
                If mostrarMensaje Then
                    MessageBox.Show("Ingrese un comprobante.", "Reimpresión", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    txtComprobante.Focus()
                End If
                Return False
            End If

            ' A result of 0 or less means no matching voucher type exists for this company.
            codComprobante = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numeroComprobante, Principal.EmpCodigo)

            If codComprobante <= 0 Then
                codComprobanteSeleccionado = 0
                txtComprobante.Tag = 0
                lblDescripcionComprobante.Text = ""

                If mostrarMensaje Then
                    MessageBox.Show("El comprobante ingresado no existe.", "Reimpresión", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    txtComprobante.Focus()
                    txtComprobante.SelectAll()
                End If

                Return False
            End If

            ' On success the existing sale fields are left untouched; only a text edit or a search
            ' pick clears them.
            codComprobanteSeleccionado = codComprobante
            txtComprobante.Tag = codComprobante

            lblDescripcionComprobante.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESCOMPROBANTE)", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, Principal.EmpCodigo).ToString().Trim()

            Return True

        Catch ex As Exception
            If mostrarMensaje Then
                MessageBox.Show("No se pudo validar el comprobante." & vbCrLf & ex.Message,
                                "Reimpresión",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
            End If
            ' On an exception the previously resolved voucher code is left as it was, and only
            ' False is returned.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Needs a valid voucher first, because the sale list is filtered by
    ''' codComprobanteSeleccionado. Each list row shows voucher number, sale number and client name,
    ''' with the sale date as an extra dd/mm/yyyy column.
    ''' </summary>
    Private Sub BuscarVenta()
        Try
            If Not ValidarComprobante(True) Then Exit Sub

            MdBuscador.Buscar_Tabla("VENTAS V INNER JOIN TIPOCOMPROBANTE T ON V.CODCOMPROBANTE = T.CODCOMPROBANTE INNER JOIN CLIENTES CL ON V.CODCLIENTE = CL.CODCLIENTE",
                                    "RTRIM(T.NUMTIPOCOMPRO) + ' ' + RTRIM(V.NUMVENTA) + ' - ' + ISNULL(LTRIM(RTRIM(CL.APELLIDO)),'') + ' ' + ISNULL(RTRIM(CL.NOMBRE),'')",
                                    "V.CODVENTA",
                                    "RTRIM(V.NUMVENTA)",
                                    "Buscar Venta",
                                    "V.ESTADO = 0 AND V.CODCOMPROBANTE = " & codComprobanteSeleccionado & " AND V.CODEMPRESA =",
                                    "",
                                    "",
                                    "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)",
                                    "Fecha",
                                    "",
                                    "",
                                    "",
                                    "",
                                    "",
                                    "",
                                    "")

            ' Nothing was picked in the sale list, so the form stays as it was.
            If Val(MdBuscador.Campo_clave_tablas) <= 0 Then Exit Sub

            Dim codVenta As Long = CLng(MdBuscador.Campo_clave_tablas)

            cargandoDatos = True
            txtNumeroVenta.Tag = codVenta
            ' Shows the sale number read back from VENTAS for the chosen CODVENTA, rather than
            ' text from the list row.
            txtNumeroVenta.Text = sentFuncion.Descripcion_Tabla("RTRIM(NUMVENTA)", "VENTAS", "CODVENTA", codVenta, Principal.EmpCodigo).ToString().Trim()
            cargandoDatos = False

            ' CargarDatosVenta sets codVentaSeleccionada itself; the Tag set above is overwritten
            ' with the same value.
            CargarDatosVenta(codVenta)

            btnReimprimir.Focus()

        Catch ex As Exception
            cargandoDatos = False
            MessageBox.Show("No se pudo buscar la venta." & vbCrLf & ex.Message,
                            "Reimpresión",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the typed sale number under the current voucher type and loads its data. The
    ''' voucher is always re-checked first, so a voucher typed but never validated is still resolved
    ''' here.
    ''' </summary>
    Private Function ValidarVenta(ByVal mostrarMensaje As Boolean) As Boolean
        Try
            If Not ValidarComprobante(mostrarMensaje) Then Return False

            ' A sale already loaded is accepted as is. Reimprimir relies on this to avoid a second
            ' query after BuscarVenta or an earlier Enter.
            If codVentaSeleccionada > 0 Then Return True

            Dim numeroVenta As String = txtNumeroVenta.Text.Trim()

            If numeroVenta = "" Then
                If mostrarMensaje Then
                    MessageBox.Show("Ingrese el número de la venta.", "Reimpresión", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    txtNumeroVenta.Focus()
                End If
                Return False
            End If

            ' Single quotes are doubled so the number stays inside the quoted SQL literal below.
            numeroVenta = numeroVenta.Replace("'", "''")

            Dim sql As String = ""
            ' MAX returns the highest CODVENTA when several active sales share the number, and
            ' ISNULL turns the no-match case into 0 instead of NULL.
            sql = "SELECT ISNULL(MAX(CODVENTA),0) FROM VENTAS WHERE CODEMPRESA = " & Principal.EmpCodigo &
                  " AND CODCOMPROBANTE = " & codComprobanteSeleccionado &
                  " AND ESTADO = 0 AND RTRIM(NUMVENTA) = '" & numeroVenta & "'"

            Dim obj As Object = sentFuncion.ExecuteScalar(sql)

            Dim codVenta As Long = 0
            If obj IsNot Nothing AndAlso obj IsNot DBNull.Value Then
                ' If parsing fails, codVenta keeps 0 and the path below is taken as not found.
                Long.TryParse(obj.ToString(), codVenta)
            End If

            If codVenta <= 0 Then
                codVentaSeleccionada = 0
                txtNumeroVenta.Tag = 0
                txtCliente.Text = ""
                txtTotal.Text = "0"

                If mostrarMensaje Then
                    MessageBox.Show("No se encontró la venta ingresada para este comprobante.", "Reimpresión", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtNumeroVenta.Focus()
                    txtNumeroVenta.SelectAll()
                End If

                Return False
            End If

            CargarDatosVenta(codVenta)

            Return True

        Catch ex As Exception
            ' Lowers the flag in case CargarDatosVenta threw after raising it, then forgets the
            ' sale code so the next call queries again.
            cargandoDatos = False
            codVentaSeleccionada = 0
            txtNumeroVenta.Tag = 0
            If mostrarMensaje Then
                MessageBox.Show("No se pudo validar la venta." & vbCrLf & ex.Message,
                                "Reimpresión",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills all sale-dependent state from VENTAS in separate lookups: branch, client, cobrador and
    ''' net total. A code of 0 or less is ignored, leaving state untouched.
    ''' </summary>
    Private Sub CargarDatosVenta(ByVal codVenta As Long)
        If codVenta <= 0 Then Exit Sub

        ' Raised for the whole load. If a lookup throws, callers with a Catch (ValidarVenta,
        ' BuscarVenta) lower it again.
        cargandoDatos = True

        codVentaSeleccionada = codVenta
        txtNumeroVenta.Tag = codVenta

        codSucursalVenta = sentFuncion.Validar_Tabla("CODSUCURSAL", "VENTAS", "CODVENTA", codVenta, Principal.EmpCodigo)
        codClienteVenta = sentFuncion.Validar_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", codVenta, Principal.EmpCodigo)

        ' A sale with no client code shows an empty client box instead of running a lookup.
        If codClienteVenta > 0 Then
            txtCliente.Text = sentFuncion.Descripcion_Tabla("LTRIM(ISNULL(RTRIM(APELLIDO),'') + ' ' + ISNULL(RTRIM(NOMBRE),''))", "CLIENTES", "CODCLIENTE", codClienteVenta, Principal.EmpCodigo).ToString().Trim()
        Else
            txtCliente.Text = ""
        End If

        codCobradorVenta = sentFuncion.Validar_Tabla("ISNULL(CODCOBRADOR,0)", "VENTAS", "CODVENTA", codVenta, Principal.EmpCodigo)

        ' Net total is exenta + gravada + IVA − descuento, with NULL parts counted as 0. For
        ' example 100000 + 50000 + 5000 − 10000 gives 145000.
        Dim objTotal As Object = sentFuncion.ExecuteScalar("SELECT ISNULL(TOTALEXENTA,0) + ISNULL(TOTALGRAVADA,0) + ISNULL(TOTALIVA,0) - ISNULL(TOTALDESCUENTO,0) FROM VENTAS WHERE CODVENTA = " & codVenta & " AND CODEMPRESA = " & Principal.EmpCodigo)
        totalVentaSeleccionada = 0
        If objTotal IsNot Nothing AndAlso objTotal IsNot DBNull.Value Then totalVentaSeleccionada = CDec(objTotal)

        ' The format groups thousands and keeps up to two decimals, dropping trailing zeros. For
        ' example 145000 shows as 145,000 and 1234.5 as 1,234.5; the separators follow the current
        ' culture.
        txtTotal.Text = totalVentaSeleccionada.ToString("#,##0.##")

        cargandoDatos = False
    End Sub

    Private Sub btnReimprimir_Click(sender As Object, e As EventArgs) Handles btnReimprimir.Click
        Reimprimir()
    End Sub

    ''' <summary>
    ''' Entry point for printing: validate both fields, read the ticket voucher type from
    ''' configuration, ask for confirmation, then send to one of the two print routines.
    ''' </summary>
    Private Sub Reimprimir()
        Try
            If Not ValidarComprobante(True) Then Exit Sub
            If Not ValidarVenta(True) Then Exit Sub

            ' Extra guard in case ValidarVenta returned True without a sale code set.
            If codVentaSeleccionada <= 0 Then
                MessageBox.Show("No existe una venta seleccionada.", "Reimpresión", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Dim codComprobanteTicket As Long = 0
            ' RANGOTICKET is read from the VENTASCONFIG row with CODCONFIG 1 and holds the voucher
            ' type code that prints as a ticket. It must be positive for either print path to run.
            codComprobanteTicket = sentFuncion.Validar_Tabla("ISNULL(RANGOTICKET,0)", "VENTASCONFIG", "CODCONFIG", "1", Principal.EmpCodigo)

            If codComprobanteTicket <= 0 Then
                MessageBox.Show("No existe RANGOTICKET configurado en VENTASCONFIG.", "Reimpresión", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Dim resp As DialogResult
            ' Button2 is the default, so pressing Enter at this prompt answers No and nothing
            ' prints.
            resp = MessageBox.Show("¿Desea reimprimir el comprobante?",
                                   "Reimprimir Comprobante",
                                   MessageBoxButtons.YesNo,
                                   MessageBoxIcon.Question,
                                   MessageBoxDefaultButton.Button2)

            If resp <> DialogResult.Yes Then Exit Sub

            ' Only an exact match with the configured ticket type takes the ticket path; every
            ' other voucher type is printed as an invoice.
            If codComprobanteSeleccionado = codComprobanteTicket Then
                ReimprimirTicket(codVentaSeleccionada)
            Else
                ReimprimirFacturaAutoimpresor(codVentaSeleccionada)
            End If

        Catch ex As Exception
            MessageBox.Show("No se pudo reimprimir el comprobante." & vbCrLf & vbCrLf & ex.Message,
                            "Reimpresión",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the printer name from DETPC for this sale's branch, the selected voucher type and
    ''' this machine's IP. It throws with a descriptive message when the branch is unknown, no row
    ''' exists or the printer is not installed. Both print routines catch these errors and show
    ''' them.
    ''' </summary>
    Private Function ObtenerImpresora() As String
        If codSucursalVenta <= 0 Then
            Throw New Exception("No se pudo determinar la sucursal de la venta.")
        End If

        Dim impresora As String = ""

        ' The key-column argument carries the branch and voucher conditions ahead of IP, so the
        ' lookup matches all three values.
        impresora = sentFuncion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalVenta &
                                                  " AND CODCOMPROBANTE = " & codComprobanteSeleccionado &
                                                  " AND IP", Principal.IpMaquina, Principal.EmpCodigo).ToString().Trim()

        If impresora = "" Then
            Throw New Exception("No existe una impresora configurada." & vbCrLf & vbCrLf &
                                "Sucursal: " & codSucursalVenta & vbCrLf &
                                "Comprobante: " & codComprobanteSeleccionado & vbCrLf &
                                "IP: " & Principal.IpMaquina)
        End If

        ' A throwaway PrintDocument is used only to ask whether a printer with this name exists on
        ' this machine. The Finally disposes it even when the check throws.
        Dim pd As New Printing.PrintDocument()

        Try
            pd.PrinterSettings.PrinterName = impresora

            If Not pd.PrinterSettings.IsValid Then
                Throw New Exception("La impresora configurada no es válida:" & vbCrLf & impresora)
            End If
        Finally
            pd.Dispose()
        End Try

        Return impresora
    End Function

    ''' <summary>
    ''' Gathers the ticket's extra data (cobrador name, timbrado number and its validity start date)
    ''' and passes it, with the branch and net total, to the non-accounting ticket printer.
    ''' </summary>
    Private Sub ReimprimirTicket(ByVal codVenta As Long)
        Try
            If codVenta <= 0 Then
                Throw New Exception("No existe una venta válida para imprimir.")
            End If

            Dim impresora As String
            impresora = ObtenerImpresora()

            Dim cobrador As String = ""
            If codCobradorVenta > 0 Then
                cobrador = sentFuncion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "CODCOBRADOR", codCobradorVenta, Principal.EmpCodigo).ToString().Trim()
            End If

            Dim nroTimbrado As String = ""
            Dim objTim As Object = sentFuncion.ExecuteScalar("SELECT ISNULL(CONVERT(VARCHAR(30),NROTIMBRADO),'') FROM VENTAS WHERE CODVENTA = " & codVenta & " AND CODEMPRESA = " & Principal.EmpCodigo)
            If objTim IsNot Nothing AndAlso objTim IsNot DBNull.Value Then nroTimbrado = objTim.ToString().Trim()

            Dim vigencia As String = ""
            ' Style 103 formats the timbrado start date as dd/mm/yyyy; a NULL date becomes an
            ' empty string.
            Dim objVig As Object = sentFuncion.ExecuteScalar("SELECT ISNULL(CONVERT(VARCHAR(10),INICIOVALIDEZTIMBRADO,103),'') FROM VENTAS WHERE CODVENTA = " & codVenta & " AND CODEMPRESA = " & Principal.EmpCodigo)
            If objVig IsNot Nothing AndAlso objVig IsNot DBNull.Value Then vigencia = objVig.ToString().Trim()

            Dim sentInformes As New SentInformes.Informes

            ' m1 is always sent as "0", and m1_Neto carries the sale's net total as text.
            Dim m1 As String = "0"
            Dim m1_Neto As String = totalVentaSeleccionada.ToString()
            ' COUNT on a column counts only non-NULL values, so a result of 0 means the sale has
            ' no room (CODHABITACION) attached.
            Dim cantHabitacion As Long = CLng(sentFuncion.ExecuteScalar("SELECT COUNT(CODHABITACION) AS HABITACION FROM VENTAS WHERE CODVENTA =  " & codVenta & " "))

            ' A sale without a room prints the regular ticket; one with a room prints the
            ' POSTESTADIA layout.
            If cantHabitacion = 0 Then
                sentInformes.ImprimirTicket_NO_CONTABLE(impresora, codVenta, codSucursalVenta, cobrador, 0, Principal.EmpCodigo, m1, m1_Neto, nroTimbrado, vigencia, "")
            Else
                sentInformes.ImprimirTicket_NO_CONTABLE_POSTESTADIA(impresora, codVenta, codSucursalVenta, cobrador, 0, Principal.EmpCodigo, m1, m1_Neto, nroTimbrado, vigencia, "")
            End If

            MessageBox.Show("El ticket fue enviado a impresión.", "Reimpresión", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            MessageBox.Show("No se pudo reimprimir el ticket." & vbCrLf & vbCrLf & ex.Message,
                            "Reimpresión de Ticket",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the invoice through Crystal Reports. It finds impFacturaAut.rpt and DsInforme.xsd
    ''' beside the application, fills a DataSet from impFacturaAutoimpreso and sends one copy to the
    ''' printer from ObtenerImpresora. The report object is declared outside the Try so the Finally
    ''' can release it on every path.
    ''' </summary>
    Private Sub ReimprimirFacturaAutoimpresor(ByVal codVenta As Long)
        Dim rptDoc As CrystalDecisions.CrystalReports.Engine.ReportDocument = Nothing

        Try
            If codVenta <= 0 Then
                Throw New Exception("No existe una venta válida para imprimir.")
            End If

            Dim impresora As String
            impresora = ObtenerImpresora()

            Dim sistema As New Funcion.Sistema
            Dim InfAuto As New SentInformes.Informes

            Dim RutaRpt As String = sistema.AppPath(False)

            ' If the application path ends in "bin", that folder and its separator are dropped.
            ' For example C:\App\bin becomes C:\App, so the report files are looked for in the
            ' parent folder.
            Try
                If RutaRpt.Length >= 3 Then
                    Dim ultimosTres As String = RutaRpt.Substring(RutaRpt.Length - 3, 3)
                    If ultimosTres.ToLower() = "bin" Then
                        RutaRpt = RutaRpt.Substring(0, RutaRpt.Length - 4)
                    End If
                End If
            Catch
            End Try

            Dim ArchivoRpt As String = RutaRpt & "\impFacturaAut.rpt"
            If Not System.IO.File.Exists(ArchivoRpt) Then
                Throw New Exception("No se encontró el reporte de factura." & vbCrLf & vbCrLf &
                                    "Ruta buscada:" & vbCrLf & ArchivoRpt)
            End If

            Dim ArchivoXML As String = RutaRpt & "\DsInforme.xsd"
            If Not System.IO.File.Exists(ArchivoXML) Then
                Throw New Exception("No se encontró DsInforme.xsd." & vbCrLf & vbCrLf &
                                    "Ruta buscada:" & vbCrLf & ArchivoXML)
            End If

            rptDoc = New CrystalDecisions.CrystalReports.Engine.ReportDocument
            rptDoc.Load(ArchivoRpt)

            ' idCobro is always passed as 9 to the invoice query.
            Dim idCobro As Integer = 9

            Dim DsConsulta As DataSet = InfAuto.impFacturaAutoimpreso(ArchivoXML, Principal.EmpCodigo, codSucursalVenta, codVenta, 0, idCobro,
                                                                       codComprobanteSeleccionado, Principal.IpMaquina)

            ' Three separate checks (no DataSet, no tables, no rows in the first table) give the
            ' user distinct messages instead of printing an empty invoice.
            If DsConsulta Is Nothing Then
                Throw New Exception("La consulta de la factura no devolvió datos.")
            End If

            If DsConsulta.Tables.Count = 0 Then
                Throw New Exception("La consulta de la factura no devolvió ninguna tabla.")
            End If

            If DsConsulta.Tables(0).Rows.Count = 0 Then
                Throw New Exception("No se encontraron datos para la venta Nº " & codVenta.ToString() & ".")
            End If

            rptDoc.SetDataSource(DsConsulta)

            rptDoc.PrintOptions.PrinterName = impresora
            ' Arguments are one copy, not collated, and 0 for both start and end page, which
            ' prints all pages.
            rptDoc.PrintToPrinter(1, False, 0, 0)

            MessageBox.Show("La factura fue enviada a impresión.", "Reimpresión", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            MessageBox.Show("No se pudo reimprimir la factura." & vbCrLf & vbCrLf & ex.Message,
                            "Reimpresión de Factura",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
        Finally
            ' Close and Dispose each have their own Try, so a failure in one still lets the other
            ' run and does not hide the message already shown.
            If rptDoc IsNot Nothing Then
                Try
                    rptDoc.Close()
                Catch
                End Try

                Try
                    rptDoc.Dispose()
                Catch
                End Try
            End If
        End Try
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub ReImpresionComprobantes_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
End Class
End Namespace
