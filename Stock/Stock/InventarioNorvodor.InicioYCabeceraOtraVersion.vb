' Builds and drives the header of an inventory form. Construction creates the cabInventario table
' and clears the fields; Load then creates the lookup tables and sets up a new record. Texto must
' therefore run before AsignarDatabinds or AsignarDatabindsBuscar use dtCodigo and dtDescripcion.
' Both binding routines copy an opening's branch, dates and controller from the first row of a
' freshly loaded table into the controls, detach the bindings, and then call CargarDetalle. Each
' field's Text holds the visible number and its Tag holds the internal code, with 0 meaning
' nothing chosen. Key handlers give arrow and Enter navigation, '*' lookups and validation for the
' branch and product fields.
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class InventarioNorvodor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent has to come first because Limpiar writes to controls it creates.
    ''' MakeTableCabecera builds the header table here, while the lookup tables are only created
    ''' later, in the Load handler.
    ''' </summary>
    Sub New()
        ' Llamda necesaria para el diseñador.
        InitializeComponent()
        Call MakeTableCabecera()
        Call Limpiar()
        Call AsignarEventos(Me)
    End Sub

    Private Sub InventarioNorvodor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Texto replaces dtCodigo, dtDescripcion and dtDatos with new empty tables, so anything
        ' loaded before Load is dropped.
        Call Texto()
        Call Nuevo()
        txtSucursal.Focus()
    End Sub
    ''' <summary>
    ''' Takes the opening code from the current row of dtCodigo, loads its description row and
    ''' copies the values into the controls through temporary bindings. The bindings are cleared at
    ''' the end, so later edits in the controls do not write back to dtDescripcion.
    ''' </summary>
    Private Sub AsignarDatabinds()
        LimpiarDatabinds()
        ' Binding Tag fills txtApertura.Tag right away, and the next lookup reads that Tag through
        ' Val, so this binding must come before the query.
        txtApertura.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtCodigo, "CODINVENTARIOAPERTURA"))
        dtDescripcion.Rows.Clear()
        ' The query returns a new table that replaces the cleared one, and the bindings below
        ' attach to it.
        dtDescripcion = aperturacierre.DsRecorrerDescripcion(Val(txtApertura.Tag))
        txtSucursal.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        txtSucursal.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        DesSucursal.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        txtApertura.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMAPERTURA"))
        txtFecApertura.DataBindings.Add(New Binding("Text", dtDescripcion, "FECINICIO"))
        txtFecCierre.DataBindings.Add(New Binding("Text", dtDescripcion, "FECFIN"))
        txtControlador.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCONTROLADOR"))
        txtControlador.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCONTROLADOR"))
        lblDesControlador.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCONTROLADOR"))
        ' Clearing detaches the controls but leaves the values already pushed into them, which
        ' CargarDetalle can then read.
        LimpiarDatabinds()
        Call CargarDetalle()
    End Sub
    ''' <summary>
    ''' Same flow as AsignarDatabinds, but the opening code comes from the caller instead of
    ''' dtCodigo. Both tables are reloaded with that code, and the Tag of txtApertura is bound to
    ''' CODAPERTURA instead of CODINVENTARIOAPERTURA.
    ''' </summary>
    Private Sub AsignarDatabindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        dtCodigo.Rows.Clear()
        dtCodigo = aperturacierre.DsRecorrerDescripcion(parametro_busqueda)
        dtDescripcion.Rows.Clear()
        dtDescripcion = aperturacierre.DsRecorrerDescripcion(parametro_busqueda)
        txtSucursal.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        txtSucursal.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        DesSucursal.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        txtApertura.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMAPERTURA"))
        txtApertura.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODAPERTURA"))
        txtFecApertura.DataBindings.Add(New Binding("Text", dtDescripcion, "FECINICIO"))
        txtFecCierre.DataBindings.Add(New Binding("Text", dtDescripcion, "FECFIN"))
        txtControlador.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCONTROLADOR"))
        txtControlador.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCONTROLADOR"))
        lblDesControlador.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCONTROLADOR"))
        LimpiarDatabinds()
        Call CargarDetalle()
    End Sub
    ''' <summary>
    ''' Detaches every header and range control, so a control is never bound twice to the same
    ''' property when the binding routines run again.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        txtSucursal.DataBindings.Clear()
        DesSucursal.DataBindings.Clear()
        txtApertura.DataBindings.Clear()
        txtProdDesde.DataBindings.Clear()
        txtProdHasta.DataBindings.Clear()
        ProdDesde.DataBindings.Clear()
        ProdHasta.DataBindings.Clear()
        txtDesdeRubro.DataBindings.Clear()
        txtHastaRubro.DataBindings.Clear()
        DesRubro.DataBindings.Clear()
        HasRubro.DataBindings.Clear()
        txtDesdeLinea.DataBindings.Clear()
        txtHastaLinea.DataBindings.Clear()
        DesLinea.DataBindings.Clear()
        HasLinea.DataBindings.Clear()
        txtDesdeFamilia.DataBindings.Clear()
        txtHastaFamilia.DataBindings.Clear()
        DesFamilia.DataBindings.Clear()
        HasFamilia.DataBindings.Clear()
        txtFecApertura.DataBindings.Clear()
        txtFecCierre.DataBindings.Clear()
        txtControlador.DataBindings.Clear()
        lblDesControlador.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Defines the 26 columns of the header grid table: a line number, desde/hasta groups for
    ''' product, rubro, familia and linea, and a blocked flag. In each group the COD columns are
    ''' Long internal keys, and the NUM, DES and barcode columns are strings.
    ''' </summary>
    Private Sub MakeTableCabecera()
        ' The name cabInventario must match the MappingName in MakeDataStyleCabecera, or the grid
        ' ignores that style.
        Me.dtCabecera = New DataTable("cabInventario")
        Dim ccLin As DataColumn = New DataColumn("LIN", GetType(Long))
        Dim ccdesde1 As DataColumn = New DataColumn("CODPRODUCTODESDE", GetType(Long))
        Dim ccdesde1_1 As DataColumn = New DataColumn("CODIGOBARRADESDE", GetType(String))
        Dim ccdesde2 As DataColumn = New DataColumn("NUMPRODUCTODESDE", GetType(String))
        Dim cchasta1 As DataColumn = New DataColumn("CODPRODUCTOHASTA", GetType(Long))
        Dim cchasta1_1 As DataColumn = New DataColumn("CODIGOBARRAHASTA", GetType(String))
        Dim cchasta2 As DataColumn = New DataColumn("NUMPRODUCTOHASTA", GetType(String))
        Dim ccdesde9 As DataColumn = New DataColumn("CODFAMILIADESDE", GetType(Long))
        Dim ccdesde10 As DataColumn = New DataColumn("NUMFAMILIADESDE", GetType(String))
        Dim ccdesde11 As DataColumn = New DataColumn("DESFAMILIADESDE", GetType(String))
        Dim cchasta9 As DataColumn = New DataColumn("CODFAMILIAHASTA", GetType(Long))
        Dim cchasta10 As DataColumn = New DataColumn("NUMFAMILIAHASTA", GetType(String))
        Dim cchasta11 As DataColumn = New DataColumn("DESFAMILIAHASTA", GetType(String))
        Dim ccdesde5 As DataColumn = New DataColumn("CODLINEADESDE", GetType(Long))
        Dim ccdesde6 As DataColumn = New DataColumn("NUMLINEADESDE", GetType(String))
        Dim ccdesde7 As DataColumn = New DataColumn("DESLINEADESDE", GetType(String))
        Dim cchasta5 As DataColumn = New DataColumn("CODLINEAHASTA", GetType(Long))
        Dim cchasta6 As DataColumn = New DataColumn("NUMLINEAHASTA", GetType(String))
        Dim cchasta7 As DataColumn = New DataColumn("DESLINEAHASTA", GetType(String))
        Dim ccdesde3 As DataColumn = New DataColumn("CODRUBRODESDE", GetType(Long))
        Dim ccdesde4 As DataColumn = New DataColumn("NUMRUBRODESDE", GetType(String))
        Dim ccdesde8 As DataColumn = New DataColumn("DESRUBRODESDE", GetType(String))
        Dim cchasta3 As DataColumn = New DataColumn("CODRUBROHASTA", GetType(Long))
        Dim cchasta4 As DataColumn = New DataColumn("NUMRUBROHASTA", GetType(String))
        Dim cchasta8 As DataColumn = New DataColumn("DESRUBROHASTA", GetType(String))
        Dim ccbloqueo As DataColumn = New DataColumn("BLOQUEADO", GetType(Long))
        dtCabecera.Columns.Add(ccLin)
        dtCabecera.Columns.Add(ccdesde1)
        dtCabecera.Columns.Add(ccdesde1_1)
        dtCabecera.Columns.Add(ccdesde2)
        dtCabecera.Columns.Add(cchasta1)
        dtCabecera.Columns.Add(cchasta1_1)
        dtCabecera.Columns.Add(cchasta2)
        dtCabecera.Columns.Add(ccdesde3)
        dtCabecera.Columns.Add(ccdesde4)
        dtCabecera.Columns.Add(ccdesde8)
        dtCabecera.Columns.Add(cchasta3)
        dtCabecera.Columns.Add(cchasta4)
        dtCabecera.Columns.Add(cchasta8)
        dtCabecera.Columns.Add(ccdesde9)
        dtCabecera.Columns.Add(ccdesde10)
        dtCabecera.Columns.Add(ccdesde11)
        dtCabecera.Columns.Add(cchasta9)
        dtCabecera.Columns.Add(cchasta10)
        dtCabecera.Columns.Add(cchasta11)
        dtCabecera.Columns.Add(ccdesde5)
        dtCabecera.Columns.Add(ccdesde6)
        dtCabecera.Columns.Add(ccdesde7)
        dtCabecera.Columns.Add(cchasta5)
        dtCabecera.Columns.Add(cchasta6)
        dtCabecera.Columns.Add(cchasta7)
        dtCabecera.Columns.Add(ccbloqueo)
    End Sub
    Private Sub MakeDataSetCabecera()
    End Sub
    ''' <summary>
    ''' Shows the line number, the product numbers, the rubro, familia and linea descriptions, and
    ''' the blocked flag, in a read-only grid. Each of the eight range columns is the form width
    ''' minus 800: a form 1000 px wide gives 200 px per column.
    ''' </summary>
    Private Sub MakeDataStyleCabecera()
        Dim TableStyleCompras As New DataGridTableStyle
        TableStyleCompras.MappingName = "cabInventario"
        TableStyleCompras.AlternatingBackColor = Color.LightGray
        Dim ColumnNumero As New DataGridTextBoxColumn
        ColumnNumero.MappingName = "LIN"
        ColumnNumero.HeaderText = "Nº"
        ColumnNumero.Width = 50
        TableStyleCompras.GridColumnStyles.Add(ColumnNumero)
        ColumnNumero = New DataGridTextBoxColumn
        ColumnNumero.MappingName = "NUMPRODUCTODESDE"
        ColumnNumero.HeaderText = "Producto desde"
        ColumnNumero.Width = Me.Width - 800
        TableStyleCompras.GridColumnStyles.Add(ColumnNumero)
        ColumnNumero = New DataGridTextBoxColumn
        ColumnNumero.MappingName = "NUMPRODUCTOHASTA"
        ColumnNumero.HeaderText = "Producto hasta"
        ColumnNumero.Width = Me.Width - 800
        TableStyleCompras.GridColumnStyles.Add(ColumnNumero)
        ColumnNumero = New DataGridTextBoxColumn
        ColumnNumero.MappingName = "DESRUBRODESDE"
        ColumnNumero.HeaderText = "Rubro desde"
        ColumnNumero.Width = Me.Width - 800
        TableStyleCompras.GridColumnStyles.Add(ColumnNumero)
        ColumnNumero = New DataGridTextBoxColumn
        ColumnNumero.MappingName = "DESRUBROHASTA"
        ColumnNumero.HeaderText = "Rubro hasta"
        ColumnNumero.Width = Me.Width - 800
        TableStyleCompras.GridColumnStyles.Add(ColumnNumero)
        ColumnNumero = New DataGridTextBoxColumn
        ColumnNumero.MappingName = "DESFAMILIADESDE"
        ColumnNumero.HeaderText = "Familia desde"
        ColumnNumero.Width = Me.Width - 800
        TableStyleCompras.GridColumnStyles.Add(ColumnNumero)
        ColumnNumero = New DataGridTextBoxColumn
        ColumnNumero.MappingName = "DESFAMILIAHASTA"
        ColumnNumero.HeaderText = "Familia hasta"
        ColumnNumero.Width = Me.Width - 800
        TableStyleCompras.GridColumnStyles.Add(ColumnNumero)
        ColumnNumero = New DataGridTextBoxColumn
        ColumnNumero.MappingName = "DESLINEADESDE"
        ColumnNumero.HeaderText = "Linea desde"
        ColumnNumero.Width = Me.Width - 800
        TableStyleCompras.GridColumnStyles.Add(ColumnNumero)
        ColumnNumero = New DataGridTextBoxColumn
        ColumnNumero.MappingName = "DESLINEAHASTA"
        ColumnNumero.HeaderText = "Linea hasta"
        ColumnNumero.Width = Me.Width - 800
        TableStyleCompras.GridColumnStyles.Add(ColumnNumero)

        ColumnNumero = New DataGridTextBoxColumn
        ColumnNumero.MappingName = "BLOQUEADO"
        ColumnNumero.HeaderText = "Bloqueado"
        ColumnNumero.Width = 71
        ColumnNumero.Alignment = HorizontalAlignment.Left
        TableStyleCompras.GridColumnStyles.Add(ColumnNumero)

        TableStyleCompras.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        ' Any previous style is cleared first, so calling this again does not add a second style
        ' with the same MappingName.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(TableStyleCompras)
    End Sub
    ''' <summary>
    ''' Creates new empty tables named CODIGO, DESCRIPCION and PRODUCTO. Any references held to the
    ''' old tables stop seeing the form's data.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDatos = New DataTable("PRODUCTO")
    End Sub


    ''' <summary>
    ''' Resets only the product, rubro, linea and familia range fields. Tags go back to 0, the value
    ''' the validation code treats as "no code chosen".
    ''' </summary>
    Private Sub LimpiarCargarDetalle()
        txtDesdeLinea.Text = ""
        txtDesdeLinea.Tag = 0
        txtHastaLinea.Text = ""
        txtHastaLinea.Tag = 0
        HasLinea.Text = ""
        DesLinea.Text = ""
        txtDesdeFamilia.Text = ""
        txtDesdeFamilia.Tag = 0
        txtHastaFamilia.Text = ""
        txtHastaFamilia.Tag = 0
        HasFamilia.Text = ""
        DesFamilia.Text = ""
        txtDesdeRubro.Text = ""
        txtDesdeRubro.Tag = 0
        txtHastaRubro.Text = ""
        txtHastaRubro.Tag = 0
        HasRubro.Text = ""
        DesRubro.Text = ""
        txtProdDesde.Text = ""
        txtProdHasta.Text = ""
        txtProdDesde.Tag = 0
        txtProdHasta.Tag = 0
        ProdDesde.Text = ""
        ProdHasta.Text = ""
    End Sub
    ''' <summary>
    ''' Does everything LimpiarCargarDetalle does, and also clears the opening dates and the
    ''' controller. Branch and opening are left as they are.
    ''' </summary>
    Private Sub Limpiar()
        txtDesdeLinea.Text = ""
        txtDesdeLinea.Tag = 0
        txtHastaLinea.Text = ""
        txtHastaLinea.Tag = 0
        HasLinea.Text = ""
        DesLinea.Text = ""
        txtDesdeFamilia.Text = ""
        txtDesdeFamilia.Tag = 0
        txtHastaFamilia.Text = ""
        txtHastaFamilia.Tag = 0
        HasFamilia.Text = ""
        DesFamilia.Text = ""
        txtDesdeRubro.Text = ""
        txtDesdeRubro.Tag = 0
        txtHastaRubro.Text = ""
        txtHastaRubro.Tag = 0
        HasRubro.Text = ""
        DesRubro.Text = ""
        txtProdDesde.Text = ""
        txtProdHasta.Text = ""
        txtProdDesde.Tag = 0
        txtProdHasta.Tag = 0
        ProdDesde.Text = ""
        ProdHasta.Text = ""
        txtFecApertura.Text = ""
        txtFecCierre.Text = ""
        txtControlador.Text = ""
        txtControlador.Tag = 0
        lblDesControlador.Text = ""
    End Sub
    ''' <summary>
    ''' Puts the form into edit mode: only Grabar and Cancelar stay usable, search and record
    ''' navigation are locked, and the Volcar and Borrar1 controls are shown.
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
        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Enabled = True
        Borrar1.Visible = True
    End Sub
    ''' <summary>
    ''' Same as DeshabilitarBotones, but also enables CargarGrilla, which is used when a new record
    ''' is being entered.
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
        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Enabled = True
        Borrar1.Visible = True
    End Sub


    ''' <summary>
    ''' The up and down arrows move through the header fields in a fixed chain: cmdCancelar,
    ''' txtSucursal, txtProdDesde, txtProdHasta, txtDesdeFamilia. Setting Handled stops the default
    ''' arrow behaviour of the text box.
    ''' </summary>
    Private Sub txtSucursal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                cmdCancelar.Focus()
                e.Handled = True
            Case Keys.Down
                txtProdDesde.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Any character missing from StringCadena is turned into 0 and dropped by setting Handled.
    ''' Enter moves on to the product field.
    ''' </summary>
    Private Sub txtSucursal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                txtProdDesde.Focus()
            End If
        End If
        ' The asterisk check runs after the filter, so '*' opens the branch search only when
        ' StringCadena contains it; otherwise it has already been reset to 0.
        If KeyAscii = 42 Then  ''busqueda
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of 0 from Buscar_Tabla means the search ended with no choice, so the current
            ' branch is kept.
            If Campo_clave_tablas <> 0 Then
                txtSucursal.Tag = Campo_clave_tablas
                txtSucursal.Text = Campo_numero_tablas
                DesSucursal.Text = Campo_descripcion_tablas
            End If
            ' Resetting to 0 keeps the '*' itself from being typed into the box.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtSucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If txtSucursal.Text <> "" Then
            ' Single quotes are doubled so the branch number is sent as one SQL string literal. A
            ' count of zero means the number does not exist.
            If Integer.Parse(funcion.ExecuteScalar("SELECT COUNT(*) FROM SUCURSAL WHERE NUMSUCURSAL = '" & txtSucursal.Text.Replace("'", "''") & "'")) <= 0 Then
                Mensaje("La sucursal no existe, verifique!", Nothing)
                txtSucursal.Focus()
            Else
                ' descripcion_rango gets the description for the branch number; its return value
                ' is shown through Mensaje.
                Mensaje(funcion.descripcion_rango(txtSucursal, DesSucursal, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
            End If
        Else
            ' An empty branch is rejected and focus goes back, so the user cannot leave the field
            ' blank.
            Mensaje("El campo de sucursal no puede quedar vacio", Nothing)
            txtSucursal.Focus()
        End If
    End Sub

    Private Sub txtProdDesde_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                txtSucursal.Focus()
                e.Handled = True
            Case Keys.Down
                txtProdHasta.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Same key filter as the branch field. Enter moves on to txtProdHasta, and '*' opens a product
    ''' search on barcode whose result fills the Tag, the Text and the description label.
    ''' </summary>
    Private Sub txtProdDesde_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                txtProdHasta.Focus()
            End If
        End If
        If KeyAscii = 42 Then  ''busqueda
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                txtProdDesde.Tag = Campo_clave_tablas
                txtProdDesde.Text = Campo_numero_tablas
                ProdDesde.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtProdDesde_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' A non-zero Length converts to True, so this branch runs for any typed text.
            If txtProdDesde.Text.Length Then
                ' The typed barcode is looked up among active products only; PRODUCTOACTIVO = 1 is
                ' appended to the company filter. No match leaves the Tag at 0.
                txtProdDesde.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", txtProdDesde.Text, EmpCodigo & " AND PRODUCTOACTIVO = 1", True)
                ProdDesde.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", txtProdDesde.Tag, EmpCodigo, True)
                ' Example: a barcode for an inactive product gives Tag 0, so the user is warned
                ' and the text and description are cleared while focus stays here.
                If txtProdDesde.Tag = 0 Then
                    Mensaje("El producto ingresado no es valido, favor verifique", WinPopup1)
                    txtProdDesde.Focus()
                    txtProdDesde.Text = ""
                    ProdDesde.Text = ""
                End If
            Else
                ' An empty field means no lower product bound, stored as Tag 0.
                txtProdDesde.Text = ""
                txtProdDesde.Tag = 0
                ProdDesde.Text = ""
            End If
        Catch ex As Exception
            ' Any failure in the lookups is shown in full to the user instead of being rethrown.
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Continues the arrow-key chain: up goes back to txtProdDesde and down moves on to
    ''' txtDesdeFamilia.
    ''' </summary>
    Private Sub txtProdHasta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                txtProdDesde.Focus()
                e.Handled = True
            Case Keys.Down
                txtDesdeFamilia.Focus()
                e.Handled = True
        End Select
    End Sub

End Class
End Namespace
