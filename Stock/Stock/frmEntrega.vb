' Records the warehouse delivery of the products on one sale. The user picks a voucher type and
' sale number, and TraerDetalleFactura loads that sale's lines into ds and its saved differences
' into dtItems. Each product typed or scanned then updates CANT_ENTREGADA on the invoice line with
' the same barcode, and MakeDataSetItems records any mismatch in dtItems. A product that is not on
' the invoice can be mapped to an invoice product through PanelReemplazo, or dropped. Grabar sends
' ds.Tables(0) and dtItems to sentControlador, inserting or modifying depending on whether
' VENTASENTREGA already holds rows for the sale. Codes travel in control Tag values, where 0 means
' none, and lookup choices arrive in Campo_clave_tablas, Campo_numero_tablas and
' Campo_descripcion_tablas, read right after each Buscar_Tabla_Ultimo call.
Imports System.IO

Namespace Stock
Partial Public Class frmEntrega

#Region "Declaraciones"
    ''' <summary>
    ''' Only builds the designer controls; the starting state of the screen is set later by the Load
    ''' handler.
    ''' </summary>
    Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Source of a sale's invoice lines (DsRecorrerFactura) and of its previously saved differences
    ''' (DsRecorrerErrores), both keyed by the sale code held in txtNroComprobante.Tag.
    ''' </summary>
    Public sentEntrega As New SentEntregaMercaderiaManualDE.EntregaMercaderiaManualDE()
    ''' <summary>
    ''' Differences table bound to Dg_Items_Errores. MakeTableItems creates it empty,
    ''' TraerDetalleFactura replaces it with the table from DsRecorrerErrores, and Grabar passes it
    ''' to InsertarEntrega, so its column names are shared with that call.
    ''' </summary>
    Public dtItems As DataTable
    ''' <summary>
    ''' Writes, updates and deletes the delivery records; Grabar and Eliminar go through it.
    ''' </summary>
    Public sentControlador As New SentControlador.SentControlador()
    ''' <summary>
    ''' Barcode of the last product matched in AgregarProducto. Once it is non-empty, Ctrl in
    ''' txtNumProducto_KeyDown opens txtCantidad for a typed amount.
    ''' </summary>
    Dim _codigoBarra As String = ""
    Dim dr As SqlClient.SqlDataReader
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Holds the invoice lines of the loaded sale. Tables(0) is bound to dgProductos, so edits made
    ''' here show in the grid at once. AgregarProducto, CorrigeCantidad and Grabar read its
    ''' CODIGOBARRA, CANTIDAD, CANT_ENTREGADA and ENTREGADO columns, and MakeDataSetItems filters a
    ''' copy of it on CODPRODUCTO.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' Delivered count of the last matched line before the current add, saved by AgregarProducto
    ''' and handed to MakeDataSetItems2 and MakeDataSetItems3 by the replacement panel buttons.
    ''' </summary>
    Private bandera As Integer
    Private limpiar As Integer
    'declarar al principio
    Private MemoryFile As MemoryStream
    ''' <summary>
    ''' Image.FromStream needs its stream to stay open while the image is in use, and keeping the
    ''' bytes and MemoryFile in fields keeps that stream reachable after CARGARIMAGEN returns.
    ''' </summary>
    Private datos() As Byte

#End Region 'Fin Delcaraciones

#Region "Form"
    ''' <summary>
    ''' Clears the form and locks the header and detail, then Nuevo opens the header again and
    ''' builds an empty dtItems. Until a sale is validated, only the voucher fields accept input.
    ''' </summary>
    Private Sub frmEntrega_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LimpiarControles()
        HabilitarBotones(True)
        HabilitarCabecera(False)
        HabilitarDetalle(False)
        PanelReemplazo.Visible = False
        Nuevo()
        txtNroComprobante.Focus()
        ' The F3 hint label follows the visibility of the Delete button, so it is hidden whenever
        ' that button is hidden.
        If btnEliminar.Visible = False Then lblF3.Visible = False
        txtNroComprobante.Focus()
    End Sub
#End Region 'Fin Form

#Region "Metodos"
    ''' <summary>
    ''' Resets every input to its empty state and sets each Tag back to 0, which the rest of the
    ''' form reads as no selection. Both grids are unbound, but ds and dtItems keep their contents
    ''' until something rebuilds them.
    ''' </summary>
    Sub LimpiarControles()
        lblFecha.Text = ""
        txtTipoComprobante.Text = ""
        txtTipoComprobante.Tag = 0
        lblTipoComprobante.Text = ""
        txtNroComprobante.Text = ""
        txtNroComprobante.Tag = 0
        txtCodCorrecto.Text = ""
        txtCodCorrecto.Tag = 0
        lblComprobante.Text = ""
        txtCodCorrecto.Text = ""
        txtCodCorrecto.Tag = 0
        txt_Preparador.Text = ""
        txt_Preparador.Tag = 0
        lblPreparador.Text = ""
        lblProducto.Text = ""
        txtCantidad.Text = 0
        txtNumProducto.Text = ""
        lblDesProducto.Text = ""
        dgProductos.DataSource = Nothing
        Dg_Items_Errores.DataSource = Nothing
        PictureBox1.Image = Nothing
    End Sub

    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        Nuevo()
    End Sub

    ''' <summary>
    ''' Has no body, so the calls to it in Load, Nuevo, Modificar and Cancelar change nothing on
    ''' screen.
    ''' </summary>
    Sub HabilitarBotones(ByVal estado As Boolean)
    End Sub

    ''' <summary>
    ''' Starts a fresh entry: clears the inputs, stamps the current date and time, opens the voucher
    ''' fields and creates an empty dtItems. Bulto is reset to 0, a value Grabar refuses, so the
    ''' user has to enter it before saving.
    ''' </summary>
    Sub Nuevo()
        HabilitarBotones(False)
        LimpiarControles()
        lblFecha.Text = Date.Now
        HabilitarCabecera(True)
        txtNroComprobante.Tag = 0
        txtTipoComprobante.Focus()
        txt_Bulto.Text = 0
        MakeTableItems()
    End Sub
    ''' <summary>
    ''' Defines the schema of the differences table. The table name dtErrores has to match the
    ''' MappingName set in MakeStyleItems, or the DataGrid falls back to showing every column
    ''' unstyled.
    ''' </summary>
    Private Sub MakeTableItems()
        Dim col0, col1, col2, col3, col4, col5, col6, col7, col8 As DataColumn

        dtItems = New DataTable("dtErrores")

        ' CODPRODUCTO is the key every later step searches on; it is kept in the table but left
        ' out of the grid style, so the user never sees it.
        col0 = New DataColumn("CODPRODUCTO", System.Type.GetType("System.Int64"))
        col1 = New DataColumn("CODIGOORIGINAL", System.Type.GetType("System.String"))
        col2 = New DataColumn("CODIGOBARRA", System.Type.GetType("System.String"))
        col3 = New DataColumn("DESPRODUCTO", System.Type.GetType("System.String"))
        col4 = New DataColumn("CODIGOFACTURA", System.Type.GetType("System.String"))
        col5 = New DataColumn("DESPRODUCTOFAC", System.Type.GetType("System.String"))
        col6 = New DataColumn("CODPRODUCTOFAC", System.Type.GetType("System.String"))
        col7 = New DataColumn("CANTIDAD", System.Type.GetType("System.Decimal"))
        ' ENFACTURA is Boolean, so the 1 and 0 written by MakeDataSetItems are converted to True
        ' and False when stored.
        col8 = New DataColumn("ENFACTURA", System.Type.GetType("System.Boolean"))

        dtItems.Columns.Add(col0)
        dtItems.Columns.Add(col1)
        dtItems.Columns.Add(col2)
        dtItems.Columns.Add(col3)
        dtItems.Columns.Add(col4)
        dtItems.Columns.Add(col5)
        dtItems.Columns.Add(col6)
        dtItems.Columns.Add(col7)
        dtItems.Columns.Add(col8)
    End Sub
    ''' <summary>
    ''' Grid style for the differences table. Only the columns listed here are shown, in this order.
    ''' TableStyles is cleared first because the DataGrid refuses a second style with the same
    ''' mapping name, and this method runs every time a sale loads.
    ''' </summary>
    Private Sub MakeStyleItems()
        Dim dgt As DataGridTableStyle = New DataGridTableStyle
        Dim dgtb0, dgtb1, dgtb2, dgtb3, dgtb4, dgtb5, dgtb6 As DataGridTextBoxColumn
        Dim dcbb8 As DataGridBoolColumn
        dgt.MappingName = "dtErrores"
        '----------------------------------------------------------------------------------------------------
        dgtb0 = New DataGridTextBoxColumn()
        dgtb0.MappingName = "CODIGOBARRA"
        dgtb0.HeaderText = "Código"
        dgtb0.Width = 145
        dgt.GridColumnStyles.Add(dgtb0)
        '----------------------------------------------------------------------------------------------------
        dgtb1 = New DataGridTextBoxColumn()
        dgtb1.MappingName = "CODIGOORIGINAL"
        dgtb1.HeaderText = "Código de Barra"
        dgtb1.Width = 145
        dgt.GridColumnStyles.Add(dgtb1)
        '----------------------------------------------------------------------------------------------------
        dgtb2 = New DataGridTextBoxColumn()
        dgtb2.MappingName = "DESPRODUCTO"
        dgtb2.HeaderText = "Producto"
        dgtb2.Width = 145
        dgt.GridColumnStyles.Add(dgtb2)
        '----------------------------------------------------------------------------------------------------
        dgtb3 = New DataGridTextBoxColumn()
        dgtb3.MappingName = "CANTIDAD"
        dgtb3.HeaderText = "Cantidad"
        dgtb3.Alignment = HorizontalAlignment.Center
        dgtb3.Width = 60
        dgt.GridColumnStyles.Add(dgtb3)
        '----------------------------------------------------------------------------------------------------
        dgtb4 = New DataGridTextBoxColumn()
        dgtb4.MappingName = "CODIGOFACTURA"
        dgtb4.HeaderText = "Código de Barra - Fac"
        dgtb4.Width = 145
        dgt.GridColumnStyles.Add(dgtb4)
        '----------------------------------------------------------------------------------------------------
        dgtb5 = New DataGridTextBoxColumn()
        dgtb5.MappingName = "DESPRODUCTOFAC"
        dgtb5.HeaderText = "Producto FACTURA"
        dgtb5.Width = 145
        dgt.GridColumnStyles.Add(dgtb5)

        '----------------------------------------------------------------------------------------------------
        dgtb6 = New DataGridTextBoxColumn()
        dgtb6.MappingName = "CODPRODUCTOFAC"
        dgtb6.HeaderText = "Codigo Producto Factura"
        dgtb6.Width = 145
        dgt.GridColumnStyles.Add(dgtb6)

        '----------------------------------------------------------------------------------------------------
        dcbb8 = New DataGridBoolColumn()
        dcbb8.MappingName = "ENFACTURA"
        dcbb8.HeaderText = "En Fac."
        ' Maps 0 and 1 to the unchecked and checked states of the "En Fac." column.
        dcbb8.FalseValue = 0
        dcbb8.TrueValue = 1
        dcbb8.Alignment = HorizontalAlignment.Center
        dcbb8.Width = 50
        dgt.GridColumnStyles.Add(dcbb8)
        '----------------------------------------------------------------------------------------------------

        Dg_Items_Errores.TableStyles.Clear()
        Dg_Items_Errores.TableStyles.Add(dgt)
        Dg_Items_Errores.CaptionText = "Diferencias"
    End Sub

    Private Sub txtTipoComprobante_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTipoComprobante.TextChanged

    End Sub

    ''' <summary>
    ''' An empty type only warns and takes focus back. Otherwise the code is upper-cased and looked
    ''' up, and its CODCOMPROBANTE goes into the Tag, where 0 is treated as an unknown type. The
    ''' sale lookup later filters on this Tag, so the type has to be resolved before the number is.
    ''' </summary>
    Private Sub txtTipoComprobante_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTipoComprobante.Validated

        If txtTipoComprobante.Text.Trim.Length = 0 Then
            Mensaje("Debe ingresar el Tipo de Comprobante", WinPopup1)
            txtTipoComprobante.Focus()
        Else
            txtTipoComprobante.Text = txtTipoComprobante.Text.ToUpper
            lblTipoComprobante.Text = ""
            txtTipoComprobante.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", txtTipoComprobante.Text, EmpCodigo, True)
            If txtTipoComprobante.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!", WinPopup1)
                txtTipoComprobante.Focus()
            Else
                lblTipoComprobante.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", txtTipoComprobante.Text, EmpCodigo, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to the sale number. The asterisk opens the voucher type lookup, and a
    ''' non-zero key fills the Tag, the code and the description; marking the key as handled keeps
    ''' the asterisk out of the text.
    ''' </summary>
    Private Sub txtTipoComprobante_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipoComprobante.KeyPress
        Dim intKeyAscii As Short
        intKeyAscii = Asc(e.KeyChar)
        If intKeyAscii = System.Windows.Forms.Keys.Enter Then txtNroComprobante.Focus()
        If intKeyAscii = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                txtTipoComprobante.Tag = Campo_clave_tablas
                txtTipoComprobante.Text = Campo_numero_tablas
                lblTipoComprobante.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        ' A character with code 0 is discarded instead of reaching the text box.
        If intKeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' F1 to F4 trigger New, Save, Delete and Search through PerformClick, and Escape closes the
    ''' form. The same block is repeated in the KeyDown handlers of the other controls so these
    ''' shortcuts work wherever focus is.
    ''' </summary>
    Private Sub txtTipoComprobante_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTipoComprobante.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
            Case Keys.Down : txtNroComprobante.Focus()
        End Select
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then btnNuevo.PerformClick()
        If e.KeyCode = System.Windows.Forms.Keys.F2 Then btnGuardar.PerformClick()
        If e.KeyCode = System.Windows.Forms.Keys.F3 Then btnEliminar.PerformClick()
        If e.KeyCode = System.Windows.Forms.Keys.F4 Then btnBuscar.PerformClick()
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub txtNroComprobante_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNroComprobante.TextChanged

    End Sub

    ''' <summary>
    ''' Enter runs the sale lookup directly instead of waiting for focus to leave, so the lines are
    ''' loaded before focus moves on to the preparer.
    ''' </summary>
    Private Sub txtNroComprobante_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNroComprobante.KeyPress
        Dim intKeyAscii As Short
        intKeyAscii = Asc(e.KeyChar)
        If intKeyAscii = System.Windows.Forms.Keys.Enter Then
            txtNroComprobante_Validated(Nothing, Nothing)
            txt_Preparador.Focus()
        End If
        If intKeyAscii = 42 Then
            ' Lists the sales of the typed voucher type with date and customer name. Single quotes
            ' in the type are doubled so the text stays inside the SQL literal. The condition text
            ' ends in an open CODEMPRESA comparison, the same form every lookup in this form uses.
            Buscar_Tabla_Ultimo("VENTAS V, TIPOCOMPROBANTE T, CLIENTES C ", " CONVERT(VARCHAR(10),V.FECHAVENTA,103) + '          ' + rtrim(c.apellido) + ' ' + rtrim(c.nombre) ", "V.CODVENTA", "V.NUMVENTA", "Buscar Venta", "T.NUMTIPOCOMPRO = '" & txtTipoComprobante.Text.Trim.Replace("'", "''") & "' and V.CODCOMPROBANTE = T.CODCOMPROBANTE AND V.CODCLIENTE = C.CODCLIENTE AND V.CODEMPRESA =", "", "", "T.DESCOMPROBANTE", "COMPROBANTE", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                txtNroComprobante.Tag = Campo_clave_tablas
                txtNroComprobante.Text = Campo_numero_tablas
                lblComprobante.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If intKeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' An empty number just clears the Tag. Otherwise two scalar queries fetch the sale code and a
    ''' label made of the sale date plus the customer's surname and name, both filtered by company
    ''' and by the voucher type in txtTipoComprobante.Tag. A non-zero code locks the header, opens
    ''' the detail and loads the lines.
    ''' </summary>
    Private Sub txtNroComprobante_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNroComprobante.Validated
        If txtNroComprobante.Text.Trim.Length = 0 Then
            txtNroComprobante.Tag = 0
        Else
            txtNroComprobante.Tag = sentFuncion.ExecuteScalar("SELECT V.CODVENTA AS CODIGO FROM VENTAS V WHERE NUMVENTA = '" & txtNroComprobante.Text.Trim.Replace("'", "''") & "' AND   v.CODEMPRESA = " & EmpCodigo & " AND V.CODCOMPROBANTE = " & txtTipoComprobante.Tag & "")
            lblComprobante.Text = sentFuncion.ExecuteScalar("SELECT RTRIM( CONVERT(VARCHAR(10),V.FECHAVENTA,103) + '          ' + rtrim(c.apellido) + ' ' + rtrim(c.nombre) ) AS DESCRIPCION FROM VENTAS V, CLIENTES C WHERE v.CODCLIENTE = c.CODCLIENTE AND NUMVENTA = '" & txtNroComprobante.Text.Trim.Replace("'", "''") & "' AND v.CODEMPRESA= " & EmpCodigo & " AND V.CODCOMPROBANTE = " & txtTipoComprobante.Tag & " ")
            ' Val turns the Tag into a number, and VB converts the string "0" to a number for the
            ' comparison, so any non-zero sale code passes.
            If Val(txtNroComprobante.Tag) <> "0" Then
                HabilitarCabecera(False)
                HabilitarDetalle(True)
                'Detalles
                TraerDetalleFactura()
                txtNumProducto.Focus()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Enables or disables the voucher type and number together, so the sale cannot be changed
    ''' while its lines are being worked on.
    ''' </summary>
    Sub HabilitarCabecera(ByVal estado As Boolean)
        txtTipoComprobante.Enabled = estado
        txtNroComprobante.Enabled = estado
    End Sub

    ''' <summary>
    ''' Only the product code box and the Add button are toggled here; the preparer and bulto are
    ''' enabled separately in TraerDetalleFactura.
    ''' </summary>
    Sub HabilitarDetalle(ByVal estado As Boolean)
        txtNumProducto.Enabled = estado
        btnAgregar.Enabled = estado
    End Sub
    ''' <summary>
    ''' Grid style for dgProductos. It applies only if ds.Tables(0) is named Table. It shows
    ''' PRODUCTO, not DESPRODUCTO, and the checkbox column reads ENTREGADO as 0 and 1.
    ''' </summary>
    Sub MakeStyle()
        Dim dgt As DataGridTableStyle = New DataGridTableStyle
        Dim dgtb0, dgtb1, dgtb2, dgtb3, dgtb4 As DataGridTextBoxColumn
        Dim dtcb5 As DataGridBoolColumn
        dgt.MappingName = "Table"
        '----------------------------------------------------------------------------------------------------
        dgtb0 = New DataGridTextBoxColumn()
        dgtb0.MappingName = "CODIGOBARRA"
        dgtb0.HeaderText = "Código"
        dgtb0.Width = 250
        dgt.GridColumnStyles.Add(dgtb0)
        '----------------------------------------------------------------------------------------------------
        dgtb1 = New DataGridTextBoxColumn()
        dgtb1.MappingName = "CODIGOORIGINAL"
        dgtb1.HeaderText = "Codigo de Barra"
        dgtb1.Width = 250
        dgt.GridColumnStyles.Add(dgtb1)
        '----------------------------------------------------------------------------------------------------
        dgtb2 = New DataGridTextBoxColumn()
        dgtb2.MappingName = "PRODUCTO"
        dgtb2.HeaderText = "Producto"
        dgtb2.Width = 250
        dgt.GridColumnStyles.Add(dgtb2)
        '----------------------------------------------------------------------------------------------------
        dgtb3 = New DataGridTextBoxColumn()
        dgtb3.MappingName = "CANTIDAD"
        dgtb3.HeaderText = "Cantidad"
        dgtb3.Width = 60
        dgt.GridColumnStyles.Add(dgtb3)
        '---------------------------------------------------------
        dtcb5 = New DataGridBoolColumn
        dtcb5.MappingName = "ENTREGADO"
        dtcb5.HeaderText = "Entregado"
        dtcb5.FalseValue = 0
        dtcb5.TrueValue = 1
        dtcb5.Width = 80
        dgt.GridColumnStyles.Add(dtcb5)
        '----------------------------------------------------------------------------------------------------
        dgtb4 = New DataGridTextBoxColumn()
        dgtb4.MappingName = "CANT_ENTREGADA"
        dgtb4.HeaderText = "Cant. Entregada"
        dgtb4.Width = 100
        dgt.GridColumnStyles.Add(dgtb4)
        '------------------------------------------------------------------------------------------------------------------
        dgProductos.TableStyles.Clear()
        dgProductos.TableStyles.Add(dgt)
        dgProductos.CaptionText = "Productos"
    End Sub
    ''' <summary>
    ''' Loads everything about the sale in txtNroComprobante.Tag: invoice lines into ds and
    ''' dgProductos, saved differences into dtItems (replacing the empty table just built), and
    ''' bulto, delivered flag and preparer from VENTAS. Any exception is shown as a popup and skips
    ''' the steps after it.
    ''' </summary>
    Sub TraerDetalleFactura()
        MakeTableItems()
        MakeStyleItems()
        MakeStyle()
        Try
            ds = sentEntrega.DsRecorrerFactura(txtNroComprobante.Tag)
            dgProductos.DataSource = ds.Tables(0)
            dtItems = sentEntrega.DsRecorrerErrores(txtNroComprobante.Tag)
            Dg_Items_Errores.DataSource = dtItems
            ' ISNULL(...,0) makes a missing bulto read as 0 and an unset delivered flag convert to
            ' False.
            txt_Bulto.Text = sentFuncion.Validar_Tabla("ISNULL(BULTO,0)", "VENTAS", "CODVENTA", txtNroComprobante.Tag, EmpCodigo, True)
            Dim Entregado As Boolean = sentFuncion.Validar_Tabla("ISNULL(DEPOSITO_ENTREGADO,0)", "VENTAS", "CODVENTA", txtNroComprobante.Tag, EmpCodigo, True)
            ' A sale already marked DEPOSITO_ENTREGADO is read-only here: product entry, preparer
            ' and bulto stay disabled, and only saving, printing or deleting remain.
            If Entregado = False Then
                HabilitarDetalle(True)
                txt_Preparador.Enabled = True
                txt_Bulto.Enabled = True
            Else
                HabilitarDetalle(False)
                txt_Preparador.Enabled = False
                txt_Bulto.Enabled = False
            End If

            ' Printing needs a saved delivery, which shows up as at least one VENTASENTREGA row
            ' for the sale.
            If RegistroGrabado(txtNroComprobante.Tag) > 0 Then
                Btn_Imprimir.Enabled = True
            Else
                Btn_Imprimir.Enabled = False
            End If

            ' A preparer code of 0 means none is stored; the label and text then keep the empty
            ' values set by LimpiarControles.
            txt_Preparador.Tag = sentFuncion.Validar_Tabla("ISNULL(CODPREPARADOR,0)", "VENTAS", "CODVENTA", txtNroComprobante.Tag, EmpCodigo, True)
            If txt_Preparador.Tag <> 0 Then
                lblPreparador.Text = sentFuncion.Descripcion_Tabla("ISNULL(DESPREPARADOR,'')", "PREPARADOR", "CODPREPARADOR", txt_Preparador.Tag, EmpCodigo, True)
                txt_Preparador.Text = sentFuncion.Descripcion_Tabla("ISNULL(numPREPARADOR,'')", "PREPARADOR", "CODPREPARADOR", txt_Preparador.Tag, EmpCodigo, True)
            End If
            MakeStyleItems()
            MakeStyle()
        Catch ex As Exception
            Dim mensajeError As String = ex.ToString
            Mensaje(ex.Message, WinPopup1)
        End Try

    End Sub

    ''' <summary>
    ''' Up returns to the voucher type, and the function keys act as in the other handlers.
    ''' </summary>
    Private Sub txtNroComprobante_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNroComprobante.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : txtTipoComprobante.Focus()
            Case Keys.Down
        End Select
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then btnNuevo.PerformClick()
        If e.KeyCode = System.Windows.Forms.Keys.F2 Then btnGuardar.PerformClick()
        If e.KeyCode = System.Windows.Forms.Keys.F3 Then btnEliminar.PerformClick()
        If e.KeyCode = System.Windows.Forms.Keys.F4 Then btnBuscar.PerformClick()
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub


    ''' <summary>
    ''' Reads the IMAGEN bytes of the product in txtNumProducto.Tag and shows them in PictureBox1.
    ''' The raw value is parked in the PictureBox Tag before the cast to a byte array. Any failure
    ''' (no row, a null image, or bytes that are not an image) lands in the Catch and just leaves
    ''' the picture empty.
    ''' </summary>
    Sub CARGARIMAGEN()
        Try
            PictureBox1.Tag = sentFuncion.NoEsExecuteScalarPeroMeSSirve("SELECT IMAGEN FROM PRODUCTOS WHERE CODPRODUCTO =" & txtNumProducto.Tag).Rows(0).Item("IMAGEN")
            ' The old image is disposed before the new one is assigned so its GDI+ resources are
            ' freed.
            If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
            datos = DirectCast(PictureBox1.Tag, Byte())
            MemoryFile = New IO.MemoryStream(datos)
            PictureBox1.Image = Image.FromStream(MemoryFile)
        Catch ex As Exception
            PictureBox1.Image = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' An empty product code hands over to the barcode field's check, which sends focus to
    ''' txtCodCorrecto while that is blank. Otherwise the product is found by trimmed
    ''' CODIGOORIGINAL, and its CODIGOBARRA is copied into Txt_codigoBarra, the value
    ''' AgregarProducto matches invoice lines on.
    ''' </summary>
    Private Sub txtNumProducto_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumProducto.Validated
        If txtNumProducto.Text.Trim.Length = 0 Then
            Txt_codigoBarra_Validated(Nothing, Nothing)
        Else
            txtNumProducto.Text = txtNumProducto.Text.ToUpper
            lblDesProducto.Text = ""
            txtNumProducto.Tag = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "LTRIM(RTRIM(CODIGOORIGINAL))", txtNumProducto.Text.Trim, EmpCodigo, True)

            Txt_codigoBarra.Text = sentFuncion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", txtNumProducto.Tag, EmpCodigo, True)
            ' The image loads before the zero test, so an unknown code still runs CARGARIMAGEN
            ' with Tag 0.
            CARGARIMAGEN()
            If txtNumProducto.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!", WinPopup1)
                txtNumProducto.Focus()
            Else
                lblDesProducto.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "LTRIM(RTRIM(CODIGOORIGINAL))", txtNumProducto.Text.Trim, EmpCodigo, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A product code or a barcode is enough to add. With both empty, Enter on the button moves
    ''' focus to Save instead.
    ''' </summary>
    Private Sub btnAgregar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgregar.Click
        If txtNumProducto.Text.Trim.Length > 0 Or Txt_codigoBarra.Text.Trim.Length > 0 Then
            AgregarProducto()
            txtNumProducto.Focus()
        Else
            btnGuardar.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Applies txtCantidad to the invoice line whose CODIGOBARRA equals Txt_codigoBarra, then
    ''' records any mismatch through MakeDataSetItems. A positive quantity adds to CANT_ENTREGADA
    ''' and a negative one takes units back. When no line matches, the user may open PanelReemplazo
    ''' to map the product to an invoice product.
    ''' </summary>
    Sub AgregarProducto()
        Dim i As Integer
        Dim itemEncontrado As Boolean = False
        Dim errorReemplazado As Boolean = False
        Dim cantDepositada As Decimal

        '      Código nuevo para que entregue la cantidad faltante
        If Val(txtCantidad.Text) = 0 Then
            Mensaje("Ingrese Cantidad...", Nothing)
            txtCantidad.Focus()
            Exit Sub
        End If


        ' Lines are compared by barcode and the first match wins; every path through the match
        ' ends the loop.
        For i = 1 To ds.Tables(0).Rows.Count
            If ds.Tables(0).Rows(i - 1)("CODIGOBARRA") = Txt_codigoBarra.Text.Trim Then
                ' Delivered count before this add. It is passed to MakeDataSetItems and saved in
                ' bandera for the replacement panel.
                cantDepositada = ds.Tables(0).Rows(i - 1)("CANT_ENTREGADA")
                _codigoBarra = Txt_codigoBarra.Text.Trim
                itemEncontrado = True

                ' Over-delivery: with CANTIDAD 5 and CANT_ENTREGADA 4, adding 3 gives 7, which is
                ' more than 5. The line is capped at 5 and marked delivered, and the full quantity
                ' still goes on to MakeDataSetItems below.
                If ds.Tables(0).Rows(i - 1)("CANTIDAD") < ds.Tables(0).Rows(i - 1)("CANT_ENTREGADA") + Val(txtCantidad.Text) Then
                    Mensaje("Está ingresando mas productos que los facturados!", WinPopup1)
                    ds.Tables(0).Rows(i - 1)("CANT_ENTREGADA") = ds.Tables(0).Rows(i - 1)("CANTIDAD")
                    ds.Tables(0).Rows(i - 1)("ENTREGADO") = True
                Else
                    'Comprobar el resultado de la entrega
                    Dim Resultado As Decimal = ds.Tables(0).Rows(i - 1)("CANT_ENTREGADA") + Val(txtCantidad.Text)

                    ' A result below zero means more units were taken back than had been
                    ' delivered. DescontarCantidadProducto first tries to net the quantity off an
                    ' existing difference row. If that works, the loop ends without touching the
                    ' line and MakeDataSetItems is skipped; if not, the add is refused.
                    If Resultado < 0 Then
                        If DescontarCantidadProducto(txtNumProducto.Tag, CDec(Val(txtCantidad.Text))) Then
                            errorReemplazado = True
                            Exit For
                        Else
                            Mensaje("No puede ingresar una cantidad negativa")
                            txtCantidad.Focus()
                            Exit Sub
                        End If

                    End If
                    ' A result of exactly zero (say 2 delivered and -2 entered) also tries the
                    ' difference row first. If that fails, the code falls through and
                    ' CANT_ENTREGADA becomes 0.
                    If Resultado = 0 Then
                        If DescontarCantidadProducto(txtNumProducto.Tag, CDec(Val(txtCantidad.Text))) Then
                            errorReemplazado = True
                            Exit For
                        End If
                    End If
                    '      cuando la entrega se hace acumulada
                    ds.Tables(0).Rows(i - 1)("CANT_ENTREGADA") += Val(txtCantidad.Text)
                    ' ENTREGADO is True only when the delivered count equals the invoiced count
                    ' exactly, so a partial line is marked False again after every add.
                    If ds.Tables(0).Rows(i - 1)("CANTIDAD") = ds.Tables(0).Rows(i - 1)("CANT_ENTREGADA") Then
                        ds.Tables(0).Rows(i - 1)("ENTREGADO") = True
                    Else
                        ds.Tables(0).Rows(i - 1)("ENTREGADO") = False
                    End If
                End If

                Exit For
            End If
        Next
        bandera = cantDepositada
        ' Runs for unmatched products too, with a delivered count of 0, so the product is already
        ' in dtItems before the replacement question is asked.
        If Not errorReemplazado Then
            MakeDataSetItems(txtNumProducto.Tag, cantDepositada)
        End If

        ' Yes opens the replacement panel with an empty correct code. Its Aceptar button attaches
        ' an invoice product to the row MakeDataSetItems just wrote, and Button2 removes it. No
        ' leaves that row in place.
        If itemEncontrado = False Then
            Dim resultado As DialogResult = MessageBox.Show("Este producto no se encuentra en la factura,¿Desea reemplazarlo?", "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If resultado = DialogResult.Yes Then
                txtCodCorrecto.Text = ""
                txtCodCorrecto.Tag = 0
                PanelReemplazo.Visible = True
                txtCodCorrecto.Focus()
            Else
                Mensaje("No pasa nada")
                txtNumProducto.Focus()
                Exit Sub
            End If
        End If

        ' Inputs are cleared only after a match. On the replacement path they stay filled because
        ' Aceptar and Button2 still read txtNumProducto.Tag and txtCantidad.
        If itemEncontrado = True Then
            PictureBox1.Image = Nothing
            txtNumProducto.Tag = "0"
            txtNumProducto.Text = ""
            lblDesProducto.Text = ""
            txtCantidad.Text = "0"
            Txt_codigoBarra.SendToBack()
            Txt_codigoBarra.Text = ""
            Txt_codigoBarra.Visible = False
            txtNumProducto.BringToFront()
            txtNumProducto.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Nets a negative quantity against the dtItems row of codproducto, but only when that row's
    ''' quantity is positive. Example: a row of 3 with -3 is removed, and with -1 it becomes 2;
    ''' either way the result is True. No row, a non-positive row or any exception gives False.
    ''' </summary>
    Function DescontarCantidadProducto(ByVal codproducto As Long, ByVal cantidad As Decimal) As Boolean
        Try
            ' The filter is set on a copy, so the DefaultView of dtItems that the grid shows keeps
            ' its own filter.
            Dim dt As DataTable = dtItems.Copy()
            dt.DefaultView.RowFilter = ("CODPRODUCTO =" & codproducto)

            If dt.Rows.Count > 0 Then
                Dim cantidaddescontada As Decimal
                cantidaddescontada = CDec(dt.DefaultView(0)("CANTIDAD"))
                If cantidaddescontada > 0 Then
                    Dim i As Integer
                    For i = 0 To dtItems.Rows.Count - 1
                        If dtItems.Rows(i)("CODPRODUCTO") = codproducto Then
                            If dtItems.Rows(i)("CANTIDAD") + cantidad = 0 Then
                                dtItems.Rows.RemoveAt(i)
                                Return True
                            Else
                                dtItems.Rows(i)("CANTIDAD") = dtItems.Rows(i)("CANTIDAD") + cantidad
                            End If
                            Return True
                        End If
                    Next
                End If
            End If
        Catch
        End Try
        Return False
    End Function
    '-----------------------------------------
    Sub MakeDataSetItems(ByVal CodProducto As Long, ByVal cantidadEntregada As Decimal)
        ' Keeps dtItems in step after an add. dato holds the invoiced CANTIDADVENTA of the product
        ' on this sale, and 0 means it is not on the invoice. The quantities passed in and typed
        ' decide whether a row is created, recomputed or removed. Rows are first found through a
        ' RowFilter on CODPRODUCTO, and the filter is cleared before rebinding.
        Dim dato As String
        Dim drrow As DataRow
        Dim cantidadBackup As Decimal

        If Val(CodProducto) = 0 Then Exit Sub
        ' The key-column argument carries the whole condition and ends in ---, which SQL reads as
        ' the start of a line comment.
        dato = Val(sentFuncion.Descripcion_Tabla("CANTIDADVENTA", "VENTASDETALLE", "CODVENTA = " & txtNroComprobante.Tag & " AND CODPRODUCTO =" & CodProducto & " ---", "1", EmpCodigo, True))

        dtItems.DefaultView.RowFilter = "CODPRODUCTO =" & CodProducto

        ' On the invoice and not yet in dtItems: a new row with the typed quantity and ENFACTURA
        ' 1.
        If dato <> 0 Then
            If dtItems.DefaultView.Count = 0 Then
                drrow = dtItems.NewRow()
                drrow("CODPRODUCTO") = CodProducto
                drrow("CODIGOBARRA") = Txt_codigoBarra.Text.Trim
                drrow("CODIGOORIGINAL") = txtNumProducto.Text.Trim
                drrow("CODIGOFACTURA") = txtCodCorrecto.Text.Trim
                drrow("DESPRODUCTO") = lblDesProducto.Text.Trim
                drrow("CANTIDAD") = Val(txtCantidad.Text.Trim)
                drrow("ENFACTURA") = 1
                dtItems.Rows.Add(drrow)
            Else
                'acumular producto
                Dim dt As DataTable = ds.Tables(0).Copy()
                dt.DefaultView.RowFilter = ("CODPRODUCTO =" & CodProducto)

                Dim cantidadEntregadaReal As Decimal


                cantidadEntregadaReal = CDec(dt.DefaultView(0)("CANT_ENTREGADA"))
                Dim i As Integer
                For i = 0 To dtItems.Rows.Count - 1
                    If dtItems.Rows(i)("CODPRODUCTO") = CodProducto Then
                        If dtItems.Rows(i)("CANTIDAD") + Val(txtCantidad.Text) = 0 Then
                            dtItems.Rows.RemoveAt(i)
                            Exit For
                        End If

                        Dim cantidadBase As Decimal
                        cantidadBase = CDec(dato)
                        cantidadBackup = CDec(dtItems.Rows(i)("CANTIDAD"))
                        Dim cantidadEqvevas As Decimal = 0
                        If cantidadBackup < 0 Then
                            cantidadEqvevas = cantidadEntregada + Val(txtCantidad.Text) - cantidadBase
                        Else
                            cantidadEqvevas = cantidadBackup + cantidadEntregada + Val(txtCantidad.Text) - cantidadBase
                        End If

                        dtItems.Rows(i)("CANTIDAD") = cantidadEqvevas
                    End If
                Next
            End If
        Else

            ' Not on the invoice: the first add creates a row with ENFACTURA 0, and later adds
            ' accumulate the quantity until it reaches 0, when the row is removed.
            If dtItems.DefaultView.Count = 0 Then

                drrow = dtItems.NewRow()
                drrow("CODPRODUCTO") = CodProducto
                drrow("CODIGOBARRA") = Txt_codigoBarra.Text.Trim
                drrow("CODIGOORIGINAL") = txtNumProducto.Text.Trim
                drrow("DESPRODUCTO") = lblDesProducto.Text.Trim
                drrow("CODIGOFACTURA") = txtCodCorrecto.Text.Trim
                drrow("DESPRODUCTOFAC") = lblProducto.Text.Trim
                drrow("CANTIDAD") = Val(txtCantidad.Text.Trim)
                drrow("ENFACTURA") = 0 '0=NO,1=Si
                dtItems.Rows.Add(drrow)
            Else
                For i = 0 To dtItems.Rows.Count - 1
                    If dtItems.Rows(i)("CODPRODUCTO") = CodProducto Then
                        If dtItems.Rows(i)("CANTIDAD") + Val(txtCantidad.Text) = 0 Then
                            dtItems.Rows.RemoveAt(i)
                            Exit For
                        End If
                        dtItems.Rows(i)("CANTIDAD") = dtItems.Rows(i)("CANTIDAD") + Val(txtCantidad.Text)
                    End If
                Next

            End If
        End If
        ' Clearing the filter before rebinding shows every difference row again, not just the
        ' product just handled.
        dtItems.DefaultView.RowFilter = ""
        Dg_Items_Errores.DataSource = dtItems
        '-----------------------------------------------------------------------------------------------------------
    End Sub
    '-----------------------------------------
    Private Sub btnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click
        Modificar()
    End Sub

    ''' <summary>
    ''' Reopens product entry on the loaded sale without reloading its lines, so CANT_ENTREGADA
    ''' keeps its current values.
    ''' </summary>
    Sub Modificar()
        HabilitarBotones(False)
        lblFecha.Text = Date.Now
        HabilitarDetalle(True)
        txtNumProducto.Focus()
    End Sub

    ''' <summary>
    ''' Enter sets the quantity to 1 when it is 0 or blank, then moves to it. The asterisk opens the
    ''' product lookup, limited by a subquery to products on this sale's VENTASDETALLE, and
    ''' CARGARPRODUCTO copies the choice.
    ''' </summary>
    Private Sub txtNumProducto_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumProducto.KeyPress
        Dim intKeyAscii As Short
        intKeyAscii = Asc(e.KeyChar)
        If intKeyAscii = System.Windows.Forms.Keys.Enter Then
            If Val(txtCantidad.Text) = 0 Then txtCantidad.Text = 1
            txtCantidad.Focus()
        End If
        If intKeyAscii = 42 Then
            Buscar_Tabla_Ultimo("PRODUCTOS P ", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscador de Productos", " (SELECT COUNT(CODPRODUCTO) FROM VENTAS V JOIN VENTASDETALLE VD ON VD.CODVENTA = V.CODVENTA WHERE V.CODVENTA = " & txtNroComprobante.Tag & " AND VD.CODPRODUCTO = P.CODPRODUCTO)> 0 AND CODEMPRESA =", "", "", "ISNULL(CODIGOORIGINAL,'')", "Codigo Original", "", "", "", "", "", "")

            CARGARPRODUCTO()
            e.Handled = True
        End If
        If intKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        ' Saving needs a loaded sale, seen as a non-zero sale code in the Tag.
        If txtNroComprobante.Tag <> 0 Then Grabar()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Cancelar()
    End Sub

    ''' <summary>
    ''' Counts the VENTASENTREGA rows for the sale. Grabar uses it to choose between insert and
    ''' modify, TraerDetalleFactura to enable printing, and Btn_Errores as a precondition.
    ''' </summary>
    Function RegistroGrabado(ByVal codVenta As Long) As Long
        RegistroGrabado = sentFuncion.ExecuteScalar("SELECT COUNT(CODVENTA) FROM VENTASENTREGA WHERE CODVENTA =" & codVenta)
    End Function

    ''' <summary>
    ''' Refuses a bulto of "0" and a blank preparer. It then checks every invoice line: a count that
    ''' differs from CANTIDAD adds a warning to the prompt, and any line with ENTREGADO False drops
    ''' productoEntregado to 0, so 1 is sent only when every line is complete.
    ''' </summary>
    Sub Grabar()
        Dim msginfo As String
        If txt_Bulto.Text.Trim = "0" Then
            Mensaje("Ingrese Bulto")
            txt_Bulto.Focus()
            Exit Sub
        End If

        If txt_Preparador.Text.Trim = "" Then
            Mensaje("Ingrese Preparador")
            txt_Preparador.Focus()
            Exit Sub
        End If
        msginfo = ""
        Dim productoEntregado As Byte = 1
        Dim ff As DataTable = ds.Tables(0).Copy()
        For i = 0 To ff.Rows.Count - 1
            If ff.Rows(i)("CANT_ENTREGADA") <> ff.Rows(i)("CANTIDAD") Then
                msginfo = "La cantidad entregada no es igual a la cantidad a entregar" & vbCrLf
            End If
            If ff.Rows(i)("ENTREGADO") = False Then
                productoEntregado = 0
            End If
        Next

        Dim msg As New frmMensaje
        msg.lblMensaje.Text = msginfo & "¿Desea guardar las entregas de estos productos?"
        msg.ShowDialog()
        msg.cmdSi.Focus()
        ' Any result other than Cancel counts as a confirmation.
        If msg.DialogResult = Windows.Forms.DialogResult.Cancel Then
            msg.Dispose()
            Exit Sub
        Else
            msg.Dispose()

            ' The first save inserts the lines together with dtItems. Later saves call
            ' ModificarEntrega, which gets the lines, preparer and bulto but not dtItems.
            If RegistroGrabado(txtNroComprobante.Tag) = 0 Then
                If sentControlador.InsertarEntrega(txtNroComprobante.Tag, ds.Tables(0), SucCodigo, EmpCodigo, CodControlador, UsuCodigo, txt_Preparador.Tag, txt_Bulto.Text, dtItems, productoEntregado) Then
                    Mensaje("Registro guardado correctamente", WinPopup1)
                    Btn_Imprimir.Enabled = True
                Else
                    Mensaje("Registro no guardado", WinPopup1)
                End If
            Else
                If sentControlador.ModificarEntrega(txtNroComprobante.Tag, ds.Tables(0), SucCodigo, EmpCodigo, txt_Preparador.Tag, UsuCodigo, productoEntregado, txt_Bulto.Text) Then
                    Mensaje("Registro guardado correctamente", WinPopup1)
                    Btn_Imprimir.Enabled = True
                Else
                    Mensaje("Registro no guardado", WinPopup1)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' For each invoice line, finds the product whose CODIGOORIGINAL equals the line's CODIGOBARRA
    ''' and reads the quantity already stored for it. Lines with nothing stored are skipped, and the
    ''' others get a new VENTASENTREGA row with the current delivered count.
    ''' </summary>
    Sub Insertar()
        Dim codigoFactura As String = txtNroComprobante.Tag
        Dim codigobarra As String
        Dim cantEntregada As Decimal

        Dim codProducto As Integer, CantInsertada As Integer
        For i = 1 To ds.Tables(0).Rows.Count


            codigobarra = ds.Tables(0).Rows(i - 1)("CODIGOBARRA")
            cantEntregada = ds.Tables(0).Rows(i - 1)("CANT_ENTREGADA")
            codProducto = Val(sentFuncion.ExecuteScalar("select CODPRODUCTO from PRODUCTOS where CODIGOORIGINAL = '" & codigobarra.Replace("'", "''") & "' "))
            CantInsertada = Val(sentFuncion.ExecuteScalar("select CANTIDAD from VENTASENTREGA where CODVENTA = " & codigoFactura & " and CODPRODUCTO = " & codProducto & "  "))
            If CantInsertada = 0 Then
                Continue For
            End If
            ' The new CODENTREGA is MAX(CODENTREGA)+1 worked out inside the INSERT, or 1 when the
            ' table is empty.
            If sentFuncion.ExecuteNonQuery("insert into VENTASENTREGA(CODENTREGA, CODVENTA, CODPRODUCTO, CANTIDAD, CODUSUARIO, CODEMPRESA, CODSUCURSAL, FECHAENTREGA, FECGRA, OBSERVACION, CODCONTROLADOR)" _
                & vbCrLf & "values((SELECT ISNULL(MAX(CODENTREGA+1), 1) FROM VENTASENTREGA), " & codigoFactura & ", " & codProducto & ", " & (cantEntregada).ToString & ", " & UsuCodigo & ", " & EmpCodigo & ", " & SucCodigo & ", (SELECT CONVERT(VARCHAR(10), GETDATE(), 103)), GETDATE(), '', " & CodControlador & ")") > 0 Then

            End If
        Next
    End Sub
    ''' <summary>
    ''' After confirmation, inserts only the part of each line not yet stored, matching products by
    ''' CODIGOBARRA. Example: 5 delivered and 3 stored inserts 2, and equal amounts are skipped.
    ''' Finally it writes the bulto to VENTAS and starts a new entry.
    ''' </summary>
    Sub Guardar_Hasta_100120222()
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "¿Desea guardar las entregas de estos productos?"
        msg.ShowDialog()
        msg.cmdSi.Focus()
        If msg.DialogResult = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        Else
            msg.Dispose()
        End If
        Dim i As Integer
        Dim codigobarra As String
        Dim cantEntregada As Decimal
        Dim codProducto As Integer, CantInsertada As Integer
        For i = 1 To ds.Tables(0).Rows.Count
            codigobarra = ds.Tables(0).Rows(i - 1)("CODIGOBARRA")
            cantEntregada = ds.Tables(0).Rows(i - 1)("CANT_ENTREGADA")
            codProducto = Val(sentFuncion.ExecuteScalar("select CODPRODUCTO from PRODUCTOS where CODIGOBARRA = '" & codigobarra.Replace("'", "''") & "' "))
            CantInsertada = Val(sentFuncion.ExecuteScalar("select CANTIDAD from VENTASENTREGA where CODVENTA = " & txtNroComprobante.Tag & " and CODPRODUCTO = " & codProducto & "  "))

            If cantEntregada = CantInsertada Then
                Continue For
            End If

            If CantInsertada > 0 Then
                cantEntregada -= CantInsertada
            End If
            Dim cantEntregadaS As String
            cantEntregadaS = cantEntregada.ToString
            ' A decimal comma is replaced by a dot so the quantity is valid SQL under a culture
            ' that writes decimals with a comma.
            If sentFuncion.ExecuteNonQuery("insert into VENTASENTREGA(CODENTREGA, CODVENTA, CODPRODUCTO, CANTIDAD, CODUSUARIO, CODEMPRESA, CODSUCURSAL, FECHAENTREGA, FECGRA, OBSERVACION, CODCONTROLADOR)" _
                & vbCrLf & "values((SELECT ISNULL(MAX(CODENTREGA+1), 1) FROM VENTASENTREGA), " & txtNroComprobante.Tag & ", " & codProducto & ", " & cantEntregadaS.Replace(",", ".") & ", " & UsuCodigo & ", " & EmpCodigo & ", " & SucCodigo & ", (SELECT CONVERT(VARCHAR(10), GETDATE(), 103)), GETDATE(), '', " & CodControlador & ")") > 0 Then

            End If
        Next
        sentFuncion.ExecuteScalar("UPDATE VENTAS SET BULTO =" & CInt(txt_Bulto.Value) & " WHERE CODVENTA = " & txtNroComprobante.Tag)
        Nuevo()
    End Sub

    ''' <summary>
    ''' Unlike Nuevo, this keeps ds and dtItems as loaded and does not stamp the date; it only
    ''' clears the inputs and reopens the header.
    ''' </summary>
    Sub Cancelar()
        LimpiarControles()
        HabilitarBotones(True)
        HabilitarCabecera(True)
        HabilitarDetalle(False)
        txtNroComprobante.Focus()
    End Sub

    ''' <summary>
    ''' Nuevo runs whether or not the user confirmed the deletion, so the form is reset either way.
    ''' </summary>
    Private Sub btnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminar.Click
        If txtNroComprobante.Tag <> 0 Then
            Eliminar()
            Nuevo()
        End If
    End Sub

    ''' <summary>
    ''' Only an explicit Yes deletes; any other answer just closes the prompt.
    ''' </summary>
    Sub Eliminar()
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "¿Desea eliminar las entregas de estos productos?"
        msg.ShowDialog()
        If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
            If sentControlador.EliminarEntrega(txtNroComprobante.Tag, UsuCodigo, EmpCodigo) Then
                Mensaje("Registros eliminados", WinPopup1)
            Else
                Mensaje("No se eliminaron registros", WinPopup1)
            End If
        End If
        msg.Dispose()
    End Sub

    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click

        Buscar()
    End Sub

    ''' <summary>
    ''' Lookup across every voucher type. A chosen sale then goes through
    ''' txtNroComprobante_Validated, which resolves the number again using the voucher type
    ''' currently in txtTipoComprobante.Tag.
    ''' </summary>
    Sub Buscar()

        Buscar_Tabla_Ultimo("VENTAS V, TIPOCOMPROBANTE T, CLIENTES C ", " CONVERT(VARCHAR(10),V.FECHAVENTA,103) + '          ' + rtrim(c.apellido) + ' ' + rtrim(c.nombre) ", "V.CODVENTA", "V.NUMVENTA", "Buscar Venta", "V.CODCOMPROBANTE = T.CODCOMPROBANTE AND V.CODCLIENTE = C.CODCLIENTE AND V.CODEMPRESA =", "", "", "T.DESCOMPROBANTE", "COMPROBANTE", "", "", "", "", "", "")
        If Not (Campo_clave_tablas = 0) Then
            txtNroComprobante.Tag = Campo_clave_tablas
            txtNroComprobante.Text = Campo_numero_tablas
            lblComprobante.Text = Campo_descripcion_tablas
            txtNroComprobante_Validated(Nothing, Nothing)
        End If
    End Sub


    ''' <summary>
    ''' The same F1 to F4 shortcuts at form level; Escape is not handled here.
    ''' </summary>
    Private Sub frmEntrega_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then btnNuevo.PerformClick()
        If e.KeyCode = System.Windows.Forms.Keys.F2 Then btnGuardar.PerformClick()
        If e.KeyCode = System.Windows.Forms.Keys.F3 Then btnEliminar.PerformClick()
        If e.KeyCode = System.Windows.Forms.Keys.F4 Then btnBuscar.PerformClick()
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub GroupBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GroupBox1.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then btnNuevo.PerformClick()
        If e.KeyCode = System.Windows.Forms.Keys.F2 Then btnGuardar.PerformClick()
        If e.KeyCode = System.Windows.Forms.Keys.F3 Then btnEliminar.PerformClick()
        If e.KeyCode = System.Windows.Forms.Keys.F4 Then btnBuscar.PerformClick()
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    ''' <summary>
    ''' Ctrl with any key, once a product has matched, empties and shows txtCantidad so a new amount
    ''' can be typed.
    ''' </summary>
    Private Sub txtNumProducto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumProducto.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then btnNuevo.PerformClick()
        If e.KeyCode = System.Windows.Forms.Keys.F2 Then btnGuardar.PerformClick()
        If e.KeyCode = System.Windows.Forms.Keys.F3 Then btnEliminar.PerformClick()
        If e.KeyCode = System.Windows.Forms.Keys.F4 Then btnBuscar.PerformClick()
        If e.Control = True Then
            If _codigoBarra <> "" Then
                txtCantidad.Text = ""
                txtCantidad.Visible = True
                txtCantidad.Focus()
            End If
        End If
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub btnAgregar_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnAgregar.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then btnNuevo.PerformClick()
        If e.KeyCode = System.Windows.Forms.Keys.F2 Then btnGuardar.PerformClick()
        If e.KeyCode = System.Windows.Forms.Keys.F3 Then btnEliminar.PerformClick()
        If e.KeyCode = System.Windows.Forms.Keys.F4 Then btnBuscar.PerformClick()
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub btnNuevo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnNuevo.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then btnNuevo.PerformClick()
        If e.KeyCode = System.Windows.Forms.Keys.F2 Then btnGuardar.PerformClick()
        If e.KeyCode = System.Windows.Forms.Keys.F3 Then btnEliminar.PerformClick()
        If e.KeyCode = System.Windows.Forms.Keys.F4 Then btnBuscar.PerformClick()
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub btnGuardar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnGuardar.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then btnNuevo.PerformClick()
        If e.KeyCode = System.Windows.Forms.Keys.F2 Then btnGuardar.PerformClick()
        If e.KeyCode = System.Windows.Forms.Keys.F3 Then btnEliminar.PerformClick()
        If e.KeyCode = System.Windows.Forms.Keys.F4 Then btnBuscar.PerformClick()
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub btnEliminar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnEliminar.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then btnNuevo.PerformClick()
        If e.KeyCode = System.Windows.Forms.Keys.F2 Then btnGuardar.PerformClick()
        If e.KeyCode = System.Windows.Forms.Keys.F3 Then btnEliminar.PerformClick()
        If e.KeyCode = System.Windows.Forms.Keys.F4 Then btnBuscar.PerformClick()
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub btnBuscar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnBuscar.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then btnNuevo.PerformClick()
        If e.KeyCode = System.Windows.Forms.Keys.F2 Then btnGuardar.PerformClick()
        If e.KeyCode = System.Windows.Forms.Keys.F3 Then btnEliminar.PerformClick()
        If e.KeyCode = System.Windows.Forms.Keys.F4 Then btnBuscar.PerformClick()
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub


    Private Sub txtCantidad_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCantidad.TextChanged

    End Sub

    Private Sub txtCantidad_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCantidad.Validated

    End Sub

    ''' <summary>
    ''' Lets through only digits, asterisk, minus, dot, comma, backspace, Enter and space. The minus
    ''' allows negative quantities, which AgregarProducto treats as units taken back. Enter adds the
    ''' product through btnAgregar.
    ''' </summary>
    Private Sub txtCantidad_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCantidad.KeyPress
        Dim intKeyAscii As Short
        Dim keisdata As String
        intKeyAscii = Asc(e.KeyChar)
        keisdata = "0123456789*-.," & vbBack & vbCr & " "
        If InStr(keisdata, e.KeyChar) = 0 Then e.Handled = True
        If intKeyAscii = System.Windows.Forms.Keys.Enter Then
            btnAgregar.PerformClick()
        End If
        If intKeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Sets, rather than adds to, the delivered count of the line with barcode _codBarra. A count
    ''' above the invoiced one is refused with a warning, and reaching the invoiced count marks the
    ''' line delivered. A lower count leaves ENTREGADO as it was.
    ''' </summary>
    Private Sub CorrigeCantidad(ByVal _codBarra As String, ByVal _cantidad As Decimal)
        Dim i As Integer
        Dim encontrado As Boolean = False
        For i = 1 To ds.Tables(0).Rows.Count
            If ds.Tables(0).Rows(i - 1)("CODIGOBARRA") = _codBarra Then
                encontrado = True
                If ds.Tables(0).Rows(i - 1)("CANTIDAD") < _cantidad Then
                    Mensaje("Está ingresando mas productos que los facturados!", WinPopup1)
                Else
                    ds.Tables(0).Rows(i - 1)("CANT_ENTREGADA") = _cantidad
                    If ds.Tables(0).Rows(i - 1)("CANTIDAD") = ds.Tables(0).Rows(i - 1)("CANT_ENTREGADA") Then
                        ds.Tables(0).Rows(i - 1)("ENTREGADO") = True
                    End If
                End If
                Exit For
            End If
        Next
        If encontrado = False Then
            Mensaje("Este producto no fue facturado!", WinPopup1)
        End If
        txtNumProducto.Text = ""
        lblDesProducto.Text = ""
    End Sub
    ''' <summary>
    ''' While no correct code is chosen, leaving the barcode box sends focus to the replacement code
    ''' box.
    ''' </summary>
    Private Sub Txt_codigoBarra_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt_codigoBarra.Validated
        If txtCodCorrecto.Text = "" Then
            txtCodCorrecto.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the asterisk lookups, the invoice subquery here is inside an SQL comment, so the list
    ''' is not limited to this sale's products.
    ''' </summary>
    Private Sub buscar_productos()
        Buscar_Tabla_Ultimo("PRODUCTOS P ", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscador de Productos", " /*(SELECT COUNT(CODPRODUCTO) FROM VENTAS V JOIN VENTASDETALLE VD ON VD.CODVENTA = V.CODVENTA WHERE V.CODVENTA = " & txtNroComprobante.Tag & " AND VD.CODPRODUCTO = P.CODPRODUCTO)> 0 AND*/  CODEMPRESA =", "", "", "ISNULL(CODIGOORIGINAL,'')", "Codigo Original", "", "", "", "", "", "")
    End Sub
    ''' <summary>
    ''' A key of 0 means the lookup was closed without a choice, and nothing changes. When
    ''' Campo1_clave is empty the barcode box comes to the front so the product is still identified
    ''' by its barcode, and the quantity defaults to 1.
    ''' </summary>
    Sub CARGARPRODUCTO()
        If Campo_clave_tablas > 0 Then
            txtNumProducto.Text = Campo1_clave.Trim

            txtNumProducto.Tag = Campo_clave_tablas
            Txt_codigoBarra.Text = Campo_numero_tablas
            lblDesProducto.Text = Campo_descripcion_tablas
            CARGARIMAGEN()
            If txtNumProducto.Text = "" Then
                Txt_codigoBarra.BringToFront()
                Txt_codigoBarra.Visible = True
            Else
                Txt_codigoBarra.SendToBack()
                Txt_codigoBarra.Visible = False
            End If


            If txtCantidad.Text.Trim = "0" Then txtCantidad.Text = "1"
            txtCantidad.Focus()

        End If
    End Sub
    Private Sub Btn_Productos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Productos.Click
        buscar_productos()
        CARGARPRODUCTO()
    End Sub

    ''' <summary>
    ''' Despite its name, this handles Validated. A blank preparer is let through here, leaving the
    ''' Tag unchanged, and Grabar catches it later.
    ''' </summary>
    Private Sub txt_Preparador_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Preparador.Validated
        If txt_Preparador.Text.Trim <> "" Then

            txt_Preparador.Tag = sentFuncion.Validar_Tabla("CODPREPARADOR", "PREPARADOR", "NUMPREPARADOR", txt_Preparador.Text.Trim, EmpCodigo, True)
            If txt_Preparador.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!", WinPopup1)
                txt_Preparador.Focus()
            Else
                lblPreparador.Text = sentFuncion.Descripcion_Tabla("DESPREPARADOR", "PREPARADOR", "CODPREPARADOR", txt_Preparador.Tag, EmpCodigo, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to the bulto. The asterisk opens the preparer lookup and copies a non-zero
    ''' choice into the Tag, the text and the label.
    ''' </summary>
    Private Sub txt_Preparador_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Preparador.KeyPress
        Dim intKeyAscii As Short

        intKeyAscii = Asc(e.KeyChar)
        If intKeyAscii = System.Windows.Forms.Keys.Enter Then txt_Bulto.Focus()
        'Buscar Clients con Asterisco
        If intKeyAscii = 42 Then
            Buscar_Tabla_Ultimo("PREPARADOR", "DESPREPARADOR", "CODPREPARADOR", "NUMPREPARADOR", "Buscar Preparador", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                txt_Preparador.Tag = Campo_clave_tablas
                txt_Preparador.Text = Campo_numero_tablas
                lblPreparador.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If intKeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and Down move between the sale number and the bulto.
    ''' </summary>
    Private Sub txt_Preparador_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Preparador.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : txtNroComprobante.Focus()
            Case Keys.Down : txt_Bulto.Focus()
        End Select
    End Sub

    Private Sub txt_Preparador_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Preparador.TextChanged

    End Sub

    Private Sub Dg_Items_Errores_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles Dg_Items_Errores.Navigate

    End Sub

    Private Sub txt_Bulto_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Bulto.ValueChanged

    End Sub

    ''' <summary>
    ''' Enter moves on to product entry, so the header inputs are filled in the order type, number,
    ''' preparer, bulto.
    ''' </summary>
    Private Sub txt_Bulto_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Bulto.KeyPress
        Dim intKeyAscii As Short

        intKeyAscii = Asc(e.KeyChar)
        If intKeyAscii = System.Windows.Forms.Keys.Enter Then txtNumProducto.Focus()

        If intKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txt_Bulto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Bulto.KeyDown
        Select Case e.KeyCode
            Case Keys.Up :
            Case Keys.Down :
        End Select
    End Sub

    '-----------------------------------------------codigo agregado

    Private Sub imprimir()
        ' Lets the user pick a printer, makes it the Windows default through printui.dll's /y
        ' switch, then prints one label per bulto using SentInformes.Informes. Both the Catch and
        ' the Finally set the previous default printer again. If the dialog is cancelled,
        ' nomImpresora keeps whatever value it already had, so an earlier choice is reused.
        Dim INF As New SentInformes.Informes()

        Dim impresoratemp As String
        Dim impresoraActual As New Printing.PrintDocument
        impresoratemp = New Printing.PrinterSettings().PrinterName

        Dim impresora As New Printing.PrinterSettings
        PrintDialog1.PrinterSettings = impresoraActual.PrinterSettings
        PrintDialog1.UseEXDialog = True
        If PrintDialog1.ShowDialog() = DialogResult.OK Then
            impresoraActual.PrinterSettings = PrintDialog1.PrinterSettings
            nomImpresora = impresoraActual.PrinterSettings.PrinterName
        End If

        If nomImpresora = "" Then
            Mensaje("La impresora especificada no es válida")
        Else
            Try
                Dim nombreImpresora As String = nomImpresora
                impresora.PrinterName = nombreImpresora
                ' The report call gets the printer name too, but this command also makes it the
                ' default printer.
                Shell(String.Format("rundll32 printui.dll,PrintUIEntry /y /n ""{0}""", nombreImpresora), AppWinStyle.Hide)

                Dim i As Integer
                ' The loop runs from 1 to the bulto count, so a bulto of 3 makes three calls with
                ' i equal to 1, 2 and 3.
                For i = 1 To txt_Bulto.Text
                    INF.ImprimirBultoBelberix(nombreImpresora, txtNroComprobante.Tag, SucCodigo, i, EmpCodigo, chkRotar.Checked)

                Next
            Catch ex As Exception
                Shell(String.Format("rundll32 printui.dll,PrintUIEntry /y /n ""{0}""", impresoratemp), AppWinStyle.Hide)
                MsgBox(ex.ToString)
            Finally
                impresora.PrinterName = impresoratemp
                Shell(String.Format("rundll32 printui.dll,PrintUIEntry /y /n ""{0}""", impresoratemp), AppWinStyle.Hide)
            End Try

        End If

    End Sub


    Private Sub Btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Imprimir.Click
        imprimir()

    End Sub

    ''' <summary>
    ''' Needs a saved delivery, then both menu access and module permissions for "Errores de
    ''' Controlador", before ErroresDeposito opens with the sale code in its Tag. The button bb only
    ''' fills the permission call's button parameters.
    ''' </summary>
    Private Sub Btn_Errores_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Errores.Click
        If RegistroGrabado(txtNroComprobante.Tag) = 0 Then
            Mensaje("Primero debe grabar el movimiento", WinPopup1)
            Exit Sub
        End If

        Dim obj As New ErroresDeposito
        obj.Tag = txtNroComprobante.Tag

        Dim bb As New Button
        ModuloCodigo = "Errores de Controlador"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", bb, bb, bb, bb, bb, bb, bb, bb, EmpCodigo) = False Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            Exit Sub
        End If
        obj.ShowDialog()
    End Sub

    Private Sub txtNumProducto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumProducto.TextChanged

    End Sub

    ''' <summary>
    ''' Same keys as the product code box: Enter defaults the quantity to 1 and moves to it, and the
    ''' asterisk opens the product lookup for this sale.
    ''' </summary>
    Private Sub Txt_codigoBarra_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt_codigoBarra.KeyPress
        Dim intKeyAscii As Short
        intKeyAscii = Asc(e.KeyChar)
        If intKeyAscii = System.Windows.Forms.Keys.Enter Then
            If Val(txtCantidad.Text) = 0 Then txtCantidad.Text = 1
            txtCantidad.Focus()
        End If
        If intKeyAscii = 42 Then
            Buscar_Tabla_Ultimo("PRODUCTOS P ", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscador de Productos", " (SELECT COUNT(CODPRODUCTO) FROM VENTAS V JOIN VENTASDETALLE VD ON VD.CODVENTA = V.CODVENTA WHERE V.CODVENTA = " & txtNroComprobante.Tag & " AND VD.CODPRODUCTO = P.CODPRODUCTO)> 0 AND CODEMPRESA =", "", "", "ISNULL(CODIGOORIGINAL,'')", "Codigo Original", "", "", "", "", "", "")

            CARGARPRODUCTO()
            e.Handled = True
        End If
        If intKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint

    End Sub

    Private Sub Label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.Click

    End Sub

    Private Sub txtCodCorrecto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCodCorrecto.TextChanged

    End Sub

    ''' <summary>
    ''' The asterisk picks the invoice product that the delivered item stands in for, from a lookup
    ''' limited to this sale. Enter then requires a choice, a non-zero Tag, before moving to
    ''' Aceptar.
    ''' </summary>
    Private Sub txtCodCorrecto_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodCorrecto.KeyPress
        Dim intKeyAscii As Short
        Dim m As String

        intKeyAscii = Asc(e.KeyChar)

        'Buscar Clients con Asterisco
        If intKeyAscii = 42 Then
            Buscar_Tabla_Ultimo("PRODUCTOS P ", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscador de Productos", " (SELECT COUNT(CODPRODUCTO) FROM VENTAS V JOIN VENTASDETALLE VD ON VD.CODVENTA = V.CODVENTA WHERE V.CODVENTA = " & txtNroComprobante.Tag & " AND VD.CODPRODUCTO = P.CODPRODUCTO)> 0 AND CODEMPRESA =", "", "", "ISNULL(CODIGOORIGINAL,'')", "Codigo Original", "", "", "", "", "", "")

            CARGARPRODUCTO2()
            e.Handled = True
        End If

        If intKeyAscii = System.Windows.Forms.Keys.Enter Then
            If txtCodCorrecto.Tag = 0 Then
                m = "Seleccione un articulo de la factura"

                Mensaje(m)
                Exit Sub
            Else
                Aceptar.Focus()
            End If
        End If

        If intKeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Copies the lookup choice into the replacement fields: barcode, key and description. A key of
    ''' 0 changes nothing.
    ''' </summary>
    Sub CARGARPRODUCTO2()
        If Campo_clave_tablas > 0 Then
            txtCodCorrecto.Text = Campo_numero_tablas
            txtCodCorrecto.Tag = Campo_clave_tablas
            lblProducto.Text = Campo_descripcion_tablas
        End If
    End Sub

    Private Sub Aceptar_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Aceptar.KeyPress
    End Sub

    ''' <summary>
    ''' Hides the panel and applies the chosen invoice product to the dtItems row that
    ''' AgregarProducto created.
    ''' </summary>
    Private Sub Aceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Aceptar.Click
        PanelReemplazo.Visible = False

        MakeDataSetItems2(txtNumProducto.Tag, bandera)
        txtNumProducto.Focus()
    End Sub


    ''' <summary>
    ''' Hides the panel and removes every dtItems row of the product, leaving no difference recorded
    ''' for it.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        PanelReemplazo.Visible = False
        MakeDataSetItems3(txtNumProducto.Tag, bandera)
        txtNumProducto.BringToFront()
        txtNumProducto.Focus()
    End Sub

    Private Sub txtCodCorrecto_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodCorrecto.Validated

        If txtCodCorrecto.Text = "" Then
            txtCodCorrecto.Focus()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Writes the chosen invoice product's code, key and description onto the dtItems row or rows
    ''' of CodProducto. CANTIDAD is lowered and then raised by the same typed amount, so it ends
    ''' where it was. All product and replacement inputs are then cleared for the next item.
    ''' </summary>
    Sub MakeDataSetItems2(ByVal CodProducto As Long, ByVal cantidadEntregada As Decimal)

        Dim limpiar As Integer = 0
        'para ingresar el producto solo correcto sin eriror

        If Val(CodProducto) <> 0 Then
            'BORRA EL PRODUCTO PARA ENTRAR EL NUEVO PRODUCTO
            Dim cantproducto, dato As String
            Dim drrow As DataRow
            Dim listalinea As Integer

            dato = Val(sentFuncion.Descripcion_Tabla("CANTIDADVENTA", "VENTASDETALLE", "CODVENTA = " & txtNroComprobante.Tag & " AND CODPRODUCTO =" & CodProducto & " ---", "1", EmpCodigo, True))
            dtItems.DefaultView.RowFilter = ("CODPRODUCTO =" & CodProducto)



            listalinea = dtItems.Rows.Count

            If limpiar = 1 Then
            Else

                Dim i As Integer
                For i = 0 To dtItems.Rows.Count - 1
                    If dtItems.Rows(i)("CODPRODUCTO") = CodProducto Then
                        dtItems.Rows(i)("CANTIDAD") = dtItems.Rows(i)("CANTIDAD") - Val(Me.txtCantidad.Text)
                    End If
                    If dtItems.Rows(i)("CODPRODUCTO") = CodProducto Then
                        dtItems.Rows(i)("CODIGOFACTURA") = txtCodCorrecto.Text
                        dtItems.Rows(i)("CODPRODUCTOFAC") = txtCodCorrecto.Tag
                        dtItems.Rows(i)("DESPRODUCTOFAC") = lblProducto.Text
                        dtItems.Rows(i)("CANTIDAD") = dtItems.Rows(i)("CANTIDAD") + Val(txtCantidad.Text)
                    End If

                Next
            End If
        End If


        dtItems.DefaultView.RowFilter = ""
        Dg_Items_Errores.DataSource = dtItems
        '-----------------------------------------------------------------------------------------------------------
        PictureBox1.Image = Nothing
        txtNumProducto.Tag = "0"
        txtNumProducto.Text = ""
        lblDesProducto.Text = ""
        txtCodCorrecto.Text = ""
        txtCodCorrecto.Tag = 0
        lblProducto.Text = ""
        txtCantidad.Text = "0"
        Txt_codigoBarra.SendToBack()
        Txt_codigoBarra.Text = ""
        Txt_codigoBarra.Visible = False
        txtNumProducto.BringToFront()
    End Sub

    ''' <summary>
    ''' Takes focus on every repaint, so the replacement code box keeps focus while the panel is
    ''' shown.
    ''' </summary>
    Private Sub PanelReemplazo_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelReemplazo.Paint
        txtCodCorrecto.Focus()
    End Sub
    ''' <summary>
    ''' Runs backwards so RemoveAt does not shift rows that are still to be checked, and every row
    ''' of the product is removed. A code of 0 removes nothing but still rebinds the grid.
    ''' </summary>
    Sub MakeDataSetItems3(ByVal CodProducto As Long, ByVal cantidadEntregada As Decimal)
        If Val(CodProducto) <> 0 Then
            For i = dtItems.Rows.Count - 1 To 0 Step -1
                If dtItems.Rows(i)("CODPRODUCTO") = CodProducto Then
                    dtItems.Rows.RemoveAt(i)
                End If
            Next
        End If
        dtItems.DefaultView.RowFilter = ""
        Dg_Items_Errores.DataSource = dtItems
        '-----------------------------------------------------------------------------------------------------------
    End Sub

    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Panel2.Paint

    End Sub
#End Region
End Class
End Namespace
