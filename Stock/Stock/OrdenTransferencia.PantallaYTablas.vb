' Runs the order-transfer screen: it styles the controls, clears fields and bindings, switches the
' toolbar between browse and edit modes, and keeps the in-memory detail table detOrdenCompra shown
' in dgDetalle. A detail line moves from the entry controls through agregarDetalle, which
' validates the inputs. MakeDataSet then writes the line into detOrdenCompra, and MakeDataStyle
' rebuilds the grid style. CargarLinea goes the other way: it loads the row at the 1-based Linea
' back into the editors and sets EstadoDetalle to 2, so the next MakeDataSet overwrites that row
' instead of appending one. txtFocus.Text acts as a signal between agregarDetalle and
' txtFocus_GotFocus. Option Compare Text makes every string comparison here case-insensitive,
' including the type-name checks and the txtFocus values.
Option Compare Text
Imports BD
Namespace stock
Partial Public Class OrdenTransferencia
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Walks only the direct children of elControl, not nested ones, which is why Load calls it
    ''' separately for Me, GroupBox1 and GroupBox3. Every child gets the Escape handler. The font
    ''' and colour are picked by the exact runtime type name, so a derived control with a different
    ''' type name keeps its own font.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        'FONT
        Dim sentFuncion As New Funcion.Funcion
        Dim mifont1, mifont2, mifont3, mifont4 As Single
        ' Each size is the matching TAMANO value plus a quarter point; for example, a TAMANO1 of 8
        ' gives 8.25-point text on the input controls.
        mifont1 = TAMANO1 + 0.25 : mifont2 = TAMANO2 + 0.25 : mifont3 = TAMANO3 + 0.25 : mifont4 = TAMANO4 + 0.25
        Dim x As Control
        ' AddHandler adds a new handler on every call, so running this twice over the same
        ' container makes Salir run twice per key press.
        For Each x In elControl.Controls
            AddHandler x.KeyPress, AddressOf Me.Salir
            ' TxtConta and TxtMoneda are matched by name just like the framework types; DataGrid
            ' gets the same font and colour as the input boxes.
            If x.GetType.Name = "TextBox" Or x.GetType.Name = "RadioButton" Or x.GetType.Name = "TxtConta" Or x.GetType.Name = "ComboBox" Or x.GetType.Name = "TxtMoneda" Or x.GetType.Name = "DataGrid" Then
                x.Font = New Font("Microsoft Sans Serif", mifont1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The three channel values that sentFuncion returns for CONCOLOR1 become an opaque
                ' colour through Color.FromArgb.
                x.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR1), sentFuncion.ColorGreen(CONCOLOR1), sentFuncion.ColorBlue(CONCOLOR1))
            End If
            If x.GetType.Name = "Label" Or x.GetType.Name = "GroupBox" Then
                x.Font = New Font("Microsoft Sans Serif", mifont2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                x.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR2), sentFuncion.ColorGreen(CONCOLOR2), sentFuncion.ColorBlue(CONCOLOR2))
            End If
            If x.GetType.Name = "CheckBox" Then
                x.Font = New Font("Microsoft Sans Serif", mifont1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                x.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR4), sentFuncion.ColorGreen(CONCOLOR4), sentFuncion.ColorBlue(CONCOLOR4))
            End If
            If x.GetType.Name = "Button" Then
                x.Font = New Font("Microsoft Sans Serif", mifont3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                x.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Bound to KeyPress on every styled control. Asc of the Escape character is 27, which equals
    ''' Keys.Escape, so pressing Escape in any of those controls closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim codigo As Int16
        codigo = Asc(e.KeyChar)          'convierte en codigo a la letra presionada

        If codigo = Windows.Forms.Keys.Escape Then
            'si el valor es la tecla escape cierra el formulario
            Me.Close()
        End If
    End Sub

    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        ' The string "0" is a sentinel meaning no message. Any other text, including an empty
        ' string, sets up the popup.
        If Not mensaje_desplegar = "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
    ''' <summary>
    ''' Refresh forces OnPaintBackground to redraw with the new gradient ends. Color1 and Color2
    ''' keep Color.Name, which is a known colour name or, for unnamed colours, the ARGB hex string.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor. A client rectangle with zero width or height makes the LinearGradientBrush
    ''' constructor throw; the empty Catch then lets painting go on with no background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim lgbBackground As System.Drawing.Brush
        Try
            lgbBackground = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(lgbBackground, Me.ClientRectangle)
        Catch
        Finally
            ' lgbBackground is still Nothing when the constructor threw, so it is checked before
            ' Dispose.
            If Not lgbBackground Is Nothing Then
                lgbBackground.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Resets the header and detail entry fields to a blank order. TextBox11 and TextBox13 are set
    ''' to "0" rather than empty, TextBox8 to 1, and Estado and cuentacuota to zero. It also unlocks
    ''' GroupBox2 and the header boxes that agregarDetalle and editing lock. detOrdenCompra must
    ''' already exist when this runs, because its rows are cleared here.
    ''' </summary>
    Public Sub limpiar()
        'Cuerpo
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""

        TextBox11.Text = "0"
        TextBox13.Text = "0"

        TextBox17.Text = ""
        TextBox12.Text = ""
        ' The grid loses its style and data source before the rows are emptied; the table object
        ' itself stays in myDataSet, so MakeDataSet reuses it afterwards.
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        detOrdenCompra.Rows.Clear()
        ' The integer 1 is converted implicitly to the text "1".
        TextBox8.Text = 1
        Estado = 0
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda18.Text = ""
        cuentacuota = 0
        'limpiar detalle
        Label19.Text = ""
        Label20.Text = ""
        Label21.Text = ""
        Label31.Text = ""
        ' Both cotización selectors go back to their Venta option.
        rbCotizacion1Venta.Checked = True
        rbCotizacion2Venta.Checked = True

        cmdGrabar.Text = ""
        GroupBox2.Enabled = True
        TextBox17.ReadOnly = False
        TextBox2.ReadOnly = False
        TextBox3.ReadOnly = False
        TextBox4.ReadOnly = False
    End Sub
    ''' <summary>
    ''' Removes every binding from the currency boxes, including 19, 22 and 23, whose text limpiar
    ''' does not touch. Binding the same property twice throws, so this must run before the boxes
    ''' are bound again.
    ''' </summary>
    Public Sub LimpiarDatabindsMoneda()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        TxtMoneda19.DataBindings.Clear()
        TxtMoneda22.DataBindings.Clear()
        TxtMoneda23.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Removes the bindings from the text boxes and labels, for the same reason: a control property
    ''' can hold only one binding at a time.
    ''' </summary>
    Public Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TextBox13.DataBindings.Clear()
        TextBox14.DataBindings.Clear()
        TextBox15.DataBindings.Clear()
        TextBox16.DataBindings.Clear()
        TextBox17.DataBindings.Clear()
        TextBox12.DataBindings.Clear()

        Label19.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label21.DataBindings.Clear()
        Label31.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Brings each control ending in 1 in front of its partner ending in 2, then empties the
    ''' line-entry fields. Clearing TextBox9.Tag as well drops anything stored with the previous
    ''' code.
    ''' </summary>
    Private Sub limpiarDetalle()

        Nuevo1.BringToFront()
        Nuevo2.SendToBack()
        Copiar1.BringToFront()
        Copiar2.SendToBack()
        Zoom1.BringToFront()
        Zoom2.SendToBack()
        Volcar1.BringToFront()
        Volcar2.SendToBack()

        TextBox9.Text = ""
        TextBox9.Tag = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
    End Sub

    ''' <summary>
    ''' Sets the fixed captions and the decimal places that TxtMoneda3, 22 and 23 use for
    ''' quantities. The hidden boxes keep taking part in limpiar and the bindings; they are only
    ''' kept out of sight.
    ''' </summary>
    Private Sub Texto()

        Label1.Text = "Venta"
        Label2.Text = "Tipo de Comprobante"
        Label3.Text = "Numero"
        Label4.Text = "Fecha"
        Label5.Text = "Moneda"
        Label6.Text = "Cotizacion 1"
        Label7.Text = "Cotizacion 2"
        Label8.Text = "Código"
        Label9.Text = "Descripción"
        Label10.Text = "Cantidad"
        Label11.Text = "Costo"
        Label18.Text = "Total Factura"
        Label32.Text = "Sucursal"

        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda22.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda23.TxtMonedaDecimales = CANDECIMALESCANTIDAD

        'Ocultar Componentes Redundantes

        TextBox1.Visible = False
        TextBox8.Visible = False
        TextBox11.Visible = False
        TextBox13.Visible = False
        TextBox14.Visible = False
        TextBox15.Visible = False
        TextBox16.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda19.Visible = False
        TxtMonedaTemp.Visible = False
        TxtMonedaTemp2.Visible = False
        TxtMonedaTemp3.Visible = False
        TxtMoneda22.Visible = False
        TxtMoneda23.Visible = False
        TextBox12.Visible = False

    End Sub

    ''' <summary>
    ''' Builds the current date as day/month/year. Day and month are zero-padded to two digits and
    ''' the year has four, because of the Format patterns.
    ''' </summary>
    Private Function funFecha() As String
        Dim Fecha As String

        Fecha = Format(Now, "dd")
        Fecha = Fecha + "/" + Format(Now, "MM")
        Fecha = Fecha + "/" + Format(Now, "yyyy")

        funFecha = Fecha
    End Function
    ''' <summary>
    ''' Browse mode: navigation, new, modify, delete and search are on, save and cancel are off, and
    ''' the line-entry buttons are hidden. DeshabilitarBotones sets exactly the opposite state.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True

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
    ''' <summary>
    ''' Edit mode, the mirror of HabilitarBotones: only save and cancel are usable, and the detail
    ''' line buttons are shown.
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
    Private Sub Ventas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Styling and the Escape handler go on first, so every later step works on controls that
        ' are already set up.
        AsignarEventos(Me)
        AsignarEventos(GroupBox1)
        AsignarEventos(GroupBox3)

        HabilitarBotones()
        ' Texto sets the quantity decimal places before limpiar clears the currency boxes.
        Texto()

        limpiar()
        limpiarDetalle()
        MoverLinea(Me, False)
        CargarDatos = True


        Configuraciones()
        IvaPredeterminado()
        Nuevo()
    End Sub

    Private Sub Ventas_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Creates a new, empty detOrdenCompra. Every value column holds text except Eliminado, which
    ''' is a Byte.
    ''' </summary>
    Private Sub MakeTable()
        detOrdenCompra = New DataTable("detOrdenCompra")
        Dim Lin As New DataColumn("Lin", GetType(String))
        Dim Codigo As New DataColumn("Codigo", GetType(String))
        Dim CodProducto As New DataColumn("CodProducto", GetType(String))
        Dim Descripcion As New DataColumn("Descripcion", GetType(String))
        Dim Cantidad As New DataColumn("Cantidad", GetType(String))
        Dim Costo As New DataColumn("Costo", GetType(String))
        Dim Poriva As New DataColumn("Poriva", GetType(String))
        Dim Total As New DataColumn("Total", GetType(String))
        Dim Eliminado As New DataColumn("Eliminado", GetType(Byte))
        Dim CodMoneda As New DataColumn("CodMoneda", GetType(String))


        ' The columns are added in a different order from their declarations, so by index they run
        ' Lin, Codigo, Descripcion, Eliminado, CodProducto, and so on. The code here and the grid
        ' style address them only by name.
        detOrdenCompra.Columns.Add(Lin)
        detOrdenCompra.Columns.Add(Codigo)
        detOrdenCompra.Columns.Add(Descripcion)
        detOrdenCompra.Columns.Add(Eliminado)
        detOrdenCompra.Columns.Add(CodProducto)
        detOrdenCompra.Columns.Add(Cantidad)
        detOrdenCompra.Columns.Add(Costo)
        detOrdenCompra.Columns.Add(Poriva)
        detOrdenCompra.Columns.Add(Total)
        detOrdenCompra.Columns.Add(CodMoneda)
    End Sub
    ''' <summary>
    ''' The Contains check adds the table to myDataSet only once; adding a second table with the
    ''' same name would throw.
    ''' </summary>
    Private Sub MakeDataSet()

        If myDataSet.Tables.Contains("detOrdenCompra") = False Then myDataSet.Tables.Add(detOrdenCompra)

        ' Editing mode: Linea is 1-based, so row Linea-1 is overwritten. Linea and EstadoDetalle
        ' are then reset, so the next save appends again.
        If EstadoDetalle = 2 Then
            detOrdenCompra.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detOrdenCompra.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detOrdenCompra.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detOrdenCompra.Rows(Linea - 1)("Costo") = TxtMoneda4.Text
            detOrdenCompra.Rows(Linea - 1)("Poriva") = TxtMoneda19.Text
            detOrdenCompra.Rows(Linea - 1)("Total") = TxtMoneda5.Text
            detOrdenCompra.Rows(Linea - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            detOrdenCompra.Rows(Linea - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            Me.Linea = 0
            EstadoDetalle = 0
        Else
            Dim Fila As DataRow
            Dim Cont As Integer
            ' Rows.Add puts the new row at the end, so Rows(Cont-1) is that row. For example, with
            ' 3 existing rows Cont is 4, Lin becomes "4" and the values go into Rows(3).
            Cont = detOrdenCompra.Rows.Count + 1
            Fila = detOrdenCompra.NewRow

            Fila.Item("Lin") = Cont
            detOrdenCompra.Rows.Add(Fila)

            detOrdenCompra.Rows(Cont - 1)("Codigo") = TextBox9.Text
            detOrdenCompra.Rows(Cont - 1)("Descripcion") = TextBox10.Text
            detOrdenCompra.Rows(Cont - 1)("Cantidad") = TxtMoneda3.Text
            detOrdenCompra.Rows(Cont - 1)("Costo") = TxtMoneda4.Text
            detOrdenCompra.Rows(Cont - 1)("Poriva") = TxtMoneda19.Text
            detOrdenCompra.Rows(Cont - 1)("Total") = TxtMoneda5.Text
            ' CodProducto and CodMoneda are not entered by the user; they come from
            ' sentFuncion.Validar_Tabla for the code in TextBox9.
            detOrdenCompra.Rows(Cont - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            detOrdenCompra.Rows(Cont - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
        End If
        ' Totals are recalculated after every insert or overwrite.
        MakeTotales()
    End Sub
    ''' <summary>
    ''' Builds a new table style on each call and swaps it in. MappingName must equal the table name
    ''' "detOrdenCompra", or the style is ignored. CodProducto, Poriva, Eliminado and CodMoneda have
    ''' no column style, so they stay hidden.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim DgtsOrdenCompra As New DataGridTableStyle
        DgtsOrdenCompra.MappingName = "detOrdenCompra"
        DgtsOrdenCompra.AlternatingBackColor = Color.LightGray

        'LINEA
        Dim dtcLinea1 As New DataGridTextBoxColumn
        dtcLinea1.MappingName = "Lin"
        dtcLinea1.HeaderText = ""
        dtcLinea1.Width = 30
        DgtsOrdenCompra.GridColumnStyles.Add(dtcLinea1)

        'CODIGO
        Dim dtcCodigo1 As New DataGridTextBoxColumn
        dtcCodigo1.MappingName = "Codigo"
        dtcCodigo1.HeaderText = "Codigo"
        dtcCodigo1.Width = 80
        dtcCodigo1.ReadOnly = False
        DgtsOrdenCompra.GridColumnStyles.Add(dtcCodigo1)

        'DESCRIPCION
        Dim dtcDescripcion1 As New DataGridTextBoxColumn
        dtcDescripcion1.MappingName = "Descripcion"
        dtcDescripcion1.HeaderText = "Descripción"
        dtcDescripcion1.Width = 210
        dtcDescripcion1.ReadOnly = False
        DgtsOrdenCompra.GridColumnStyles.Add(dtcDescripcion1)

        'CANTIDAD
        Dim dtcCantidad1 As New DataGridTextBoxColumn
        dtcCantidad1.MappingName = "Cantidad"
        dtcCantidad1.HeaderText = "Cantidad"
        dtcCantidad1.Width = 70
        dtcCantidad1.ReadOnly = False
        DgtsOrdenCompra.GridColumnStyles.Add(dtcCantidad1)

        'COSTO
        Dim dtcCosto1 As New DataGridTextBoxColumn
        dtcCosto1.MappingName = "Costo"
        dtcCosto1.HeaderText = "Costo"
        dtcCosto1.Width = 70
        dtcCosto1.ReadOnly = False
        DgtsOrdenCompra.GridColumnStyles.Add(dtcCosto1)

        'TOTAL
        Dim dtcTotal1 As New DataGridTextBoxColumn
        dtcTotal1.MappingName = "Total"
        dtcTotal1.HeaderText = "Total"
        dtcTotal1.Width = 70
        dtcTotal1.ReadOnly = False
        DgtsOrdenCompra.GridColumnStyles.Add(dtcTotal1)


        DgtsOrdenCompra.SelectionBackColor = Color.PaleGreen

        ' The grid as a whole is read-only, so the columns' ReadOnly = False still allows no
        ' editing in a cell.
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()

        dgDetalle.TableStyles.Add(DgtsOrdenCompra)
    End Sub
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Copies row Linea back into the entry controls. The stored Cantidad, Costo and Total strings
    ''' are converted implicitly to Decimal, so a row with empty text in those columns would throw
    ''' here. Setting EstadoDetalle to 2 at the end makes the next MakeDataSet overwrite this row.
    ''' </summary>
    Private Sub CargarLinea()
        Dim cantRegistros As Decimal
        Dim Costo_Unitario_Total As Decimal
        Dim Total As Decimal

        TextBox9.Text = detOrdenCompra.Rows(Linea - 1)("Codigo")
        TextBox10.Text = detOrdenCompra.Rows(Linea - 1)("Descripcion")

        cantRegistros = detOrdenCompra.Rows(Linea - 1)("Cantidad")
        Costo_Unitario_Total = detOrdenCompra.Rows(Linea - 1)("Costo")
        Total = detOrdenCompra.Rows(Linea - 1)("Total")

        TxtMoneda3.Text = cantRegistros
        TxtMoneda4.Text = Costo_Unitario_Total
        TxtMoneda5.Text = Total
        ' Bindings are removed before TextoSQL is called, so the loaded values are not replaced by
        ' a bound source.
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()

        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        MakeTotales()
        TxtMoneda3.Focus()
        EstadoDetalle = 2
    End Sub
    ''' <summary>
    ''' Checks a detail line and then stores it. A missing code is rejected. Empty quantity or cost
    ''' becomes 0 and is then rejected too. After a rejection, "nolimpia" is written to txtFocus,
    ''' which tells txtFocus_GotFocus to leave focus on the field that failed.
    ''' </summary>
    Public Sub agregarDetalle()
        Dim LineaActual As Integer
        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TextBox9.Focus()
            Exit Sub
        End If
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0
        ' The text is converted to a number for the comparison with 0, so any text that evaluates
        ' to zero is rejected.
        If TxtMoneda3.Text = 0 Then
            Mensaje("Ingrese la cantidad")
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If
        If TxtMoneda4.Text = 0 Then
            Mensaje("Ingrese el Costo")
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Exit Sub
        End If
        ' The limit is checked before MakeDataSet, so this path never adds a 23rd line. The check
        ' is skipped while an existing line is being edited.
        If detOrdenCompra.Rows.Count = 22 AndAlso EstadoDetalle <> 2 Then
            Mensaje("Solo puede ingresar 22 productos en el detalle")
            Exit Sub
        End If
        MakeDataSet()
        MakeDataStyle()

        ' The grid binds to the table through myDataSet, so the style's MappingName matches it.
        dgDetalle.DataSource = myDataSet.tables("detOrdenCompra")


        If detOrdenCompra.Rows.Count > 0 Then
            ' Once there is a line, GroupBox2 is locked; limpiar unlocks it again.
            GroupBox2.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        limpiarDetalle()

        'posicionarme en el ultimo registro
        LineaActual = detOrdenCompra.Rows.Count - 1
        Dim Cell As DataGridCell
        Cell = New DataGridCell(LineaActual, 0)
        Me.dgDetalle.CurrentCell = Cell
    End Sub
    ''' <summary>
    ''' Acts on the signal in txtFocus.Text. With "linea" it first switches the text to
    ''' "agregarNuevoDetalle()" and tries to add the line. If that fails, agregarDetalle has set
    ''' "nolimpia" and the handler stops. On success the text still matches the second check, so the
    ''' entry fields are cleared and focus returns to TextBox9. The text stays set, so later focus
    ''' events repeat whichever branch matches it.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus

        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If

        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If

        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If
    End Sub


End Class
End Namespace
