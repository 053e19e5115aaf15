' Handles the retail sales form's startup, reset and keyboard behaviour, and its gradient
' background. The two gradient colors are read from ElriVo.xml beside the assembly and written
' back there on closing, passing through Color1 and Color2. On load, Texto sets captions, fonts
' and decimal places and attaches the Escape and Alt+P handlers, and then Nuevo runs. A family of
' reset methods clears fields, removes data bindings, detaches grids and empties their tables.
' Paired methods switch the buttons and the input controls between a browsing and an editing
' state, and the keyboard handlers read that state through cmdCancelar.Enabled and Panel2.Enabled.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Xml
Namespace Stock
Partial Public Class VentasMinoristas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when either color picker changes. Refresh repaints through OnPaintBackground, which
    ''' reads the pickers directly, while Color1 and Color2 keep the color names that _Closing
    ''' writes to ElriVo.xml.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, _
    ByVal e As System.EventArgs) _
    Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        ' Color.Name gives the known name for a named color, such as "Red", and a hex ARGB string
        ' such as "ff8080c0" for any other color, so the file can hold either form.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor at the upper left to
    ''' BottomRightColor at the lower right. The base method is not called, so the default
    ''' background fill never happens.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim Gradient As Brush = Nothing
        ' LinearGradientBrush throws ArgumentException for a rectangle of zero width or height, as
        ' when the form is minimized. The empty Catch lets that paint pass draw nothing.
        Try
            Gradient = New LinearGradientBrush(ClientRectangle, _
                TopLeftColor.Color, BottomRightColor.Color, _
                LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(Gradient, ClientRectangle)
        Catch
        Finally
            ' The brush holds a GDI+ resource, so it is disposed on every path. The Nothing test
            ' covers a constructor that threw before assignment.
            If Gradient IsNot Nothing Then Gradient.Dispose()
        End Try
    End Sub

    Private Sub VentasMinoristas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' KeyData carries the modifier bits, so only exactly Alt+F4 matches. Ctrl+Alt+F4 or
        ' Shift+Alt+F4 give different values and are not marked handled.
        If e.KeyData = (Keys.F4 Or Keys.Alt) Then ' Impede que se cierre con alt+F4
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Any exception from MakeDataStyle is dropped so that the resize carries on.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            Call MakeDataStyle()
        Catch ex As Exception
        End Try

        ' The gradient is stretched over ClientRectangle, so the whole form is redrawn after a
        ' size change. Repainting only the newly exposed strip would leave the old gradient
        ' proportions in the rest.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. A missing "configuration" or
    ''' "Usuario" element leaves Item returning Nothing, and the For Each then throws.
    ''' </summary>
    Private Sub Configuraciones()

        ' The XML file is looked up in the directory of the executing assembly's file, not in the
        ' current working directory.
        Dim assembly As System.Reflection.Assembly
        assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim strNombredeArchivo As String
        Dim strPath As String
        strNombredeArchivo = assembly.Location
        strPath = strNombredeArchivo
        strPath = System.IO.Path.GetDirectoryName(strNombredeArchivo)

        Dim fi As FileInfo = New FileInfo(strPath & "\ElriVo.xml")
        Dim doc As XmlDocument = New XmlDocument()
        doc.Load(fi.FullName)

        Dim objNode As XmlNode

        ' Every child of Usuario is visited, and nodes other than "add" elements are skipped. Both
        ' key tests run for each node, so if a key appears twice, the later node sets the color.
        For Each objNode In doc.Item("configuration").Item("Usuario")
            If objNode.Name = "add" Then
                If objNode.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(objNode.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If objNode.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(objNode.Attributes.GetNamedItem("value").Value.ToString())
                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Texto runs before Nuevo, so captions, fonts, decimal settings and the Escape and Alt+P
    ''' handlers are in place first. Load fires once per form instance, so those handlers are
    ''' attached once.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Call Texto()
        Call Nuevo()
        ' Users with a UsuNivel below 3 get the control box and help button; otherwise the
        ' designer settings stay. For example, level 2 shows the box and level 3 does not.
        If Principal.UsuNivel < 3 Then
            ControlBox = True
            HelpButton = True
        End If
    End Sub

    ''' <summary>
    ''' Updates only the "add" nodes whose key already exists, and no new node is created for a
    ''' missing key. Load throws if ElriVo.xml is not beside the assembly. An "add" node without a
    ''' key or value attribute makes GetNamedItem return Nothing and fails here.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' Uses the same lookup of ElriVo.xml beside the executing assembly as Configuraciones.
        Dim assembly As System.Reflection.Assembly
        assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim strNombredeArchivo As String
        Dim strPath As String
        strNombredeArchivo = assembly.Location
        strPath = strNombredeArchivo
        strPath = System.IO.Path.GetDirectoryName(strNombredeArchivo)

        Dim fi As FileInfo = New FileInfo(strPath & "\ElriVo.xml")
        Dim doc As XmlDocument = New XmlDocument()
        doc.Load(fi.FullName)

        Dim objNode As XmlNode

        ' Each matching value attribute is overwritten in memory. All other nodes stay untouched,
        ' and Save then rewrites the whole file with them.
        For Each objNode In doc.Item("configuration").Item("Usuario")

            If objNode.Name = "add" Then
                If objNode.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    ' Color1 and Color2 hold the names last stored by ColorChanged.
                    objNode.Attributes.GetNamedItem("value").Value = Color1

                End If

                If objNode.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    objNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If

        Next

        doc.Save(fi.FullName)

    End Sub
    ''' <summary>
    ''' Handles Escape, attached as a KeyPress handler by Texto.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim k As Short = Asc(e.KeyChar)

        ' Character code 27 is Escape. It is resolved by priority: the first visible of Panel1,
        ' Panel3 and Panel4 gets its cancel handler. With no panel open, an enabled cmdCancelar
        ' means the editing state is active, so Cancelar runs; otherwise the form closes. The
        ' cancel handlers receive Nothing for sender and e.
        If k = 27 Then
            If Panel1.Visible = True Then
                Call btCancelar_Click(Nothing, Nothing)
            ElseIf Panel3.Visible = True Then
                Call cmdCancelarEnvase_Click(Nothing, Nothing)
            ElseIf Panel4.Visible = True Then
                Call cmdCancelarPresupuestoVenta_Click(Nothing, Nothing)
            Else
                If cmdCancelar.Enabled = True Then
                    Call Cancelar()

                Else
                    Me.Close()
                End If
            End If

        End If
    End Sub

    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' The = operator binds tighter than And, so this reads e.Alt And (e.KeyCode = Keys.P), a
        ' logical And of two Booleans. The KeyEventArgs is passed on unchanged as e to
        ' CargarPresupuestoVenta_Click.
        If e.Alt And e.KeyCode = Keys.P Then
            ' Alt+P acts only while Panel2 is enabled, which HabilitarPaneles sets and
            ' DeshabilitarPaneles clears.
            If Panel2.Enabled = True Then
                Call CargarPresupuestoVenta_Click(sender, e)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Resets the form for a new document. It clears header fields, totals and labels, detaches
    ''' every grid, empties the backing tables, restores flags and state counters, and sets the date
    ''' field. limpiarDetalle runs before any of this.
    ''' </summary>
    Public Sub limpiar()
        Call limpiarDetalle()

        actualizaDetalle = True
        TextBox1.Text = "" ' Codigo de Comprobante
        TextBox2.Text = "" ' Nombre del Comprobante
        TextBox3.Text = "" ' Numero de Comprobante
        TextBox4.Text = "" ' Condicion ( contado , credito )
        Fecha1.ResetText() ' Fecha
        Fecha1.Refresh()
        TextBox6.Text = "" 'codigo cliente
        TextBox7.Text = "" '  Nombre Cliente
        TextBox9.Text = "" '  Direccion 1
        TextBox10.Text = "" ' telefono 1
        TextBox11.Text = "" '  codigo Pais 1
        TextBox12.Text = "" ' codigo Departamento 1
        TextBox14.Text = "" ' codigo ciudad
        TextBox15.Text = ""
        TextBox16.Text = ""
        TextBox17.Text = ""
        TextBox18.Text = ""
        TextBox20.Text = ""
        txt_numventa1.Text = ""
        ruc_valido = False
        Label55.Text = ""

        foco = False

        Label57.Text = "" ' stock

        ' limpiar Grilla
        dgDetalle.TableStyles.Clear()
        ' Each grid loses its styles and DataSource before its table is emptied below, so the
        ' Rows.Clear calls reach no bound grid.
        dgDetalle.DataSource = Nothing

        DgCuotas.TableStyles.Clear()
        DgCuotas.DataSource = Nothing

        dgPresupuestoVenta.TableStyles.Clear()
        dgPresupuestoVenta.DataSource = Nothing


        dgEnvase.TableStyles.Clear()
        dgEnvase.DataSource = Nothing

        detVentas.Rows.Clear()
        detCobranza.Rows.Clear()
        dtPresupuestoVenta.Rows.Clear()
        dtEnvase.Rows.Clear()

        ' dtTDJRegalo and dtTicket are emptied as well, with no grid change made here.
        dtTDJRegalo.Rows.Clear()
        dtTicket.Rows.Clear()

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
        TxtMoneda13.Text = ""
        TxtMoneda14.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda16.Text = ""

        ' From here the amount fields are reset in two ways: TextoSQL(0) for some, including the
        ' lot fields, and an empty Text for the others.
        TxtMoneda17.TextoSQL(0)
        TxtMoneda18.Text = ""
        TxtMoneda19.TextoSQL(0)
        TxtMoneda20.TextoSQL(0)
        TxtMoneda21.TextoSQL(0)
        TxtMoneda22.TextoSQL(0)
        TxtMoneda23.TextoSQL(0)
        TxtMoneda25.TextoSQL(0)
        TxtMoneda27.TextoSQL(0)
        TxtMoneda31.Text = ""
        TxtMoneda32.Text = ""
        TxtMoneda33.Text = ""
        TxtMoneda34.Text = ""
        TxtMoneda36.TextoSQL(0)
        TxtMoneda37.TextoSQL(0) 'lote
        TxtMoneda38.TextoSQL(0) 'lote
        TxtMoneda39.TextoSQL(0) 'lote
        NumericUpDown1.Value = 0
        CIUsa_chk = False

        foco = False

        TextBox22.Text = ""
        TextBox25.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        Label29.Text = ""
        Label54.Text = ""
        Label31.Text = ""
        Label63.Text = ""
        Label42.Text = ""
        Label51.Text = ""
        GroupBox4.Enabled = False
        ' RadioButton2, captioned "Crédito" in Texto, becomes the default condition, and GroupBox4
        ' stays disabled.
        RadioButton2.Checked = True
        CheckBox1.Checked = False
        cmdGrabar.Text = ""

        TextBox6.Enabled = True
        Panel1.Visible = False   ' Detalle de pago delivery
        Panel4.Visible = False
        pnl_Reenvio.Visible = False   ' Detalle de reenvio


        cotizacion1.TextoSQL(0)
        cotizacion2.TextoSQL(0)


        ' CargarFormaPago returns to 3 and each EstadoDetalle counter to 0, so every new document
        ' starts from the same values.
        CargarFormaPago = 3
        EstadoDetalle = 0
        EstadoDetalle2 = 0
        EstadoDetalle3 = 0
        EstadoDetalle6 = 0
        EstadoDetalle7 = 0
        EstadoDetalle8 = 0
        EstadoDetalle9 = 0
        NoForzarBajaLineaParaPoderAplicarLosDescuentos = False
        banIgnorarFocusPorStock = False
        Label45.Text = ""
        Label51.Text = ""
        CodTicket = 0
        ' Descripcion_Tabla is given a SQL fragment that uses GETDATE with CONVERT style 103,
        ' which yields day/month/year text. CDate then parses that text using the current culture
        ' before it fills Fecha1.
        Fecha1.Text = CDate(Principal.funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", Principal.EmpCodigo))
        TextBox2.ReadOnly = False
    End Sub

    ''' <summary>
    ''' Clears only the three payment entry fields and keeps the collected rows. Limpiardetallepago
    ''' below clears the same fields and also empties detCobranza and detaches DgCuotas.
    ''' </summary>
    Private Sub LimpiaFormaPago()


        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""

    End Sub
    Private Sub Limpiardetallepago()

        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
        detCobranza.Rows.Clear()
        DgCuotas.TableStyles.Clear()
        DgCuotas.DataSource = Nothing
    End Sub
    ''' <summary>
    ''' Clears TextBox8 and TextBox5, then detaches dgPresupuestoVenta and empties
    ''' dtPresupuestoVenta, the same steps limpiar uses for this grid.
    ''' </summary>
    Private Sub LimpiarPresupuestoVenta()

        TextBox8.Text = ""
        TextBox5.Text = ""
        dtPresupuestoVenta.Rows.Clear()
        dgPresupuestoVenta.TableStyles.Clear()
        dgPresupuestoVenta.DataSource = Nothing

    End Sub

    Private Sub LimpiarEnvase()

        TextBox13.Text = ""
        ' Tag is reset to 0 along with the text, so a value kept in Tag does not carry over to the
        ' next entry.
        TextBox13.Tag = 0
        TextBox19.Text = ""
        TextBox19.Tag = 0
        TxtMoneda26.Text = ""
        TxtMoneda28.Text = ""
        TxtMoneda29.Text = ""
        TxtMoneda30.Text = ""
        Label21.Text = ""
        Label39.Text = ""
        dtEnvase.Rows.Clear()
        dgEnvase.TableStyles.Clear()
        dgEnvase.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' Removing bindings lets these controls be bound again to a new source; Windows Forms throws
    ''' ArgumentException when a second binding targets the same property. Only the TxtMoneda
    ''' controls listed here are unbound.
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
        TxtMoneda38.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Same unbinding for the header controls and labels. Fecha1 is refreshed right after its
    ''' binding goes.
    ''' </summary>
    Public Sub LimpiarDatabinds()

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
        TextBox20.DataBindings.Clear()
        Label19.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label29.DataBindings.Clear()
        Label31.DataBindings.Clear()
        Label54.DataBindings.Clear()
        CheckBox1.DataBindings.Clear()
        CheckBox2.DataBindings.Clear()

        RadioButton1.DataBindings.Clear()
        Label45.DataBindings.Clear()
        Label51.DataBindings.Clear()
    End Sub

    Private Sub Texto()
        ' dtCodigo and dtDescripcion start as new empty tables named CODIGO and DESCRIPCION each
        ' time this runs.
        dtCodigo = New Data.DataTable("CODIGO")
        dtDescripcion = New Data.DataTable("DESCRIPCION")

        ' The captions ending in an asterisk are Sucursal, Comprobante, Fecha, Cliente, Vendedor,
        ' Moneda and Producto.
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
        Label41.Text = "Cantidad Bruta"
        Label10.Text = "Cantidad neta"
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
        Label44.Text = "Peso Bruto Total"
        Label24.Text = "Cuota"
        Label25.Text = "Importe"
        Label26.Text = "Vencimiento"
        Label27.Text = "Total"
        RadioButton1.Text = "Contado"
        RadioButton2.Text = "Crédito"

        ' Most of these fields take the decimal count in Principal.CANDECIMALESCANTIDAD;
        ' TxtMoneda16 and TxtMoneda28 are set to 0 decimals.
        TxtMoneda33.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda3.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda19.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda20.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda21.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda22.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda23.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda17.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda16.TxtMonedaDecimales = 0

        TxtMoneda26.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda28.TxtMonedaDecimales = 0
        TxtMoneda29.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda30.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda34.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda35.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD

        ' Hidden controls stay on the form, so limpiar and the unbinding methods still reset and
        ' unbind those among them that they list.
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
        TxtMoneda35.Visible = False

        ' Each control gets its own new Font instance. Bold 12 point is the main emphasis, with
        ' smaller sizes for Label63, Label42, Label50, Label51 and Label54.
        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = System.Drawing.Color.IndianRed


        CheckBox1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        CheckBox2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label63.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        Label42.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)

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
        Label44.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        Dim estilo As System.Drawing.FontStyle

        estilo = 0
        estilo = FontStyle.Bold Or FontStyle.Underline
        TxtMoneda7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda8.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda9.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda10.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda11.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda12.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        TxtMoneda14.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        TxtMoneda25.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda27.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda34.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        cmdImprimir.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label45.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label45.ForeColor = System.Drawing.Color.IndianRed

        Label50.Font = New Font("Microsoft Sans Serif", 7, FontStyle.Bold)
        Label50.ForeColor = System.Drawing.Color.Blue

        Label51.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
        Label51.ForeColor = System.Drawing.Color.Blue

        Label54.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Label54.ForeColor = System.Drawing.Color.DarkRed



        ' Salir and Opciones are attached here rather than with Handles, so they respond only
        ' after Texto has run. KeyDown then has two handlers, Opciones and
        ' VentasMinoristas_KeyDown.
        AddHandler Me.KeyPress, AddressOf Salir
        AddHandler Me.KeyDown, AddressOf Opciones
    End Sub

    ''' <summary>
    ''' Sets the browsing state: new, print, delete, search, navigation and resend are on, and save
    ''' and cancel are off. Because Salir checks cmdCancelar.Enabled, Escape in this state closes
    ''' the form.
    ''' </summary>
    Public Sub HabilitarBotones()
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
        btn_ReenvioVenta.Enabled = True

        ' The import button and the Volcar and Borrar controls appear only in the editing state
        ' set by DeshabilitarBotones.
        cmdImportacion.Enabled = False
        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False

    End Sub

    ''' <summary>
    ''' Sets the editing state, the reverse of HabilitarBotones: save and cancel are on and
    ''' navigation is off, so Escape runs Cancelar. btn_ReenvioVenta is left as it was.
    ''' </summary>
    Public Sub DeshabilitarBotones()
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

        cmdImportacion.Enabled = True
        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True
    End Sub

    ''' <summary>
    ''' Locks the header inputs, Panel2 and the detail grid. With Panel2 disabled, Alt+P in Opciones
    ''' does nothing.
    ''' </summary>
    Private Sub DeshabilitarPaneles()


        TextBox17.Enabled = False ' cantidad neta
        TextBox3.Enabled = False ' numero comproa
        TextBox4.Enabled = False ' condicion
        TextBox6.Enabled = False
        Fecha1.Enabled = False ' fecha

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
        dgDetalle.Enabled = False

    End Sub
    ''' <summary>
    ''' Mirror of DeshabilitarPaneles, enabling the same controls again. TextBox6 is also re-enabled
    ''' by limpiar.
    ''' </summary>
    Private Sub HabilitarPaneles()
        TextBox17.Enabled = True ' cantidad neta
        TextBox3.Enabled = True ' numero comproa
        TextBox4.Enabled = True ' condicion
        TextBox6.Enabled = True
        Fecha1.Enabled = True

        TxtMoneda17.Enabled = True

        TextBox2.Enabled = True
        TextBox7.Enabled = True
        TextBox18.Enabled = True

        TextBox9.Enabled = True
        TextBox10.Enabled = True

        TxtMoneda1.Enabled = True
        TxtMoneda3.Enabled = True
        TxtMoneda4.Enabled = True
        TxtMoneda5.Enabled = True
        TxtMoneda6.Enabled = True

        Panel2.Enabled = True
        dgDetalle.Enabled = True

    End Sub

End Class
End Namespace
