' Windows Forms screen that shows and edits an inventory header: a SUCURSAL branch, an opening
' number, start and end dates, a controller, and desde/hasta ranges of products, Rubro, Familia
' and Linea, plus a read-only grid of range rows. The constructor builds the range table schema
' and blanks the controls, and Load then creates the lookup tables. The binding methods call
' Rows.Clear on those tables, so they can only run after Load. Header data flows from
' aperturacierre.DsRecorrerDescripcion into DataTables, is copied into the controls through
' short-lived bindings, and then CargarDetalle is called. Entry fields filter keystrokes, open a
' lookup picker on one key, and check the database when focus leaves.
Imports Funcion.Funcion
Imports MetroFramework

Namespace Stock
Partial Public Class InventarioNorvodor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Volcar1 and Volcar2 are only made visible by the two button-state methods, when the form
    ''' enters edit mode.
    ''' </summary>
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RB2 As System.Windows.Forms.RadioButton
    Friend WithEvents RB1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    ''' <summary>
    ''' Both date controls are filled from FECINICIO and FECFIN by the binding methods and blanked
    ''' by Limpiar.
    ''' </summary>
    Friend WithEvents txtFecApertura As Fecha.Fecha
    Friend WithEvents txtFecCierre As Fecha.Fecha
    ''' <summary>
    ''' Text carries the controller number (NUMCONTROLADOR) and Tag its key (CODCONTROLADOR).
    ''' Limpiar resets the Tag to 0.
    ''' </summary>
    Friend WithEvents txtControlador As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblDesControlador As System.Windows.Forms.Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup

    ''' <summary>
    ''' Range-row table whose schema MakeTableCabecera builds in the constructor. Its table name
    ''' must match the grid style's MappingName.
    ''' </summary>
    Dim dtCabecera As New DataTable
    ''' <summary>
    ''' dtDescripcion and dtCodigo stay Nothing until Texto runs in Load. The binding methods call
    ''' Rows.Clear on them, so calling those methods earlier raises a null reference.
    ''' </summary>
    Dim dtDescripcion As DataTable
    Dim dtCodigo As DataTable
    Dim dtDatos As DataTable
    Dim dtaux As New DataTable
    ''' <summary>
    ''' Data-access object whose DsRecorrerDescripcion returns the header DataTable for a given key.
    ''' </summary>
    Private aperturacierre As New SentInventarioNorvodor.InventarioNorvodor
    Private CargarDatos As Boolean = True

    ''' <summary>
    ''' InitializeComponent has to come first, because Limpiar writes to the controls it creates.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        MakeTableCabecera()
        Limpiar()
        AsignarEventos(Me)
    End Sub

    ''' <summary>
    ''' Texto runs before Nuevo so the lookup tables exist before anything else on the form uses
    ''' them.
    ''' </summary>
    Private Sub InventarioNorvodor_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Call Texto()
        Call Nuevo()
        Me.txtSucursal.Focus()
    End Sub

    ''' <summary>
    ''' Takes the key from the first row of dtCodigo and loads the matching header. It fills the
    ''' controls from the first row of dtDescripcion and then calls CargarDetalle.
    ''' </summary>
    Private Sub AsignarDatabinds()
        ' Existing bindings must be removed first. Binding the same control property twice makes
        ' DataBindings.Add throw an ArgumentException.
        LimpiarDatabinds()
        ' After this binding, txtApertura.Tag holds the CODINVENTARIOAPERTURA of the current
        ' dtCodigo row. The next lookup uses that value as its key.
        Me.txtApertura.DataBindings.Add(New Binding("Tag", Me.dtCodigo, "CODINVENTARIOAPERTURA"))
        dtDescripcion.Rows.Clear()
        ' The old table's rows are emptied before the variable is pointed at the table the lookup
        ' returns. Val turns the Tag into a number for the key.
        dtDescripcion = aperturacierre.DsRecorrerDescripcion(Val(txtApertura.Tag))
        Me.txtSucursal.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        Me.txtSucursal.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Me.DesSucursal.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        Me.txtApertura.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMAPERTURA"))
        Me.txtFecApertura.DataBindings.Add(New Binding("Text", dtDescripcion, "FECINICIO"))
        Me.txtFecCierre.DataBindings.Add(New Binding("Text", dtDescripcion, "FECFIN"))
        Me.txtControlador.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCONTROLADOR"))
        Me.txtControlador.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCONTROLADOR"))
        Me.lblDesControlador.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCONTROLADOR"))
        ' The bindings only serve to copy the current row's values into the controls. Removing
        ' them leaves the copied values on screen, and the controls no longer follow the table.
        LimpiarDatabinds()
        CargarDetalle()

    End Sub

    ''' <summary>
    ''' Same copy-through-bindings flow as AsignarDatabinds, but it is driven by a search value. It
    ''' also binds txtApertura.Tag to CODAPERTURA instead of CODINVENTARIOAPERTURA.
    ''' </summary>
    Private Sub AsignarDatabindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        dtCodigo.Rows.Clear()
        ' dtCodigo is reloaded from the search value, but none of the bindings below use it.
        dtCodigo = aperturacierre.DsRecorrerDescripcion(parametro_busqueda)
        dtDescripcion.Rows.Clear()
        ' The header is looked up by the opening number typed in txtApertura, trimmed and
        ' converted by Val. An empty box gives a key of 0.
        dtDescripcion = aperturacierre.DsRecorrerDescripcion(Val(txtApertura.Text.Trim))
        Me.txtSucursal.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        Me.txtSucursal.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Me.DesSucursal.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        Me.txtApertura.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMAPERTURA"))
        Me.txtApertura.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODAPERTURA"))
        Me.txtFecApertura.DataBindings.Add(New Binding("Text", dtDescripcion, "FECINICIO"))
        Me.txtFecCierre.DataBindings.Add(New Binding("Text", dtDescripcion, "FECFIN"))
        Me.txtControlador.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCONTROLADOR"))
        Me.txtControlador.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCONTROLADOR"))
        Me.lblDesControlador.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCONTROLADOR"))

        LimpiarDatabinds()
        CargarDetalle()

    End Sub

    ''' <summary>
    ''' Detaches every header and range control from its data source. The current Text and Tag
    ''' values stay as they are.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.txtSucursal.DataBindings.Clear()
        Me.DesSucursal.DataBindings.Clear()
        Me.txtApertura.DataBindings.Clear()
        Me.txtProdDesde.DataBindings.Clear()
        Me.txtProdHasta.DataBindings.Clear()
        Me.ProdDesde.DataBindings.Clear()
        Me.ProdHasta.DataBindings.Clear()
        Me.txtDesdeRubro.DataBindings.Clear()
        Me.txtHastaRubro.DataBindings.Clear()
        Me.DesRubro.DataBindings.Clear()
        Me.HasRubro.DataBindings.Clear()
        Me.txtDesdeLinea.DataBindings.Clear()
        Me.txtHastaLinea.DataBindings.Clear()
        Me.DesLinea.DataBindings.Clear()
        Me.HasLinea.DataBindings.Clear()
        Me.txtDesdeFamilia.DataBindings.Clear()
        Me.txtHastaFamilia.DataBindings.Clear()
        Me.DesFamilia.DataBindings.Clear()
        Me.HasFamilia.DataBindings.Clear()

        Me.txtFecApertura.DataBindings.Clear()
        Me.txtFecCierre.DataBindings.Clear()
        Me.txtControlador.DataBindings.Clear()
        Me.lblDesControlador.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Defines the columns of a range row. Each of the four ranges keeps a Long key (COD) and a
    ''' String number (NUM); Rubro, Familia and Linea also keep a description (DES), while products
    ''' keep a barcode instead. LIN numbers the row and BLOQUEADO is a Long.
    ''' </summary>
    Private Sub MakeTableCabecera()
        dtCabecera = New DataTable("cabInventario")

        Dim ColLin As DataColumn = New DataColumn("LIN", GetType(Long))
        Dim ColCodProductoDesde As DataColumn = New DataColumn("CODPRODUCTODESDE", GetType(Long))
        Dim ColCodigoBarraDesde As DataColumn = New DataColumn("CODIGOBARRADESDE", GetType(String))
        Dim ColNumProductoDesde As DataColumn = New DataColumn("NUMPRODUCTODESDE", GetType(String))
        Dim ColCodProductoHasta As DataColumn = New DataColumn("CODPRODUCTOHASTA", GetType(Long))
        Dim ColCodigoBarraHasta As DataColumn = New DataColumn("CODIGOBARRAHASTA", GetType(String))
        Dim ColNumProductoHasta As DataColumn = New DataColumn("NUMPRODUCTOHASTA", GetType(String))
        Dim ColCodFamiliaDesde As DataColumn = New DataColumn("CODFAMILIADESDE", GetType(Long))
        Dim ColNumFamiliaDesde As DataColumn = New DataColumn("NUMFAMILIADESDE", GetType(String))
        Dim ColDesFamiliaDesde As DataColumn = New DataColumn("DESFAMILIADESDE", GetType(String))
        Dim ColCodFamiliaHasta As DataColumn = New DataColumn("CODFAMILIAHASTA", GetType(Long))
        Dim ColNumFamiliaHasta As DataColumn = New DataColumn("NUMFAMILIAHASTA", GetType(String))
        Dim ColDesFamiliaHasta As DataColumn = New DataColumn("DESFAMILIAHASTA", GetType(String))
        Dim ColCodLineaDesde As DataColumn = New DataColumn("CODLINEADESDE", GetType(Long))
        Dim ColNumLineaDesde As DataColumn = New DataColumn("NUMLINEADESDE", GetType(String))
        Dim ColDesLineaDesde As DataColumn = New DataColumn("DESLINEADESDE", GetType(String))
        Dim ColCodLineaHasta As DataColumn = New DataColumn("CODLINEAHASTA", GetType(Long))
        Dim ColNumLineaHasta As DataColumn = New DataColumn("NUMLINEAHASTA", GetType(String))
        Dim ColDesLineaHasta As DataColumn = New DataColumn("DESLINEAHASTA", GetType(String))

        Dim ColCodRubroDesde As DataColumn = New DataColumn("CODRUBRODESDE", GetType(Long))
        Dim ColNumRubroDesde As DataColumn = New DataColumn("NUMRUBRODESDE", GetType(String))
        Dim ColDesRubroDesde As DataColumn = New DataColumn("DESRUBRODESDE", GetType(String))
        Dim ColCodRubroHasta As DataColumn = New DataColumn("CODRUBROHASTA", GetType(Long))
        Dim ColNumRubroHasta As DataColumn = New DataColumn("NUMRUBROHASTA", GetType(String))
        Dim ColDesRubroHasta As DataColumn = New DataColumn("DESRUBROHASTA", GetType(String))

        Dim ColBloqueado As DataColumn = New DataColumn("BLOQUEADO", GetType(Long))

        ' Columns are added in the order product, Rubro, Familia, Linea. This order, not the
        ' declaration order above, fixes the column ordinals.
        dtCabecera.Columns.Add(ColLin)
        dtCabecera.Columns.Add(ColCodProductoDesde)
        dtCabecera.Columns.Add(ColCodigoBarraDesde)
        dtCabecera.Columns.Add(ColNumProductoDesde)
        dtCabecera.Columns.Add(ColCodProductoHasta)
        dtCabecera.Columns.Add(ColCodigoBarraHasta)
        dtCabecera.Columns.Add(ColNumProductoHasta)

        dtCabecera.Columns.Add(ColCodRubroDesde)
        dtCabecera.Columns.Add(ColNumRubroDesde)
        dtCabecera.Columns.Add(ColDesRubroDesde)
        dtCabecera.Columns.Add(ColCodRubroHasta)
        dtCabecera.Columns.Add(ColNumRubroHasta)
        dtCabecera.Columns.Add(ColDesRubroHasta)

        dtCabecera.Columns.Add(ColCodFamiliaDesde)
        dtCabecera.Columns.Add(ColNumFamiliaDesde)
        dtCabecera.Columns.Add(ColDesFamiliaDesde)
        dtCabecera.Columns.Add(ColCodFamiliaHasta)
        dtCabecera.Columns.Add(ColNumFamiliaHasta)
        dtCabecera.Columns.Add(ColDesFamiliaHasta)

        dtCabecera.Columns.Add(ColCodLineaDesde)
        dtCabecera.Columns.Add(ColNumLineaDesde)
        dtCabecera.Columns.Add(ColDesLineaDesde)
        dtCabecera.Columns.Add(ColCodLineaHasta)
        dtCabecera.Columns.Add(ColNumLineaHasta)
        dtCabecera.Columns.Add(ColDesLineaHasta)

        dtCabecera.Columns.Add(ColBloqueado)

    End Sub

    Private Sub MakeDataSetCabecera()

    End Sub

    ''' <summary>
    ''' Grid layout for dgDetalle. The style only takes effect when the grid shows a table named
    ''' cabInventario, the name MakeTableCabecera gives dtCabecera. Only styled columns appear, so
    ''' the COD keys and barcodes stay hidden.
    ''' </summary>
    Private Sub MakeDataStyleCabecera()
        Dim gridstyle As New DataGridTableStyle
        gridstyle.MappingName = "cabInventario"
        gridstyle.AlternatingBackColor = Color.LightGray
        Dim colLin As New DataGridTextBoxColumn
        colLin.MappingName = "LIN"
        colLin.HeaderText = "Nº"
        colLin.Width = 50
        gridstyle.GridColumnStyles.Add(colLin)

        Dim ColCentroDesde As New DataGridTextBoxColumn
        ' Products are shown by their number, while Rubro, Familia and Linea are shown by
        ' description.
        ColCentroDesde.MappingName = "NUMPRODUCTODESDE"
        ColCentroDesde.HeaderText = "Producto desde"
        ' Each of the eight range columns is 800 pixels narrower than the form. For example, a
        ' form 1000 pixels wide gives each column 200 pixels.
        ColCentroDesde.Width = Me.Width - 800
        gridstyle.GridColumnStyles.Add(ColCentroDesde)

        Dim ColCentroHasta As New DataGridTextBoxColumn
        ColCentroHasta.MappingName = "NUMPRODUCTOHASTA"
        ColCentroHasta.HeaderText = "Producto hasta"
        ColCentroHasta.Width = Me.Width - 800
        gridstyle.GridColumnStyles.Add(ColCentroHasta)

        Dim ColRubroDesde As New DataGridTextBoxColumn
        ColRubroDesde.MappingName = "DESRUBRODESDE"
        ColRubroDesde.HeaderText = "Rubro desde"
        ColRubroDesde.Width = Me.Width - 800
        gridstyle.GridColumnStyles.Add(ColRubroDesde)

        Dim ColRubroHasta As New DataGridTextBoxColumn
        ColRubroHasta.MappingName = "DESRUBROHASTA"
        ColRubroHasta.HeaderText = "Rubro hasta"
        ColRubroHasta.Width = Me.Width - 800
        gridstyle.GridColumnStyles.Add(ColRubroHasta)

        Dim ColFamiliaDesde As New DataGridTextBoxColumn
        ColFamiliaDesde.MappingName = "DESFAMILIADESDE"
        ColFamiliaDesde.HeaderText = "Familia desde"
        ColFamiliaDesde.Width = Me.Width - 800
        gridstyle.GridColumnStyles.Add(ColFamiliaDesde)

        Dim ColFamiliaHasta As New DataGridTextBoxColumn
        ColFamiliaHasta.MappingName = "DESFAMILIAHASTA"
        ColFamiliaHasta.HeaderText = "Familia hasta"
        ColFamiliaHasta.Width = Me.Width - 800
        gridstyle.GridColumnStyles.Add(ColFamiliaHasta)

        Dim ColLineaDesde As New DataGridTextBoxColumn
        ColLineaDesde.MappingName = "DESLINEADESDE"
        ColLineaDesde.HeaderText = "Linea desde"
        ColLineaDesde.Width = Me.Width - 800
        gridstyle.GridColumnStyles.Add(ColLineaDesde)

        Dim ColLineaHasta As New DataGridTextBoxColumn
        ColLineaHasta.MappingName = "DESLINEAHASTA"
        ColLineaHasta.HeaderText = "Linea hasta"
        ColLineaHasta.Width = Me.Width - 800
        gridstyle.GridColumnStyles.Add(ColLineaHasta)

        Dim ColBloqueado As New DataGridTextBoxColumn
        ColBloqueado.MappingName = "BLOQUEADO"
        ColBloqueado.HeaderText = "Bloqueado"
        ColBloqueado.Width = 71
        ColBloqueado.Alignment = HorizontalAlignment.Left
        gridstyle.GridColumnStyles.Add(ColBloqueado)

        gridstyle.SelectionBackColor = Color.PaleGreen

        dgDetalle.ReadOnly = True 'nunca se va a modificar
        ' Clearing first means that calling the method again replaces the style instead of adding
        ' a second style with the same mapping name, which the grid rejects.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(gridstyle)

    End Sub

    ''' <summary>
    ''' Creates the empty lookup tables that the binding methods clear and replace.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDatos = New DataTable("PRODUCTO")
    End Sub

    ''' <summary>
    ''' Resets only the four desde/hasta ranges. The branch, opening, dates and controller keep
    ''' their values. A Tag of 0 is the no-selection value that the Validated handlers also produce.
    ''' </summary>
    Private Sub LimpiarCargarDetalle()


        Me.txtDesdeLinea.Text = ""
        Me.txtDesdeLinea.Tag = 0
        Me.txtHastaLinea.Text = ""
        Me.txtHastaLinea.Tag = 0
        Me.HasLinea.Text = ""
        Me.DesLinea.Text = ""

        Me.txtDesdeFamilia.Text = ""
        Me.txtDesdeFamilia.Tag = 0
        Me.txtHastaFamilia.Text = ""
        Me.txtHastaFamilia.Tag = 0
        Me.HasFamilia.Text = ""
        Me.DesFamilia.Text = ""


        Me.txtDesdeRubro.Text = ""
        Me.txtDesdeRubro.Tag = 0
        Me.txtHastaRubro.Text = ""
        Me.txtHastaRubro.Tag = 0
        Me.HasRubro.Text = ""
        Me.DesRubro.Text = ""

        Me.txtProdDesde.Text = ""
        Me.txtProdHasta.Text = ""
        Me.txtProdDesde.Tag = 0
        Me.txtProdHasta.Tag = 0
        Me.ProdDesde.Text = ""
        Me.ProdHasta.Text = ""

    End Sub

    ''' <summary>
    ''' Does everything LimpiarCargarDetalle does and also blanks the dates and the controller. It
    ''' does not touch txtSucursal, DesSucursal or txtApertura.
    ''' </summary>
    Private Sub Limpiar()
        Me.txtDesdeLinea.Text = ""
        Me.txtDesdeLinea.Tag = 0
        Me.txtHastaLinea.Text = ""
        Me.txtHastaLinea.Tag = 0
        Me.HasLinea.Text = ""
        Me.DesLinea.Text = ""

        Me.txtDesdeFamilia.Text = ""
        Me.txtDesdeFamilia.Tag = 0
        Me.txtHastaFamilia.Text = ""
        Me.txtHastaFamilia.Tag = 0
        Me.HasFamilia.Text = ""
        Me.DesFamilia.Text = ""


        Me.txtDesdeRubro.Text = ""
        Me.txtDesdeRubro.Tag = 0
        Me.txtHastaRubro.Text = ""
        Me.txtHastaRubro.Tag = 0
        Me.HasRubro.Text = ""
        Me.DesRubro.Text = ""

        Me.txtProdDesde.Text = ""
        Me.txtProdHasta.Text = ""
        Me.txtProdDesde.Tag = 0
        Me.txtProdHasta.Tag = 0
        Me.ProdDesde.Text = ""
        Me.ProdHasta.Text = ""

        txtFecApertura.Text = ""
        txtFecCierre.Text = ""
        txtControlador.Text = ""
        txtControlador.Tag = 0
        lblDesControlador.Text = ""


    End Sub

    ''' <summary>
    ''' Edit mode: only Grabar and Cancelar stay usable, navigation and search are disabled, and the
    ''' Volcar pictures and Borrar1 are shown.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
        Me.Volcar1.Visible = True
        Me.Volcar2.Visible = True
        Me.Borrar1.Enabled = True
        Me.Borrar1.Visible = True
    End Sub

    ''' <summary>
    ''' Same edit-mode state as DeshabilitarBotones, with CargarGrilla also enabled for a new
    ''' record.
    ''' </summary>
    Public Sub DeshabilitarBotonesNuevo()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
        CargarGrilla.Enabled = True
        Me.Volcar1.Visible = True
        Me.Volcar2.Visible = True
        Me.Borrar1.Enabled = True
        Me.Borrar1.Visible = True
    End Sub


    ''' <summary>
    ''' The arrow keys move focus along a fixed chain: Up goes back to cmdCancelar and Down goes to
    ''' txtProdDesde. Handled stops the default key processing.
    ''' </summary>
    Private Sub txtSucursal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSucursal.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                cmdCancelar.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txtProdDesde.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub txtSucursal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSucursal.KeyPress
        ' Any character not found in StringCadena becomes 0 and is swallowed at the end. Enter
        ' only moves focus when StringCadena contains it.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(1, StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                Me.txtProdDesde.Focus()
            End If
        End If
        ' Key code 42 is checked after the filter. The picker therefore opens only if StringCadena
        ' allows that character; otherwise it has already been reset to 0.
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            ' Buscar_Tabla leaves the picked row in the shared Campo_*_tablas values. A key of 0
            ' means nothing was picked, and the field stays as it was.
            If Campo_clave_tablas <> 0 Then
                txtSucursal.Tag = Campo_clave_tablas
                txtSucursal.Text = Campo_numero_tablas
                DesSucursal.Text = Campo_descripcion_tablas
            End If
            ' The picker key is never typed into the box.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Runs after focus leaves the box. Focus() sends the user back whenever the branch is empty or
    ''' not found.
    ''' </summary>
    Private Sub txtSucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSucursal.Validated
        If Me.txtSucursal.Text <> "" Then
            ' Single quotes are doubled, so the typed text stays one SQL string literal and a
            ' branch number such as O'1 is still matched as typed.
            If funcion.ExecuteScalar("SELECT COUNT(*) FROM SUCURSAL WHERE NUMSUCURSAL = '" & Replace(Me.txtSucursal.Text, "'", "''") & "'") > 0 Then
                ' On a match, the result of descripcion_rango for this branch and company is shown
                ' through Mensaje.
                Mensaje(funcion.descripcion_rango(txtSucursal, DesSucursal, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
            Else
                Mensaje("La sucursal no existe, verifique!")
                Me.txtSucursal.Focus()
            End If
        Else
            Mensaje("El campo de sucursal no puede quedar vacio")
            Me.txtSucursal.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Up returns to txtSucursal and Down moves to txtProdHasta, continuing the same focus chain.
    ''' </summary>
    Private Sub txtProdDesde_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtProdDesde.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtSucursal.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txtProdHasta.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Same key filter and picker flow as the branch box. The picker searches PRODUCTOS and shows
    ''' CODIGOBARRA as the number.
    ''' </summary>
    Private Sub txtProdDesde_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtProdDesde.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(1, StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                Me.txtProdHasta.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                txtProdDesde.Tag = Campo_clave_tablas
                txtProdDesde.Text = Campo_numero_tablas
                ProdDesde.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Turns a typed barcode into the product key kept in Tag. The text is blanked and the user is
    ''' sent back if no match is found.
    ''' </summary>
    Private Sub txtProdDesde_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProdDesde.Validated
        Try
            If txtProdDesde.Text.Length <> 0 Then
                ' The condition passed after the company code also adds PRODUCTOACTIVO = 1. A
                ' barcode that belongs only to an inactive product is therefore rejected like an
                ' unknown one.
                txtProdDesde.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", Me.txtProdDesde.Text, EmpCodigo & " AND PRODUCTOACTIVO = 1", True)
                ' The description is looked up before the 0 check, so an unknown barcode still
                ' runs this query with key 0.
                Me.ProdDesde.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", txtProdDesde.Tag, EmpCodigo, True)
                ' A key of 0 means no match. Text and description are cleared and Tag is left at
                ' 0, the same state as an empty box.
                If txtProdDesde.Tag = 0 Then
                    Mensaje("El producto ingresado no es valido, favor verifique", WinPopup1)
                    txtProdDesde.Focus()
                    txtProdDesde.Text = ""
                    ProdDesde.Text = ""
                End If
            Else
                txtProdDesde.Text = ""
                txtProdDesde.Tag = 0
                ProdDesde.Text = ""
            End If
        Catch ex As Exception
            ' Any failure in the lookups is reported with the full exception text, and the field
            ' keeps whatever values it had.
            MsgBox(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Up returns to txtProdDesde and Down jumps to txtDesdeFamilia, the next stop in the chain.
    ''' </summary>
    Private Sub txtProdHasta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtProdHasta.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtProdDesde.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txtDesdeFamilia.Focus()
                e.Handled = True
        End Select

    End Sub

End Class
End Namespace
