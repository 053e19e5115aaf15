' Builds the three grids of a room-stay form (products, consumption detail and payments) and the
' in-memory tables behind the detail and payment grids, and handles entering payments against a
' pending balance. Detail lines and payments for the current stay (_detalleHabitacion.CodEstadia,
' with the company and branch codes from Principal) are read through SentHabitacion.Habitacion,
' and the local tables are cleared and refilled on every load so they mirror what is stored.
' Adding or deleting a payment writes to the store first; CargarCobrosGuardados then rebuilds
' dtCobros, refreshes the suggested amount and updates the ticket button. Each MakeTable method
' must run before the matching MakeDataStyle method binds its grid, and the load and payment
' methods exit silently while their table is still Nothing.
Namespace Stock
Partial Public Class MovimientoHabitacion2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Defines the product grid's columns by hand, with AutoGenerateColumns off, so each column
    ''' binds to dtProductosHabitacion through its DataPropertyName. Columns.Clear runs first so a
    ''' repeated call does not duplicate columns. Stock uses "#,##0.##", which shows up to two
    ''' decimals (12.5 shows as 12.5 and 12 as 12), while Precio uses "#,##0", which rounds to whole
    ''' units; the group separator follows the current culture.
    ''' </summary>
    Private Sub MakeDataStyleProductos()
        dgvProductos.AutoGenerateColumns = False
        dgvProductos.Columns.Clear()
        dgvProductos.AllowUserToAddRows = False
        dgvProductos.AllowUserToDeleteRows = False
        dgvProductos.AllowUserToResizeRows = False
        dgvProductos.ReadOnly = True
        dgvProductos.MultiSelect = False
        dgvProductos.RowHeadersVisible = False
        dgvProductos.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvProductos.BackgroundColor = Color.White
        dgvProductos.BorderStyle = BorderStyle.None
        dgvProductos.RowTemplate.Height = 34
        dgvProductos.ColumnHeadersHeight = 36

        ' Hidden column that keeps the product code in each bound row without showing it.
        Dim colCodProducto As New DataGridViewTextBoxColumn
        colCodProducto.Name = "colCodProducto"
        colCodProducto.DataPropertyName = "CodProducto"
        colCodProducto.HeaderText = "CodProducto"
        colCodProducto.Visible = False
        dgvProductos.Columns.Add(colCodProducto)

        Dim colCodigoBarra As New DataGridViewTextBoxColumn
        colCodigoBarra.Name = "colCodigoBarra"
        colCodigoBarra.DataPropertyName = "CodigoBarra"
        colCodigoBarra.HeaderText = "Código"
        colCodigoBarra.Width = 90
        colCodigoBarra.Visible = False
        dgvProductos.Columns.Add(colCodigoBarra)

        Dim colProducto As New DataGridViewTextBoxColumn
        colProducto.Name = "colProducto"
        colProducto.DataPropertyName = "Descripcion"
        colProducto.HeaderText = "Producto"
        colProducto.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        colProducto.FillWeight = 180
        dgvProductos.Columns.Add(colProducto)

        Dim colStock As New DataGridViewTextBoxColumn
        colStock.Name = "colStock"
        colStock.DataPropertyName = "Stock"
        colStock.HeaderText = "Stock"
        colStock.Width = 70
        colStock.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        colStock.DefaultCellStyle.Format = "#,##0.##"
        dgvProductos.Columns.Add(colStock)

        Dim colPrecio As New DataGridViewTextBoxColumn
        colPrecio.Name = "colPrecio"
        colPrecio.DataPropertyName = "Precio"
        colPrecio.HeaderText = "Precio"
        colPrecio.Width = 95
        colPrecio.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        colPrecio.DefaultCellStyle.Format = "#,##0"
        dgvProductos.Columns.Add(colPrecio)

        ' The "-" and "+" button columns have no DataPropertyName, so they hold no data and only
        ' show the fixed caption given by UseColumnTextForButtonValue.
        Dim colMenos As New DataGridViewButtonColumn
        colMenos.Name = "colMenos"
        colMenos.HeaderText = ""
        colMenos.Text = "-"
        colMenos.UseColumnTextForButtonValue = True
        colMenos.Width = 42
        colMenos.FlatStyle = FlatStyle.Flat
        dgvProductos.Columns.Add(colMenos)

        Dim colMas As New DataGridViewButtonColumn
        colMas.Name = "colMas"
        colMas.HeaderText = ""
        colMas.Text = "+"
        colMas.UseColumnTextForButtonValue = True
        colMas.Width = 42
        colMas.FlatStyle = FlatStyle.Flat
        dgvProductos.Columns.Add(colMas)

        Dim colCantidad As New DataGridViewTextBoxColumn
        colCantidad.Name = "colCantidad"
        colCantidad.DataPropertyName = "Cantidad"
        colCantidad.HeaderText = "Cantidad"
        colCantidad.Width = 75
        colCantidad.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvProductos.Columns.Add(colCantidad)

        ' The data source is bound after the columns exist so the grid uses these columns. If
        ' dtProductosHabitacion is still Nothing, the grid stays empty.
        dgvProductos.DataSource = dtProductosHabitacion
        ' The shared setup repeats several of the flags above and also replaces the fonts and
        ' selection colours.
        ConfigurarDataGridView(dgvProductos)
    End Sub
    ''' <summary>
    ''' Creates the local table for consumed lines. Its composite key of CodProducto and
    ''' CodSucursalStock allows one line per product per stock branch, and a second row with the
    ''' same pair raises ConstraintException when it is added.
    ''' </summary>
    Private Sub MakeTableDetalleConsumo()
        dtDetalleConsumo = New DataTable("DetalleConsumo")

        Dim colLinea As New DataColumn("Linea", GetType(Integer))
        Dim colCodProducto As New DataColumn("CodProducto", GetType(Long))
        Dim colCodigoBarra As New DataColumn("CodigoBarra", GetType(String))
        Dim colDescripcion As New DataColumn("Descripcion", GetType(String))
        Dim colCantidad As New DataColumn("Cantidad", GetType(Integer))
        Dim colPrecio As New DataColumn("Precio", GetType(Decimal))
        Dim colImporte As New DataColumn("Importe", GetType(Decimal))
        Dim colCodSucursalStock As New DataColumn("CodSucursalStock", GetType(Long))

        dtDetalleConsumo.Columns.Add(colLinea)
        dtDetalleConsumo.Columns.Add(colCodProducto)
        dtDetalleConsumo.Columns.Add(colCodigoBarra)
        dtDetalleConsumo.Columns.Add(colDescripcion)
        dtDetalleConsumo.Columns.Add(colCantidad)
        dtDetalleConsumo.Columns.Add(colPrecio)
        dtDetalleConsumo.Columns.Add(colImporte)
        dtDetalleConsumo.Columns.Add(colCodSucursalStock)

        dtDetalleConsumo.PrimaryKey = New DataColumn() {dtDetalleConsumo.Columns("CodProducto"), dtDetalleConsumo.Columns("CodSucursalStock")}
    End Sub
    ''' <summary>
    ''' Binds the consumption grid to dtDetalleConsumo, so MakeTableDetalleConsumo must already have
    ''' run. The SubTotal column only shows the stored Importe value and does not compute it.
    ''' </summary>
    Private Sub MakeDataStyleDetalleConsumo()
        dgvDetalleConsumo.AutoGenerateColumns = False
        dgvDetalleConsumo.Columns.Clear()

        dgvDetalleConsumo.AllowUserToAddRows = False
        dgvDetalleConsumo.AllowUserToDeleteRows = False
        dgvDetalleConsumo.AllowUserToResizeRows = False
        dgvDetalleConsumo.ReadOnly = True
        dgvDetalleConsumo.MultiSelect = False
        dgvDetalleConsumo.RowHeadersVisible = False
        dgvDetalleConsumo.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvDetalleConsumo.BackgroundColor = Color.White
        dgvDetalleConsumo.BorderStyle = BorderStyle.None
        dgvDetalleConsumo.RowTemplate.Height = 30
        dgvDetalleConsumo.ColumnHeadersHeight = 36

        ' The line number is shown in a narrow, centred column with an empty header.
        Dim colLinea As New DataGridViewTextBoxColumn
        colLinea.Name = "colDetLinea"
        colLinea.DataPropertyName = "Linea"
        colLinea.HeaderText = ""
        colLinea.Width = 35
        colLinea.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvDetalleConsumo.Columns.Add(colLinea)

        Dim colCodProducto As New DataGridViewTextBoxColumn
        colCodProducto.Name = "colDetCodProducto"
        colCodProducto.DataPropertyName = "CodProducto"
        colCodProducto.HeaderText = "CodProducto"
        colCodProducto.Visible = False
        dgvDetalleConsumo.Columns.Add(colCodProducto)

        Dim colCodigoBarra As New DataGridViewTextBoxColumn
        colCodigoBarra.Name = "colDetCodigoBarra"
        colCodigoBarra.DataPropertyName = "CodigoBarra"
        colCodigoBarra.HeaderText = "Código"
        colCodigoBarra.Visible = False
        dgvDetalleConsumo.Columns.Add(colCodigoBarra)

        Dim colDescripcion As New DataGridViewTextBoxColumn
        colDescripcion.Name = "colDetProducto"
        colDescripcion.DataPropertyName = "Descripcion"
        colDescripcion.HeaderText = "Producto"
        colDescripcion.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        colDescripcion.FillWeight = 180
        dgvDetalleConsumo.Columns.Add(colDescripcion)

        Dim colCantidad As New DataGridViewTextBoxColumn
        colCantidad.Name = "colDetCantidad"
        colCantidad.DataPropertyName = "Cantidad"
        colCantidad.HeaderText = "Cant."
        colCantidad.Width = 60
        colCantidad.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvDetalleConsumo.Columns.Add(colCantidad)

        Dim colPrecio As New DataGridViewTextBoxColumn
        colPrecio.Name = "colDetPrecio"
        colPrecio.DataPropertyName = "Precio"
        colPrecio.HeaderText = "Precio"
        colPrecio.Width = 95
        colPrecio.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        colPrecio.DefaultCellStyle.Format = "#,##0"
        dgvDetalleConsumo.Columns.Add(colPrecio)

        Dim colImporte As New DataGridViewTextBoxColumn
        colImporte.Name = "colDetImporte"
        colImporte.DataPropertyName = "Importe"
        colImporte.HeaderText = "SubTotal"
        colImporte.Width = 105
        colImporte.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        colImporte.DefaultCellStyle.Format = "#,##0"
        dgvDetalleConsumo.Columns.Add(colImporte)

        ' Set after the columns are added so binding maps onto them instead of creating new ones.
        dgvDetalleConsumo.DataSource = dtDetalleConsumo
        ConfigurarDataGridView(dgvDetalleConsumo)
    End Sub
    ''' <summary>
    ''' Shared finishing step for all three grids, called after their columns and data source are
    ''' set, because it overrides earlier settings such as BorderStyle and the selection colours.
    ''' Each call creates new Font objects.
    ''' </summary>
    Private Sub ConfigurarDataGridView(dgv As DataGridView)
        dgv.AllowUserToResizeColumns = False
        dgv.AllowUserToResizeRows = False
        dgv.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        dgv.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
        dgv.AllowUserToAddRows = False
        dgv.AllowUserToDeleteRows = False
        dgv.MultiSelect = False
        dgv.RowHeadersVisible = False
        dgv.ReadOnly = True

        dgv.DefaultCellStyle.Font = New Font("Segoe UI", 8)
        dgv.ColumnHeadersDefaultCellStyle.Font = New Font("Segoe UI", 8, FontStyle.Bold)

        ' Selection colours are copied from the normal colours as they are at call time, so a
        ' selected row looks the same as an unselected one.
        dgv.DefaultCellStyle.SelectionBackColor = dgv.DefaultCellStyle.BackColor
        dgv.DefaultCellStyle.SelectionForeColor = dgv.DefaultCellStyle.ForeColor
        dgv.RowsDefaultCellStyle.SelectionBackColor = dgv.RowsDefaultCellStyle.BackColor
        dgv.RowsDefaultCellStyle.SelectionForeColor = dgv.RowsDefaultCellStyle.ForeColor
        dgv.AlternatingRowsDefaultCellStyle.SelectionBackColor = dgv.AlternatingRowsDefaultCellStyle.BackColor
        dgv.AlternatingRowsDefaultCellStyle.SelectionForeColor = dgv.AlternatingRowsDefaultCellStyle.ForeColor
        ' Header visual styles must be off, or the header BackColor and ForeColor set below would
        ' be ignored.
        dgv.EnableHeadersVisualStyles = False

        dgv.ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(245, 247, 250)
        dgv.ColumnHeadersDefaultCellStyle.ForeColor = Color.Black
        dgv.ColumnHeadersDefaultCellStyle.SelectionBackColor = Color.FromArgb(245, 247, 250)
        dgv.ColumnHeadersDefaultCellStyle.SelectionForeColor = Color.Black

        dgv.BackgroundColor = Color.White
        dgv.BorderStyle = BorderStyle.None
        dgv.SelectionMode = DataGridViewSelectionMode.FullRowSelect
    End Sub
    ''' <summary>
    ''' ClearSelection alone still leaves a current cell, so CurrentCell is also set to Nothing.
    ''' This removes the current row, which means btnEliminarCobro needs the user to click a payment
    ''' row again.
    ''' </summary>
    Private Sub QuitarSeleccionDataGridView()
        dgvProductos.ClearSelection()
        dgvProductos.CurrentCell = Nothing

        dgvDetalleConsumo.ClearSelection()
        dgvDetalleConsumo.CurrentCell = Nothing

        dgvCobros.ClearSelection()
        dgvCobros.CurrentCell = Nothing
    End Sub
    ''' <summary>
    ''' Replaces the local detail lines with the lines stored for the stay, converting each value to
    ''' the local column type and trimming the text. RecalcularTotalConsumo is called only after
    ''' every row has been added. Any failure is reported in a message box, and the table may be
    ''' left partly filled.
    ''' </summary>
    Private Sub CargarDetalleConsumoGuardado()
        Try
            If dtDetalleConsumo Is Nothing Then Exit Sub

            ' Cleared first so reloaded rows do not collide with the composite key of the previous
            ' load.
            dtDetalleConsumo.Clear()

            Dim Desencriptar As New SentHabitacion.Habitacion
            Dim dtDetalleGuardado As DataTable

            dtDetalleGuardado = Desencriptar.ObtenerDetalleConsumoEstadia(Principal.EmpCodigo, Principal.SucCodigo, _detalleHabitacion.CodEstadia)

            For Each Ditem As DataRow In dtDetalleGuardado.Rows
                'VEO DONDE INSERTAR
                Dim NuevoDetalle As DataRow
                NuevoDetalle = dtDetalleConsumo.NewRow

                ' CLng, CInt and CDec throw on DBNull, so a null in any numeric column of a stored
                ' row stops the load and goes to the Catch.
                NuevoDetalle("Linea") = CLng(Ditem("Linea"))
                NuevoDetalle("CodProducto") = CLng(Ditem("CodProducto"))
                ' ToString on a DBNull value gives an empty string, so missing text becomes blank
                ' rather than failing.
                NuevoDetalle("CodigoBarra") = Ditem("CodigoBarra").ToString.Trim
                NuevoDetalle("Descripcion") = Ditem("Descripcion").ToString.Trim
                NuevoDetalle("Cantidad") = CInt(Ditem("Cantidad"))
                NuevoDetalle("Precio") = CDec(Ditem("Precio"))
                NuevoDetalle("Importe") = CDec(Ditem("Importe"))
                NuevoDetalle("CodSucursalStock") = CLng(Ditem("CodSucursalStock"))
                'LO INSERTO EN EL DATATABLE
                dtDetalleConsumo.Rows.Add(NuevoDetalle)

            Next


            RecalcularTotalConsumo()


            dgvDetalleConsumo.ClearSelection()
            dgvDetalleConsumo.CurrentCell = Nothing

        Catch ex As Exception
            MessageBox.Show("No se pudo recuperar la consumición de la habitación." & vbCrLf & ex.Message,
                            "Movimiento de Habitación", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the payment-method combo from the store. The data source is cleared before
    ''' DisplayMember and ValueMember are changed, and reassigned afterwards, so binding picks up
    ''' the new member names at once.
    ''' </summary>
    Private Sub CargarFormasCobro()
        Try
            Dim Obj As New SentHabitacion.Habitacion
            Dim dtFormasCobro As DataTable

            dtFormasCobro = Obj.ObtenerFormasCobro

            cmbFormaCobro.DataSource = Nothing
            cmbFormaCobro.DisplayMember = "DESFORCOBRO"
            cmbFormaCobro.ValueMember = "CODFORCOBRO"
            cmbFormaCobro.DataSource = dtFormasCobro

            If dtFormasCobro.Rows.Count > 0 Then
                cmbFormaCobro.SelectedIndex = 0
            Else
                ' With no methods, SelectedIndex -1 leaves SelectedValue as Nothing, and
                ' btnAgregarCobro_Click rejects that case.
                cmbFormaCobro.SelectedIndex = -1
            End If
        Catch ex As Exception
            MessageBox.Show("No se pudieron cargar las formas de cobro." & vbCrLf & ex.Message,
                            "Cobro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Checks the entered amount against the pending balance and then stores it as a pending
    ''' payment. Example: totalGeneral 150,000 with 100,000 already paid gives a balance of 50,000.
    ''' An entry of 60,000 is rejected and the box is reset to 50,000, while 30,000 is stored and
    ''' the list reloaded. Currency and exchange rates come from the form's default fields.
    ''' </summary>
    Private Sub btnAgregarCobro_Click(sender As Object, e As EventArgs) Handles btnAgregarCobro.Click
        Try
            If dtCobros Is Nothing Then Exit Sub

            If cmbFormaCobro.SelectedValue Is Nothing Then
                MessageBox.Show("Debe seleccionar una forma de cobro.",
                                "Cobro", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cmbFormaCobro.Focus()
                Exit Sub
            End If

            Dim CodFormaCobro As Long
            Dim FormaCobro As String
            Dim ImporteCobro As Decimal
            Dim TotalCobrado As Decimal
            Dim SaldoPendiente As Decimal

            CodFormaCobro = CLng(cmbFormaCobro.SelectedValue)
            FormaCobro = cmbFormaCobro.Text.Trim
            ImporteCobro = ObtenerImporteCobro()

            ' ObtenerImporteCobro returns 0 for empty or unparsable text, so that case also stops
            ' here.
            If ImporteCobro <= 0 Then
                MessageBox.Show("Debe ingresar un importe mayor a cero.",
                                "Cobro", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtImporteCobro.Focus()
                txtImporteCobro.SelectAll()
                Exit Sub
            End If

            TotalCobrado = ObtenerTotalCobrado()
            SaldoPendiente = totalGeneral - TotalCobrado

            ' Comes after the amount check. A balance of zero or less means earlier payments
            ' already cover totalGeneral.
            If SaldoPendiente <= 0 Then
                MessageBox.Show("La cuenta ya se encuentra totalmente cubierta.",
                                "Cobro", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            If ImporteCobro > SaldoPendiente Then
                MessageBox.Show("El importe ingresado supera el saldo pendiente." & vbCrLf & vbCrLf &
                                "Saldo pendiente: " & FormatearImporte(SaldoPendiente) & " Gs.",
                                "Cobro", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtImporteCobro.Text = FormatearImporte(SaldoPendiente)
                txtImporteCobro.Focus()
                txtImporteCobro.SelectAll()
                Exit Sub
            End If

            ' The payment is written to the store and then reloaded instead of being added
            ' locally, so Linea values always come from the store.
            Dim Obj As New SentHabitacion.Habitacion

            Obj.AgregarFormaCobroPendiente(Principal.EmpCodigo, Principal.SucCodigo, _detalleHabitacion.CodEstadia,
                                           CodFormaCobro, codMonedaPredeterminada,
                                           cotizacion1Predeterminada, cotizacion2Predeterminada,
                                           ImporteCobro, Principal.UsuCodigo)

            CargarCobrosGuardados()


            dgvCobros.ClearSelection()
            dgvCobros.CurrentCell = Nothing

            cmbFormaCobro.Focus()
        Catch ex As Exception

            MessageBox.Show("No se pudo agregar la forma de cobro." & vbCrLf & ex.Message,
                            "Cobro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Creates the local payment table. Linea is the primary key, so two stored payments with the
    ''' same line number would stop CargarCobrosGuardados at the Catch.
    ''' </summary>
    Private Sub MakeTableCobros()
        dtCobros = New DataTable("Cobros")

        Dim colLinea As New DataColumn("Linea", GetType(Integer))
        Dim colCodFormaCobro As New DataColumn("CodFormaCobro", GetType(Long))
        Dim colFormaCobro As New DataColumn("FormaCobro", GetType(String))
        Dim colImporte As New DataColumn("Importe", GetType(Decimal))

        dtCobros.Columns.Add(colLinea)
        dtCobros.Columns.Add(colCodFormaCobro)
        dtCobros.Columns.Add(colFormaCobro)
        dtCobros.Columns.Add(colImporte)

        dtCobros.PrimaryKey = New DataColumn() {dtCobros.Columns("Linea")}
    End Sub
    ''' <summary>
    ''' Binds the payment grid to dtCobros, so MakeTableCobros must already have run. The linea and
    ''' method-code columns are hidden but stay on each bound row for deletion.
    ''' </summary>
    Private Sub MakeDataStyleCobros()
        dgvCobros.AutoGenerateColumns = False
        dgvCobros.Columns.Clear()

        dgvCobros.AllowUserToAddRows = False
        dgvCobros.AllowUserToDeleteRows = False
        dgvCobros.AllowUserToResizeColumns = False
        dgvCobros.AllowUserToResizeRows = False
        dgvCobros.ReadOnly = True
        dgvCobros.MultiSelect = False
        dgvCobros.RowHeadersVisible = False
        dgvCobros.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvCobros.BackgroundColor = Color.White
        ' ConfigurarDataGridView runs later and resets BorderStyle to None.
        dgvCobros.BorderStyle = BorderStyle.FixedSingle
        dgvCobros.RowTemplate.Height = 29
        dgvCobros.ColumnHeadersHeight = 34
        dgvCobros.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing

        Dim colLinea As New DataGridViewTextBoxColumn
        colLinea.Name = "colCobroLinea"
        colLinea.DataPropertyName = "Linea"
        colLinea.HeaderText = "Linea"
        colLinea.Visible = False
        dgvCobros.Columns.Add(colLinea)

        Dim colCodTipo As New DataGridViewTextBoxColumn
        colCodTipo.Name = "colCobroCodTipo"
        colCodTipo.DataPropertyName = "CodFormaCobro"
        colCodTipo.HeaderText = "CodFormaCobro"
        colCodTipo.Visible = False
        dgvCobros.Columns.Add(colCodTipo)

        Dim colForma As New DataGridViewTextBoxColumn
        colForma.Name = "colCobroForma"
        colForma.DataPropertyName = "FormaCobro"
        colForma.HeaderText = "Forma de cobro"
        colForma.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        colForma.FillWeight = 70
        dgvCobros.Columns.Add(colForma)

        Dim colImporte As New DataGridViewTextBoxColumn
        colImporte.Name = "colCobroImporte"
        colImporte.DataPropertyName = "Importe"
        colImporte.HeaderText = "Importe"
        colImporte.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        colImporte.FillWeight = 30
        colImporte.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        colImporte.DefaultCellStyle.Format = "#,##0"
        dgvCobros.Columns.Add(colImporte)

        dgvCobros.DataSource = dtCobros
        ' Everything set after this call survives the shared setup.
        ConfigurarDataGridView(dgvCobros)

        ' Set after the shared setup, which hides the selection, so payment rows show a light
        ' highlight when chosen.
        dgvCobros.DefaultCellStyle.SelectionBackColor = Color.FromArgb(235, 242, 250)
        dgvCobros.DefaultCellStyle.SelectionForeColor = Color.FromArgb(35, 39, 47)
    End Sub
    ''' <summary>
    ''' Adds up Importe over every payment row, skipping DBNull values, and returns 0 while dtCobros
    ''' is Nothing. Example: rows of 50,000 and 25,000 give 75,000.
    ''' </summary>
    Private Function ObtenerTotalCobrado() As Decimal
        Dim Resultado As Decimal = 0D
        If dtCobros Is Nothing Then Return Resultado
        For Each Ditem As DataRow In dtCobros.Rows
            If Not IsDBNull(Ditem("Importe")) Then
                Resultado += CDec(Ditem("Importe"))
            End If
        Next
        Return Resultado
    End Function
    ''' <summary>
    ''' Writes the remaining balance into the amount box as the suggested payment. Unless Forzar is
    ''' set, it does nothing while the box has focus so it does not overwrite what the user is
    ''' typing.
    ''' </summary>
    Private Sub ActualizarImporteCobro(Optional Forzar As Boolean = False)
        If txtImporteCobro.Focused AndAlso Not Forzar Then Exit Sub

        Dim TotalCobrado As Decimal
        Dim SaldoPendiente As Decimal

        TotalCobrado = ObtenerTotalCobrado()
        SaldoPendiente = totalGeneral - TotalCobrado

        ' Overpayment is shown as 0. For example, a total of 100,000 with 120,000 paid gives 0
        ' instead of -20,000.
        If SaldoPendiente < 0 Then
            SaldoPendiente = 0D
        End If

        txtImporteCobro.Text = FormatearImporte(SaldoPendiente)
    End Sub
    ''' <summary>
    ''' Turns the amount box text into a Decimal after removing dots, commas and spaces, so "50.000"
    ''' becomes 50000. Any decimal part is merged into the integer, so "12,50" becomes 1250. When
    ''' parsing fails, TryParse leaves the result at 0, which callers treat as invalid.
    ''' </summary>
    Private Function ObtenerImporteCobro() As Decimal
        Dim TextoCobro As String

        TextoCobro = txtImporteCobro.Text.Trim
        TextoCobro = TextoCobro.Replace(".", "")
        TextoCobro = TextoCobro.Replace(",", "")
        TextoCobro = TextoCobro.Replace(" ", "")

        Dim Resultado As Decimal = 0D
        Decimal.TryParse(TextoCobro, Resultado)

        Return Resultado
    End Function
    ''' <summary>
    ''' Selects the text so typing replaces the suggested balance.
    ''' </summary>
    Private Sub txtImporteCobro_Enter(sender As Object, e As EventArgs) Handles txtImporteCobro.Enter
        txtImporteCobro.SelectAll()
    End Sub
    ''' <summary>
    ''' Lets only digits and control characters through. Ctrl+V is a control character, so pasted
    ''' text can contain other characters, and ObtenerImporteCobro then returns 0 for it.
    ''' </summary>
    Private Sub txtImporteCobro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtImporteCobro.KeyPress
        If Char.IsControl(e.KeyChar) Then Exit Sub
        If Not Char.IsDigit(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Deletes the selected pending payment from the store after confirmation. The row comes from
    ''' DataBoundItem, so it is the underlying DataRow whatever the display order. The confirmation
    ''' defaults to No through Button2.
    ''' </summary>
    Private Sub btnEliminarCobro_Click(sender As Object, e As EventArgs) Handles btnEliminarCobro.Click
        Try
            If dtCobros Is Nothing Then Exit Sub

            If dgvCobros.CurrentRow Is Nothing Then
                MessageBox.Show("Debe seleccionar una forma de cobro para eliminar.",
                            "Cobro", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim FilaVista As DataRowView

            FilaVista = TryCast(dgvCobros.CurrentRow.DataBoundItem, DataRowView)
            If FilaVista Is Nothing Then Exit Sub

            Dim FilaCobro As DataRow = FilaVista.Row
            Dim LineaCobro As Long
            Dim FormaCobro As String
            Dim ImporteCobro As Decimal

            ' Linea is the key the store uses to find the payment to delete.
            LineaCobro = CLng(FilaCobro("Linea"))
            FormaCobro = FilaCobro("FormaCobro").ToString.Trim
            ImporteCobro = CDec(FilaCobro("Importe"))

            Dim Respuesta As DialogResult

            Respuesta = MessageBox.Show("¿Desea eliminar esta forma de cobro?" & vbCrLf & vbCrLf &
                                    FormaCobro & " - " & FormatearImporte(ImporteCobro) & " Gs.",
                                    "Eliminar Cobro", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

            If Respuesta <> DialogResult.Yes Then Exit Sub

            Dim Obj As New SentHabitacion.Habitacion
            Dim FueEliminado As Boolean

            FueEliminado = Obj.EliminarFormaCobroPendiente(Principal.EmpCodigo, Principal.SucCodigo, _detalleHabitacion.CodEstadia, LineaCobro)

            ' When the store reports nothing deleted, the list is still reloaded so the grid
            ' matches what is stored.
            If Not FueEliminado Then
                MessageBox.Show("No se encontró la forma de cobro que desea eliminar.",
                            "Cobro", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                CargarCobrosGuardados()
                Exit Sub
            End If

            CargarCobrosGuardados()

            dgvCobros.ClearSelection()
            dgvCobros.CurrentCell = Nothing

            cmbFormaCobro.Focus()

        Catch ex As Exception
            MessageBox.Show("No se pudo eliminar la forma de cobro." & vbCrLf & ex.Message,
                        "Cobro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds dtCobros from the payments stored for the stay. It then forces the suggested amount
    ''' to the new balance, even if the box has focus, clears the grid's current row and updates the
    ''' ticket button. Errors are shown in a message box.
    ''' </summary>
    Private Sub CargarCobrosGuardados()
        Try
            If dtCobros Is Nothing Then Exit Sub

            dtCobros.Clear()

            Dim Obj As New SentHabitacion.Habitacion
            Dim dtCobrosGuardados As DataTable

            dtCobrosGuardados = Obj.ObtenerFormasCobroPendientes(Principal.EmpCodigo, Principal.SucCodigo, _detalleHabitacion.CodEstadia)

            For Each Ditem As DataRow In dtCobrosGuardados.Rows
                Dim NuevoCobro As DataRow

                NuevoCobro = dtCobros.NewRow

                ' The stored column is read as "LINEA", and DataRow column lookup falls back to a
                ' case-insensitive match.
                NuevoCobro("Linea") = CLng(Ditem("LINEA"))
                NuevoCobro("CodFormaCobro") = CLng(Ditem("CodFormaCobro"))
                NuevoCobro("FormaCobro") = Ditem("FormaCobro").ToString.Trim
                NuevoCobro("Importe") = CDec(Ditem("Importe"))

                dtCobros.Rows.Add(NuevoCobro)
            Next

            ActualizarImporteCobro(True)

            dgvCobros.ClearSelection()
            dgvCobros.CurrentCell = Nothing

            ActualizarEstadoBotonTicket()

        Catch ex As Exception
            MessageBox.Show("No se pudieron recuperar las formas de cobro." & vbCrLf & ex.Message,
                            "Cobro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
End Namespace
