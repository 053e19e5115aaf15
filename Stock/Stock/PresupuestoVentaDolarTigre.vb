' Drives a sales quote entry form: on load it styles the controls, sets captions, clears every
' field, puts the buttons in browse mode and builds the in-memory table that holds the quote
' lines. PresupuestoVenta_Load runs these helpers in a fixed order and finishes by calling Nuevo.
' HabilitarBotones and DeshabilitarBotones are mirror images that switch the form between browsing
' and editing. limpiar, limpiarDetalle and the two LimpiarDatabinds methods reset shared state:
' field contents, bindings, the detail tables, CargarFormaPago and EstadoDetalle. Option Compare
' Text makes every string comparison in the file case-insensitive, including the control type-name
' checks and the "0" check in Mensaje.
Option Compare Text
Imports Funcion.Funcion
Imports System.Drawing.Drawing2D
Imports BD.BD
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing

Namespace stock
Partial Public Class PresupuestoVentaDolarTigre
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Quote lines, created by MakeTable. limpiar clears its rows but keeps its columns.
    ''' </summary>
    Private detPresupuestoVentas As DataTable
    Private detCobranza As DataTable
    ''' <summary>
    ''' limpiar resets this to 3 each time the form is cleared.
    ''' </summary>
    Private CargarFormaPago As Integer
    ''' <summary>
    ''' Color1 and Color2 hold the names of the two gradient colours. ColorChanged refreshes them
    ''' whenever either colour picker changes.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' limpiarDetalle resets this to 0 when the line-entry area is cleared.
    ''' </summary>
    Dim EstadoDetalle As Integer
    Dim CargarDatos As Boolean
    ''' <summary>
    ''' tipocliente and tipoPrecio are given values here only when the form's Tag is 3, which sets
    ''' them to 7 and 3.
    ''' </summary>
    Dim tipocliente As Long
    Dim tipoPrecio As Integer

    ''' <summary>
    ''' Styles and wires only the direct children of elControl, not their descendants. That is why
    ''' Load calls it once for the form and again for each group box whose contents need the same
    ''' treatment. Each font size is the configured size plus a quarter point. Calling it twice on
    ''' the same container would attach Salir twice to each child.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim h As New Funcion.Funcion
        ' For example, a TAMANO1 of 8 gives p1 = 8.25. CDbl parses the setting and the result is
        ' narrowed to Single.
        Dim p1 As Single = CDbl(Principal.TAMANO1) + 0.25
        Dim p2 As Single = CDbl(Principal.TAMANO2) + 0.25
        Dim p3 As Single = CDbl(Principal.TAMANO3) + 0.25
        Dim p4 As Single = CDbl(Principal.TAMANO4) + 0.25
        Dim oControl As Control

        For Each oControl In elControl.Controls
            ' Every child gets the Escape handler, whatever its type, so Escape closes the form
            ' wherever the focus is.
            AddHandler oControl.KeyPress, New KeyPressEventHandler(AddressOf Salir)
            ' Matches on the runtime class name, not on inheritance. A subclass with a different
            ' name falls through all four branches and keeps its designer style. Input controls
            ' and group boxes get size p1 and colour CONCOLOR1.
            If oControl.GetType().Name = "TextBox" Or
                    oControl.GetType().Name = "RadioButton" Or
                    oControl.GetType().Name = "TxtConta" Or
                    oControl.GetType().Name = "ComboBox" Or
                    oControl.GetType().Name = "TxtMoneda" Or
                    oControl.GetType().Name = "DataGrid" Or
                    oControl.GetType().Name = "GroupBox" Then
                oControl.Font = New System.Drawing.Font("Microsoft Sans Serif", p1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' Builds the colour from the red, green and blue parts that the Funcion helpers
                ' return for the configured colour value.
                oControl.ForeColor = Color.FromArgb(h.ColorRed(Principal.CONCOLOR1), h.ColorGreen(Principal.CONCOLOR1), h.ColorBlue(Principal.CONCOLOR1))
            End If
            ' Labels and panels use the second size and colour settings.
            If oControl.GetType().Name = "Label" Or oControl.GetType().Name = "Panel" Then
                oControl.Font = New System.Drawing.Font("Microsoft Sans Serif", p2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                oControl.ForeColor = Color.FromArgb(h.ColorRed(Principal.CONCOLOR2), h.ColorGreen(Principal.CONCOLOR2), h.ColorBlue(Principal.CONCOLOR2))
            End If
            ' Check boxes share the input font size p1 but take their colour from CONCOLOR4.
            If oControl.GetType().Name = "CheckBox" Or oControl.GetType().Name = "FlatCheckBox" Then
                oControl.Font = New System.Drawing.Font("Microsoft Sans Serif", p1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                oControl.ForeColor = Color.FromArgb(h.ColorRed(Principal.CONCOLOR4), h.ColorGreen(Principal.CONCOLOR4), h.ColorBlue(Principal.CONCOLOR4))
            End If
            ' Buttons use the third size setting and CONCOLOR3.
            If oControl.GetType().Name = "Button" Then
                oControl.Font = New System.Drawing.Font("Microsoft Sans Serif", p3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                oControl.ForeColor = Color.FromArgb(h.ColorRed(Principal.CONCOLOR3), h.ColorGreen(Principal.CONCOLOR3), h.ColorBlue(Principal.CONCOLOR3))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Closes the form when the pressed key is Escape (character code 27). Every other key passes
    ''' through untouched.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Shows a popup that appears on its own and hides itself. The string "0" means there is
    ''' nothing to show, so callers can pass a result code straight through and the popup stays
    ''' hidden.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            Me.WinPopup1.WinPopupTitulo = "ElriVo"
            Me.WinPopup1.WinPopupMensaje = mensaje_desplegar
            Me.WinPopup1.WinPopupAutoHide = True
            Me.WinPopup1.WinPopupGosthSpeed = 25
            Me.WinPopup1.WinPopupAutoShow = True
            Me.WinPopup1.WinPopupGosth = True
        End If
    End Sub
    ''' <summary>
    ''' Refreshes the form so OnPaintBackground repaints with the new colours, then stores both
    ''' colour names.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' It does not call the base background painting. The empty Catch swallows errors such as
    ''' LinearGradientBrush rejecting a zero-width or zero-height rectangle, for example when the
    ''' form is minimized. Finally disposes the brush only if it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim myBrush As Brush = Nothing
        Dim rect As Rectangle
        Try
            rect = Me.ClientRectangle
            myBrush = New System.Drawing.Drawing2D.LinearGradientBrush(rect, Me.TopLeftColor.Color, Me.BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(myBrush, rect)
        Catch
        Finally
            If Not myBrush Is Nothing Then
                myBrush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns the header, line-entry fields, totals and grid to the state of a blank quote.
    ''' </summary>
    Sub limpiar()
        Me.TextBox1.Text = ""

        Me.TextBox2.Text = ""
        ' The Tag holds an identifier separate from the visible text, so both are reset. "0" means
        ' nothing is selected.
        Me.TextBox2.Tag = "0"
        Me.TextBox3.Text = ""
        Me.TextBox3.Tag = "0"
        Me.TextBox4.Text = ""
        Me.TextBox5.Text = ""
        Me.TextBox6.Text = ""

        Me.TextBox7.Text = ""
        Me.TextBox9.Text = ""
        Me.TextBox10.Text = ""
        ' TextBox11 defaults to 1, while the hidden TxtMoneda19–23 and TextBox13 default to 0, not
        ' blank, so they still read as numbers.
        Me.TextBox11.Text = "1"
        Me.TextBox12.Text = ""
        Me.TextBox13.Text = "0"
        Me.TextBox17.Text = ""
        Me.TextBox19.Text = ""
        ' The grid's styles and data source are detached before the rows are cleared, so the grid
        ' is not left showing a table being emptied.
        Me.dgDetalle.TableStyles.Clear()
        Me.dgDetalle.DataSource = Nothing
        Me.detPresupuestoVentas.Rows.Clear()
        Me.detCobranza.Rows.Clear()
        ' The integer 0 is stored as the text "0".
        Me.TextBox8.Text = 0
        Me.TxtMoneda1.Text = ""
        Me.TxtMoneda2.Text = ""
        Me.TxtMoneda3.Text = ""
        Me.TxtMoneda4.Text = ""
        Me.TxtMoneda5.Text = ""
        Me.TxtMoneda6.Text = ""
        Me.TxtMoneda7.Text = ""
        Me.TxtMoneda8.Text = ""
        Me.TxtMoneda9.Text = ""
        Me.TxtMoneda10.Text = ""
        Me.TxtMoneda11.Text = ""
        Me.TxtMoneda12.Text = ""
        Me.TxtMoneda15.Text = ""
        Me.TxtMoneda17.Text = ""
        Me.TxtMoneda18.Text = ""
        Me.TxtMoneda19.Text = "0"
        Me.TxtMoneda20.Text = "0"
        Me.TxtMoneda21.Text = "0"
        Me.TxtMoneda22.Text = "0"
        Me.TxtMoneda23.Text = "0"
        Me.TxtMoneda26.Text = ""
        Me.Label19.Text = ""
        Me.Label20.Text = ""
        Me.Label21.Text = ""
        Me.Label29.Text = ""
        Me.Label31.Text = ""
        ' Selects the sale-rate option for both exchange-rate inputs (captioned Cotizacion 1 and 2
        ' by Texto).
        Me.rbCotizacion1Venta.Checked = True
        Me.rbCotizacion2Venta.Checked = True
        Me.cmdGrabar.Text = ""
        Me.GroupBox2.Enabled = True
        Me.GroupBox7.Enabled = True
        ' CargarFormaPago is reset to 3 on every clear.
        Me.CargarFormaPago = 3
        ' Resets the pair Texto captions Desglosado/Incluido so that Incluido is selected.
        Me.RadioButton4.Checked = False
        Me.RadioButton3.Checked = True
        Me.Label22.Visible = False
        Me.Label23.Text = ""
        Me.cb_remision.Checked = False
        ' TextBox2 and TextBox6 are left read-only after a clear. Load sets TextBox2 read-only
        ' again at its end.
        Me.TextBox2.ReadOnly = True
        Me.TextBox6.ReadOnly = True


    End Sub
    ''' <summary>
    ''' Removes every binding on the amount fields so they can be bound to another record. WinForms
    ''' throws ArgumentException if a second binding is added to a property that is already bound.
    ''' </summary>
    Sub LimpiarDatabindsMoneda()

        Me.TxtMoneda1.DataBindings.Clear()
        Me.TxtMoneda2.DataBindings.Clear()
        Me.TxtMoneda3.DataBindings.Clear()
        Me.TxtMoneda4.DataBindings.Clear()
        Me.TxtMoneda5.DataBindings.Clear()
        Me.TxtMoneda6.DataBindings.Clear()
        Me.TxtMoneda7.DataBindings.Clear()
        Me.TxtMoneda8.DataBindings.Clear()
        Me.TxtMoneda9.DataBindings.Clear()
        Me.TxtMoneda10.DataBindings.Clear()
        Me.TxtMoneda11.DataBindings.Clear()
        Me.TxtMoneda12.DataBindings.Clear()
        Me.TxtMoneda15.DataBindings.Clear()
        Me.TxtMoneda17.DataBindings.Clear()
        Me.TxtMoneda18.DataBindings.Clear()
        Me.TxtMoneda19.DataBindings.Clear()
        Me.TxtMoneda20.DataBindings.Clear()
        Me.TxtMoneda21.DataBindings.Clear()
        Me.TxtMoneda22.DataBindings.Clear()
        Me.TxtMoneda23.DataBindings.Clear()
        Me.TxtMoneda26.DataBindings.Clear()

    End Sub
    ''' <summary>
    ''' Same unbinding for the text boxes, labels and cb_remision. This includes TextBox14–16, whose
    ''' text limpiar does not clear.
    ''' </summary>
    Sub LimpiarDatabinds()
        Me.TextBox1.DataBindings.Clear()

        Me.TextBox2.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
        Me.TextBox4.DataBindings.Clear()
        Me.TextBox5.DataBindings.Clear()
        Me.TextBox6.DataBindings.Clear()
        Me.TextBox7.DataBindings.Clear()
        Me.TextBox8.DataBindings.Clear()
        Me.TextBox9.DataBindings.Clear()
        Me.TextBox10.DataBindings.Clear()
        Me.TextBox11.DataBindings.Clear()
        Me.TextBox12.DataBindings.Clear()
        Me.TextBox13.DataBindings.Clear()
        Me.TextBox14.DataBindings.Clear()
        Me.TextBox15.DataBindings.Clear()
        Me.TextBox16.DataBindings.Clear()
        Me.TextBox17.DataBindings.Clear()

        Me.Label19.DataBindings.Clear()
        Me.Label20.DataBindings.Clear()
        Me.Label21.DataBindings.Clear()
        Me.Label29.DataBindings.Clear()
        Me.Label31.DataBindings.Clear()

        Me.TextBox19.DataBindings.Clear()

        Me.Label23.DataBindings.Clear()
        Me.cb_remision.DataBindings.Clear()

    End Sub


    ''' <summary>
    ''' Resets the single-line entry area. Each numbered button pair overlaps, so bringing the 1
    ''' image forward and sending the 2 image back restores the idle look. The Borrar pair is left
    ''' alone. Code, description, quantity and price fields are then cleared.
    ''' </summary>
    Private Sub limpiarDetalle()
        Me.Nuevo1.BringToFront()
        Me.Nuevo2.SendToBack()
        Me.Copiar1.BringToFront()
        Me.Copiar2.SendToBack()
        Me.Zoom1.BringToFront()
        Me.Zoom2.SendToBack()
        Me.Volcar1.BringToFront()
        Me.Volcar2.SendToBack()
        Me.TextBox9.Text = ""
        ' The Tag holds the selected product key separately from its text. 0 means none is
        ' selected.
        Me.TextBox9.Tag = 0
        Me.TextBox10.Text = ""
        Me.TxtMoneda3.Text = ""
        Me.TxtMoneda4.Text = ""
        Me.TxtMoneda5.Text = ""
        Me.TxtMoneda6.Text = ""
        EstadoDetalle = 0

    End Sub

    ''' <summary>
    ''' Sets captions and display rules. It runs after AsignarEventos in Load, so the bold 14-point
    ''' red font set here on Label22 and Label23 overrides the generic label style.
    ''' </summary>
    Private Sub Texto()
        Me.Label1.Text = "Cliente"
        Me.Label2.Text = "Tipo de Comprobante"
        Me.Label3.Text = "Número"
        Me.Label4.Text = "Fecha"
        Me.Label5.Text = "Moneda"
        Me.Label6.Text = "Cotizacion 1"
        Me.Label7.Text = "Cotizacion 2"
        Me.Label8.Text = "Código"
        Me.Label9.Text = "Descripción"
        Me.Label10.Text = "Cantidad"
        Me.Label11.Text = "Precio"
        Me.Label12.Text = "Exenta"
        Me.Label13.Text = "Gravada"
        Me.Label14.Text = "SubTotal"
        Me.Label15.Text = "Total"
        Me.Label16.Text = "Descuento"
        Me.Label17.Text = "Iva"
        Me.Label18.Text = "Total Factura"
        Me.Label28.Text = "Vendedor"
        Me.Label30.Text = "% Descuento"
        Me.Label32.Text = "Sucursal"

        Me.RadioButton1.Text = "Contado"
        Me.RadioButton2.Text = "Crédito"
        Me.RadioButton3.Text = "Incluido"
        Me.RadioButton4.Text = "Desglosado"

        ' Every quantity-type amount field shows the number of decimals set in
        ' Principal.CANDECIMALESCANTIDAD.
        Me.TxtMoneda3.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        Me.TxtMoneda19.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        Me.TxtMoneda20.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        Me.TxtMoneda21.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        Me.TxtMoneda22.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        Me.TxtMoneda23.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        Me.TxtMoneda17.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        Me.TxtMoneda26.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        ' These fields carry values for calculation and binding only, so they are hidden from the
        ' user.
        Me.TextBox1.Visible = False
        Me.TextBox8.Visible = False

        Me.TextBox11.Visible = False
        Me.TextBox12.Visible = False
        Me.TextBox13.Visible = False
        Me.TextBox14.Visible = False
        Me.TextBox15.Visible = False
        Me.TextBox16.Visible = False
        Me.TextBox19.Visible = False
        Me.TxtMoneda15.Visible = False
        Me.TxtMoneda18.Visible = False
        Me.TxtMoneda19.Visible = False
        Me.TxtMoneda20.Visible = False
        Me.TxtMoneda21.Visible = False
        Me.TxtMoneda22.Visible = False
        Me.TxtMoneda23.Visible = False
        Me.TxtMoneda24.Visible = False
        Me.TxtMonedaTemp.Visible = False
        Me.TxtMonedaTemp2.Visible = False
        Me.TxtMonedaTemp3.Visible = False
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 14, FontStyle.Bold)
        Me.Label22.ForeColor = Color.Red
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 14, FontStyle.Bold)
        Me.Label23.ForeColor = Color.Red

    End Sub
    ''' <summary>
    ''' Builds today's date as dd/MM/yyyy from three separate Format calls. For example, day 5 of
    ''' month 3 gives "05/03/" followed by the four-digit year.
    ''' </summary>
    Private Function funFecha() As String
        Dim datFecha As String

        datFecha = Format(Now, "dd")
        datFecha = datFecha & "/" & Format(Now, "MM")
        datFecha = datFecha & "/" & Format(Now, "yyyy")
        Return datFecha
    End Function

    ''' <summary>
    ''' Browse mode: record navigation, new, modify, delete and search are enabled, save and cancel
    ''' are disabled, and every line-editing button is hidden. DeshabilitarBotones sets each of
    ''' these to the opposite value.
    ''' </summary>
    Sub HabilitarBotones()
        Me.cmdNuevo.Enabled = True
        Me.cmdModificar.Enabled = True
        Me.cmdGrabar.Enabled = False
        Me.cmdCancelar.Enabled = False
        Me.cmdEliminar.Enabled = True
        Me.cmdBuscar.Enabled = True
        Me.cmdPrimero.Enabled = True
        Me.cmdAnterior.Enabled = True
        Me.cmdSiguiente.Enabled = True
        Me.cmdUltimo.Enabled = True

        Me.Nuevo1.Visible = False
        Me.Nuevo2.Visible = False
        Me.Volcar1.Visible = False
        Me.Volcar2.Visible = False
        Me.Zoom1.Visible = False
        Me.Zoom2.Visible = False
        Me.Copiar1.Visible = False
        Me.Copiar2.Visible = False
        Me.Borrar1.Visible = False
        Me.Borrar2.Visible = False

    End Sub
    ''' <summary>
    ''' Edit mode, the exact inverse of HabilitarBotones: navigation is locked, save and cancel are
    ''' active, and the line-editing buttons are shown.
    ''' </summary>
    Sub DeshabilitarBotones()
        Me.cmdNuevo.Enabled = False
        Me.cmdModificar.Enabled = False
        Me.cmdGrabar.Enabled = True
        Me.cmdCancelar.Enabled = True
        Me.cmdEliminar.Enabled = False
        Me.cmdBuscar.Enabled = False
        Me.cmdPrimero.Enabled = False
        Me.cmdAnterior.Enabled = False
        Me.cmdSiguiente.Enabled = False
        Me.cmdUltimo.Enabled = False

        Me.Nuevo1.Visible = True
        Me.Nuevo2.Visible = True
        Me.Volcar1.Visible = True
        Me.Volcar2.Visible = True
        Me.Zoom1.Visible = True
        Me.Zoom2.Visible = True
        Me.Copiar1.Visible = True
        Me.Copiar2.Visible = True
        Me.Borrar1.Visible = True
        Me.Borrar2.Visible = True
    End Sub
    ''' <summary>
    ''' Setup order matters. Styling runs before Texto, so Texto's special fonts win. Texto runs
    ''' before limpiar, which then blanks the fields Texto configured. The price/customer type
    ''' settings come from Tag before MakeTable and Nuevo run, so a form opened with Tag 3 starts
    ''' its first quote with tipoPrecio 3 and tipocliente 7.
    ''' </summary>
    Private Sub PresupuestoVenta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        AsignarEventos(Me.GroupBox1)
        AsignarEventos(Me.GroupBox3)
        AsignarEventos(Me.GroupBox7)
        Me.HabilitarBotones()
        Me.Texto()
        Me.limpiar()
        Me.limpiarDetalle()
        Me.MoverLinea(Me, False)
        CargarDatos = True


        Configuraciones()
        OrdenPrioridad()

        ' Tag is an Object compared with the number 3. Any other value, including an unset Tag,
        ' leaves tipoPrecio and tipocliente at their defaults and keeps the title.
        If Me.Tag = 3 Then
            tipoPrecio = 3
            tipocliente = 7
            Me.Text = "Ventas Especiales-Tigre"
        End If
        MakeTable()

        Me.cmdNuevo.Focus()
        Nuevo()

        TextBox2.ReadOnly = True
    End Sub


    ''' <summary>
    ''' Creates a new detail table each time it is called, replacing the previous instance. Anything
    ''' bound to the old table keeps pointing at the old one. Only Lin, CodProducto, CodMoneda
    ''' (Int64) and Eliminado (Int16) are numeric. All amounts and percentages are strings, so any
    ''' arithmetic on them needs a conversion.
    ''' </summary>
    Private Sub MakeTable()


        detPresupuestoVentas = New DataTable("detPresupuestoVentas")

        Dim column As DataColumn
        column = New DataColumn("Lin", GetType(System.Int64))
        Dim column1 As DataColumn
        column1 = New DataColumn("Codigo", GetType(System.String))
        Dim column2 As DataColumn
        column2 = New DataColumn("CodProducto", GetType(System.Int64))
        Dim column3 As DataColumn
        column3 = New DataColumn("Descripcion", GetType(System.String))
        Dim column4 As DataColumn
        column4 = New DataColumn("Cantidad", GetType(System.String))
        Dim column5 As DataColumn
        column5 = New DataColumn("Exenta", GetType(System.String))
        Dim column6 As DataColumn
        column6 = New DataColumn("Gravada", GetType(System.String))
        Dim column7 As DataColumn
        column7 = New DataColumn("Iva", GetType(System.String))
        Dim Column8 As DataColumn
        Column8 = New DataColumn("PorIva", GetType(System.String))
        Dim Column9 As DataColumn
        Column9 = New DataColumn("PorDesc", GetType(System.String))
        Dim Column10 As DataColumn
        Column10 = New DataColumn("Descuento", GetType(System.String))
        Dim Column11 As DataColumn
        Column11 = New DataColumn("Eliminado", GetType(System.Int16))
        Dim Column12 As DataColumn
        Column12 = New DataColumn("UltimoCosto", GetType(System.String))
        Dim Column13 As DataColumn
        Column13 = New DataColumn("CodMoneda", GetType(System.Int64))
        Dim Column14 As DataColumn
        Column14 = New DataColumn("Precioventabruto", GetType(System.String))
        Dim Column15 As DataColumn
        Column15 = New DataColumn("Precioventaneto", GetType(System.String))
        Dim Column16 As DataColumn
        Column16 = New DataColumn("Precioventalista", GetType(System.String))
        Dim Column17 As DataColumn
        Column17 = New DataColumn("Costopromedio", GetType(System.String))
        Dim Column18 As DataColumn
        Column18 = New DataColumn("Porcencomi", GetType(System.String))


        ' Column positions follow the order of these Add calls, not the order the columns were
        ' declared in. So index 4 is Precioventabruto, index 9 is Eliminado, index 10 is
        ' CodProducto and index 18 is Porcencomi. Code that reads columns by position depends on
        ' this order.
        detPresupuestoVentas.Columns.Add(column)
        detPresupuestoVentas.Columns.Add(column1)
        detPresupuestoVentas.Columns.Add(column3)
        detPresupuestoVentas.Columns.Add(column4)
        detPresupuestoVentas.Columns.Add(Column14) 'precio
        detPresupuestoVentas.Columns.Add(Column15) 'precio neto
        detPresupuestoVentas.Columns.Add(Column16) 'precio lista
        detPresupuestoVentas.Columns.Add(column5)
        detPresupuestoVentas.Columns.Add(column6)
        detPresupuestoVentas.Columns.Add(Column11)
        detPresupuestoVentas.Columns.Add(column2)
        detPresupuestoVentas.Columns.Add(column7)
        detPresupuestoVentas.Columns.Add(Column8)
        detPresupuestoVentas.Columns.Add(Column9)
        detPresupuestoVentas.Columns.Add(Column17)
        detPresupuestoVentas.Columns.Add(Column12)
        detPresupuestoVentas.Columns.Add(Column10)
        detPresupuestoVentas.Columns.Add(Column13)
        detPresupuestoVentas.Columns.Add(Column18)


    End Sub

End Class
End Namespace
