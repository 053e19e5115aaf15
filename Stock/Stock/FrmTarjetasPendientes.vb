' Lists the card-paid sales whose card details are still pending, lets the user pick one and
' record its card type and voucher number, and supports searching by sale number. Load builds the
' local table, binds it to the grid, fills the card-type combo and fetches the pending rows
' through SentHabitacion.Habitacion. A grid click copies the row's keys into the selection fields
' and enables the card group. Saving validates those fields and the inputs, asks for confirmation,
' inserts, then clears the selection and reloads. Searching only changes the table's DefaultView
' filter and never queries the database again.
Namespace Stock
Partial Public Class FrmTarjetasPendientes

    '!-------------[ VARIABLES ]-------------!
    Private dsVentasTarjeta As DataSet
    ''' <summary>
    ''' Local copy of the pending rows and the grid's data source; its DefaultView.RowFilter drives
    ''' the search, so the rows shown can be a subset of the rows held.
    ''' </summary>
    Private dtVentasTarjeta As DataTable

    ''' <summary>
    ''' Keys of the clicked row, where 0 means nothing is selected; the grid click sets them,
    ''' LimpiarSeleccion resets them, and btnGuardar_Click refuses to save while any of them is 0 or
    ''' below.
    ''' </summary>
    Private codVentaSeleccionada As Long = 0
    Private codIngresoSeleccionado As Long = 0
    Private codFormaCobroSeleccionada As Long = 0

    '!-------------[ ESTRUCTURA DEL DATATABLE ]-------------!
    Private Sub MakeDataSet()

        ' Must run before MakeStyle, which binds the grid to dtVentasTarjeta; calling it again
        ' replaces the table the grid was bound to.
        dsVentasTarjeta = New DataSet()
        dtVentasTarjeta = New DataTable("VentasTarjeta")

        dtVentasTarjeta.Columns.Add("CODVENTA", GetType(Long))
        dtVentasTarjeta.Columns.Add("NUMVENTA", GetType(String))
        dtVentasTarjeta.Columns.Add("FECHAVENTA", GetType(Date))
        dtVentasTarjeta.Columns.Add("CODINGRESO", GetType(Long))
        dtVentasTarjeta.Columns.Add("CODFORMACOBRO", GetType(Long))
        ' CODFORCOBRO is loaded and bound alongside CODFORMACOBRO, but only CODFORMACOBRO is read
        ' back when a row is selected and sent on save.
        dtVentasTarjeta.Columns.Add("CODFORCOBRO", GetType(Long))
        dtVentasTarjeta.Columns.Add("CLIENTE", GetType(String))
        dtVentasTarjeta.Columns.Add("NUMFORCOBRO", GetType(String))
        dtVentasTarjeta.Columns.Add("DESFORCOBRO", GetType(String))
        dtVentasTarjeta.Columns.Add("IMPORTE", GetType(Decimal))
        dtVentasTarjeta.Columns.Add("CODMONEDA", GetType(Long))
        dtVentasTarjeta.Columns.Add("COTIZACION1", GetType(Decimal))
        dtVentasTarjeta.Columns.Add("COTIZACION2", GetType(Decimal))
        dtVentasTarjeta.Columns.Add("DESHABITACION", GetType(String))

        dsVentasTarjeta.Tables.Add(dtVentasTarjeta)

    End Sub

    '!-------------[ ESTILO DEL DATAGRIDVIEW ]-------------!
    Private Sub MakeStyle()

        ' With auto-generation off, only the columns added below appear, and clearing first keeps
        ' a repeated call from duplicating them.
        dgvVentas.AutoGenerateColumns = False
        dgvVentas.Columns.Clear()

        dgvVentas.AllowUserToAddRows = False
        dgvVentas.AllowUserToDeleteRows = False
        dgvVentas.AllowUserToResizeRows = False
        dgvVentas.AllowUserToResizeColumns = False
        ' A read-only, single, full-row selection means one click identifies exactly one sale for
        ' dgvVentas_CellClick.
        dgvVentas.ReadOnly = True
        dgvVentas.MultiSelect = False
        dgvVentas.RowHeadersVisible = False
        dgvVentas.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        dgvVentas.BackgroundColor = Color.White
        dgvVentas.BorderStyle = BorderStyle.FixedSingle
        dgvVentas.RowTemplate.Height = 32
        dgvVentas.ColumnHeadersHeight = 36
        dgvVentas.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing

        dgvVentas.EnableHeadersVisualStyles = False
        dgvVentas.ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(245, 247, 250)
        dgvVentas.ColumnHeadersDefaultCellStyle.ForeColor = Color.Black
        dgvVentas.ColumnHeadersDefaultCellStyle.Font = New Font("Segoe UI", 8.5F, FontStyle.Bold)
        dgvVentas.DefaultCellStyle.Font = New Font("Segoe UI", 8.5F)

        ' The hidden key columns only mirror the table; the click handler reads values from the
        ' bound DataRow, not from these cells.
        Dim colCodVenta As New DataGridViewTextBoxColumn()
        colCodVenta.Name = "colCodVenta"
        colCodVenta.DataPropertyName = "CODVENTA"
        colCodVenta.HeaderText = "CODVENTA"

        colCodVenta.Visible = False
        dgvVentas.Columns.Add(colCodVenta)


        Dim colCodIngreso As New DataGridViewTextBoxColumn()
        colCodIngreso.Name = "colCodIngreso"
        colCodIngreso.DataPropertyName = "CODINGRESO"
        colCodIngreso.HeaderText = "CODINGRESO"
        colCodIngreso.Visible = False
        dgvVentas.Columns.Add(colCodIngreso)

        Dim colCodFormaCobro As New DataGridViewTextBoxColumn()
        colCodFormaCobro.Name = "colCodFormaCobro"
        colCodFormaCobro.DataPropertyName = "CODFORMACOBRO"
        colCodFormaCobro.HeaderText = "CODFORMACOBRO"
        colCodFormaCobro.Visible = False
        dgvVentas.Columns.Add(colCodFormaCobro)

        Dim colCodForCobro As New DataGridViewTextBoxColumn()
        colCodForCobro.Name = "colCodForCobro"
        colCodForCobro.DataPropertyName = "CODFORCOBRO"
        colCodForCobro.HeaderText = "CODFORCOBRO"
        colCodForCobro.Visible = False
        dgvVentas.Columns.Add(colCodForCobro)

        Dim colCodMoneda As New DataGridViewTextBoxColumn()
        colCodMoneda.Name = "colCodMoneda"
        colCodMoneda.DataPropertyName = "CODMONEDA"
        colCodMoneda.Visible = False
        dgvVentas.Columns.Add(colCodMoneda)

        Dim colCotizacion1 As New DataGridViewTextBoxColumn()
        colCotizacion1.Name = "colCotizacion1"
        colCotizacion1.DataPropertyName = "COTIZACION1"
        colCotizacion1.Visible = False
        dgvVentas.Columns.Add(colCotizacion1)

        Dim colCotizacion2 As New DataGridViewTextBoxColumn()
        colCotizacion2.Name = "colCotizacion2"
        colCotizacion2.DataPropertyName = "COTIZACION2"
        colCotizacion2.Visible = False
        dgvVentas.Columns.Add(colCotizacion2)

        Dim colNumeroVenta As New DataGridViewTextBoxColumn()
        colNumeroVenta.Name = "colNumeroVenta"
        colNumeroVenta.DataPropertyName = "NUMVENTA"
        colNumeroVenta.HeaderText = "N° Venta"
        colNumeroVenta.Width = 145
        dgvVentas.Columns.Add(colNumeroVenta)

        Dim colFecha As New DataGridViewTextBoxColumn()
        colFecha.Name = "colFecha"
        colFecha.DataPropertyName = "FECHAVENTA"
        colFecha.HeaderText = "Fecha"
        colFecha.Width = 105
        ' The format affects display only; the underlying FECHAVENTA value keeps its time part.
        colFecha.DefaultCellStyle.Format = "dd/MM/yyyy"
        colFecha.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvVentas.Columns.Add(colFecha)

        Dim colCliente As New DataGridViewTextBoxColumn()
        colCliente.Name = "colCliente"
        colCliente.DataPropertyName = "CLIENTE"
        colCliente.HeaderText = "Cliente"
        ' A Fill column takes whatever width the fixed-width columns leave.
        colCliente.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        colCliente.FillWeight = 180
        dgvVentas.Columns.Add(colCliente)

        Dim colFormaCobro As New DataGridViewTextBoxColumn()
        colFormaCobro.Name = "colFormaCobro"
        colFormaCobro.DataPropertyName = "DESFORCOBRO"
        colFormaCobro.HeaderText = "Forma de cobro"
        colFormaCobro.Width = 125
        dgvVentas.Columns.Add(colFormaCobro)

        Dim colImporte As New DataGridViewTextBoxColumn()
        colImporte.Name = "colImporte"
        colImporte.DataPropertyName = "IMPORTE"
        colImporte.HeaderText = "Importe"
        colImporte.Width = 110
        colImporte.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' No decimals and the current culture's group separator, e.g. 1250000 shows as 1,250,000
        ' where that separator is a comma.
        colImporte.DefaultCellStyle.Format = "#,##0"
        dgvVentas.Columns.Add(colImporte)

        Dim colHabitacion As New DataGridViewTextBoxColumn()
        colHabitacion.Name = "colHabitacion"
        colHabitacion.DataPropertyName = "DESHABITACION"
        colHabitacion.HeaderText = "Habitación"
        colHabitacion.Width = 125
        dgvVentas.Columns.Add(colHabitacion)

        ' Bound after all columns exist, so each column maps to its DataPropertyName at once.
        dgvVentas.DataSource = dtVentasTarjeta

    End Sub

    '!-------------[ CARGA DE DATOS ]-------------!
    Private Sub CargarVentasTarjetaPendientes()

        Try
            ' The filter is cleared before the rows are replaced, so a reload always shows the
            ' full list even if a search was active; the search box text is not cleared here.
            dtVentasTarjeta.DefaultView.RowFilter = ""
            dtVentasTarjeta.Clear()

            Dim objetoHabitacion As New SentHabitacion.Habitacion()
            ' Rows are restricted to the current company and branch codes held by Principal.
            Dim dt As DataTable = objetoHabitacion.ObtenerVentasTarjetaPendientes(Principal.EmpCodigo, Principal.SucCodigo)
            Dim row As DataRow
            Dim toInsert As DataRow

            For Each row In dt.Rows
                toInsert = dtVentasTarjeta.NewRow()

                ' CLng, CDate and CDec raise an exception on DBNull or non-numeric values; the
                ' Catch then shows the message, and rows added before the failing one stay in the
                ' table.
                toInsert("CODVENTA") = CLng(row("CODVENTA"))
                toInsert("NUMVENTA") = row("NUMVENTA").ToString().Trim()
                toInsert("FECHAVENTA") = CDate(row("FECHAVENTA"))
                toInsert("CODINGRESO") = CLng(row("CODINGRESO"))
                toInsert("CODFORMACOBRO") = CLng(row("CODFORMACOBRO"))
                toInsert("CODFORCOBRO") = CLng(row("CODFORCOBRO"))
                toInsert("CLIENTE") = row("CLIENTE").ToString().Trim()
                toInsert("NUMFORCOBRO") = row("NUMFORCOBRO").ToString().Trim()
                toInsert("DESFORCOBRO") = row("DESFORCOBRO").ToString().Trim()
                toInsert("IMPORTE") = CDec(row("IMPORTE"))
                toInsert("CODMONEDA") = CLng(row("CODMONEDA"))
                toInsert("COTIZACION1") = CDec(row("COTIZACION1"))
                toInsert("COTIZACION2") = CDec(row("COTIZACION2"))
                ' Copied without conversion, so a DBNull room description is kept as DBNull
                ' instead of failing.
                toInsert("DESHABITACION") = row("DESHABITACION")

                dtVentasTarjeta.Rows.Add(toInsert)
            Next

            ' Counts every row, which equals the visible count here because the filter was just
            ' cleared.
            lblCantidadPendiente.Text = dtVentasTarjeta.Rows.Count.ToString()

            ' A freshly bound grid can show its first row as current; clearing it keeps the grid
            ' consistent with the empty selection, since the selection fields are only set by a
            ' click.
            dgvVentas.ClearSelection()
            dgvVentas.CurrentCell = Nothing

        Catch ex As Exception
            MessageBox.Show("No se pudieron recuperar las ventas pendientes de tarjeta." & vbCrLf & ex.Message,
                            "Tarjetas pendientes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    '!-------------[ LOAD ]-------------!
    Private Sub FrmTarjetasPendientes_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Order matters: the table must exist before MakeStyle binds it, and the combo is filled
        ' before LimpiarSeleccion so its reset to index -1 applies to the bound list.
        MakeDataSet()
        MakeStyle()
        CargarTiposTarjeta()
        LimpiarSeleccion()
        CargarVentasTarjetaPendientes()

        txtBuscarVenta.Focus()

    End Sub

    '!-------------[ RESET DE SELECCIÓN ]-------------!
    Private Sub LimpiarSeleccion()

        ' Zero is the "no selection" marker checked by btnGuardar_Click.
        codVentaSeleccionada = 0
        codIngresoSeleccionado = 0
        codFormaCobroSeleccionada = 0

        lblVenta.Text = "-"
        lblFecha.Text = "-"
        lblCliente.Text = "-"
        ' The amount label keeps the same "Gs." suffix that dgvVentas_CellClick appends.
        lblImporte.Text = "0 Gs."
        lblHabitacion.Text = "-"

        cmbTipoTarjeta.SelectedIndex = -1
        txtVoucher.Text = ""

        ' The card-data group stays disabled until a row is clicked, so no card type or voucher
        ' can be typed without a sale.
        grpDatosTarjeta.Enabled = False

    End Sub

    '!-------------[ CLICK EN LA GRILLA ]-------------!
    Private Sub dgvVentas_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvVentas.CellClick

        ' A row index of -1 is the column header row.
        If e.RowIndex < 0 Then Return

        ' DataBoundItem is the DataRowView of the filtered DefaultView, so the clicked row maps to
        ' the right sale even while a search filter is active.
        Dim rowView As DataRowView = TryCast(dgvVentas.Rows(e.RowIndex).DataBoundItem, DataRowView)
        If rowView Is Nothing Then Return

        Dim dr As DataRow = rowView.Row

        codVentaSeleccionada = CLng(dr("CODVENTA"))
        codIngresoSeleccionado = CLng(dr("CODINGRESO"))
        codFormaCobroSeleccionada = CLng(dr("CODFORMACOBRO"))

        lblVenta.Text = dr("NUMVENTA").ToString().Trim()
        lblFecha.Text = CDate(dr("FECHAVENTA")).ToString("dd/MM/yyyy")
        lblCliente.Text = dr("CLIENTE").ToString().Trim()
        ' Formatted like the grid's Importe column, e.g. 85000 shows as "85,000 Gs." in a culture
        ' using comma separators.
        lblImporte.Text = CDec(dr("IMPORTE")).ToString("#,##0") & " Gs."
        lblHabitacion.Text = dr("DESHABITACION").ToString().Trim()

        grpDatosTarjeta.Enabled = True
        ' Clearing the card type and voucher on each click keeps data typed for a previously
        ' clicked sale from being saved against this one.
        cmbTipoTarjeta.SelectedIndex = -1
        txtVoucher.Text = ""
        cmbTipoTarjeta.Focus()

    End Sub

    '!-------------[ COMBO DE TIPOS DE TARJETA ]-------------!
    Private Sub CargarTiposTarjeta()

        Try
            Dim objetoHabitacion As New SentHabitacion.Habitacion()
            Dim dt As DataTable = objetoHabitacion.ObtenerTiposTarjeta(Principal.EmpCodigo)

            ' Detaching before setting DisplayMember and ValueMember avoids rebinding to the old
            ' source, and SelectedIndex is reset after binding because binding selects the first
            ' item.
            cmbTipoTarjeta.DataSource = Nothing
            cmbTipoTarjeta.DisplayMember = "DESTARJETA"
            cmbTipoTarjeta.ValueMember = "CODTARJETA"
            cmbTipoTarjeta.DataSource = dt
            cmbTipoTarjeta.SelectedIndex = -1

        Catch ex As Exception
            MessageBox.Show("No se pudieron recuperar los tipos de tarjeta." & vbCrLf & ex.Message,
                            "Tarjetas", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    '!-------------[ GUARDAR DATOS DE LA TARJETA ]-------------!
    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click

        Try
            ' All three keys come from the same grid click, so a 0 in any of them means no row was
            ' clicked since the last reset.
            If codVentaSeleccionada <= 0 OrElse codIngresoSeleccionado <= 0 OrElse codFormaCobroSeleccionada <= 0 Then
                MessageBox.Show("Debe seleccionar primeramente un cobro pendiente.",
                                "Tarjetas", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' SelectedIndex -1 is checked as well, since the combo is reset to that state after
            ' loading and after each row click.
            If cmbTipoTarjeta.SelectedValue Is Nothing OrElse cmbTipoTarjeta.SelectedIndex < 0 Then
                MessageBox.Show("Debe seleccionar el tipo de tarjeta.",
                                "Tarjetas", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                cmbTipoTarjeta.Focus()
                Exit Sub
            End If

            ' SelectedValue is the CODTARJETA of the chosen item, per the ValueMember set in
            ' CargarTiposTarjeta.
            Dim codTarjeta As Long = CLng(cmbTipoTarjeta.SelectedValue)
            Dim numVoucher As String = txtVoucher.Text.Trim()

            If numVoucher = "" Then
                MessageBox.Show("Debe ingresar el número de voucher.",
                                "Tarjetas", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtVoucher.Focus()
                Exit Sub
            End If

            ' The limit applies to the trimmed text, so surrounding spaces do not count toward the
            ' 30 characters.
            If numVoucher.Length > 30 Then
                MessageBox.Show("El número de voucher no puede superar los 30 caracteres.",
                                "Tarjetas", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtVoucher.Focus()
                txtVoucher.SelectAll()
                Exit Sub
            End If

            ' Button2 (No) is the default, so pressing Enter on this prompt does not save.
            Dim mensaje As DialogResult = MessageBox.Show("¿Desea registrar los datos de la tarjeta?" & vbCrLf & vbCrLf &
                                                          "Venta: " & lblVenta.Text & vbCrLf &
                                                          "Tipo: " & cmbTipoTarjeta.Text & vbCrLf &
                                                          "Voucher: " & numVoucher,
                                                          "Confirmar datos de tarjeta",
                                                          MessageBoxButtons.YesNo,
                                                          MessageBoxIcon.Question,
                                                          MessageBoxDefaultButton.Button2)

            If mensaje = DialogResult.Yes Then

                Dim objetoHabitacion As New SentHabitacion.Habitacion()

                ' The insert uses the income and collection-method keys; codVentaSeleccionada only
                ' takes part in the guard above.
                Dim resultado As Boolean = objetoHabitacion.InsertarDatosTarjetaPendiente(codIngresoSeleccionado,
                                                                                          codFormaCobroSeleccionada,
                                                                                          codTarjeta,
                                                                                          numVoucher)

                ' When the insert returns False, an error message is shown and the selection and typed
                ' data stay as they were.
                If resultado = True Then
                    MessageBox.Show("Los datos de la tarjeta fueron registrados correctamente.",
                                    "Tarjetas", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    ' Reset then reload: the reload should drop the sale just completed from the
                    ' list and clears any search filter, while the search box keeps its text.
                    LimpiarSeleccion()

                    CargarVentasTarjetaPendientes()

                    dgvVentas.ClearSelection()
                    dgvVentas.CurrentCell = Nothing
                Else
                    MessageBox.Show("No se pudieron registrar los datos de la tarjeta.",
                                    "Tarjetas", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

            End If

        Catch ex As Exception
            MessageBox.Show("No se pudieron registrar los datos de la tarjeta." & vbCrLf & vbCrLf & ex.Message,
                            "Tarjetas", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    '!-------------[ CANCELAR SELECCIÓN ]-------------!
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click

        ' Cancelling only resets the selection and the card inputs; the list and its filter stay
        ' as they are.
        LimpiarSeleccion()

        dgvVentas.ClearSelection()
        dgvVentas.CurrentCell = Nothing

    End Sub

    '!-------------[ BUSQUEDA POR NUMERO DE VENTA ]-------------!
    Private Sub BuscarVenta()

        Try
            ' Guards against a search before Load has created the table.
            If dtVentasTarjeta Is Nothing Then Exit Sub

            Dim textoBuscar As String = txtBuscarVenta.Text.Trim()

            ' An empty search shows every row, behaving like btnMostrarTodos except that the box
            ' text is already empty.
            If textoBuscar = "" Then

                dtVentasTarjeta.DefaultView.RowFilter = ""

                lblCantidadPendiente.Text = dtVentasTarjeta.DefaultView.Count.ToString()

                dgvVentas.ClearSelection()
                dgvVentas.CurrentCell = Nothing

                LimpiarSeleccion()

                Exit Sub

            End If

            ' Doubling single quotes keeps the text inside the RowFilter string literal, e.g. O'B
            ' becomes O''B.
            textoBuscar = textoBuscar.Replace("'", "''")

            ' A substring match, e.g. searching 123 also matches a sale number containing 0001234.
            dtVentasTarjeta.DefaultView.RowFilter = "NUMVENTA LIKE '%" & textoBuscar & "%'"

            lblCantidadPendiente.Text = dtVentasTarjeta.DefaultView.Count.ToString()

            dgvVentas.ClearSelection()
            dgvVentas.CurrentCell = Nothing

            ' The previously selected row may now be filtered out, so the selection and card
            ' inputs are reset after every search.
            LimpiarSeleccion()

            ' With no match the grid is empty, and focus returns to the search box with its text
            ' selected for retyping.
            If dtVentasTarjeta.DefaultView.Count = 0 Then
                MessageBox.Show("No se encontró ninguna venta pendiente con el número ingresado.",
                                "Búsqueda", MessageBoxButtons.OK, MessageBoxIcon.Information)

                txtBuscarVenta.Focus()
                txtBuscarVenta.SelectAll()
            End If

        Catch ex As Exception
            MessageBox.Show("No se pudo realizar la búsqueda." & vbCrLf & ex.Message,
                            "Búsqueda", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        BuscarVenta()
    End Sub

    Private Sub txtBuscarVenta_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBuscarVenta.KeyDown

        If e.KeyCode = Keys.Enter Then
            BuscarVenta()
            ' Suppressing the key press stops Enter from reaching the text box after the search
            ' has run.
            e.SuppressKeyPress = True
        End If

    End Sub

    '!-------------[ MOSTRAR TODOS ]-------------!
    Private Sub btnMostrarTodos_Click(sender As Object, e As EventArgs) Handles btnMostrarTodos.Click

        ' Skips the reset when Load has not created the table.
        If dtVentasTarjeta Is Nothing Then Exit Sub

        txtBuscarVenta.Text = ""

        ' Clears only the view filter; the table's rows are not reloaded from the database.
        dtVentasTarjeta.DefaultView.RowFilter = ""

        lblCantidadPendiente.Text = dtVentasTarjeta.DefaultView.Count.ToString()

        dgvVentas.ClearSelection()
        dgvVentas.CurrentCell = Nothing

        LimpiarSeleccion()

        ' Focus goes back to the empty search box, ready for the next search.
        txtBuscarVenta.Focus()

    End Sub


    Private Sub dgvVentas_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvVentas.CellContentClick

    End Sub
End Class
End Namespace
