' Runs a Windows Forms sales entry screen: it paints a two-color diagonal gradient background,
' reads and writes those two colors in ElriVo.xml, sets up labels, fonts and decimal places, maps
' Escape and Alt+P, clears fields, grids and tables between records, and switches buttons and
' inputs between browsing and editing. ColorChanged stores the chosen color names in Color1 and
' Color2, and _Closing writes them back to the same XML keys that Configuraciones reads. On load,
' Texto runs before Nuevo. Salir uses cmdCancelar.Enabled, which DeshabilitarBotones sets and
' HabilitarBotones clears, to tell editing from browsing.
Imports System.Data.SqlClient
Imports System.Math
Namespace Stock
Partial Public Class VentasOrdenes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both pickers share this handler. Color.Name gives a known name for named colors and a hex
    ''' ARGB string for others, and those are the strings Configuraciones later passes to
    ''' Funcion.AColor when the form reads its settings.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        'Obliga al formulario a ser redibujado cuando alguno de los colores es cambiado.. si, lo se, es un abuso, 
        'pero asegura que el BackGround se redibuje para la correcta visualización del "Nuevo" Color, de lo contrario
        'tendriamos que redibujar el form para que se vean los cambios.
        Me.Refresh()

        'Guardo los colores elegidos para almacenarlos al cerrar el formulario
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString


    End Sub
    ''' <summary>
    ''' The default background paint is replaced, and the base method is not called, so the gradient
    ''' is the only background drawn. It runs from TopLeftColor at the top-left corner to
    ''' BottomRightColor at the bottom-right corner across the current ClientRectangle.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        ' Declared outside the Try so the Finally block can reach it. If the brush constructor
        ' throws, for example on a zero-width or zero-height client area while minimized, oBrush
        ' stays Nothing and the empty Catch leaves the background unpainted.
        Dim oBrush As System.Drawing.Brush

        Try
            'Creo el pincel para pintar 
            oBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            'Pinto el fondo
            e.Graphics.FillRectangle(oBrush, Me.ClientRectangle)
        Catch
        Finally
            'No hace falta aclarar el motivo del bloque Finally y su utilidad ¿no?
            If Not oBrush Is Nothing Then oBrush.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Grid styles are rebuilt for the new size, and any error from MakeDataStyle is ignored so a
    ''' resize can never fail. The Refresh repaints the whole client area, so the gradient is
    ''' recomputed over the new rectangle instead of only over newly exposed strips.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Loads the two gradient colors saved by _Closing. Each "add" node must have a "key"
    ''' attribute, and a matching node also needs "value", or the lookup throws on Nothing. If a key
    ''' appears more than once, the last node wins because every node is visited in document order.
    ''' </summary>
    Private Sub Configuraciones()
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        ' The assembly location ties the settings file to the folder of the running executable,
        ' not to the current working directory.
        Dim pothRoot As String = asm.Location

        Dim fileXML As New System.IO.FileInfo(System.IO.Path.GetDirectoryName(pothRoot) & "\ElriVo.xml")

        Dim doc As New System.Xml.XmlDocument
        doc.Load(fileXML.FullName)

        ' ElriVo.xml is read from the folder of the executing assembly. A missing file, or a
        ' missing configuration/Usuario node, throws here. Child nodes other than "add" are
        ' skipped.
        For Each nodo As System.Xml.XmlNode In doc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Texto sets label text, decimal places, fonts and the Escape and Alt+P handlers before Nuevo
    ''' runs, so those are already in place for whatever Nuevo does.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Nuevo()
    End Sub

    ''' <summary>
    ''' The whole read-modify-save sequence is inside the Try, so a missing file, a missing node or
    ''' a save failure is ignored and the form still closes. Cancel is never set here.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim pothRoot As String = asm.Location

        Dim fileXML As New System.IO.FileInfo(System.IO.Path.GetDirectoryName(pothRoot) & "\ElriVo.xml")

        Dim doc As New System.Xml.XmlDocument
        doc.Load(fileXML.FullName)

        ' Only existing "add" nodes with these keys are updated; a key missing from the file is
        ' never created. The whole document is then written back over ElriVo.xml.
        For Each nodo As System.Xml.XmlNode In doc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next

        doc.Save(fileXML.FullName)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Escape is checked in priority order. While editing (cmdCancelar enabled) it cancels.
    ''' Otherwise it closes the form if Panel4 is hidden. If Panel4 is showing, it hides Panel4 and
    ''' calls HabilitarPaneles, because in a single-line If both statements after the inner Else
    ''' belong to that Else.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Asc of the Escape character is 27, which equals the numeric value of Keys.Escape, so the
        ' Short comparison matches.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = CShort(System.Windows.Forms.Keys.Escape) Then
            If cmdCancelar.Enabled = True Then Cancelar() Else If Not Panel4.Visible Then Close() Else Panel4.Visible = False : HabilitarPaneles()
        End If
    End Sub
    ''' <summary>
    ''' Alt+P does the same as the budget link, but only while LinkLabel1 is enabled, so
    ''' DeshabilitarPaneles also turns this shortcut off. The KeyEventArgs is passed on as the click
    ''' handler's EventArgs.
    ''' </summary>
    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.Alt = True And e.KeyCode = Keys.P Then
            If LinkLabel1.Enabled Then CargarPresupuestoVenta_Click(sender, e)
        End If

    End Sub
    ''' <summary>
    ''' Resets the whole form to an empty document. The detail area is cleared first, then
    ''' actualizaDetalle is set to True. Some amount boxes are blanked to "", and others get
    ''' TextoSQL(0) so they hold a numeric zero. Fecha3 restarts at today's short date while Fecha2
    ''' is blanked. The defaults are Crédito (RadioButton2), FlatCheckBox1 checked, CargarFormaPago
    ''' = 3 and every EstadoDetalle flag at 0.
    ''' </summary>
    Sub limpiar()
        Call limpiarDetalle()
        actualizaDetalle = True

        TextBox1.Text = "" : TextBox2.Text = "" : TextBox3.Text = "" : TextBox4.Text = ""
        Fecha1.ResetText()
        Fecha1.Refresh()
        TextBox6.Text = "" : TextBox7.Text = "" : TextBox9.Text = "" : TextBox10.Text = ""
        TextBox11.Text = "" : TextBox12.Text = "" : TextBox14.Text = "" : TextBox15.Text = "" : TextBox16.Text = ""
        TextBox17.Text = "" : TextBox18.Text = ""

        TextBox5.Text = ""
        TextBox8.Text = ""
        TextBox13.Text = ""
        Fecha2.Text = ""
        Fecha3.Text = Now.ToShortDateString
        ' Each grid's styles and DataSource are dropped before its backing table is emptied.
        ' Rows.Clear keeps each table's columns, so the same schema can be bound again later.
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        DgCuotas.TableStyles.Clear()
        DgCuotas.DataSource = Nothing

        dgPresupuestoVenta.TableStyles.Clear()
        dgPresupuestoVenta.DataSource = Nothing
        detVentas.Rows.Clear()
        detCobranza.Rows.Clear()
        dtPresupuestoVenta.Rows.Clear()

        TxtMoneda1.Text = "" : TxtMoneda2.Text = "" : TxtMoneda3.Text = "" : TxtMoneda4.Text = ""
        TxtMoneda5.Text = "" : TxtMoneda6.Text = "" : TxtMoneda7.Text = "" : TxtMoneda8.Text = ""
        TxtMoneda9.Text = "" : TxtMoneda10.Text = "" : TxtMoneda11.Text = "" : TxtMoneda12.Text = ""
        TxtMoneda13.Text = "" : TxtMoneda14.Text = "" : TxtMoneda15.Text = ""
        TxtMoneda16.Text = ""
        TxtMoneda17.TextoSQL(0) : TxtMoneda18.Text = ""
        TxtMoneda19.TextoSQL(0) : TxtMoneda20.TextoSQL(0) : TxtMoneda21.TextoSQL(0) : TxtMoneda22.TextoSQL(0) : TxtMoneda23.TextoSQL(0)
        TxtMoneda25.TextoSQL(0)
        TxtMoneda27.TextoSQL(0)
        TxtMoneda31.Text = "" : TxtMoneda32.Text = ""
        NumericUpDown1.Value = 0

        TextBox22.Text = ""
        TextBox25.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        Label29.Text = ""
        Label31.Text = ""
        Label63.Text = ""
        CheckBox1.Checked = False
        CheckBox3.Checked = False
        cmdGrabar.Text = ""
        TextBox6.Enabled = True
        Panel1.Visible = False
        Panel4.Visible = False
        cotizacion.TextoSQL(0)
        cotizacion1.TextoSQL(0)
        cotizacion2.TextoSQL(0)
        importeFactura.TextoSQL(0)
        importeFormaCobro.TextoSQL(0)
        ' The running totals for entered amount, grand total and change all return to zero, so the
        ' next document's payment calculation does not start from old sums.
        importeAuxiliar = 0
        importeIngresado = 0
        importeTotal = 0
        vuelto = 0
        CargarFormaPago = 3
        EstadoDetalle = 0
        EstadoDetalle2 = 0
        EstadoDetalle3 = 0
        EstadoDetalle6 = 0
        EstadoDetalle7 = 0
        EstadoDetalle8 = 0
        FlatCheckBox1.Checked = True
        Label9.Text = ""
        RadioButton2.Checked = True
        TextBox2.ReadOnly = False

    End Sub
    ''' <summary>
    ''' Empties the three payment-entry inputs and leaves the collected rows in detCobranza
    ''' untouched.
    ''' </summary>
    Private Sub LimpiaFormaPago()
        TxtMoneda16.Text = "" : TxtMoneda13.Text = "" : TextBox25.Text = ""
    End Sub
    ''' <summary>
    ''' Does the same as LimpiaFormaPago, then also empties detCobranza and detaches the
    ''' installments grid, which clears all payment details.
    ''' </summary>
    Private Sub Limpiardetallepago()
        TxtMoneda16.Text = "" : TxtMoneda13.Text = "" : TextBox25.Text = ""
        detCobranza.Rows.Clear()
        DgCuotas.TableStyles.Clear()
        DgCuotas.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' Clears the budget reference boxes, empties dtPresupuestoVenta while keeping its columns, and
    ''' detaches its grid.
    ''' </summary>
    Private Sub LimpiarPresupuestoVenta()
        TextBox8.Text = ""
        TextBox5.Text = ""
        dtPresupuestoVenta.Rows.Clear()
        dgPresupuestoVenta.TableStyles.Clear()
        dgPresupuestoVenta.DataSource = Nothing
    End Sub
    ''' <summary>
    ''' Removes every binding from the amount boxes. This must run before they are bound to another
    ''' source, because WinForms throws an ArgumentException when a second binding targets the same
    ''' property of a control.
    ''' </summary>
    Sub LimpiarDatabindsMoneda()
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
        TxtMoneda14.DataBindings.Clear()
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda16.DataBindings.Clear()
        TxtMoneda17.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        TxtMoneda19.DataBindings.Clear()
        TxtMoneda20.DataBindings.Clear()
        TxtMoneda21.DataBindings.Clear()
        TxtMoneda22.DataBindings.Clear()
        TxtMoneda23.DataBindings.Clear()
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda27.DataBindings.Clear()
        TxtMoneda31.DataBindings.Clear()
        TxtMoneda32.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Does the same for the header text boxes, date, labels, check boxes and RadioButton1, so
    ''' those controls stop following the previous record and can be bound again without
    ''' duplicate-binding errors.
    ''' </summary>
    Sub LimpiarDatabinds()
        'Limpiando DataBinds
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha1.Refresh()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        TextBox15.DataBindings.Clear()
        TextBox16.DataBindings.Clear()
        TextBox17.DataBindings.Clear()
        TextBox18.DataBindings.Clear()
        Label19.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label29.DataBindings.Clear()
        Label31.DataBindings.Clear()
        CheckBox1.DataBindings.Clear()
        CheckBox2.DataBindings.Clear()
        RadioButton1.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' One-time setup called from _Load. It creates fresh CODIGO and DESCRIPCION tables, sets
    ''' caption text, and ends by registering the key handlers. Calling it a second time on the same
    ''' instance would add those handlers again, so Escape and Alt+P would each run twice.
    ''' </summary>
    Private Sub Texto()

        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        Label32.Text = "Sucursal*"
        Label2.Text = "Comprobante*"
        Label3.Text = "Numero"
        Label4.Text = "Fecha*"
        Label1.Text = "Cliente*"
        Label28.Text = "Vendedor*"
        Label34.Text = "Envíar a"
        Label5.Text = "Moneda*"
        Label6.Text = "Cotización"
        Label30.Text = "% Descuento"
        Label8.Text = "Producto*"

        Label10.Text = "Cantidad"
        Label11.Text = "Precio"
        Label12.Text = "Exenta"
        Label13.Text = "Gravada"
        Label14.Text = "Total Exenta/Gravada"
        Label15.Text = "Sub Total"
        Label17.Text = "Total Iva"
        Label16.Text = "Total Descuento"
        Label18.Text = "Total Factura"
        Label35.Text = "Total Cobrado"
        Label7.Text = "Vuelto"

        Label24.Text = "Cuota"
        Label25.Text = "Importe"
        Label26.Text = "Vencimiento"
        Label27.Text = "Total"

        RadioButton1.Text = "Contado"
        RadioButton2.Text = "Crédito"

        ' Quantity-related amount boxes take their precision from Principal.CANDECIMALESCANTIDAD,
        ' while the local canDecimalesCant is fixed at 5. TxtMoneda16 gets 0 decimals, so it
        ' accepts whole numbers only.
        canDecimalesCant = 5
        TxtMoneda3.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda19.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda20.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda21.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda22.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda23.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda17.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD

        TxtMoneda16.TxtMonedaDecimales = 0

        ' These controls stay hidden but are still cleared and bound elsewhere, so they carry
        ' values the user never sees.
        TextBox1.Visible = False

        TextBox11.Visible = False
        TextBox12.Visible = False
        TextBox14.Visible = False
        TextBox15.Visible = False
        TextBox16.Visible = False

        TxtMoneda2.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda19.Visible = False
        TxtMoneda20.Visible = False
        TxtMoneda21.Visible = False
        TxtMoneda22.Visible = False
        TxtMoneda23.Visible = False
        TxtMoneda24.Visible = False

        TxtMoneda31.Visible = False
        TxtMoneda32.Visible = False
        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        CheckBox1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        CheckBox2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        CheckBox3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label63.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        GroupBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        RadioButton1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        RadioButton2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label14.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label15.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label16.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label17.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label18.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label35.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label27.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label9.Font = New Font("Microsoft Sans Serif", 14, FontStyle.Bold)
        Label9.ForeColor = Color.IndianRed
        Label21.Font = New Font("Microsoft Sans Serif", 14, FontStyle.Bold)
        Label21.ForeColor = Color.IndianRed
        Dim FlatBoton As System.Drawing.FontStyle
        FlatBoton = 5
        TxtMoneda7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda8.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda9.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda10.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda11.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda12.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda14.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda25.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda27.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        cmdImprimir.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        ' The handlers are attached to the form itself, so Salir and Opciones receive only the key
        ' events that reach the form.
        AddHandler KeyPress, AddressOf Salir
        AddHandler KeyDown, AddressOf Opciones
    End Sub

    ''' <summary>
    ''' Browse mode: navigation, search, edit, delete, print and new are enabled, while save and
    ''' cancel are disabled and the Volcar and Borrar controls are hidden. Because cmdCancelar
    ''' becomes disabled, Escape then closes the form or hides Panel4 instead of cancelling.
    ''' </summary>
    Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdImprimir.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True

        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        cmdModificar.Enabled = True

        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Edit mode is the exact mirror of HabilitarBotones. Only save and cancel are enabled, and
    ''' Volcar and Borrar become visible. The two methods must stay in step, because Salir reads
    ''' cmdCancelar.Enabled to decide whether Escape cancels.
    ''' </summary>
    Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdImprimir.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False

        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
        cmdModificar.Enabled = False

        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True
    End Sub
    ''' <summary>
    ''' Locks the header inputs and Panel2 so the current document's header cannot change. Disabling
    ''' LinkLabel1 here also blocks the Alt+P shortcut in Opciones. Salir re-enables the panels
    ''' through HabilitarPaneles when Escape hides Panel4.
    ''' </summary>
    Private Sub DeshabilitarPaneles()
        TextBox17.Enabled = False
        TextBox3.Enabled = False
        TextBox4.Enabled = False
        TextBox6.Enabled = False
        Fecha1.Enabled = False
        TxtMoneda17.Enabled = False
        TextBox2.Enabled = False
        TextBox7.Enabled = False
        TextBox18.Enabled = False
        TextBox9.Enabled = False
        TextBox10.Enabled = False
        TxtMoneda1.Enabled = False
        TxtMoneda3.Enabled = False
        TxtMoneda4.Enabled = False
        TxtMoneda5.Enabled = False
        TxtMoneda6.Enabled = False
        Panel2.Enabled = False
        LinkLabel1.Enabled = False
    End Sub
End Class
End Namespace
