' Partial sales-order form code that styles its controls, resets fields and bindings, switches
' toolbar state, paints a gradient background and builds the in-memory line-item table. The Load
' handler drives setup: it styles controls, puts the buttons in browse mode, sets captions, clears
' fields and the line-entry area, and finally creates detPresupuestoVentas with MakeTable.
' HabilitarBotones and DeshabilitarBotones set exactly opposite states and mark browse versus edit
' mode. limpiar, limpiarDetalle and the two binding-clearing routines share form-level state such
' as detPresupuestoVentas, detCobranza, CargarFormaPago and EstadoDetalle.
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class PresupuestoVenta2
    Inherits MetroFramework.Forms.MetroForm

    ''' <summary>
    ''' Visits only the direct children of elControl, not deeper levels, which is why Load calls it
    ''' for the form and again for three group boxes. Types are matched by their short class name,
    ''' so a subclass with another name gets no styling. Sizes are the Principal values plus 0.25
    ''' points (8 becomes 8.25), and each colour comes from ColorRed/ColorGreen/ColorBlue of a
    ''' CONCOLOR value; CByte throws if a component is outside 0 to 255.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim celf As New Funcion.Funcion
        Dim TAMANO1 As Single = Stock.Principal.TAMANO1 + 0.25
        Dim TAMANO2 As Single = Stock.Principal.TAMANO2 + 0.25
        Dim TAMANO3 As Single = Stock.Principal.TAMANO3 + 0.25
        Dim TAMANO4 As Single = Stock.Principal.TAMANO4 + 0.25
        Dim elControl2 As System.Windows.Forms.Control
        For Each elControl2 In elControl.Controls

            ' Every visited child gets the Escape handler, whatever its type.
            AddHandler elControl2.KeyPress, AddressOf Me.Salir

            If elControl2.GetType().Name = "TextBox" Or elControl2.GetType().Name = "RadioButton" Or elControl2.GetType().Name = "TxtConta" Or elControl2.GetType().Name = "ComboBox" Or elControl2.GetType().Name = "TxtMoneda" Or elControl2.GetType().Name = "DataGrid" Or elControl2.GetType().Name = "GroupBox" Then
                ' The final CType(0, Byte) is the GDI character set argument of the Font
                ' constructor.
                elControl2.Font = New Font("Microsoft Sans Serif", TAMANO1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                elControl2.ForeColor = Color.FromArgb(CByte(celf.ColorRed(Principal.CONCOLOR1)), CByte(celf.ColorGreen(Principal.CONCOLOR1)), CByte(celf.ColorBlue(Principal.CONCOLOR1)))
            End If

            If elControl2.GetType().Name = "CustomControl1" Or elControl2.GetType().Name = "Panel" Then
                elControl2.Font = New Font("Microsoft Sans Serif", TAMANO2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                elControl2.ForeColor = Color.FromArgb(CByte(celf.ColorRed(Principal.CONCOLOR2)), CByte(celf.ColorGreen(Principal.CONCOLOR2)), CByte(celf.ColorBlue(Principal.CONCOLOR2)))
            End If

            ' Check boxes use the same size as text fields but the colour from CONCOLOR4.
            If elControl2.GetType().Name = "CheckBox" Or elControl2.GetType().Name = "FlatCheckBox" Then
                elControl2.Font = New Font("Microsoft Sans Serif", TAMANO1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                elControl2.ForeColor = Color.FromArgb(CByte(celf.ColorRed(Principal.CONCOLOR4)), CByte(celf.ColorGreen(Principal.CONCOLOR4)), CByte(celf.ColorBlue(Principal.CONCOLOR4)))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shared KeyPress handler from AsignarEventos, so pressing Escape in any styled child closes
    ''' the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyValue As Short = Asc(e.KeyChar)
        ' 27 is the ASCII code of the Escape key.
        If keyValue = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The literal "0" means "nothing to show" and suppresses the message; any other text appears
    ''' as an info balloon from the notify icon on MDIStock2 with a 50 ms timeout.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            MDIStock2.Elrivo.ShowBalloonTip(50, "Elrivo", mensaje_desplegar, ToolTipIcon.Info)
        End If
    End Sub

    ''' <summary>
    ''' Refresh repaints the form so OnPaintBackground picks up the new picker colours. Color.Name
    ''' gives a known-colour name such as "Red" or, for custom colours, a hex ARGB string, which is
    ''' what Color1 and Color2 receive.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub


    ''' <summary>
    ''' Paints a diagonal gradient from the top-left colour to the bottom-right colour over the
    ''' whole client area, in place of the base background. Any exception is swallowed, so, for
    ''' example, a zero-sized client rectangle, which makes the brush constructor throw, leaves the
    ''' background unpainted.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim gradientBrush As Brush
        Try
            'set brush to a Linear Gradient brush with the Client Rectangle of the form, 
            'using the color of our color pickers
            gradientBrush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            'fill our brush using the e.Graphics
            e.Graphics.FillRectangle(gradientBrush, Me.ClientRectangle)

        Catch
            'catch any exceptions

        Finally

            'dispose the brush
            If Not (gradientBrush Is Nothing) Then
                ' The brush wraps a GDI+ object and is disposed even when painting fails.
                gradientBrush.Dispose()
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Returns the header, totals and line fields to their defaults for a new or cancelled
    ''' document. Most fields become empty, but TextBox11 becomes "1", TextBox13 and TxtMoneda19 to
    ''' 23 become "0", and the Tag of TextBox2 and TextBox3 becomes "0".
    ''' </summary>
    Public Sub limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox2.Tag = "0"
        TextBox3.Text = ""
        TextBox3.Tag = "0"
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = "1"
        TextBox12.Text = ""
        TextBox13.Text = "0"
        TextBox17.Text = ""
        TextBox19.Text = ""
        TextBox18.Text = ""
        Label25.Text = ""


        ' The grid's styles and source are detached before the rows of both tables are cleared.
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        detPresupuestoVentas.Rows.Clear()
        detCobranza.Rows.Clear()
        ' TextBox8 is set to 0 here and later to an empty string, so its final state is empty text
        ' with Tag 0.
        TextBox8.Text = 0
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda10.Text = ""
        TxtMoneda11.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda17.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda19.Text = "0"
        TxtMoneda20.Text = "0"
        TxtMoneda21.Text = "0"
        TxtMoneda22.Text = "0"
        TxtMoneda23.Text = "0"

        TxtMoneda26.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        Label21.Text = ""
        Label29.Text = ""
        Label31.Text = ""
        rbCotizacion1Venta.Checked = True
        rbCotizacion2Venta.Checked = True
        cmdGrabar.Text = ""
        GroupBox2.Enabled = True
        GroupBox7.Enabled = True
        ' Resets the payment-form mode to 3 for the next document.
        CargarFormaPago = 3
        ' Selects the option captioned "Incluido" by Texto and clears "Desglosado".
        RadioButton4.Checked = False
        RadioButton3.Checked = True
        Label22.Text = ""
        Label23.Text = ""
        TxtMoneda13.Text = ""

        TextBox8.Text = ""
        TextBox8.Tag = 0
        TextBox6.ReadOnly = False

    End Sub

    ''' <summary>
    ''' Removes bindings from the currency fields so they can be bound again; adding a second
    ''' binding to the same property throws. TxtMoneda28 is cleared in LimpiarDatabinds instead of
    ''' here.
    ''' </summary>
    Public Sub LimpiarDatabindsMoneda()

        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        TxtMoneda10.DataBindings.Clear()
        TxtMoneda11.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        TxtMoneda13.DataBindings.Clear()
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda17.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        TxtMoneda19.DataBindings.Clear()
        TxtMoneda20.DataBindings.Clear()
        TxtMoneda21.DataBindings.Clear()
        TxtMoneda22.DataBindings.Clear()
        TxtMoneda23.DataBindings.Clear()
        TxtMoneda26.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Same role for the text boxes and labels, so a new data source can be bound without
    ''' duplicate-binding errors.
    ''' </summary>
    Public Sub LimpiarDatabinds()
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
        Me.Label22.DataBindings.Clear()
        Me.TextBox18.DataBindings.Clear()
        Me.Label25.DataBindings.Clear()
        Me.Label23.DataBindings.Clear()
        Me.TxtMoneda28.DataBindings.Clear()

    End Sub

    ''' <summary>
    ''' Resets only the line-entry area and leaves the header and totals untouched. Each paired
    ''' image control has its "1" member brought to the front and its "2" member sent back, so the
    ''' "1" image is the visible one.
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
        TextBox9.Tag = 0
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        ' EstadoDetalle 0 marks the line editor as idle.
        EstadoDetalle = 0
        TextBox21.Text = ""
        TextBox21.Tag = 0
        ' The line's TxtMoneda29 starts at 0 and is editable again.
        TxtMoneda29.Text = 0
        TxtMoneda29.ReadOnly = False
    End Sub

    ''' <summary>
    ''' Sets fixed captions, decimal places and visibility. Quantity-type fields use
    ''' Principal.CANDECIMALESCANTIDAD, while TxtMoneda29 is fixed at 2 decimals.
    ''' </summary>
    Private Sub Texto()
        'Pagina=1
        Label1.Text = "Cliente"
        Label2.Text = "Tipo de Comprobante"
        Label3.Text = "Número"

        Label4.Text = "Fecha"
        Label5.Text = "Moneda"
        Label6.Text = "Cotizacion 1"
        Label7.Text = "Cotizacion 2"
        'Detalle
        Label8.Text = "Código"
        Label9.Text = "Descripción"
        Label10.Text = "Cantidad"
        Label11.Text = "Precio"
        Label12.Text = "Exenta"
        Label13.Text = "Gravada"
        Label14.Text = "SubTotal"
        Label15.Text = "Total"
        Label16.Text = "Descuento"
        Label17.Text = "Iva"
        Label18.Text = "Total Factura"
        Label28.Text = "Vendedor"
        Label30.Text = "% Descuento"
        Label32.Text = "Sucursal"

        RadioButton1.Text = "Contado"
        RadioButton2.Text = "Crédito"
        RadioButton3.Text = "Incluido"
        RadioButton4.Text = "Desglosado"

        TxtMoneda3.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda19.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda20.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda21.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda22.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda23.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda17.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda26.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda29.TxtMonedaDecimales = 2

        ' The fields hidden here still hold values that other code reads or binds; they are only
        ' kept off screen.
        TextBox1.Visible = False 'Datos del dato del clientes
        TextBox8.Visible = False
        TextBox11.Visible = False
        TextBox12.Visible = False
        TextBox13.Visible = False
        TextBox14.Visible = False
        TextBox15.Visible = False
        TextBox16.Visible = False
        TextBox19.Visible = False 'Escondo porcentaje de comision

        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda19.Visible = False
        TxtMoneda20.Visible = False
        TxtMoneda21.Visible = False
        TxtMoneda22.Visible = False
        TxtMoneda23.Visible = False
        TxtMoneda24.Visible = False
        TxtMonedaTemp.Visible = False
        TxtMonedaTemp2.Visible = False
        TxtMonedaTemp3.Visible = False
        TxtMoneda28.Visible = False

    End Sub

    ''' <summary>
    ''' Builds a dd/MM/yyyy string from the current clock, for example day 5 of month 3 yields
    ''' "05/03/" followed by the four-digit year.
    ''' </summary>
    Private Function funFecha() As String
        Dim numdia As String
        Dim numMes As String
        Dim numAño As String
        Dim FechaConPlecas As String
        numdia = Format(Now, "dd")
        numMes = Format(Now, "MM")
        numAño = Format(Now, "yyyy")
        FechaConPlecas = numdia & "/" & numMes & "/" & numAño
        Return FechaConPlecas
    End Function

    ''' <summary>
    ''' Browse mode: navigation, new, modify, delete and search are on, save and cancel are off, and
    ''' the line-editing image buttons are hidden. DeshabilitarBotones sets every one of these to
    ''' the opposite value.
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

        cmdAceptar.Enabled = True
        cmdRechazar.Enabled = True
    End Sub
    ''' <summary>
    ''' Edit mode: navigation is locked and only save and cancel work until HabilitarBotones
    ''' restores browse mode.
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

        cmdAceptar.Enabled = False
        cmdRechazar.Enabled = False
    End Sub

    ''' <summary>
    ''' Styling and browse mode come first, then captions and clearing, then the configuration
    ''' routines, and MakeTable runs last so the line table exists before the user can start a
    ''' document.
    ''' </summary>
    Private Sub PresupuestoVenta_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AsignarEventos(Me)
        AsignarEventos(Me.GroupBox1)
        AsignarEventos(Me.GroupBox3)
        AsignarEventos(Me.GroupBox7)

        HabilitarBotones()
        Texto()
        limpiar()

        limpiarDetalle()
        MoverLinea(Me, False)

        CargarDatos = True
        Configuraciones()
        OrdenPrioridad()

        ' A Tag of 1 selects price and customer type 1; any other Tag, including none, selects
        ' type 2. The title is the same in both branches.
        If Me.Tag = 1 Then
            tipoPrecio = 1
            tipocliente = 1
            Me.Text = "Pedidos de Clientes"
        Else
            tipoPrecio = 2
            tipocliente = 2
            Me.Text = "Pedidos de Clientes"

        End If

        MakeTable()
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Replaces detPresupuestoVentas with a new, empty table. Only Lin, CodProducto and CodMoneda
    ''' (Long) and Eliminado (Int16) are typed; all amounts and percentages are stored as strings.
    ''' </summary>
    Private Sub MakeTable()

        Dim Lin As New DataColumn("Lin", GetType(Long))
        Dim Codigo As New DataColumn("Codigo", GetType(String))
        Dim CodProducto As New DataColumn("CodProducto", GetType(Long))
        Dim Descripcion As New DataColumn("Descripcion", GetType(String))
        Dim Cantidad As New DataColumn("Cantidad", GetType(String))
        Dim DescuentoLinea As New DataColumn("DescuentoLinea", GetType(String))
        Dim Exenta As New DataColumn("Exenta", GetType(String))
        Dim Gravada As New DataColumn("Gravada", GetType(String))
        Dim Iva As New DataColumn("Iva", GetType(String))
        Dim PorIva As New DataColumn("PorIva", GetType(String))
        Dim PorDesc As New DataColumn("PorDesc", GetType(String))
        Dim Descuento As New DataColumn("Descuento", GetType(String))
        Dim Eliminado As New DataColumn("Eliminado", GetType(Int16))
        Dim UltimoCosto As New DataColumn("UltimoCosto", GetType(String))
        Dim CodMoneda As New DataColumn("CodMoneda", GetType(Long))
        Dim PrecioVentaBruto As New DataColumn("Precioventabruto", GetType(String))
        Dim PrecioVentaNeto As New DataColumn("Precioventaneto", GetType(String))
        Dim PrecioVentaLista As New DataColumn("Precioventalista", GetType(String))
        Dim Costopromedio As New DataColumn("Costopromedio", GetType(String))
        Dim porcencomi As New DataColumn("Porcencomi", GetType(String))

        ' The order of the Add calls, not of the declarations, sets the column positions; for
        ' example CodProducto ends up at index 10.
        detPresupuestoVentas = New DataTable("detPresupuestoVentas")
        detPresupuestoVentas.Columns.Add(Lin)
        detPresupuestoVentas.Columns.Add(Codigo)
        detPresupuestoVentas.Columns.Add(Descripcion)
        detPresupuestoVentas.Columns.Add(Cantidad)
        detPresupuestoVentas.Columns.Add(PrecioVentaBruto)
        detPresupuestoVentas.Columns.Add(PrecioVentaNeto)
        detPresupuestoVentas.Columns.Add(PrecioVentaLista)
        detPresupuestoVentas.Columns.Add(Exenta)
        detPresupuestoVentas.Columns.Add(Gravada)
        detPresupuestoVentas.Columns.Add(Eliminado)
        detPresupuestoVentas.Columns.Add(CodProducto)
        detPresupuestoVentas.Columns.Add(Iva)
        detPresupuestoVentas.Columns.Add(PorIva)
        detPresupuestoVentas.Columns.Add(PorDesc)
        detPresupuestoVentas.Columns.Add(Costopromedio)
        detPresupuestoVentas.Columns.Add(UltimoCosto)
        detPresupuestoVentas.Columns.Add(Descuento)
        detPresupuestoVentas.Columns.Add(DescuentoLinea)
        detPresupuestoVentas.Columns.Add(CodMoneda)
        detPresupuestoVentas.Columns.Add(porcencomi)

    End Sub


End Class

End Namespace
