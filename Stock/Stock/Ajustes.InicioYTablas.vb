' Edits stock adjustment documents: header fields, a detail grid backed by an in-memory DataTable,
' and a diagonal gradient background built from two color pickers. On load, the form hooks
' Escape-to-close and fonts onto its controls, sets browse mode, writes captions, clears state and
' reads window and color settings from an XML file beside the assembly. Detail lines are typed
' into TextBox9, TextBox10 and the TxtMoneda boxes. The text of txtFocus works as a command: when
' that box gets focus, the text decides whether the current line is saved or the entry boxes are
' cleared. EstadoDetalle and Linea are shared between CargarLinea and MakeDataSet, so saving
' either overwrites row Linea or appends a new one.
Imports System
Imports System.IO

Imports System.Drawing.Printing
Imports System.Data
Imports System.Xml
Imports System.Reflection

Namespace stock
Partial Public Class Ajustes
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Shows a message through the WinPopup1 control, which shows itself, fades at speed 25 and
    ''' hides itself. The string "0" shows nothing, so callers can pass a result code through
    ''' unchanged.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_a_desplegar As String)
        If mensaje_a_desplegar <> "0" Then
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_a_desplegar
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupGosth = True
            WinPopup1.WinPopupAutoHide = True
        End If
    End Sub
    ''' <summary>
    ''' Handles both pickers. Refresh repaints the form so OnPaintBackground picks up the new
    ''' colors. Color.Name gives a known color's name, or its ARGB hex text for other colors, and
    ''' that text is kept in Color1 and Color2.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh() 'Call Refresh
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Replaces the default background painting with a diagonal gradient from the top-left color to
    ''' the bottom-right color. The empty Catch swallows drawing errors, such as the
    ''' ArgumentException LinearGradientBrush throws for a zero-sized client area when the form is
    ''' minimized.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim formGraphics As Drawing.Brush
        Try
            formGraphics = New Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            'Aplying colors
            e.Graphics.FillRectangle(formGraphics, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is disposed only if its constructor succeeded; otherwise formGraphics is
            ' still Nothing.
            If Not formGraphics Is Nothing Then formGraphics.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' KeyPress handler that AsignarEventos attaches to each direct child control; character code
    ''' 27 is Escape, which closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim AscCodigo As Short
        AscCodigo = Asc(e.KeyChar)
        If (AscCodigo = 27) Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Reads the XML file in the assembly's folder. A missing file makes XmlDocument.Load throw,
    ''' and the exception reaches Ajustes_Load. An "add" node without a key attribute makes
    ''' GetNamedItem return Nothing, so .Value throws.
    ''' </summary>
    Public Sub Configuraciones()
        Dim miAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim miDirectorio As String = miAssembly.Location
        Dim directorioConfiguraciones As String = miDirectorio
        directorioConfiguraciones = Path.GetDirectoryName(miDirectorio)
        Dim miDirectorioInf As New System.IO.FileInfo(directorioConfiguraciones & "\ElriVo.xml")
        Dim miDocument As New XmlDocument
        miDocument.Load(miDirectorioInf.FullName)

        Dim miNodo As XmlNode
        ' Only children of configuration/Usuario are scanned; each "add" element is tested against
        ' all three keys, and a later duplicate key overrides an earlier one.
        For Each miNodo In miDocument("configuration")("Usuario")
            If miNodo.Name = "add" Then

                If miNodo.Attributes.GetNamedItem("key").Value = "Ajustes" Then
                    ' Only the exact text "1" maximizes the window; any other value restores the
                    ' normal state.
                    If miNodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If miNodo.Attributes.GetNamedItem("key").Value = "AjustesColor1" Then
                    ' Funcion.AColor turns the stored text into a Color for the picker that paints
                    ' the gradient's top-left corner.
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(miNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If miNodo.Attributes.GetNamedItem("key").Value = "AjustesColor2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(miNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Resets the header for a new document: blanks the entry boxes, sets TextBox13 to "1", unbinds
    ''' the detail grid, selects the "En más" direction, re-enables the inputs and sets
    ''' CargarFormaPago to 3.
    ''' </summary>
    Public Sub limpiar()
        COMPRA = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Tag = 0 ' no currency yet: the decimals' lookup of a company with no adjustment reads it
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""

        TextBox13.Text = "1"

        ' The styles are cleared along with the data source, so a later MakeDataStyle starts from
        ' an empty style list.
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda19.Text = ""
        TxtMoneda20.Text = ""
        TxtMoneda21.Text = ""
        TxtMoneda27.Text = ""
        TxtMoneda26.Text = ""


        Label1.Text = ""
        Label20.Text = ""
        Label29.Text = ""
        RadioButton1.Checked = True
        TextBox2.Enabled = True
        TextBox3.Enabled = True
        TextBox4.Enabled = True
        GroupBox4.Enabled = True
        cmdGrabar.Text = ""
        CargarFormaPago = 3
    End Sub
    ''' <summary>
    ''' Removes the header bindings so the boxes can be bound to another record; binding the same
    ''' property of a control twice throws an ArgumentException.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox13.DataBindings.Clear()
        Label1.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label29.DataBindings.Clear()


    End Sub
    ''' <summary>
    ''' Does the same for the amount boxes, including TxtMoneda1 and TxtMoneda2, which limpiar does
    ''' not blank.
    ''' </summary>
    Private Sub LimpiarDatabindsMoneda()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        TxtMoneda19.DataBindings.Clear()
        TxtMoneda20.DataBindings.Clear()
        TxtMoneda21.DataBindings.Clear()
        TxtMoneda27.DataBindings.Clear()
        TxtMoneda26.DataBindings.Clear()


    End Sub
    ''' <summary>
    ''' Prepares the entry boxes for another detail line: the first icon of each pair goes to the
    ''' front, code and description are blanked, and quantity and cost are set to 0.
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
        TextBox10.Text = ""

        TxtMoneda3.Text = 0
        TxtMoneda4.Text = 0

        TxtMoneda6.Text = ""

        ' State 0 makes the next MakeDataSet append a row instead of overwriting row Linea.
        EstadoDetalle = 0
    End Sub
    Private Sub Texto()
        Label5.Text = "Sucursal"
        Label2.Text = "Tipo de Comprobante"
        Label3.Text = "Numero"
        Label4.Text = "Fecha"

        Label8.Text = "Codigo"
        Label9.Text = "Descripcion"
        Label10.Text = "Cantidad"

        Label11.Text = "Costo"
        Label13.Text = "Total"

        Label18.Text = "Total Comprobante"
        Label28.Text = "Concepto"

        RadioButton1.Text = "En más (+)"
        RadioButton2.Text = "En menos (-)"



        ' Quantity fields use the configured CANDECIMALESCANTIDAD decimals, while TxtMoneda20 is
        ' fixed at 2.
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda2.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD

        TxtMoneda19.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda20.TxtMonedaDecimales = 2
        TxtMoneda26.TxtMonedaDecimales = CANDECIMALESCANTIDAD


        ' These boxes stay in use as value holders for bindings and calculations, but the user
        ' never sees them.
        TextBox1.Visible = False
        TextBox13.Visible = False
        TextBox6.Visible = False

        TxtMoneda1.Visible = False
        TxtMoneda2.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda19.Visible = False
        TxtMoneda20.Visible = False
        TxtMoneda21.Visible = False
        TxtMoneda27.Visible = False

    End Sub
    ''' <summary>
    ''' Builds today's date as two-digit day, two-digit month and four-digit year. The "/" is joined
    ''' in literally, so the separator does not follow the culture.
    ''' </summary>
    Private Function funFecha() As String

        Dim lsLastFTM As String

        lsLastFTM = Format(Now, "dd")

        lsLastFTM = lsLastFTM & "/" & Format(Now, "MM")

        lsLastFTM = lsLastFTM & "/" & Format(Now, "yyyy")

        funFecha = lsLastFTM
    End Function
    ''' <summary>
    ''' Browse mode: navigation, new, modify and delete are enabled, save and cancel are disabled,
    ''' and the detail-line icons are hidden. DeshabilitarBotones is its exact mirror.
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
    ''' <summary>
    ''' Order matters: handlers and fonts come first, then buttons and captions, then both clears.
    ''' CargarDatos is set before Configuraciones and VerificarDatos run.
    ''' </summary>
    Private Sub Ajustes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        AsignarEventos(GroupBox1)
        HabilitarBotones()
        Texto()
        limpiar()

        limpiarDetalle()

        MoverLinea(Me, False)
        CargarDatos = True
        Me.Configuraciones()
        VerificarDatos()
        cmdNuevo.Focus()

    End Sub
    ''' <summary>
    ''' Only direct children of elControl are visited, so each container holding controls must be
    ''' passed in, as Load does with GroupBox1. Each call adds another KeyPress handler, so a
    ''' container should be passed only once.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim fuFuentes As New Funcion.Funcion()

        Dim FONTSIZE1, FONTSIZE2, FONTSIZE3, FONTSIZE4 As Single

        ' Fonts are drawn 0.25 point larger than the configured sizes TAMANO1 to TAMANO4.
        FONTSIZE1 = TAMANO1 + 0.25
        FONTSIZE2 = TAMANO2 + 0.25
        FONTSIZE3 = TAMANO3 + 0.25
        FONTSIZE4 = TAMANO4 + 0.25

        Dim ctl As Control
        For Each ctl In elControl.Controls
            AddHandler ctl.KeyPress, AddressOf Me.Salir

            ' Types are matched by their short Name, so a subclass with another name is neither
            ' restyled nor recolored. Colors come from CONCOLORn split into red, green and blue by
            ' Funcion.
            If ctl.GetType().Name = "TextBox" Or ctl.GetType().Name = "RadioButton" _
            Or ctl.GetType().Name = "TxtConta" Or ctl.GetType().Name = "ComboBox" _
            Or ctl.GetType().Name = "TxtMoneda" Or ctl.GetType().Name = "DataGrid" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", FONTSIZE1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(fuFuentes.ColorRed(CONCOLOR1), fuFuentes.ColorGreen(CONCOLOR1), fuFuentes.ColorBlue(CONCOLOR1))
            End If
            If ctl.GetType().Name = "Label" Or ctl.GetType().Name = "GroupBox" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", FONTSIZE2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(fuFuentes.ColorRed(CONCOLOR2), fuFuentes.ColorGreen(CONCOLOR2), fuFuentes.ColorBlue(CONCOLOR2))
            End If
            If ctl.GetType().Name = "CheckBox" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", FONTSIZE1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(fuFuentes.ColorRed(CONCOLOR4), fuFuentes.ColorGreen(CONCOLOR4), fuFuentes.ColorBlue(CONCOLOR4))
            End If


            If ctl.GetType().Name = "Button" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", FONTSIZE3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(fuFuentes.ColorRed(CONCOLOR3), fuFuentes.ColorGreen(CONCOLOR3), fuFuentes.ColorBlue(CONCOLOR3))
            End If

        Next
    End Sub
    ''' <summary>
    ''' Builds a fresh detAjustes, replacing any earlier table. Amounts are String columns, so they
    ''' hold the text of the TxtMoneda boxes and are converted back to Decimal in CargarLinea.
    ''' </summary>
    Private Sub MakeTable()

        detAjustes = New DataTable("detAjustes")

        Dim Lin As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim Codigo As DataColumn = New DataColumn("Codigo", GetType(String))
        Dim CodProducto As DataColumn = New DataColumn("CodProducto", GetType(Long))

        Dim Descripcion As DataColumn = New DataColumn("Descripcion", GetType(String))

        Dim Cantidad As DataColumn = New DataColumn("Cantidad", GetType(String))

        Dim Eliminado As DataColumn = New DataColumn("Eliminado", GetType(Short))

        Dim UltimoCosto As DataColumn = New DataColumn("UltimoCosto", GetType(String))

        Dim Costopromedio As DataColumn = New DataColumn("Costopromedio", GetType(String))


        Dim Costo As DataColumn = New DataColumn("Costo", GetType(String))
        Dim Total As DataColumn = New DataColumn("Total", GetType(String))

        detAjustes.Columns.Add(Lin)
        detAjustes.Columns.Add(Codigo)
        detAjustes.Columns.Add(Descripcion)

        detAjustes.Columns.Add(Cantidad)

        detAjustes.Columns.Add(Eliminado)
        detAjustes.Columns.Add(CodProducto)
        detAjustes.Columns.Add(Costopromedio)

        detAjustes.Columns.Add(UltimoCosto)
        detAjustes.Columns.Add(Costo)
        detAjustes.Columns.Add(Total)
    End Sub
    ''' <summary>
    ''' Computes the line total and writes the entry boxes into detAjustes, either overwriting the
    ''' row being edited or appending a new one. detAjustes must already exist, built by MakeTable,
    ''' before this runs.
    ''' </summary>
    Private Sub MakeDataSet()
        Dim Precio As Decimal
        Dim Cantidad As Decimal
        Dim Total As Decimal
        Dim UltimoCosto As Decimal
        Dim Costopromedio As Decimal


        ' Text is converted to Decimal by VB rules using the current culture. agregarDetalle turns
        ' empty quantity and cost into 0 beforehand.
        Cantidad = TxtMoneda3.Text
        Precio = TxtMoneda4.Text

        UltimoCosto = TxtMoneda18.Text
        Costopromedio = TxtMoneda27.Text

        ' For example, quantity 2.5 and cost 40 give a total of 100, shown in TxtMoneda6 and
        ' passed to TextoSQL.
        Total = Cantidad * Precio
        TxtMoneda6.Text = Total
        TxtMoneda6.TextoSQL(Total)

        ' The table is added to myDataSet only once; adding it a second time would throw.
        If myDataSet.Tables.Contains("detAjustes") = False Then
            myDataSet.Tables.Add(detAjustes)
        End If
        ' Modificando una Fila si esta en Modifica
        If EstadoDetalle = 2 Then
            detAjustes.Rows((Linea - 1)).Item("Codigo") = TextBox9.Text
            detAjustes.Rows((Linea - 1)).Item("Descripcion") = TextBox10.Text

            detAjustes.Rows((Linea - 1)).Item("Cantidad") = TxtMoneda3.Text

            detAjustes.Rows((Linea - 1)).Item("UltimoCosto") = TxtMoneda18.Text
            detAjustes.Rows((Linea - 1)).Item("Costopromedio") = TxtMoneda27.Text

            detAjustes.Rows((Linea - 1)).Item("Costo") = TxtMoneda4.Text

            detAjustes.Rows((Linea - 1)).Item("Total") = TxtMoneda6.Text
            detAjustes.Rows((Linea - 1)).Item("Eliminado") = 0
            ' CodProducto is looked up through sentFuncion.Validar_Tabla from the code in
            ' TextBox9, the PRODUCTOS table and CODIGOBARRA column, and EmpCodigo.
            detAjustes.Rows((Linea - 1)).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)

            Dim CurrentCelda As New DataGridCell(Linea - 1, 0)
            dgDetalle.CurrentCell = CurrentCelda

            dgDetalle.Select(Linea - 1)
            ' Linea and EstadoDetalle are reset so the next save appends unless CargarLinea runs
            ' again.
            Me.Linea = 0

            EstadoDetalle = 0
        Else
            Dim nRows As Integer
            Dim Filanueva As DataRow
            ' Lines are numbered by count: with 3 rows present, the new row gets Lin 4 and is then
            ' filled at index 3.
            nRows = detAjustes.Rows.Count + 1
            Filanueva = detAjustes.NewRow
            Filanueva("Lin") = nRows
            detAjustes.Rows.Add(Filanueva)
            detAjustes.Rows((nRows - 1)).Item("Codigo") = TextBox9.Text
            detAjustes.Rows((nRows - 1)).Item("Descripcion") = TextBox10.Text
            detAjustes.Rows((nRows - 1)).Item("Cantidad") = TxtMoneda3.Text

            detAjustes.Rows((nRows - 1)).Item("UltimoCosto") = TxtMoneda18.Text
            detAjustes.Rows((nRows - 1)).Item("Costopromedio") = TxtMoneda27.Text

            detAjustes.Rows((nRows - 1)).Item("Costo") = TxtMoneda4.Text


            detAjustes.Rows((nRows - 1)).Item("Total") = TxtMoneda6.Text
            detAjustes.Rows((nRows - 1)).Item("Eliminado") = 0
            detAjustes.Rows((nRows - 1)).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)

        End If
        MakeTotales()

    End Sub
    ''' <summary>
    ''' The style's MappingName must equal the table name "detAjustes" for the grid to use it. Only
    ''' Lin, Codigo, Descripcion, Cantidad, Costo and Total are shown; the other columns are hidden.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim myGridTable1 As New DataGridTableStyle

        myGridTable1.MappingName = "detAjustes"
        myGridTable1.AlternatingBackColor = Color.LightGray

        ' Se establecen los estilos de la tabla
        Dim myGridTextColumn As DataGridTextBoxColumn
        myGridTextColumn = New DataGridTextBoxColumn()
        myGridTextColumn.MappingName = "Lin"
        myGridTextColumn.HeaderText = ""
        myGridTextColumn.Width = 30
        myGridTable1.GridColumnStyles.Add(myGridTextColumn)

        myGridTextColumn = New DataGridTextBoxColumn()
        myGridTextColumn.MappingName = "Codigo"
        myGridTextColumn.HeaderText = "Codigo"
        myGridTextColumn.Width = 80
        myGridTable1.GridColumnStyles.Add(myGridTextColumn)

        myGridTextColumn = New DataGridTextBoxColumn()
        myGridTextColumn.MappingName = "Descripcion"
        myGridTextColumn.HeaderText = "Descripción"
        myGridTextColumn.Width = 300
        myGridTable1.GridColumnStyles.Add(myGridTextColumn)

        myGridTextColumn = New DataGridTextBoxColumn()
        myGridTextColumn.MappingName = "Cantidad"
        myGridTextColumn.HeaderText = "Cantidad"
        myGridTextColumn.Width = 70
        myGridTable1.GridColumnStyles.Add(myGridTextColumn)

        myGridTextColumn = New DataGridTextBoxColumn()
        myGridTextColumn.MappingName = "Costo"
        myGridTextColumn.HeaderText = "Costo"
        myGridTextColumn.Width = 70
        myGridTable1.GridColumnStyles.Add(myGridTextColumn)

        myGridTextColumn = New DataGridTextBoxColumn()
        myGridTextColumn.MappingName = "Total"
        myGridTextColumn.HeaderText = "Total"
        myGridTextColumn.Width = 70
        myGridTable1.GridColumnStyles.Add(myGridTextColumn)

        '  Fin estilos
        myGridTable1.SelectionBackColor = Color.PaleGreen

        ' The grid is read-only, so lines change only through the entry boxes and CargarLinea.
        ' Styles are cleared first because adding a second style with the same MappingName throws.
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(myGridTable1)
    End Sub
    Public Sub agregarNuevoDetalle()

        limpiarDetalle()

        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Loads row Linea into the entry boxes for editing. The stored strings are converted back to
    ''' Decimal, and bindings are dropped first so bound data cannot overwrite the values set by
    ''' TextoSQL.
    ''' </summary>
    Private Sub CargarLinea()

        TextBox9.Text = detAjustes.Rows((Linea - 1)).Item("Codigo")
        TextBox10.Text = detAjustes.Rows((Linea - 1)).Item("Descripcion")
        Dim Cantidad As Decimal = detAjustes.Rows((Linea - 1)).Item("Cantidad")
        Dim Costo As Decimal = detAjustes.Rows((Linea - 1)).Item("Costo")
        Dim Total As Decimal = detAjustes.Rows((Linea - 1)).Item("Total")

        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()

        TxtMoneda3.TextoSQL(Cantidad)
        TxtMoneda4.TextoSQL(Costo)
        TxtMoneda6.TextoSQL(Total)
        MakeTotales()
        TextBox9.Focus()


        ' State 2 makes the next MakeDataSet overwrite this row instead of appending.
        EstadoDetalle = 2
    End Sub
    ''' <summary>
    ''' Checks the entry boxes and then saves the line. Blank quantity or cost becomes 0, and a zero
    ''' in either stops with a message. On rejection, txtFocus is set to "nolimpia" so
    ''' txtFocus_GotFocus leaves the entry boxes filled.
    ''' </summary>
    Public Sub agregarDetalle()

        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TextBox9.Focus()
        Else
            If TxtMoneda3.Text = "" Then
                TxtMoneda3.Text = 0
            End If
            If TxtMoneda4.Text = "" Then
                TxtMoneda4.Text = 0
            End If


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

            MakeDataSet()
            MakeDataStyle()

            ' The grid is bound to the table, then unbound if the table is empty.
            dgDetalle.DataSource = myDataSet.tables("detAjustes")
            If detAjustes.Rows.Count <= 0 Then
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If

            ' Limpiar controles
            limpiarDetalle()

            ' The current cell moves to the last row even after an edit, replacing the selection
            ' MakeDataSet set on the edited row.
            Dim nCel As Integer = detAjustes.Rows.Count - 1
            Dim CurrentCell As New DataGridCell(nCel, 0)
            dgDetalle.CurrentCell = CurrentCell

        End If

    End Sub

    Public Sub CargaDetalleNotaDebito()


    End Sub
    ''' <summary>
    ''' Keeps, in order, the characters of text that appear in ValidChars. For example, "12-3a"
    ''' filtered by "0123456789" gives "123". If no character matches, the result is Nothing,
    ''' because FilteredString is never assigned. Neither ByRef argument is changed.
    ''' </summary>
    Public Shared Function FilterString(ByRef text As String, ByRef ValidChars As String) As String
        Dim idx As Integer
        Dim FilteredString As String
        For idx = 1 To Len(text)
            If InStr(ValidChars, Mid(text, idx, 1)) <> 0 Then
                FilteredString = FilteredString & Mid(text, idx, 1)
            End If
        Next
        Return FilteredString
    End Function
    ''' <summary>
    ''' Has no Handles clause. It writes the command into txtFocus and focuses that box, so the work
    ''' runs in txtFocus_GotFocus.
    ''' </summary>
    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub
    ''' <summary>
    ''' Acts on the command left in txtFocus, and the text stays there after the handler ends. For
    ''' "linea", the text is switched before agregarDetalle runs. A rejected line turns it into
    ''' "nolimpia" and the handler exits, keeping focus where agregarDetalle put it. A saved line
    ''' leaves "agregarNuevoDetalle()" in place, so the second test also runs and clears the entry
    ''' boxes for the next line.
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
        ' A "nolimpia" left over from an earlier rejection only sends focus back to the code box.
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If
    End Sub
End Class
End Namespace
