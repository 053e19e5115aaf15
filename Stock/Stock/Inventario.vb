' Drives an inventory-count entry form: it reads the window state and gradient colors from
' ElriVo.xml beside the assembly, styles the form's direct child controls from Principal's font
' and color settings, and paints a diagonal gradient background. The Load handler runs
' configuration, styling, table creation and clearing, then calls Nuevo, which fills the header
' defaults and puts the form in edit mode. Detail lines typed into TextBox9, TextBox10 and the
' TxtMoneda boxes are checked by agregarDetalle and written by MakeDataSet into the shared
' detInventario table, which dgDetalle shows through myDataSet. The EstadoDetalle and Linea fields
' decide whether the next write appends a row or overwrites the row CargarLinea loaded. txtFocus
' carries a text command that its GotFocus handler acts on, Esc closes the form, and F2 and F1 run
' the two link-label actions.
Imports System.Xml
Imports System.IO
Imports Funcion
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Namespace stock
Partial Public Class Inventario
    Inherits System.Windows.Forms.Form

    Public Sub Mensaje(ByVal mensaje_a_desplegar As String)
        ' The text "0" means there is nothing to show, so no popup is configured. Any other text
        ' is shown in a self-hiding, fading popup titled ElriVo.
        If mensaje_a_desplegar = "0" Then
        Else
            'Configurando la Alerta'
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_a_desplegar
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupGosth = True
            WinPopup1.WinPopupAutoHide = True
        End If
    End Sub

    ''' <summary>
    ''' Only the direct children of elControl are visited, so controls nested inside a GroupBox or
    ''' panel keep their own font and are not wired for Esc. Matching uses the exact runtime type
    ''' name, so a subclass with a different name gets neither style.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim MiFuncion As New Funcion.Funcion
        ' Each configured size is raised by a quarter point, so a setting of 8 gives an 8.25-point
        ' font.
        Dim fontsize1 As Single = Principal.TAMANO1 + 0.25
        Dim fontsize2 As Single = Principal.TAMANO2 + 0.25
        Dim fontsize3 As Single = Principal.TAMANO3 + 0.25
        Dim fontsize4 As Single = Principal.TAMANO4 + 0.25
        For Each ctrl As Control In elControl.Controls
            ' Every direct child closes the form on Esc through Salir, whatever its type.
            AddHandler ctrl.KeyPress, AddressOf Salir
            'Si son Textbox'
            If ctrl.GetType.Name = "TextBox" Or ctrl.GetType.Name = "TxtConta" Or ctrl.GetType.Name = "ComboBox" Or ctrl.GetType.Name = "TxtMoneda" Or ctrl.GetType.Name = "DataGrid" Then
                ctrl.Font = New Drawing.Font("Microsoft Sans Serif", fontsize1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(MiFuncion.ColorRed(Principal.CONCOLOR1), MiFuncion.ColorGreen(Principal.CONCOLOR1), MiFuncion.ColorBlue(Principal.CONCOLOR1))
            End If
            'Si son Labels'
            If ctrl.GetType.Name = "Label" Or ctrl.GetType.Name = "GroupBox" Or ctrl.GetType.Name = "FlatRadioButton" Then
                ctrl.Font = New Drawing.Font("Microsoft Sans Serif", fontsize2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(MiFuncion.ColorRed(Principal.CONCOLOR2), MiFuncion.ColorGreen(Principal.CONCOLOR2), MiFuncion.ColorBlue(Principal.CONCOLOR2))
            End If
            'Si son Check'
            If ctrl.GetType.Name = "FlatCheckBox" Then
                ctrl.Font = New Drawing.Font("Microsoft Sans Serif", fontsize1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(MiFuncion.ColorRed(Principal.CONCOLOR4), MiFuncion.ColorGreen(Principal.CONCOLOR4), MiFuncion.ColorBlue(Principal.CONCOLOR4))
            End If
            'Si son Botones'
            If ctrl.GetType.Name = "Button" Then
                ctrl.Font = New Drawing.Font("Microsoft Sans Serif", fontsize3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(MiFuncion.ColorRed(Principal.CONCOLOR3), MiFuncion.ColorGreen(Principal.CONCOLOR3), MiFuncion.ColorBlue(Principal.CONCOLOR3))
            End If
        Next
    End Sub

    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' The character code 27 is Esc, so pressing Escape while one of the wired controls or the
        ' form has the key closes the form.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Close()
        End If
    End Sub

    Public Sub Configuraciones()
        Dim ChildPath As String
        Dim archivoDeConfig As String
        Dim nodoNuevo As XmlNode 'Un Nodo Nuevo
        Dim MyAssembly As System.Reflection.Assembly
        ' The config file is looked up in the folder of the executing assembly, not in the current
        ' working directory.
        MyAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        ChildPath = MyAssembly.Location
        archivoDeConfig = ChildPath
        archivoDeConfig = Path.GetDirectoryName(ChildPath)
        'el archivo de configuracio'
        Dim fileConfig As New System.IO.FileInfo(archivoDeConfig & "\ElriVo.xml")
        'El xmlDocument de mi archivo'
        Dim xmlDocument As New XmlDocument
        ' A missing ElriVo.xml beside the executing assembly makes Load throw, and a missing
        ' configuration or Usuario element leaves the loop with Nothing to iterate.
        xmlDocument.Load(fileConfig.FullName)

        For Each nodoNuevo In xmlDocument("configuration")("Usuario")
            ' Only "add" elements are read, and each is checked against all three keys. A later
            ' element with the same key overrides an earlier one because it is applied afterwards.
            If nodoNuevo.Name = "add" Then
                If nodoNuevo.Attributes.GetNamedItem("key").Value = "Inventario" Then
                    ' Only the exact value "1" maximizes the form; any other value, including an
                    ' empty one, leaves it in the normal state.
                    If nodoNuevo.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If

                If nodoNuevo.Attributes.GetNamedItem("key").Value = "InventarioColor1" Then
                    ' The value is taken as a color name, so it must be a known color name for the
                    ' gradient to show the intended color.
                    TopLeftColor.Color = Color.FromName(nodoNuevo.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If nodoNuevo.Attributes.GetNamedItem("key").Value = "InventarioColor2" Then
                    BottomRightColor.Color = Color.FromName(nodoNuevo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh repaints the form at once, so OnPaintBackground draws the gradient with the new
        ' pair of colors. The names are then kept in Color1 and Color2.
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As Brush = Nothing
        Try
            ' The gradient runs from the top-left color to the bottom-right color across the
            ' client area. The base background is never painted, so this fill is the whole
            ' background.
            br = New LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, ClientRectangle)
        Catch
        Finally
            If br IsNot Nothing Then
                br.Dispose()
            End If
        End Try
    End Sub

    Sub limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        ' The hidden fields are reset to fixed starting values rather than blanks: TextBox8 to "0"
        ' and TextBox13 to "1".
        TextBox8.Text = "0"
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox13.Text = "1"
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda19.Text = ""
        TxtMoneda20.Text = ""
        TxtMoneda21.Text = ""
        TxtMoneda4.Visible = False
        LinkLabel1.Enabled = False
        LinkLabel2.Enabled = False
        Label1.Text = ""
        Label20.Text = ""
        Label6.Text = ""
        cmdGrabar.Text = ""
        TextBox1.Visible = False
        TextBox13.Visible = False
        TextBox6.Visible = False
        TextBox8.Visible = False
        TxtMoneda1.Visible = False
        TxtMoneda2.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda19.Visible = False
        TxtMoneda20.Visible = False
        TxtMoneda21.Visible = False

        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing

        ' A DataTable can belong to only one DataSet. detInventario is detached from its old set
        ' so that MakeDataSet can later add it to the new myDataSet without Tables.Add throwing.
        ' On the first call from Load it has no set yet.
        If detInventario.DataSet IsNot Nothing Then
            detInventario.DataSet.Tables.Remove(detInventario)
        End If
        myDataSet = New DataSet("detInventario")
        ' The fresh DataSet has no detInventario table yet, so this binds the grid to Nothing and
        ' leaves it empty until agregarDetalle rebinds it.
        dgDetalle.DataSource = myDataSet.tables("detInventario")
        ' The three tables must already exist, so Texto, which builds them, has to run before the
        ' first limpiar.
        detInventario.Rows.Clear()
        dtArchivo.Rows.Clear()
        dtNo.Rows.Clear()
        RadioButton1.Checked = True
        RadioButton2.Checked = False
        TextBox2.Enabled = True
        GroupBox4.Enabled = True
        CheckBox1.Enabled = True
        CargarFormaPago = 3
    End Sub

    Private Sub limpiarDetalle()
        ' Each of the paired controls has its "1" member brought in front of its "2" member, which
        ' restores the starting look of the detail toolbar. The entry fields for code,
        ' description, quantity and cost are then emptied.
        Nuevo1.BringToFront()
        Nuevo2.SendToBack()
        Copiar1.BringToFront()
        Copiar2.SendToBack()
        Zoom1.BringToFront()
        Zoom2.SendToBack()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
    End Sub

    Private Sub Texto()
        ' The three detail tables are created here, which is why Load calls Texto before limpiar,
        ' Nuevo or any detail entry.
        MakeTable()
        MakeTableArchivo()
        MakeTableNoIngresados()
        Label5.Text = "Sucursal"
        Label2.Text = "Tipo de Comprobante"
        Label3.Text = "Número"
        Label4.Text = "Fecha"
        Label8.Text = "Código"
        Label9.Text = "Descripción"
        Label10.Text = "Cantidad"
        RadioButton1.Text = "General"
        RadioButton2.Text = "Parcial"
        Label6.Font = New Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        LinkLabel1.Font = New Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        LinkLabel1.ForeColor = Color.IndianRed
        LinkLabel2.Font = New Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        LinkLabel2.ForeColor = Color.IndianRed

        ' Quantity boxes use the configured number of quantity decimals and the amount boxes use
        ' the configured number of amount decimals. TxtMoneda20 is the one exception and is fixed
        ' at 2.
        TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda2.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda3.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda4.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        TxtMoneda15.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        TxtMoneda18.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        TxtMoneda19.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        TxtMoneda20.TxtMonedaDecimales = 2
        TxtMoneda21.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        ' These handlers are attached to the form itself, in addition to the per-control Esc
        ' handlers set in AsignarEventos.
        AddHandler KeyPress, AddressOf Salir
        AddHandler KeyDown, AddressOf Opciones
    End Sub

    Private Sub Opciones(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F2 Then
            ' The link handlers are called directly, so they receive Nothing for both the sender
            ' and the event arguments.
            LinkLabel1_LinkClicked(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.F1 Then
            LinkLabel2_LinkClicked(Nothing, Nothing)
        End If
    End Sub

    Private Function funFecha() As String
        Dim fecha As String
        ' Builds the current date as day/month/year, with the day and month padded to two digits
        ' and a four-digit year.
        fecha = Format(Now, "dd")
        fecha = fecha + "/" + Format(Now, "MM")
        fecha = fecha + "/" + Format(Now, "yyyy")
        Return fecha
    End Function

    Public Sub HabilitarBotones()
        ' Browse mode: navigation, new, edit, delete and search are enabled, save and cancel are
        ' disabled, and the detail toolbar pictures are hidden. DeshabilitarBotones sets the exact
        ' opposite state.
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True 'Flechas'
        Nuevo1.Visible = False
        Nuevo2.Visible = False
        Volcar1.Visible = False
        Volcar2.Visible = False
        Zoom1.Visible = False
        Zoom2.Visible = False
        Copiar1.Visible = False
        Copiar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
    End Sub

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
        cmdUltimo.Enabled = False 'Flechas'
        Nuevo1.Visible = True
        Nuevo2.Visible = True
        Volcar1.Visible = True
        Volcar2.Visible = True
        Zoom1.Visible = True
        Zoom2.Visible = True
        Copiar1.Visible = True
        Copiar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True
    End Sub

    Private Sub Inventario_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Order matters here. Window state and colors are read first, then controls are styled,
        ' the tables are built by Texto before limpiar clears them, and Nuevo finally starts a
        ' blank record in edit mode.
        Configuraciones()
        AsignarEventos(Me) 'asigna el tamaño de la fuente segun los parametros seteado
        HabilitarBotones()
        Texto()
        limpiar()
        limpiarDetalle()
        CargarDatos = True
        Nuevo()
    End Sub

#Region "DataSet"
    Private Sub MakeTable()
        detInventario = New DataTable("detInventario")
        ' Lin holds the 1-based line number, and MakeDataSet relies on row index = Lin - 1.
        Dim Lin As New DataColumn("Lin") With {.DataType = GetType(Long)} 'Numero de Itemes'
        Dim Codigo As New DataColumn("Codigo") With {.DataType = GetType(String)}
        Dim CodProducto As New DataColumn("CodProducto") With {.DataType = GetType(Long)}
        Dim Producto As New DataColumn("Descripcion") With {.DataType = GetType(String)}
        Dim Cantidad As New DataColumn("Cantidad") With {.DataType = GetType(String)}
        Dim Eliminado As New DataColumn("Eliminado") With {.DataType = GetType(Short)}
        Dim UltimoCosto As New DataColumn("UltimoCosto") With {.DataType = GetType(String)}
        Dim Costopromedio As New DataColumn("Costopromedio") With {.DataType = GetType(String)}
        Dim Costo As New DataColumn("Costo") With {.DataType = GetType(String)}
        ' Columns are added in a different order than they are declared. The grid style and every
        ' read use column names, so the order has no effect on display or lookups.
        detInventario.Columns.Add(Lin)
        detInventario.Columns.Add(Codigo)
        detInventario.Columns.Add(Producto)
        detInventario.Columns.Add(Cantidad)
        detInventario.Columns.Add(Eliminado)
        detInventario.Columns.Add(CodProducto)
        detInventario.Columns.Add(Costopromedio)
        detInventario.Columns.Add(UltimoCosto)
        detInventario.Columns.Add(Costo)
    End Sub

    Private Sub MakeTableArchivo()
        ' This table uses uppercase names and stores CODPRODUCTO as a String, unlike the Long
        ' column of the same name in detInventario.
        dtArchivo = New DataTable("dtArchivo")
        Dim Lin As New DataColumn("LIN") With {.DataType = GetType(Long)} 'Numero de Itemes'
        Dim CodProducto As New DataColumn("CODPRODUCTO") With {.DataType = GetType(String)}
        Dim Codigo As New DataColumn("CODIGO") With {.DataType = GetType(String)}
        Dim Cantidad As New DataColumn("CANTIDAD") With {.DataType = GetType(String)}
        Dim Eliminado As New DataColumn("ELIMINADO") With {.DataType = GetType(Short)}
        Dim UltimoCosto As New DataColumn("ULTIMOCOSTO") With {.DataType = GetType(String)}
        Dim Costopromedio As New DataColumn("COSTOPROMEDIO") With {.DataType = GetType(String)}
        Dim PrecioFinal As New DataColumn("COSTO") With {.DataType = GetType(String)}
        dtArchivo.Columns.Add(Lin)
        dtArchivo.Columns.Add(CodProducto)
        dtArchivo.Columns.Add(Codigo)
        dtArchivo.Columns.Add(Cantidad)
        dtArchivo.Columns.Add(Eliminado)
        dtArchivo.Columns.Add(UltimoCosto)
        dtArchivo.Columns.Add(Costopromedio)
        dtArchivo.Columns.Add(PrecioFinal)
    End Sub

    Private Sub MakeTableNoIngresados()
        ' Holds only the line number, code and quantity for each entry. limpiar empties it along
        ' with the other two tables.
        dtNo = New DataTable("dtNo")
        Dim Lin As New DataColumn("LIN") With {.DataType = GetType(Long)} 'Numero de Itemes'
        Dim Codigo As New DataColumn("CODIGO") With {.DataType = GetType(String)}
        Dim Cantidad As New DataColumn("CANTIDAD") With {.DataType = GetType(String)}
        dtNo.Columns.Add(Lin)
        dtNo.Columns.Add(Codigo)
        dtNo.Columns.Add(Cantidad)
    End Sub

    Private Sub MakeDataSet()
        ' These conversions throw on text that is not numeric. This is why agregarDetalle replaces
        ' an empty quantity or cost with 0 before it calls this method.
        Dim Cantidad As Decimal = TxtMoneda3.Text
        Dim Costo As Decimal = TxtMoneda4.Text
        Dim UltimoCosto As Decimal = TxtMoneda18.Text
        ' The average cost is always written as 0 for both edited and new lines.
        Dim Costopromedio As Decimal = 0
        'Los TxtMoneda necesita un texto'
        TxtMoneda3.TextoText(Cantidad)
        TxtMoneda4.TextoText(Costo)
        ' The check is needed because limpiar replaces myDataSet with an empty set, so the table
        ' must be added again on the first line after every clear.
        If myDataSet.Tables.Contains("detInventario") = False Then
            myDataSet.Tables.Add(detInventario)
        End If
        ' EstadoDetalle 2 is set by CargarLinea and means edit mode. The loaded line Linea, which
        ' is 1-based, is overwritten in place at index Linea - 1 and selected in the grid.
        If EstadoDetalle = 2 Then
            detInventario.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detInventario.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detInventario.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detInventario.Rows(Linea - 1)("UltimoCosto") = UltimoCosto
            detInventario.Rows(Linea - 1)("Costopromedio") = Costopromedio
            detInventario.Rows(Linea - 1)("Costo") = TxtMoneda4.Text
            detInventario.Rows(Linea - 1)("Eliminado") = 0
            detInventario.Rows(Linea - 1)("CodProducto") = TextBox9.Tag
            Dim item As New DataGridCell(Linea - 1, 0)
            dgDetalle.CurrentCell = item
            dgDetalle.Select(Linea - 1)
            ' Both markers are reset so that the next line added is appended rather than written
            ' over this one again.
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim lineaNueva As Integer
            Dim fila As DataRow
            'Aumentando la linea en 1'
            lineaNueva = detInventario.Rows.Count + 1
            'Añadiendo Fila'
            fila = detInventario.NewRow
            fila.Item("Lin") = lineaNueva
            detInventario.Rows.Add(fila)
            detInventario.Rows(lineaNueva - 1)("Codigo") = TextBox9.Text
            detInventario.Rows(lineaNueva - 1)("Descripcion") = TextBox10.Text
            detInventario.Rows(lineaNueva - 1)("Cantidad") = TxtMoneda3.Text
            detInventario.Rows(lineaNueva - 1)("UltimoCosto") = UltimoCosto
            detInventario.Rows(lineaNueva - 1)("Costopromedio") = Costopromedio
            detInventario.Rows(lineaNueva - 1)("Costo") = TxtMoneda4.Text
            detInventario.Rows(lineaNueva - 1)("Eliminado") = 0
            detInventario.Rows(lineaNueva - 1)("CodProducto") = TextBox9.Tag
        End If
    End Sub
#End Region

#Region "Eventos de los Botones"
    Private Sub MakeDataStyle()
        Dim Table As New DataGridTableStyle()
        ' The style applies only because MappingName matches the table name "detInventario". Only
        ' line number, code, description and quantity are shown, so the cost columns stay hidden.
        Table.MappingName = "detInventario"
        Table.AlternatingBackColor = Color.LightGray
        Dim Columna1 As New DataGridTextBoxColumn() 'COLUMNA ID'
        Columna1.MappingName = "Lin"
        Columna1.HeaderText = ""
        Columna1.Width = 65
        Table.GridColumnStyles.Add(Columna1)
        Dim Columna2 As New DataGridTextBoxColumn()
        Columna2.MappingName = "Codigo"
        Columna2.HeaderText = "Código"
        Columna2.Width = 250
        Table.GridColumnStyles.Add(Columna2)
        Dim Columna3 As New DataGridTextBoxColumn()
        Columna3.MappingName = "Descripcion"
        Columna3.HeaderText = "Descripción"
        Columna3.Width = 500
        Table.GridColumnStyles.Add(Columna3)
        Dim Columna5 As New DataGridTextBoxColumn()
        Columna5.MappingName = "Cantidad"
        Columna5.HeaderText = "Cantidad"
        Columna5.Width = 110
        Table.GridColumnStyles.Add(Columna5)
        Table.SelectionBackColor = Color.SteelBlue
        ' The grid is made read-only, so lines can be changed only through the entry fields and
        ' CargarLinea.
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(Table)
    End Sub

    Public Sub agregarNuevoDetalle() 'Nuevo Detalle'
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    Private Sub CargarLinea()
        ' Line Linea is 1-based and must already exist in detInventario. Its product key goes back
        ' into TextBox9.Tag, which MakeDataSet writes to CodProducto.
        TextBox9.Text = detInventario.Rows(Linea - 1)("Codigo")
        TextBox9.Tag = detInventario.Rows(Linea - 1)("CodProducto")
        TextBox10.Text = detInventario.Rows(Linea - 1)("Descripcion")
        TxtMoneda3.Text = detInventario.Rows(Linea - 1)("Cantidad")
        ' The cost box is reloaded from the Costo column, which MakeDataSet writes from the box;
        ' UltimoCosto is filled from TxtMoneda18.
        TxtMoneda4.Text = detInventario.Rows(Linea - 1)("Costo")
        ' Clearing the bindings keeps the boxes from being driven by a data source while the
        ' loaded values are edited.
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TextBox9.Focus()
        ' Setting this marker makes the next agregarDetalle overwrite this same row instead of
        ' adding a new one.
        EstadoDetalle = 2
    End Sub

    Private detalleAgregado As Boolean

    Public Sub agregarDetalle() 'Nuevo Detalle'
        ' The flag stays False on every early exit, so txtFocus_GotFocus does not clear the entry
        ' fields when validation fails.
        detalleAgregado = False
        If TextBox9.Text.Length = 0 Then
            Dim Sms = "Debe cargar un Producto... !!"
            MsgBox(Sms, MsgBoxStyle.Critical, "Mensaje")
            TextBox9.Focus()
            Exit Sub
        End If
        ' An empty quantity or cost becomes 0 so that the Decimal conversions in MakeDataSet do
        ' not fail on empty text.
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If
        If TxtMoneda4.Text = "" Then
            TxtMoneda4.Text = 0
        End If
        ' This compares text with a number, so the text is converted to a number first and a
        ' formatted zero such as "0.00" also counts as having no cost. A missing product gets a
        ' modal message box, while a missing cost gets only the popup.
        If TxtMoneda4.Text = 0 Then
            Mensaje("Ingrese el Costo")
            TextBox9.Focus()
            Exit Sub
        End If
        detalleAgregado = True
        MakeDataSet()
        MakeDataStyle()
        Try
            ' After a line is saved, the grid is rebound and its current cell moves to the last
            ' row. This happens even when an existing line was edited.
            If detInventario.Rows.Count <> 0 Then
                dgDetalle.DataSource = myDataSet.tables("detInventario")
                Dim fila As Integer = detInventario.Rows.Count - 1
                Dim item As New DataGridCell(fila, 0)
                dgDetalle.CurrentCell = item
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        agregarNuevoDetalle()
    End Sub

    ''' <summary>
    ''' Keeps, in their original order, only those characters of text that appear somewhere in
    ''' ValidChars. For example, text "12-3a" with ValidChars "0123456789" gives "123". The result
    ''' is Nothing when text is empty or no character matches.
    ''' </summary>
    Public Shared Function FilterString(ByRef text As String, ByRef ValidChars As String) As String
        Dim ch As Integer
        Dim Result As String
        For ch = 1 To Len(text)
            If InStr(ValidChars, Mid(text, ch, 1)) <> 0 Then
                Result = Result & Mid(text, ch, 1)
            End If
        Next ch
        FilterString = Result
    End Function

    Private Sub Nuevo2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The command is written first and then focus is moved, so the GotFocus handler finds
        ' "agregarNuevoDetalle()" and clears the detail fields.
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' txtFocus works as a command slot: its text names the action to run when it receives focus.
    ''' "linea" adds the typed line and, when it was added, rewrites the text, so the second check below
    ''' also runs in this same call and clears the entry fields.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then 'Agrega un detalle al grilla'
            agregarDetalle()
            If detalleAgregado Then
                txtFocus.Text = "agregarNuevoDetalle()"
                txtFocus.Focus()
            End If
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            ' Moving focus away from txtFocus means the next time it gets focus, GotFocus is
            ' raised again and the current command runs.
            TextBox9.Focus()
        End If
    End Sub

    Private Sub Nuevo()
        limpiar()
        limpiarDetalle()
        'Cargando valores por defecto'
        TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
        TextBox2.Tag = Principal.SucCodigo
        Label1.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
        ' A new record starts with today's date in day/month/year format from funFecha.
        TextBox5.Text = funFecha()
        LinkLabel1.Enabled = True
        LinkLabel2.Enabled = True
        MonedaPredeterminada()

        ' This primes the command slot, so the first time txtFocus gets focus it clears the detail
        ' fields instead of adding a line.
        txtFocus.Text = "agregarNuevoDetalle()" 'next DataGrid'
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        ' The form enters edit mode for the new record, but CheckBox1 is disabled here even though
        ' limpiar has just enabled it.
        CheckBox1.Enabled = False
        TextBox2.Focus() 'focus'
    End Sub

#End Region

End Class
End Namespace
