' Records the delivery of the goods in a stock transfer, then saves it. The user picks a voucher
' type and a transfer number. The header then resolves to a transfer key kept in
' txtNroComprobante.Tag, and TraerDetalleFactura loads the transfer lines into ds and the stored
' differences into dtItems. Each scanned product with its quantity raises CANT_ENTREGADA on the
' matching line of ds.Tables(0) and adjusts a difference row in dtItems. Products not in the
' transfer can be linked to a replacement through PanelReemplazo. Grabar inserts or modifies the
' delivery depending on RegistroGrabado, and imprimir prints one label per package. Text box Tags
' hold database keys throughout, with 0 meaning nothing selected.
Imports System.Data.SqlClient
Imports Funcion
Imports sentEntregaMercaderia


Namespace Stock
Partial Public Class frmTransferenciaEntrega
    ''' <summary>
    ''' Set by AgregarProducto to the last scanned barcode that matched a transfer line. While it is
    ''' non-empty, pressing Ctrl in the product box reopens the quantity box; LimpiarControles does
    ''' not reset it.
    ''' </summary>
    Dim _codigoBarra As String = ""

    ''' <summary>
    ''' Difference rows keyed by CODPRODUCTO. It is created empty by MakeTableItems, replaced by the
    ''' table from DsRecorrerErroresTransferencia when a transfer loads, edited by the
    ''' MakeDataSetItems variants and DescontarCantidadProducto, and passed to
    ''' InsertarTransferenciaEntrega on the first save.
    ''' </summary>
    Public dtItems As DataTable
    Private dr As SqlDataReader
    ''' <summary>
    ''' Supplies both the transfer detail dataset and the stored difference table used by
    ''' TraerDetalleFactura.
    ''' </summary>
    Public sentEntrega As New SentEntregaMercaderiaManualDE.EntregaMercaderiaManualDE
    Private sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Tables(0) holds the transfer lines with CODIGOBARRA, CANTIDAD, CANT_ENTREGADA and ENTREGADO.
    ''' It is bound directly to dgProductos, so changing a row's values updates the grid without
    ''' rebinding.
    ''' </summary>
    Private ds As New DataSet
    ''' <summary>
    ''' Holds the CANT_ENTREGADA a matched line had before AgregarProducto added the new quantity,
    ''' and the replacement panel buttons pass it to MakeDataSetItems2 and MakeDataSetItems3. Being
    ''' an Integer, it receives the Decimal rounded. Local variables with the same name in
    ''' TraerDetalleFactura, Grabar and MakeDataSetItems2 hide this field inside those methods.
    ''' </summary>
    Private bandera As Integer = 1
    ''' <summary>
    ''' False means the next repaint of PanelReemplazo must clear its inputs. AgregarProducto sets
    ''' it to False just before showing the panel.
    ''' </summary>
    Private reemplazoLimpio As Boolean = False
    Public sentControlador As New SentControlador.SentControlador
    ''' <summary>
    ''' Transfer date as dd/mm/yyyy text, the format style 103 of CONVERT produces. It is filled
    ''' only when the transfer was picked from a lookup, and it narrows the number query in
    ''' txtNroComprobante_Validated.
    ''' </summary>
    Private FechaCompro As String = ""
    ''' <summary>
    ''' Kept in a field rather than a local because an Image created by Image.FromStream needs its
    ''' stream to stay open for as long as the image is used.
    ''' </summary>
    Private MemoryFile As IO.MemoryStream
    Dim datos() As Byte

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Clears the form and disables both sections before Nuevo re-enables the header and builds an
    ''' empty dtItems. The F3 hint label follows the visibility of the delete button.
    ''' </summary>
    Private Sub frmEntrega_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LimpiarControles()
        HabilitarBotones(True)
        HabilitarCabecera(False)
        HabilitarDetalle(False)
        Nuevo()
        txtNroComprobante.Focus()
        If btnEliminar.Visible = False Then
            lblF3.Visible = False
        End If
        txtNroComprobante.Focus()
    End Sub

    ''' <summary>
    ''' Resets every visible input and sets the keyed text boxes' Tag to 0, which is the value the
    ''' save, delete and load paths test for "nothing selected". The grids are only unbound: ds and
    ''' dtItems keep their rows until they are replaced. txt_Bulto is reset by Nuevo, not here.
    ''' </summary>
    Public Sub LimpiarControles()
        lblFecha.Text = ""
        txtTipoComprobante.Text = ""
        txtTipoComprobante.Tag = 0
        lblTipoComprobante.Text = ""
        txtNroComprobante.Text = ""
        txtNroComprobante.Tag = 0
        lblComprobante.Text = ""
        FechaCompro = ""
        txt_Preparador.Text = ""
        txt_Preparador.Tag = 0
        lblPreparador.Text = ""
        txtCantidad.Text = 0
        txtCodCorrecto.Text = ""
        txtCodCorrecto.Tag = 0
        lblProducto.Text = ""
        txtNumProducto.Text = ""
        lblDesProducto.Text = ""
        PanelReemplazo.Visible = False
        dgProductos.DataSource = Nothing
        Dg_Items_Errores.DataSource = Nothing

        PictureBox1.Image = Nothing
    End Sub

    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        Nuevo()
    End Sub

    Public Sub HabilitarBotones(ByVal estado As Boolean)
    End Sub

    ''' <summary>
    ''' Clears before enabling the header so no key from a previous transfer survives.
    ''' MakeTableItems then gives a fresh empty dtItems, so differences from an earlier transfer are
    ''' not carried into the new one.
    ''' </summary>
    Public Sub Nuevo()
        HabilitarBotones(False)
        LimpiarControles()
        ' The current date and time are converted implicitly to text for display only; the saved
        ' data does not read this label.
        lblFecha.Text = Date.Now
        HabilitarCabecera(True)
        txtNroComprobante.Tag = 0
        txtTipoComprobante.Focus()
        txt_Bulto.Text = 0
        MakeTableItems()
    End Sub

    ''' <summary>
    ''' Builds the empty difference table. Its name dtErrores matches the MappingName in
    ''' MakeStyleItems, so the grid style applies to it; a table with another name would show
    ''' default columns.
    ''' </summary>
    Private Sub MakeTableItems()
        dtItems = New DataTable("dtErrores")
        Dim Codproducto As New DataColumn("CODPRODUCTO", GetType(Long))
        Dim Codigoproducto As New DataColumn("CODIGOORIGINAL", GetType(String))
        Dim CodigoBarra As New DataColumn("CODIGOBARRA", GetType(String))
        Dim Desproducto As New DataColumn("DESPRODUCTO", GetType(String))

        'Inicio Transferencia para corregir
        Dim CodigoproductoFac As New DataColumn("CODIGOFACTURA", GetType(String))
        Dim DesproductoFac As New DataColumn("DESPRODUCTOFAC", GetType(String))
        Dim CodProductoFac As New DataColumn("CODPRODUCTOFAC", GetType(String))
        'Fin Transferencia para corregir

        Dim cantidad As New DataColumn("CANTIDAD", GetType(Decimal))
        ' Set to 1 by MakeDataSetItems when the product appears in the transfer detail, and to 0
        ' when it does not.
        Dim EnFactura As New DataColumn("ENFACTURA", GetType(Boolean))

        dtItems.Columns.Add(Codproducto)
        dtItems.Columns.Add(Codigoproducto)
        dtItems.Columns.Add(CodigoBarra)
        dtItems.Columns.Add(Desproducto)
        dtItems.Columns.Add(CodigoproductoFac)
        dtItems.Columns.Add(DesproductoFac)
        dtItems.Columns.Add(CodProductoFac)
        dtItems.Columns.Add(cantidad)
        dtItems.Columns.Add(EnFactura)

    End Sub

    ''' <summary>
    ''' Defines the columns of the differences grid. The CODIGOFACTURA, DESPRODUCTOFAC and
    ''' CODPRODUCTOFAC columns show the replacement product written by MakeDataSetItems2.
    ''' </summary>
    Private Sub MakeStyleItems()
        Dim miTablaEstilo As New DataGridTableStyle
        miTablaEstilo.MappingName = "dtErrores"

        Dim Codigobarra As New DataGridTextBoxColumn
        Codigobarra.MappingName = "CODIGOBARRA"
        Codigobarra.HeaderText = "Código"
        Codigobarra.Width = 145
        miTablaEstilo.GridColumnStyles.Add(Codigobarra)

        Dim CodigoOriginal As New DataGridTextBoxColumn
        CodigoOriginal.MappingName = "CODIGOORIGINAL"
        CodigoOriginal.HeaderText = "Código de Barra"
        CodigoOriginal.Width = 145
        miTablaEstilo.GridColumnStyles.Add(CodigoOriginal)

        Dim Descripcion As New DataGridTextBoxColumn
        Descripcion.MappingName = "DESPRODUCTO"
        Descripcion.HeaderText = "Producto"
        Descripcion.Width = 145
        miTablaEstilo.GridColumnStyles.Add(Descripcion)

        Dim cantidadRecibida As New DataGridTextBoxColumn
        cantidadRecibida.MappingName = "CANTIDAD"
        cantidadRecibida.HeaderText = "Cantidad"
        cantidadRecibida.Alignment = HorizontalAlignment.Center
        cantidadRecibida.Width = 60
        miTablaEstilo.GridColumnStyles.Add(cantidadRecibida)

        Dim CodigoProductoFac As New DataGridTextBoxColumn
        CodigoProductoFac.MappingName = "CODIGOFACTURA"
        CodigoProductoFac.HeaderText = "Código de Barra - FAC"
        CodigoProductoFac.Width = 145
        miTablaEstilo.GridColumnStyles.Add(CodigoProductoFac)

        Dim DescripcionProductoFac As New DataGridTextBoxColumn
        DescripcionProductoFac.MappingName = "DESPRODUCTOFAC"
        DescripcionProductoFac.HeaderText = "Producto FACTURA"
        DescripcionProductoFac.Width = 145
        miTablaEstilo.GridColumnStyles.Add(DescripcionProductoFac)

        Dim CodProductoFac As New DataGridTextBoxColumn
        CodProductoFac.MappingName = "CODPRODUCTOFAC"
        CodProductoFac.HeaderText = "Codigo de Producto"
        CodProductoFac.Width = 145
        miTablaEstilo.GridColumnStyles.Add(CodProductoFac)

        ' ENFACTURA is shown as a centred check box rather than as text.
        Dim EnFactura As New DataGridBoolColumn
        EnFactura.MappingName = "ENFACTURA"
        EnFactura.HeaderText = "En Transferencia"
        EnFactura.FalseValue = 0
        EnFactura.TrueValue = 1
        EnFactura.Alignment = HorizontalAlignment.Center
        EnFactura.Width = 50
        miTablaEstilo.GridColumnStyles.Add(EnFactura)

        ' Clearing first matters because TraerDetalleFactura calls this twice, and the table
        ' styles collection rejects a second style with the same MappingName by throwing.
        Me.Dg_Items_Errores.TableStyles.Clear()
        Me.Dg_Items_Errores.TableStyles.Add(miTablaEstilo)
        Dg_Items_Errores.CaptionText = "Diferencias"
    End Sub

    Private Sub txtTipoComprobante_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTipoComprobante.TextChanged
    End Sub

    ''' <summary>
    ''' A blank type shows a message and keeps focus. Otherwise the text is upper-cased and resolved
    ''' through Validar_Tabla to a CODCOMPROBANTE key, and a returned 0 is treated as an unknown
    ''' code. The description is fetched only once the key is nonzero.
    ''' </summary>
    Private Sub txtTipoComprobante_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTipoComprobante.Validated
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
    ''' Enter moves on to the number box. The asterisk, character code 42, opens a lookup, and the
    ''' code then reads the choice from Campo_clave_tablas, Campo_numero_tablas and
    ''' Campo_descripcion_tablas; a zero key leaves the fields as they were. Setting Handled keeps
    ''' the asterisk out of the text.
    ''' </summary>
    Private Sub txtTipoComprobante_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipoComprobante.KeyPress
        Dim tecla As Short
        tecla = Strings.Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            txtNroComprobante.Focus()
        End If

        If tecla = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "")
            If (Campo_clave_tablas <> 0) Then
                txtTipoComprobante.Tag = Campo_clave_tablas
                txtTipoComprobante.Text = Campo_numero_tablas
                lblTipoComprobante.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If (tecla = 0) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Down moves to the number box. F1 to F4 go through PerformClick, so the click handlers run
    ''' exactly as for a mouse click, and a button that cannot be selected, such as a disabled one,
    ''' ignores its shortcut. Escape closes the form.
    ''' </summary>
    Private Sub txtTipoComprobante_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTipoComprobante.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

            Case Keys.Down
                txtNroComprobante.Focus()
        End Select
        If e.KeyCode = Keys.F1 Then btnNuevo.PerformClick()
        If e.KeyCode = Keys.F2 Then btnGuardar.PerformClick()
        If e.KeyCode = Keys.F3 Then btnEliminar.PerformClick()
        If e.KeyCode = Keys.F4 Then btnBuscar.PerformClick()
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub txtNroComprobante_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNroComprobante.TextChanged

    End Sub

    ''' <summary>
    ''' Enter runs the number resolution at once, so the transfer loads before focus moves to the
    ''' preparer box.
    ''' </summary>
    Private Sub txtNroComprobante_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNroComprobante.KeyPress
        Dim tecla As Short
        tecla = Strings.Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            txtNroComprobante_Validated(Nothing, Nothing)
            txt_Preparador.Focus()
        End If

        ' The lookup is limited to the voucher type typed in the type box, with single quotes
        ' doubled so the text stays inside the SQL literal. Its description column is the transfer
        ' date, so the same value becomes both the label text and FechaCompro.
        If tecla = 42 Then
            Buscar_Tabla_Ultimo("TRANFERENCIA T JOIN TIPOCOMPROBANTE TC ON T.CODCOMPROBANTE = TC.CODCOMPROBANTE" & vbNewLine &
                               "JOIN SUCURSAL S1 ON S1.CODSUCURSAL = T.CODSUCURSAL JOIN SUCURSAL S2 ON S2.CODSUCURSAL = T.SUCURSALDESTINO",
                                  "RTRIM(CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103))", "T.CODTRANSFERENCIA", "T.NUMTRANSFERENCIA",
                                  "Buscar Transferencia", " NUMTIPOCOMPRO = '" & Replace(txtTipoComprobante.Text.Trim, "'", "''") & "' AND T.CODEMPRESA=",
                                  "", "", "S1.DESSUCURSAL", "Sucursal Origen", "S2.DESSUCURSAL", "Sucursal Destino", "", "", "", "")

            If (Campo_clave_tablas <> 0) Then
                txtNroComprobante.Tag = Campo_clave_tablas
                txtNroComprobante.Text = Campo_numero_tablas
                lblComprobante.Text = Campo_descripcion_tablas
                FechaCompro = Campo_descripcion_tablas
            Else
                ' A cancelled lookup clears FechaCompro so that a stale date does not filter the
                ' next Validated query.
                FechaCompro = ""
            End If
            e.Handled = True
        End If

        If (tecla = 0) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' A blank number sets the key to 0. Otherwise the key is read from TRANFERENCIA by number,
    ''' company and voucher type key, adding the date when FechaCompro is known, so that a number
    ''' that also exists on other dates picks only the chosen transfer. The label is then rebuilt
    ''' from the key. A zero key stops here, with the header still editable and the detail disabled;
    ''' a nonzero key locks the header and loads the detail.
    ''' </summary>
    Private Sub txtNroComprobante_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNroComprobante.Validated

        If txtNroComprobante.Text.Trim.Length = 0 Then
            txtNroComprobante.Tag = 0
        Else

            If FechaCompro.Trim <> "" Then

                txtNroComprobante.Tag = sentFuncion.ExecuteScalar("SELECT V.CODTRANSFERENCIA AS CODIGO FROM TRANFERENCIA V WHERE NUMTRANSFERENCIA = '" & Replace(txtNroComprobante.Text.Trim, "'", "''") & "' AND   v.CODEMPRESA = " & EmpCodigo & " AND V.CODCOMPROBANTE = " & txtTipoComprobante.Tag & vbNewLine &
                                                              "AND FECHATRANSFERENCIA ='" & Replace(FechaCompro, "'", "''") & "'")

            Else

                txtNroComprobante.Tag = sentFuncion.ExecuteScalar("SELECT V.CODTRANSFERENCIA AS CODIGO FROM TRANFERENCIA V WHERE NUMTRANSFERENCIA = '" & Replace(txtNroComprobante.Text.Trim, "'", "''") & "' AND   v.CODEMPRESA = " & EmpCodigo & " AND V.CODCOMPROBANTE = " & txtTipoComprobante.Tag &
                                                          "")

            End If

            Dim cod As Integer = txtNroComprobante.Tag

            ' Builds a label such as dd/mm/yyyy followed by six spaces, "ORIGIN" A "DESTINATION",
            ' with both branch names trimmed and wrapped in double quotes.
            lblComprobante.Text = sentFuncion.ExecuteScalar("SELECT RTRIM(CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103)+'      ""'+ RTRIM(S1.DESSUCURSAL)+ '""    A   ""'+RTRIM(S2.DESSUCURSAL)+'""' )" & vbNewLine &
                                                             "FROM TRANFERENCIA T" & vbNewLine &
                                                             "JOIN SUCURSAL S1 ON S1.CODSUCURSAL = T.CODSUCURSAL" & vbNewLine &
                                                             "JOIN SUCURSAL S2 ON S2.CODSUCURSAL = T.SUCURSALDESTINO" & vbNewLine &
                                                             "WHERE T.CODTRANSFERENCIA =" & cod)

            ' With no transfer found, the method returns before HabilitarCabecera, so the user can
            ' correct the type or number.
            If Val(txtNroComprobante.Tag) = "0" Then Exit Sub
            HabilitarCabecera(False)
            HabilitarDetalle(True)
            TraerDetalleFactura()

            txtNumProducto.Focus()
        End If

    End Sub


    ''' <summary>
    ''' While a transfer is open, the header and the detail are kept in opposite states, so the
    ''' transfer cannot change under loaded lines.
    ''' </summary>
    Public Sub HabilitarCabecera(ByVal estado As Boolean)
        txtTipoComprobante.Enabled = estado
        txtNroComprobante.Enabled = estado
    End Sub

    Public Sub HabilitarDetalle(ByVal estado As Boolean)
        txtNumProducto.Enabled = estado
        btnAgregar.Enabled = estado
    End Sub

    ''' <summary>
    ''' Styles dgProductos. The style applies only if ds.Tables(0) is named Table, which is the
    ''' default name a DataAdapter gives the first table it fills.
    ''' </summary>
    Public Sub MakeStyle()
        Dim miTablaEstilo As New DataGridTableStyle
        miTablaEstilo.MappingName = "Table"

        Dim CodProducto As New DataGridTextBoxColumn
        CodProducto.MappingName = "CODIGOBARRA"
        CodProducto.HeaderText = "Código"
        CodProducto.Width = 250
        miTablaEstilo.GridColumnStyles.Add(CodProducto)

        Dim CodOriginal As New DataGridTextBoxColumn
        CodOriginal.MappingName = "CODIGOORIGINAL"
        CodOriginal.HeaderText = "Codigo de Barra"
        CodOriginal.Width = 250
        miTablaEstilo.GridColumnStyles.Add(CodOriginal)

        Dim Producto As New DataGridTextBoxColumn
        Producto.MappingName = "PRODUCTO"
        Producto.HeaderText = "Producto"
        Producto.Width = 250
        miTablaEstilo.GridColumnStyles.Add(Producto)

        Dim cantidad As New DataGridTextBoxColumn
        cantidad.MappingName = "CANTIDAD"
        cantidad.HeaderText = "Cantidad"
        cantidad.Width = 60
        miTablaEstilo.GridColumnStyles.Add(cantidad)

        ' ENTREGADO is shown as a check box next to the ordered and delivered quantities.
        Dim cantidadEntregada As New DataGridBoolColumn
        cantidadEntregada.MappingName = "ENTREGADO"
        cantidadEntregada.HeaderText = "Entregado"
        cantidadEntregada.FalseValue = 0
        cantidadEntregada.TrueValue = 1
        cantidadEntregada.Width = 80
        miTablaEstilo.GridColumnStyles.Add(cantidadEntregada)

        Dim Cant_Entregada As New DataGridTextBoxColumn
        Cant_Entregada.MappingName = "CANT_ENTREGADA"
        Cant_Entregada.HeaderText = "Cant. Entregada"

        Cant_Entregada.Width = 100
        miTablaEstilo.GridColumnStyles.Add(Cant_Entregada)


        dgProductos.TableStyles.Clear()
        dgProductos.TableStyles.Add(miTablaEstilo)
        dgProductos.CaptionText = "Productos"

    End Sub

    ''' <summary>
    ''' Rebuilds the empty table and both grid styles, then loads the transfer lines and the stored
    ''' differences. It then sets the edit lock from DEPOSITO_ENTREGADO, enables printing if a
    ''' delivery was already saved, and fills the preparer. The styles are applied again after the
    ''' data sources are bound. Any exception clears ds, sets the key back to 0, reopens the header
    ''' and shows the message, so save and delete do nothing until a transfer is loaded again.
    ''' </summary>
    Public Sub TraerDetalleFactura()
        MakeTableItems()
        MakeStyleItems()
        MakeStyle()
        Try

            ' ds is replaced by the returned dataset, and its first table becomes the grid source
            ' that AgregarProducto and Grabar work on.
            ds = sentEntrega.DsRecorrerTransferencia(txtNroComprobante.Tag)
            dgProductos.DataSource = ds.Tables(0)

            ' Replaces the empty table from MakeTableItems, so later code depends on the returned
            ' table having the columns CODPRODUCTO, CANTIDAD, CODIGOFACTURA, CODPRODUCTOFAC and
            ' DESPRODUCTOFAC.
            dtItems = sentEntrega.DsRecorrerErroresTransferencia(txtNroComprobante.Tag)
            Dg_Items_Errores.DataSource = dtItems

            ' ISNULL(DEPOSITO_ENTREGADO,0) is converted to Boolean, so any nonzero value locks
            ' product entry, the preparer box and the package count. A null or 0 value leaves them
            ' editable.
            Dim bandera As Boolean = sentFuncion.Validar_Tabla("ISNULL(DEPOSITO_ENTREGADO,0)", "TRANFERENCIA", "CODTRANSFERENCIA", txtNroComprobante.Tag, EmpCodigo, True)
            If bandera = False Then
                HabilitarDetalle(True)
                txt_Preparador.Enabled = True
                txt_Bulto.Enabled = True
            Else
                HabilitarDetalle(False)
                txt_Preparador.Enabled = False
                txt_Bulto.Enabled = False
            End If
            ' Printing is offered only when TRANSFERENCIAENTREGA already has rows for this
            ' transfer.
            If RegistroGrabado(txtNroComprobante.Tag) > 0 Then
                Btn_Imprimir.Enabled = True

            Else
                Btn_Imprimir.Enabled = False
            End If
            ' A transfer with no preparer gives 0, and the preparer fields keep the blanks set by
            ' LimpiarControles.
            txt_Preparador.Tag = sentFuncion.Validar_Tabla("ISNULL(CODPREPARADOR,0)", "TRANFERENCIA", "CODTRANSFERENCIA", txtNroComprobante.Tag, EmpCodigo, True)
            If txt_Preparador.Tag <> 0 Then
                lblPreparador.Text = sentFuncion.Descripcion_Tabla("ISNULL(DESPREPARADOR,'')", "PREPARADOR", "CODPREPARADOR", txt_Preparador.Tag, EmpCodigo, True)
                txt_Preparador.Text = sentFuncion.Descripcion_Tabla("ISNULL(numPREPARADOR,'')", "PREPARADOR", "CODPREPARADOR", txt_Preparador.Tag, EmpCodigo, True)
            End If
            MakeStyleItems()
            MakeStyle()
        Catch ex As Exception
            Dim x = ex.ToString
            ' Returns the form to header entry. With Tag at 0, btnGuardar_Click and
            ' btnEliminar_Click skip their work.
            ds.Clear()
            txtNroComprobante.Tag = 0
            HabilitarCabecera(True)
            HabilitarDetalle(False)
            Mensaje(ex.Message, WinPopup1)
        End Try
    End Sub

    Private Sub txtNroComprobante_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNroComprobante.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtTipoComprobante.Focus()

            Case Keys.Down

        End Select
        If e.KeyCode = Keys.F1 Then btnNuevo.PerformClick()
        If e.KeyCode = Keys.F2 Then btnGuardar.PerformClick()
        If e.KeyCode = Keys.F3 Then btnEliminar.PerformClick()
        If e.KeyCode = Keys.F4 Then btnBuscar.PerformClick()
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    ''' <summary>
    ''' Reads the IMAGEN bytes of the product whose key is in txtNumProducto.Tag. The previous image
    ''' is disposed before it is replaced. Any failure, such as no row, a null image or bytes that
    ''' are not a picture, ends in an empty PictureBox instead of an error.
    ''' </summary>
    Sub CARGARIMAGEN()
        Try
            PictureBox1.Tag = sentFuncion.NoEsExecuteScalarPeroMeSSirve("SELECT IMAGEN FROM PRODUCTOS WHERE CODPRODUCTO =" & txtNumProducto.Tag).Rows(0)("IMAGEN")
            If Not (PictureBox1.Image Is Nothing) Then
                PictureBox1.Image.Dispose()
            End If
            datos = PictureBox1.Tag
            MemoryFile = New IO.MemoryStream(datos)
            PictureBox1.Image = System.Drawing.Image.FromStream(MemoryFile)
        Catch ex As Exception
            PictureBox1.Image = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' A blank product code calls the barcode box's Validated handler. Otherwise the code is
    ''' upper-cased and matched against the trimmed CODIGOORIGINAL to get the key, and the barcode
    ''' box is filled from that key. The barcode and image lookups run before the zero-key check, so
    ''' an unknown code still clears them through those lookups.
    ''' </summary>
    Private Sub txtNumProducto_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumProducto.Validated
        If txtNumProducto.Text.Trim.Length = 0 Then
            Txt_codigoBarra_Validated(Nothing, Nothing)
        Else
            txtNumProducto.Text = txtNumProducto.Text.ToUpper
            lblDesProducto.Text = ""
            txtNumProducto.Tag = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "LTRIM(RTRIM(CODIGOORIGINAL))",
                                                           txtNumProducto.Text.Trim, EmpCodigo, True)
            Txt_codigoBarra.Text = sentFuncion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", txtNumProducto.Tag, EmpCodigo, True)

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
    ''' Adding needs either a product code or a barcode. With both empty, focus moves to Guardar as
    ''' the next step.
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
    ''' Matches the barcode against the transfer lines and updates the first matching line. Errores
    ''' becomes True when a line is found. Example with CANTIDAD 10 and CANT_ENTREGADA 8: entering 3
    ''' gives 11, which is over 10, so the line is capped at 10 and marked delivered. Entering 2
    ''' gives 10, so 2 is added and ENTREGADO becomes True. Entering -8 gives 0, and a difference
    ''' row is reduced first if possible. Entering -9 gives -1, which is refused unless a difference
    ''' row absorbs it.
    ''' </summary>
    Public Sub AgregarProducto()
        Dim i As Integer
        Dim Errores As Boolean = False
        Dim DescontarErrores As Boolean = False
        Dim cantidadRestante As Decimal

        ' Val turns "0", blank or non-numeric text into 0, so such input stops here and focus goes
        ' to the quantity box.
        If Val(txtCantidad.Text) = 0 Then
            Mensaje("Ingrese Cantidad...")
            txtCantidad.Focus()
            Exit Sub
        End If

        For i = 1 To (ds.Tables(0).Rows.Count)
            If ds.Tables(0).Rows(i - 1)("CODIGOBARRA") = Txt_codigoBarra.Text.Trim Then
                ' Captured before any addition, so it is the quantity delivered before this scan;
                ' it stays 0 when no line matches.
                cantidadRestante = ds.Tables(0).Rows(i - 1)("CANT_ENTREGADA")
                _codigoBarra = Txt_codigoBarra.Text.Trim
                Errores = True

                If ds.Tables(0).Rows(i - 1)("CANTIDAD") < ds.Tables(0).Rows(i - 1)("CANT_ENTREGADA") + Val(txtCantidad.Text) Then
                    Mensaje("Está ingresando mas productos que los cargados en la transferencia!", WinPopup1)
                    ds.Tables(0).Rows(i - 1)("CANT_ENTREGADA") = ds.Tables(0).Rows(i - 1)("CANTIDAD")
                    ds.Tables(0).Rows(i - 1)("ENTREGADO") = True
                Else
                    Dim cantidadCorregir As Decimal = ds.Tables(0).Rows(i - 1)("CANT_ENTREGADA") + Val(txtCantidad.Text)

                    If cantidadCorregir < 0 Then
                        ' DescontarCantidadProducto returns True only when it changed a difference
                        ' row. In that case the loop exits before CANT_ENTREGADA is touched, and
                        ' MakeDataSetItems is skipped below.
                        If DescontarCantidadProducto(txtNumProducto.Tag, Val(txtCantidad.Text)) = True Then
                            DescontarErrores = True
                            Exit For
                        Else
                            Mensaje("No puede ingresar una cantidad negativa")
                            txtCantidad.Focus()
                            Exit Sub
                        End If
                    ElseIf cantidadCorregir = 0 Then

                        ' A total of exactly zero first tries to cancel against the difference
                        ' row. If that fails, the code falls through and adds the negative
                        ' quantity, bringing the line down to 0 with ENTREGADO False.
                        If DescontarCantidadProducto(txtNumProducto.Tag, Val(txtCantidad.Text)) = True Then
                            DescontarErrores = True
                            Exit For
                        End If
                    End If

                    ds.Tables(0).Rows(i - 1)("CANT_ENTREGADA") += Val(txtCantidad.Text)

                    If ds.Tables(0).Rows(i - 1)("CANTIDAD") = ds.Tables(0).Rows(i - 1)("CANT_ENTREGADA") Then
                        ds.Tables(0).Rows(i - 1)("ENTREGADO") = True
                    Else
                        ds.Tables(0).Rows(i - 1)("ENTREGADO") = False
                    End If

                End If
                Exit For
            End If
        Next

        ' Stored for the replacement panel buttons, which run after this method has returned.
        bandera = cantidadRestante
        ' Runs for found and for unknown products alike, unless a difference row already absorbed
        ' the quantity. It receives the delivered quantity from before this scan.
        If DescontarErrores = False Then MakeDataSetItems(txtNumProducto.Tag, cantidadRestante)
        ' An unknown product keeps its inputs and, on Yes, opens the replacement panel, where
        ' MakeDataSetItems2 or MakeDataSetItems3 finish the entry. On No, focus returns to the
        ' product box with nothing cleared.
        If Errores = False Then

            Dim result As DialogResult = MessageBox.Show("Este producto no se encuentra en la factura,¿Desea reemplazarlo?", "Pregunta",
                                                         MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If result = DialogResult.Yes Then
                reemplazoLimpio = False
                PanelReemplazo.Visible = True
                txtCodCorrecto.Focus()
            Else
                Mensaje("No pasa nada")
                txtNumProducto.Focus()
                Exit Sub
            End If

        End If
        ' A matched product clears the inputs for the next scan and puts the product box in front
        ' of the hidden barcode box.
        If Errores = True Then
            PictureBox1.Image = Nothing
            txtNumProducto.Tag = "0"
            txtNumProducto.Text = ""
            lblDesProducto.Text = ""
            txtCantidad.Text = "0"
            Txt_codigoBarra.SendToBack()
            Txt_codigoBarra.Text = ""
            Txt_codigoBarra.Visible = False
            txtNumProducto.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' Works on a copy so that filtering does not change the RowFilter of dtItems' own view, which
    ''' is bound to the grid. It acts only when the first difference row for the product has a
    ''' positive CANTIDAD. It then adds the quantity, normally negative, to the first row with that
    ''' product, and removes the row when the sum is 0. Example: CANTIDAD 3 with -3 removes the row,
    ''' and with -1 leaves 2; both return True. It returns False when there is no row, the quantity
    ''' is not positive, or an exception is swallowed.
    ''' </summary>
    Function DescontarCantidadProducto(ByVal codproducto As Long, ByVal cantidad As Decimal) As Boolean
        Try

            Dim tabla As DataTable = dtItems.Copy()
            tabla.DefaultView.RowFilter = "CODPRODUCTO =" & codproducto
            If tabla.Rows.Count > 0 Then

                Dim cantidadVendida As Decimal = tabla.DefaultView(0)("CANTIDAD")

                If cantidadVendida > 0 Then
                    For I = 0 To dtItems.Rows.Count - 1

                        If dtItems.Rows(I)("CODPRODUCTO") = codproducto Then

                            If dtItems.Rows(I)("CANTIDAD") + cantidad = 0 Then
                                dtItems.Rows.RemoveAt(I)
                                Return True
                            End If

                            dtItems.Rows(I)("CANTIDAD") += cantidad
                            Return True
                        End If
                    Next I
                End If


            End If

        Catch ex As Exception
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Updates the difference row for the product. It reads the quantity sent in
    ''' TRANSFERENCIASDETALLE and uses the view filter to test whether a row exists. A product that
    ''' is in the transfer gets a new row with ENFACTURA 1, or its row is recalculated. A product
    ''' that is not in the transfer gets a row with ENFACTURA 0, or its row accumulates the
    ''' quantity. A key of 0 does nothing.
    ''' </summary>
    Public Sub MakeDataSetItems(ByVal CodProducto As Long, ByVal cantidadEntregada As Decimal)
        If Val(CodProducto) <> 0 Then
            Dim cantvendidaDetalle As String = Val(sentFuncion.Descripcion_Tabla("CANTIDADTRANFERENCIA", "TRANSFERENCIASDETALLE", "CODTRANSFERENCIA = " & txtNroComprobante.Tag & " AND CODPRODUCTO =" & CodProducto & " ---", "1", EmpCodigo, True))
            dtItems.DefaultView.RowFilter = "CODPRODUCTO =" & CodProducto
            If cantvendidaDetalle <> 0 Then

                ' With no row yet, the entered quantity is stored as it stands, even when the scan
                ' fully matched the transfer line.
                If dtItems.DefaultView.Count = 0 Then

                    Dim NewFila As DataRow
                    NewFila = dtItems.NewRow
                    NewFila("CODPRODUCTO") = CodProducto
                    NewFila("CODIGOBARRA") = Txt_codigoBarra.Text.Trim
                    NewFila("CODIGOORIGINAL") = txtNumProducto.Text.Trim
                    NewFila("DESPRODUCTO") = lblDesProducto.Text.Trim
                    NewFila("CANTIDAD") = Val(txtCantidad.Text.Trim)
                    NewFila("ENFACTURA") = 1
                    dtItems.Rows.Add(NewFila)

                Else
                    Dim tabla As DataTable = ds.Tables(0).Copy()
                    tabla.DefaultView.RowFilter = "CODPRODUCTO =" & CodProducto
                    Dim cantidadEntregar As Decimal = tabla.DefaultView(0)("CANT_ENTREGADA")
                    For I = 0 To dtItems.Rows.Count - 1

                        If dtItems.Rows(I)("CODPRODUCTO") = CodProducto Then
                            ' A quantity that cancels the row removes it, and the loop exits at
                            ' once so it does not continue over the shifted row indexes.
                            If (dtItems.Rows(I)("CANTIDAD") + Val(txtCantidad.Text)) = 0 Then
                                dtItems.Rows.RemoveAt(I)
                                Exit For
                            Else

                                Dim cantidadVendida As Decimal = CType(cantvendidaDetalle, Decimal)
                                Dim cantidadEntregada2 As Decimal = CType(dtItems.Rows(I)("CANTIDAD"), Decimal)
                                Dim cantidadFinal As Decimal
                                cantidadFinal = 0
                                ' Example: 10 sent, delivered before 8, entered 3. A row holding 2
                                ' becomes (2+8)+3-10 = 3. A row holding -1 ignores its own value
                                ' and becomes 8+3-10 = 1.
                                If cantidadEntregada2 < 0 Then
                                    cantidadFinal = cantidadEntregada + Val(txtCantidad.Text) - cantidadVendida
                                Else
                                    cantidadFinal = (cantidadEntregada2 + cantidadEntregada) + Val(txtCantidad.Text) - cantidadVendida
                                End If

                                dtItems.Rows(I)("CANTIDAD") = cantidadFinal
                            End If

                        End If
                    Next I

                End If

            Else
                If dtItems.DefaultView.Count = 0 Then

                    Dim NewFila As DataRow
                    NewFila = dtItems.NewRow
                    NewFila("CODPRODUCTO") = CodProducto
                    NewFila("CODIGOBARRA") = Txt_codigoBarra.Text.Trim
                    NewFila("CODIGOORIGINAL") = txtNumProducto.Text.Trim
                    NewFila("DESPRODUCTO") = lblDesProducto.Text.Trim
                    NewFila("CANTIDAD") = Val(txtCantidad.Text.Trim)
                    NewFila("ENFACTURA") = 0
                    dtItems.Rows.Add(NewFila)

                Else
                    ' For products outside the transfer, the entered quantity is added to the row,
                    ' and a sum of 0 removes it. Example: a row holding 2 with -2 entered is
                    ' deleted.
                    For I = 0 To dtItems.Rows.Count - 1
                        If dtItems.Rows(I)("CODPRODUCTO") = CodProducto Then
                            If dtItems.Rows(I)("CANTIDAD") + Val(txtCantidad.Text) = 0 Then
                                dtItems.Rows.RemoveAt(I)
                                Exit For
                            End If
                            dtItems.Rows(I)("CANTIDAD") += Val(txtCantidad.Text)
                        End If
                    Next I
                End If
            End If

            ' The filter is cleared so that the grid, which shows the default view, lists every
            ' difference again.
            dtItems.DefaultView.RowFilter = ""
            Dg_Items_Errores.DataSource = dtItems
        End If

    End Sub

    Private Sub btnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click
        Modificar()
    End Sub

    ''' <summary>
    ''' Reopens product entry on the transfer already loaded, without reloading ds or dtItems.
    ''' </summary>
    Public Sub Modificar()
        HabilitarBotones(False)
        lblFecha.Text = Date.Now
        HabilitarDetalle(True)
        txtNumProducto.Focus()
    End Sub

    ''' <summary>
    ''' Enter sets the quantity to 1 when it is 0 or blank and moves to the quantity box, which is
    ''' how one-unit scans flow. The asterisk lookup lists only products that appear in this
    ''' transfer's detail, using the COUNT subquery, and CARGARPRODUCTO copies the choice into the
    ''' form.
    ''' </summary>
    Private Sub txtNumProducto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumProducto.KeyPress
        Dim tecla As Short
        tecla = Strings.Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            If Val(txtCantidad.Text) = 0 Then txtCantidad.Text = 1
            txtCantidad.Focus()
        End If

        If tecla = 42 Then
            Buscar_Tabla_Ultimo("PRODUCTOS P", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos",
                                "(SELECT COUNT(*)FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = " & txtNroComprobante.Tag & vbNewLine &
                                "AND CODPRODUCTO = P.CODPRODUCTO )>0 AND P.CODEMPRESA =",
                                "", "", "CODIGOORIGINAL", "Codigo Original", "", "", "", "", "", "")

            CARGARPRODUCTO()

            e.Handled = True
        End If

        If (tecla = 0) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Saving needs a loaded transfer key; with 0, F2 and the button do nothing.
    ''' </summary>
    Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        If txtNroComprobante.Tag <> 0 Then
            Grabar()
        End If
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Cancelar()
    End Sub

    ''' <summary>
    ''' Counts the saved delivery rows for the transfer. A count above 0 makes Grabar modify instead
    ''' of insert, enables printing, and allows the errors window to open.
    ''' </summary>
    Public Function RegistroGrabado(ByVal codTransferencia As Long) As Long
        Return sentFuncion.ExecuteScalar("SELECT COUNT(CODTRANSFERENCIA) FROM TRANSFERENCIAENTREGA WHERE CODTRANSFERENCIA =" & codTransferencia)
    End Function
    Public Sub Grabar()
        If txt_Preparador.Text.Trim = "" Then
            Mensaje("Ingrese Preparador")
            txt_Preparador.Focus()
            Exit Sub
        End If

        Dim Cadena = ""
        Dim bandera As Byte = 1
        ' Only a copy is scanned here; the data sent to the controller is ds.Tables(0) itself.
        Dim d As DataTable = ds.Tables(0).Copy
        For I = 0 To d.Rows.Count - 1
            If d.Rows(I)("CANT_ENTREGADA") <> d.Rows(I)("CANTIDAD") Then Cadena = "La cantidad entregada no es igual a la cantidad a entregar" & vbNewLine
            If d.Rows(I)("ENTREGADO") = False Then bandera = 0
        Next

        Dim frm As New frmMensaje
        frm.lblMensaje.Text = Cadena & "¿Desea guardar las entregas de estos productos?"
        frm.ShowDialog()
        frm.cmdSi.Focus()
        ' Only a Cancel result stops the save; any other way the dialog closes goes on to save.
        If frm.DialogResult = DialogResult.Cancel Then
            frm.Dispose()
            Exit Sub
        End If
        frm.Dispose()

        ' The first save inserts a delivery; later saves modify it, so RegistroGrabado must be
        ' read before saving, not after.
        If RegistroGrabado(txtNroComprobante.Tag) = 0 Then
            If sentControlador.InsertarTransferenciaEntrega(txtNroComprobante.Tag, ds.Tables(0), SucCodigo, EmpCodigo, CodControlador, UsuCodigo, txt_Preparador.Tag, txt_Bulto.Text, dtItems, bandera) Then
                Mensaje("Registro guardado correctamente", WinPopup1)
                Btn_Imprimir.Enabled = True
            Else
                Mensaje("Registro no guardado", WinPopup1)
            End If
        Else
            If sentControlador.ModificarTransferenciaEntrega(txtNroComprobante.Tag, ds.Tables(0), SucCodigo, EmpCodigo, txt_Preparador.Tag, UsuCodigo, bandera, txt_Bulto.Text) Then
                Mensaje("Registro guardado correctamente", WinPopup1)
                Btn_Imprimir.Enabled = True
            Else
                Mensaje("Registro no guardado", WinPopup1)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns to header entry without rebuilding dtItems. Nuevo is the path that starts a fresh
    ''' difference table.
    ''' </summary>
    Public Sub Cancelar()
        LimpiarControles()
        HabilitarBotones(True)
        HabilitarCabecera(True)
        HabilitarDetalle(False)
        txtNroComprobante.Focus()
    End Sub

    ''' <summary>
    ''' Nuevo runs after Eliminar whether or not the user confirmed, so the form is cleared in
    ''' either case.
    ''' </summary>
    Private Sub btnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminar.Click
        If txtNroComprobante.Tag <> 0 Then
            Eliminar()
            Nuevo()
        End If
    End Sub

    ''' <summary>
    ''' Unlike Grabar, which stops only on Cancel, this deletes only on an explicit Yes from
    ''' frmMensaje.
    ''' </summary>
    Public Sub Eliminar()
        Dim frm As New frmMensaje
        frm.lblMensaje.Text = "¿Desea eliminar las entregas de estos productos?"
        frm.ShowDialog()
        If frm.DialogResult = DialogResult.Yes Then
            If sentControlador.EliminarTransferenciaEntrega(txtNroComprobante.Tag, UsuCodigo, EmpCodigo) Then
                Mensaje("Registros eliminados", WinPopup1)
            Else
                Mensaje("No se eliminaron registros", WinPopup1)
            End If
        End If
        frm.Dispose()
    End Sub

    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' FechaCompro and the voucher type key are taken from the chosen transfer, so Validated
    ''' requeries with them.
    ''' </summary>
    Public Sub Buscar()

        ' Unlike the asterisk in the number box, this lookup is not limited to a voucher type; it
        ' filters only by company. Afterwards only the type box's Tag is set, and its text and
        ' label stay as they were.
        Buscar_Tabla_Ultimo("TRANFERENCIA T JOIN TIPOCOMPROBANTE TC ON T.CODCOMPROBANTE = TC.CODCOMPROBANTE" & vbNewLine &
                               "JOIN SUCURSAL S1 ON S1.CODSUCURSAL = T.CODSUCURSAL JOIN SUCURSAL S2 ON S2.CODSUCURSAL = T.SUCURSALDESTINO",
                                  "RTRIM(CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103))", "T.CODTRANSFERENCIA", "T.NUMTRANSFERENCIA",
                                  "Buscar Transferencia", "T.CODEMPRESA=", "", "",
                                  "S1.DESSUCURSAL", "Sucursal Origen", "S2.DESSUCURSAL", "Sucursal Destino", "", "", "", "")

        If (Campo_clave_tablas <> 0) Then
            txtNroComprobante.Tag = Campo_clave_tablas
            txtNroComprobante.Text = Campo_numero_tablas
            lblComprobante.Text = Campo_descripcion_tablas
            FechaCompro = Campo_descripcion_tablas
            txtTipoComprobante.Tag = sentFuncion.ExecuteScalar("SELECT CODCOMPROBANTE FROM TRANFERENCIA WHERE CODTRANSFERENCIA = " & Campo_clave_tablas)
            txtNroComprobante_Validated(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' The same F1 to F4 shortcuts at form level, without Escape.
    ''' </summary>
    Private Sub frmEntrega_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then btnNuevo.PerformClick()
        If e.KeyCode = Keys.F2 Then btnGuardar.PerformClick()
        If e.KeyCode = Keys.F3 Then btnEliminar.PerformClick()
        If e.KeyCode = Keys.F4 Then btnBuscar.PerformClick()
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub GroupBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GroupBox1.KeyDown
        If e.KeyCode = Keys.F1 Then btnNuevo.PerformClick()
        If e.KeyCode = Keys.F2 Then btnGuardar.PerformClick()
        If e.KeyCode = Keys.F3 Then btnEliminar.PerformClick()
        If e.KeyCode = Keys.F4 Then btnBuscar.PerformClick()
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub txtNumProducto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumProducto.KeyDown
        If e.KeyCode = Keys.F1 Then btnNuevo.PerformClick()
        If e.KeyCode = Keys.F2 Then btnGuardar.PerformClick()
        If e.KeyCode = Keys.F3 Then btnEliminar.PerformClick()
        If e.KeyCode = Keys.F4 Then btnBuscar.PerformClick()
        ' e.Control is True for any key pressed with Ctrl held, including Ctrl alone. After a
        ' barcode has matched, it empties and shows the quantity box so a quantity can be typed by
        ' hand.
        If e.Control = True Then
            If _codigoBarra <> "" Then
                txtCantidad.Text = ""
                txtCantidad.Visible = True
                txtCantidad.Focus()
            End If

        End If

        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub


    Private Sub btnAgregar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnAgregar.KeyDown
        If e.KeyCode = Keys.F1 Then btnNuevo.PerformClick()
        If e.KeyCode = Keys.F2 Then btnGuardar.PerformClick()
        If e.KeyCode = Keys.F3 Then btnEliminar.PerformClick()
        If e.KeyCode = Keys.F4 Then btnBuscar.PerformClick()
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub btnNuevo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnNuevo.KeyDown
        If e.KeyCode = Keys.F1 Then btnNuevo.PerformClick()
        If e.KeyCode = Keys.F2 Then btnGuardar.PerformClick()
        If e.KeyCode = Keys.F3 Then btnEliminar.PerformClick()
        If e.KeyCode = Keys.F4 Then btnBuscar.PerformClick()
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub btnGuardar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnGuardar.KeyDown
        If e.KeyCode = Keys.F1 Then btnNuevo.PerformClick()
        If e.KeyCode = Keys.F2 Then btnGuardar.PerformClick()
        If e.KeyCode = Keys.F3 Then btnEliminar.PerformClick()
        If e.KeyCode = Keys.F4 Then btnBuscar.PerformClick()
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub btnEliminar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnEliminar.KeyDown
        If e.KeyCode = Keys.F1 Then btnNuevo.PerformClick()
        If e.KeyCode = Keys.F2 Then btnGuardar.PerformClick()
        If e.KeyCode = Keys.F3 Then btnEliminar.PerformClick()
        If e.KeyCode = Keys.F4 Then btnBuscar.PerformClick()
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub btnBuscar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnBuscar.KeyDown
        If e.KeyCode = Keys.F1 Then btnNuevo.PerformClick()
        If e.KeyCode = Keys.F2 Then btnGuardar.PerformClick()
        If e.KeyCode = Keys.F3 Then btnEliminar.PerformClick()
        If e.KeyCode = Keys.F4 Then btnBuscar.PerformClick()
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub txtCantidad_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCantidad.TextChanged

    End Sub

    Private Sub txtCantidad_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCantidad.Validated

    End Sub

    ''' <summary>
    ''' Only digits, asterisk, minus, period, comma, backspace, carriage return and space get
    ''' through. The minus sign lets negative corrections reach AgregarProducto. Enter presses
    ''' Agregar, so the scan flow is product, Enter, quantity, Enter.
    ''' </summary>
    Private Sub txtCantidad_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCantidad.KeyPress
        Dim tecla As Short
        tecla = Strings.Asc(e.KeyChar)
        Dim Permitidos As String
        Permitidos = "0123456789*-.," & Chr(8) & vbCr & " "

        If (InStr(Permitidos, CStr(e.KeyChar)) = 0) Then
            e.Handled = True
        End If

        If tecla = Keys.Enter Then
            btnAgregar.PerformClick()
        End If


        If (tecla = 0) Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Sets CANT_ENTREGADA to the given total instead of adding to it, on the first line with that
    ''' barcode, and only when the total does not exceed CANTIDAD. ENTREGADO is set to True on
    ''' equality and is never set back to False here. Example: CANTIDAD 10 with 7 stores 7 and
    ''' leaves ENTREGADO unchanged.
    ''' </summary>
    Private Sub CorrigeCantidad(ByVal _codBarra As String, ByVal _cantidad As Decimal)
        Dim i As Integer
        Dim Errores As Boolean = False

        For i = 1 To (ds.Tables(0).Rows.Count)
            If ds.Tables(0).Rows(i - 1)("CODIGOBARRA") = _codBarra Then
                Errores = True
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
        If Errores = False Then Mensaje("Este producto no fue facturado!", WinPopup1)
        txtNumProducto.Text = ""
        lblDesProducto.Text = ""
    End Sub

    Private Sub txtNroComprobante_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtNroComprobante.Validating

    End Sub

    Private Sub Txt_codigoBarra_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt_codigoBarra.Validated
    End Sub

    ''' <summary>
    ''' Opens the product lookup filtered only by company, unlike the asterisk lookups, which are
    ''' limited to products in the transfer.
    ''' </summary>
    Private Sub buscar_productos()
        Buscar_Tabla_Ultimo("PRODUCTOS P", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "P.CODEMPRESA =",
                            "", "", "CODIGOORIGINAL", "Codigo Original", "", "", "", "", "", "")
    End Sub

    ''' <summary>
    ''' Copies a lookup choice into the product inputs, including Campo1_clave as the product code.
    ''' When that code is blank, the barcode box is brought forward so the item can still be
    ''' identified; otherwise it is hidden. A quantity of "0" becomes "1" for a single-unit scan. A
    ''' key of 0 or less changes nothing.
    ''' </summary>
    Public Sub CARGARPRODUCTO()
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
    ''' <summary>
    ''' Opens the unrestricted product lookup, then loads the choice into the inputs.
    ''' </summary>
    Private Sub Btn_Productos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Productos.Click

        buscar_productos()
        CARGARPRODUCTO()

    End Sub

    ''' <summary>
    ''' Runs on Validated despite its name. It resolves NUMPREPARADOR to a key and refocuses the box
    ''' on an unknown code. Blank text leaves the Tag unchanged, and Grabar checks only the text
    ''' while sending the Tag.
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
    ''' Enter moves to the product box, and the asterisk opens the preparer lookup, copying key,
    ''' number and name when a nonzero key comes back.
    ''' </summary>
    Private Sub txt_Preparador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Preparador.KeyPress
        Dim tecla As Short
        tecla = Strings.Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            txtNumProducto.Focus()
        End If

        If tecla = 42 Then
            Buscar_Tabla_Ultimo("PREPARADOR", "DESPREPARADOR", "CODPREPARADOR", "NUMPREPARADOR", "Buscar Preparador", "", "", "", "", "", "", "", "", "", "", "")
            If (Campo_clave_tablas <> 0) Then
                txt_Preparador.Tag = Campo_clave_tablas
                txt_Preparador.Text = Campo_numero_tablas
                lblPreparador.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If (tecla = 0) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down move between the number box and the package count.
    ''' </summary>
    Private Sub txt_Preparador_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Preparador.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtNroComprobante.Focus()

            Case Keys.Down
                txt_Bulto.Focus()
        End Select
    End Sub

    Private Sub txt_Preparador_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Preparador.TextChanged

    End Sub

    Private Sub Dg_Items_Errores_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles Dg_Items_Errores.Navigate

    End Sub

    Private Sub txt_Bulto_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Bulto.ValueChanged

    End Sub

    ''' <summary>
    ''' Enter jumps to the product box, so the package count can be entered at any point in the scan
    ''' flow.
    ''' </summary>
    Private Sub txt_Bulto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Bulto.KeyPress
        Dim tecla As Short
        tecla = Strings.Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            txtNumProducto.Focus()
        End If
        If (tecla = 0) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txt_Bulto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Bulto.KeyDown

    End Sub
    ''' <summary>
    ''' nomImpresora is assigned only when the print dialog returns OK, so after a cancel an earlier
    ''' choice is reused, and an empty name stops the print. One label is printed for each package
    ''' number from 1 to the package count; for example, 3 prints labels 1, 2 and 3, and 0 prints
    ''' none. An exception shows its text and stops the labels still to print.
    ''' </summary>
    Private Sub imprimir()

        Dim informe As New SentInformes.Informes
        Dim documento As New System.Drawing.Printing.PrintDocument
        PrintDialog1.PrinterSettings = documento.PrinterSettings
        PrintDialog1.UseEXDialog = True
        If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            documento.PrinterSettings = PrintDialog1.PrinterSettings
            nomImpresora = documento.PrinterSettings.PrinterName
        End If
        If nomImpresora = "" Then
            Mensaje("La impresora especificada no es válida")
        Else
            Try
                For I = 1 To CInt(txt_Bulto.Text)
                    informe.ImprimirBultoEntregaZebra(nomImpresora, txtNroComprobante.Tag, SucCodigo, I, EmpCodigo)
                Next

            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try

        End If
    End Sub
    Private Sub Btn_Imprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_Imprimir.Click
        imprimir()
    End Sub

    ''' <summary>
    ''' The errors window needs a saved delivery and receives the transfer key through its Tag.
    ''' ModuloCodigo is set before two access checks, the menu option entry and then the module
    ''' permission. The unused button bt fills the permission routine's button parameters.
    ''' </summary>
    Private Sub Btn_Errores_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Errores.Click
        If RegistroGrabado(txtNroComprobante.Tag) = 0 Then
            Mensaje("Primero debe grabar el movimiento", WinPopup1)
            Exit Sub
        End If
        Dim f As New ErroresTransferencia
        f.Tag = txtNroComprobante.Tag
        Dim bt As New Button
        ModuloCodigo = "Errores de Controlador"

        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = False Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS",
                                                        "MODULOUSUARIO", bt, bt, bt, bt, bt, bt, bt, bt, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            Else
                f.ShowDialog()

            End If
        End If

    End Sub

    Private Sub txtNumProducto_TextChanged(sender As Object, e As EventArgs) Handles txtNumProducto.TextChanged

    End Sub

    ''' <summary>
    ''' Same Enter and asterisk behaviour as the product box, so an item can be found from either
    ''' box.
    ''' </summary>
    Private Sub Txt_codigoBarra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Txt_codigoBarra.KeyPress
        Dim tecla As Short
        tecla = Strings.Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            If Val(txtCantidad.Text) = 0 Then txtCantidad.Text = 1
            txtCantidad.Focus()
        End If

        If tecla = 42 Then
            Buscar_Tabla_Ultimo("PRODUCTOS P", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos",
                                "(SELECT COUNT(*)FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = " & txtNroComprobante.Tag & vbNewLine &
                                "AND CODPRODUCTO = P.CODPRODUCTO )>0 AND P.CODEMPRESA =",
                                "", "", "CODIGOORIGINAL", "Codigo Original", "", "", "", "", "", "")

            CARGARPRODUCTO()

            e.Handled = True
        End If

        If (tecla = 0) Then
            e.Handled = True
        End If
    End Sub

    Private Sub Panel3_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint

    End Sub

    ''' <summary>
    ''' The first repaint after the panel is shown clears the entered code and its Tag; later
    ''' repaints keep them.
    ''' </summary>
    Private Sub PanelReemplazo_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles PanelReemplazo.Paint
        If reemplazoLimpio Then Exit Sub
        reemplazoLimpio = True
        txtCodCorrecto.Text = ""
        txtCodCorrecto.Tag = 0
        txtCodCorrecto.Focus()
    End Sub

    Private Sub txtCodCorrecto_TextChanged(sender As Object, e As EventArgs) Handles txtCodCorrecto.TextChanged

    End Sub

    ''' <summary>
    ''' The asterisk picks a replacement from the products in this transfer through CARGARPRODUCTO2.
    ''' Enter moves on to Aceptar only after a replacement key has been chosen.
    ''' </summary>
    Private Sub txtCodCorrecto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCodCorrecto.KeyPress
        Dim tecla As Short
        tecla = Strings.Asc(e.KeyChar)

        If tecla = 42 Then
            Buscar_Tabla_Ultimo("PRODUCTOS P", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos",
                                "(SELECT COUNT(*)FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = " & txtNroComprobante.Tag & vbNewLine &
                                "AND CODPRODUCTO = P.CODPRODUCTO )>0 AND P.CODEMPRESA =",
                                "", "", "CODIGOORIGINAL", "Codigo Original", "", "", "", "", "", "")
            CARGARPRODUCTO2()
            e.Handled = True

        End If
        If tecla = Keys.Enter Then
            If txtCodCorrecto.Tag = 0 Then
                Mensaje("Seleccione un articulo de la factura")
            Else
                Aceptar.Focus()
            End If

        End If

        If (tecla = 0) Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Fills the replacement fields from the last lookup; a key of 0 or less leaves them unchanged.
    ''' </summary>
    Public Sub CARGARPRODUCTO2()
        If Campo_clave_tablas > 0 Then
            txtCodCorrecto.Text = Campo_numero_tablas
            txtCodCorrecto.Tag = Campo_clave_tablas
            lblProducto.Text = Campo_descripcion_tablas
        End If
    End Sub

    ''' <summary>
    ''' Hides the panel and applies the replacement to the difference row, using the delivered
    ''' quantity saved in the bandera field.
    ''' </summary>
    Private Sub Aceptar_Click(sender As Object, e As EventArgs) Handles Aceptar.Click
        PanelReemplazo.Visible = False
        MakeDataSetItems2(txtNumProducto.Tag, bandera)
        txtNumProducto.Focus()
    End Sub

    ''' <summary>
    ''' The local bandera is 0, so the update block always runs. By this point, the row for a
    ''' product missing from the transfer was already added with ENFACTURA 0 by MakeDataSetItems in
    ''' AgregarProducto. Example: CANTIDAD 4 with quantity 2 goes 4-2=2 and then 2+2=4, so the row
    ''' keeps 4 and gains the replacement's code, key and name. The product and replacement inputs
    ''' are then cleared for the next scan.
    ''' </summary>
    Public Sub MakeDataSetItems2(ByVal CodProducto As Long, ByVal cantidadEntregada As Decimal)
        Dim bandera As Integer = 0
        Dim Cantidad1 As Integer

        If Val(CodProducto) <> 0 Then
            Dim cantvendidaDetalle As String = Val(sentFuncion.Descripcion_Tabla("CANTIDADVENTA", "VENTASDETALLE", "CODVENTA = " & txtNroComprobante.Tag & " AND CODPRODUCTO =" & CodProducto & " ---", "1", EmpCodigo, True))
            dtItems.DefaultView.RowFilter = "CODPRODUCTO =" & CodProducto

            Cantidad1 = dtItems.Rows.Count

            If bandera <> 1 Then
                For I = 0 To dtItems.Rows.Count - 1
                    If dtItems.Rows(I)("CODPRODUCTO") = CodProducto Then
                        dtItems.Rows(I)("CANTIDAD") = dtItems.Rows(I)("CANTIDAD") - Val(txtCantidad.Text)
                    End If
                    If dtItems.Rows(I)("CODPRODUCTO") = CodProducto Then
                        'Agregado: despupes de la transferncia
                        dtItems.Rows(I)("CODIGOFACTURA") = txtCodCorrecto.Text
                        dtItems.Rows(I)("CODPRODUCTOFAC") = txtCodCorrecto.Tag
                        dtItems.Rows(I)("DESPRODUCTOFAC") = lblProducto.Text
                        dtItems.Rows(I)("CANTIDAD") = dtItems.Rows(I)("CANTIDAD") + Val(txtCantidad.Text)

                    End If

                Next I
            End If

        End If

        dtItems.DefaultView.RowFilter = ""
        Dg_Items_Errores.DataSource = dtItems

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
    ''' Discards the unknown product's difference row and closes the panel. The product inputs are
    ''' not cleared on this path.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        MakeDataSetItems3(txtNumProducto.Tag, bandera)
        PanelReemplazo.Visible = False
        txtNumProducto.BringToFront()
        txtNumProducto.Focus()
    End Sub
    ''' <summary>
    ''' Removes the first difference row for the product and stops, then clears the view filter so
    ''' the grid shows every remaining row.
    ''' </summary>
    Public Sub MakeDataSetItems3(ByVal CodProducto As Long, ByVal cantidadEntregada As Decimal)
        If Val(CodProducto) <> 0 Then

            For I = 0 To dtItems.Rows.Count - 1
                If dtItems.Rows(I)("CODPRODUCTO") = CodProducto Then
                    dtItems.Rows.RemoveAt(I)
                    Exit For
                End If

            Next
        End If

        dtItems.DefaultView.RowFilter = ""
        Dg_Items_Errores.DataSource = dtItems
    End Sub


End Class
End Namespace
