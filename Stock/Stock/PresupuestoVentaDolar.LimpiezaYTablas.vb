Namespace stock
''' <summary>
''' What the dollar quote screen calls and its files lack, as its copy with the same boxes
''' (PresupuestoVentaDolarTigre) holds it, with this screen's advance box (ChkAnticipo): the clearing
''' of the quote and its line, the buttons of browse and edit mode, the lines' table, the colour
''' pickers' repaint and the print.
''' </summary>
Partial Public Class PresupuestoVentaDolar

    ''' <summary>The screen with its data classes and tables, as its copy PresupuestoVentaTigre makes them.</summary>
    Public Sub New()
        sentFuncion = New Funcion.Funcion()
        sentfuncion2 = New Funcion.Cadenas()
        sentPresupuestoVenta = New SentPresupuestoVenta.PresupuestoVenta()
        sentIva = New SentIva.Iva()
        Me.SentSaldoCliente = New SentSaldoCliente.SaldoCliente()
        sentdetpc = New SentDetallePc.DetPc()
        Me.SentVentas = New SentVentas.Ventas()
        myDataSet = New System.Data.DataSet("myDataSet")
        myDataSet2 = New System.Data.DataSet("myDataSet2")
        detPresupuestoVentas = New System.Data.DataTable("detPresupuestoVentas")
        detCobranza = New System.Data.DataTable("detCobranza")
        detPrecio = New System.Data.DataTable()
        CargarDatos = True
        dsRecorrer = New System.Data.DataSet()
        dsMoverPresupuestoVentas = New System.Data.DataSet()
        Estado = 1
        detPresupuestoVentas2 = New System.Data.DataTable()
        estadotxt = New System.Windows.Forms.TextBox()
        TablaIva = New System.Data.DataTable()
        dsIva2 = New System.Data.DataSet()
        TablaDescuento = New System.Data.DataTable()
        dsDescuento = New System.Data.DataSet()
        tipoventaneta = 0
        txtPrecio = New TxtMoneda.TxtMoneda()
        InitializeComponent()
    End Sub

    Sub limpiar()
        Me.TextBox1.Text = ""

        Me.TextBox2.Text = ""
        Me.TextBox2.Tag = "0"
        Me.TextBox3.Text = ""
        Me.TextBox3.Tag = "0"
        Me.TextBox4.Text = ""
        Me.TextBox5.Text = ""
        Me.TextBox6.Text = ""

        Me.TextBox7.Text = ""
        Me.TextBox9.Text = ""
        Me.TextBox10.Text = ""
        ' Hidden helper fields are reset to "1" or "0" rather than left empty, unlike the visible
        ' amount fields.
        Me.TextBox11.Text = "1"
        Me.TextBox12.Text = ""
        Me.TextBox13.Text = "0"
        Me.TextBox17.Text = ""
        Me.TextBox19.Text = ""
        ' With both table styles and data source cleared, the grid needs both set again before it
        ' can show quote lines.
        Me.dgDetalle.TableStyles.Clear()
        Me.dgDetalle.DataSource = Nothing
        ' Only rows are removed and the columns stay, so both tables must already exist when this
        ' runs.
        Me.detPresupuestoVentas.Rows.Clear()
        Me.detCobranza.Rows.Clear()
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
        Me.rbCotizacion1Venta.Checked = True
        Me.rbCotizacion2Venta.Checked = True
        Me.cmdGrabar.Text = ""
        Me.GroupBox2.Enabled = True
        Me.GroupBox7.Enabled = True
        Me.CargarFormaPago = 3
        Me.RadioButton4.Checked = False
        ' The tax option defaults to Incluido, the caption Texto gives RadioButton3.
        Me.RadioButton3.Checked = True
        Me.Label22.Visible = False
        Me.Label23.Text = ""
        Me.cb_remision.Checked = False
        Me.ChkAnticipo.Checked = False
        Me.TextBox2.ReadOnly = True
        Me.TextBox6.ReadOnly = True


    End Sub

    ''' <summary>
    ''' WinForms throws when a second binding targets the same property of a control, so these
    ''' bindings must be cleared before the controls are bound again.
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
    ''' The TxtMoneda bindings are cleared separately in LimpiarDatabindsMoneda. This one covers the
    ''' text boxes, the labels, cb_remision and ChkAnticipo.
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
        Me.ChkAnticipo.DataBindings.Clear()

    End Sub

    Private Sub limpiarDetalle()
        ' Each 1 picture box is placed in front of its 2 counterpart, the z-order the detail area
        ' starts from.
        Me.Nuevo1.BringToFront()
        Me.Nuevo2.SendToBack()
        Me.Copiar1.BringToFront()
        Me.Copiar2.SendToBack()
        Me.Zoom1.BringToFront()
        Me.Zoom2.SendToBack()
        Me.Volcar1.BringToFront()
        Me.Volcar2.SendToBack()
        Me.TextBox9.Text = ""
        Me.TextBox9.Tag = 0
        Me.TextBox10.Text = ""
        Me.TxtMoneda3.Text = ""
        Me.TxtMoneda4.Text = ""
        Me.TxtMoneda5.Text = ""
        Me.TxtMoneda6.Text = ""
        EstadoDetalle = 0

    End Sub

    ''' <summary>
    ''' Builds the date as a two-digit day and month and a four-digit year. The slash is literal, so
    ''' the result does not follow the culture's date separator.
    ''' </summary>
    Private Function funFecha() As String
        Dim datFecha As String

        datFecha = Format(Now, "dd")
        datFecha = datFecha & "/" & Format(Now, "MM")
        datFecha = datFecha & "/" & Format(Now, "yyyy")
        Return datFecha
    End Function

    ''' <summary>
    ''' Browse mode turns on navigation and record commands and turns off Grabar and Cancelar. It
    ''' also hides the detail picture buttons, the exact inverse of DeshabilitarBotones.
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
    ''' Edit mode leaves only Grabar and Cancelar enabled, so the navigation buttons cannot move
    ''' away from the quote being edited. The detail picture buttons are shown.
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

    Private Sub MakeTable()


        ' Each call builds a new table and replaces the field, so a grid or binding that still
        ' holds the previous table keeps pointing at it.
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
        ' Cantidad and the money columns are typed String, so sorting or comparing them is textual
        ' ("10" sorts before "9"), and totals need explicit conversion.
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


        ' Columns take their ordinals from this Add order, not from the declaration order above.
        ' Descripcion is column 2 and Precioventabruto is column 4, so anything that reads cells
        ' by index, or shows the table without a table style, depends on this sequence.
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

    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Painting reads the pickers directly, not Color1 or Color2, so refreshing before storing
        ' the names does not change what is drawn.
        Me.Refresh()
        ' Color.Name is the known colour name when there is one, otherwise the ARGB value in hex.
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    Private Sub ImpPresupuesto(ByVal impresora As String, ByVal impresora2 As String)
        ImprimirPresupuestoEn(impresora, CLng(TextBox1.Text), canDecimales)
    End Sub

End Class
End Namespace
