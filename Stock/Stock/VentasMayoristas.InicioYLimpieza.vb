' Sets up, resets and persists the state of the wholesale sales form. The two gradient colours are
' read from ElriVo.xml next to the running assembly by Configuraciones and written back on
' closing, with ColorChanged keeping Color1/Color2 in step and OnPaintBackground drawing them.
' Loading runs Texto, which builds captions and fonts and attaches the Esc and Alt+P key handlers,
' then Nuevo. The clearing routines blank the document or one sub-panel. Paired
' Habilitar/Deshabilitar methods switch between browse mode and edit mode, and the key handlers
' read that mode from cmdCancelar.Enabled and Panel2.Enabled.
Imports System.Data.SqlClient
Imports System.IO
Imports System.ComponentModel


Namespace Stock
Partial Public Class VentasMayoristas
    Inherits System.Windows.Forms.Form
    
    ''' <summary>
    ''' Stores the chosen colours by name so _Closing can write them to the XML file. Refresh
    ''' repaints through OnPaintBackground, which reads the pickers directly, so it does not depend
    ''' on Color1/Color2 being set first.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background fill with a diagonal gradient that runs from the top-left
    ''' picker colour to the bottom-right one. The base method is not called, so this gradient is
    ''' the only background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim oBrush As System.Drawing.Brush = Nothing
        ' The inner empty Catch means that a failed brush or fill, such as LinearGradientBrush
        ' rejecting a zero-width or zero-height client rectangle while the form is minimised,
        ' leaves the background unpainted instead of raising an exception during painting. The
        ' outer Finally still releases the brush on every paint.
        Try
            Try
                oBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(oBrush, Me.ClientRectangle)
            Catch
            End Try
        Finally
            If oBrush IsNot Nothing Then oBrush.Dispose()
        End Try
    End Sub

    Private Sub VentasMayoristas_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' KeyData holds the key together with its modifiers, so this matches only Alt+F4 exactly.
        ' Holding Shift or Ctrl as well gives a different value, and the key is not marked
        ' handled.
        If e.KeyData = (Keys.F4 Or Keys.Alt) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the grid styles for the new size and ignores any failure in MakeDataStyle, so a
    ''' resize never throws. Refresh then redraws the gradient across the new client rectangle.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            Me.MakeDataStyle()
        Catch ex As Exception

        End Try
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Loads the saved gradient colours from ElriVo.xml under configuration/Usuario, using the add
    ''' entries whose key is VentasColor1 or VentasColor2. A missing file makes Load throw. A
    ''' missing Usuario element leaves MiNodoApp as Nothing, so the For Each fails. An add element
    ''' without a key or value attribute makes GetNamedItem return Nothing, and the .Value access
    ''' then throws.
    ''' </summary>
    Private Sub Configuraciones()
        Dim miAssembly As System.Reflection.Assembly
        miAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim miStream As IO.Stream
        Dim miUrl As String
        miUrl = miAssembly.Location
        Dim miConfiguracion As String
        miConfiguracion = miUrl
        ' Only the folder of the executing assembly is kept, so the XML file is always looked for
        ' beside the program, whatever the current directory is.
        miConfiguracion = System.IO.Path.GetDirectoryName(miUrl)
        Dim MiInfo As New System.IO.FileInfo(miConfiguracion & "\ElriVo.xml")
        Dim MiDoc As New System.Xml.XmlDocument
        Dim MiNode As System.Xml.XmlNode
        Dim MiNodoApp As System.Xml.XmlNode
        MiDoc.Load(MiInfo.FullName)
        MiNodoApp = MiDoc("configuration")("Usuario")
        For Each MiNode In MiNodoApp
            ' Child nodes that are not add elements, such as XML comments (named "#comment"), are
            ' skipped. When the same key appears twice, the later entry wins.
            If MiNode.Name = "add" Then
                If MiNode.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    ' AColor turns the stored name back into a Color. It pairs with
                    ' Color.Name in ColorChanged.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(MiNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If MiNode.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(MiNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Texto must run before Nuevo because it creates dtCodigo/dtDescripcion, sets decimal places
    ''' and attaches the key handlers. A user level below 3 gets the control box and help button;
    ''' other levels keep the designer settings. enFuncionamiento is set only after the whole setup
    ''' is done.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Nuevo()
        If UsuNivel < 3 Then
            Me.ControlBox = True
            Me.HelpButton = True
        End If
        enFuncionamiento = True

    End Sub
    ''' <summary>
    ''' Writes Color1/Color2 into the existing VentasColor1/VentasColor2 entries and saves the file.
    ''' Entries that are missing are not created. If the colours were never changed in this session,
    ''' the values written are whatever Color1/Color2 already held. An I/O or XML error here
    ''' propagates out of the Closing handler.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim miAssembly As System.Reflection.Assembly
        miAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim miStream As IO.Stream
        Dim miUrl As String
        miUrl = miAssembly.Location
        Dim miConfiguracion As String
        miConfiguracion = miUrl
        miConfiguracion = System.IO.Path.GetDirectoryName(miUrl)
        Dim MiInfo As New System.IO.FileInfo(miConfiguracion & "\ElriVo.xml")

        Dim MiDoc As New System.Xml.XmlDocument
        Dim MiNode As System.Xml.XmlNode
        Dim MiNodoApp As System.Xml.XmlNode
        MiDoc.Load(MiInfo.FullName)
        MiNodoApp = MiDoc("configuration")("Usuario")
        For Each MiNode In MiNodoApp
            If MiNode.Name = "add" Then
                If MiNode.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    MiNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If MiNode.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    MiNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the whole document, so every other entry under configuration keeps its
        ' loaded value.
        MiDoc.Save(MiInfo.FullName)
    End Sub
    ''' <summary>
    ''' The Esc handler, attached to KeyPress in Texto. Each press acts on only the first match in
    ''' this order: Panel1, Panel3, Panel4, an edit in progress, then closing the form. For example,
    ''' with Panel3 open during an edit, the first Esc runs the envase cancel only, and a later Esc
    ''' reaches Cancelar.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            If Panel1.Visible = True Then
                btCancelar_Click(Nothing, Nothing)
            Else
                If Panel3.Visible = True Then
                    cmdCancelarEnvase_Click(Nothing, Nothing)
                Else
                    If Panel4.Visible = True Then
                        cmdCancelarPresupuestoVenta_Click(Nothing, Nothing)
                    Else
                        ' cmdCancelar is enabled only by DeshabilitarBotones, the edit-mode
                        ' layout. Esc therefore cancels an edit in progress and closes the form
                        ' only in browse mode.
                        If cmdCancelar.Enabled Then
                            Cancelar()
                        Else
                            Me.Close()
                        End If
                    End If
                End If

            End If
        End If

    End Sub
    ''' <summary>
    ''' The Alt+P handler, attached to KeyDown in Texto. In VB the comparison binds tighter than
    ''' And, so this reads as Alt held and the key is P; Ctrl or Shift held as well still matches.
    ''' Panel2 is enabled only by HabilitarPaneles, so the shortcut does nothing outside edit mode.
    ''' </summary>
    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.Alt And e.KeyCode = Keys.P Then
            If Panel2.Enabled = True Then
                Call CargarPresupuestoVenta_Click(sender, e)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the form to an empty new document. Detail lines are cleared first through
    ''' limpiarDetalle. Then header fields, totals, grids and their tables, and the state counters
    ''' are reset.
    ''' </summary>
    Public Sub limpiar()

        limpiarDetalle()
        actualizaDetalle = True
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Fecha1.ResetText()
        Fecha1.Refresh()
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        TextBox17.Text = ""
        TextBox18.Text = ""
        TextBox21.Text = ""
        lblTransferencia.Text = "F10 - FACTURAR TRANSFERENCIA"
        ' The label caption, its Tag and codTransferencia are reset together, so no transfer is
        ' left selected.
        lblTransferencia.Tag = 0
        codTransferencia = 0
        GroupBox4.Enabled = False
        ' Each grid loses its table styles and its data source, and the backing DataTables are
        ' emptied below. Any later bind therefore starts from blank styles and empty rows.
        dgDetalle.TableStyles.Clear()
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
        ' These amount fields are set to a zero value through TextoSQL(0) rather than blanked,
        ' unlike the fields cleared with Text = "".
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
        TxtMoneda37.TextoSQL(0)
        TxtMoneda38.TextoSQL(0)
        TxtMoneda39.TextoSQL(0)
        NumericUpDown1.Value = 0
        TextBox22.Text = ""
        TextBox25.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        Label29.Text = ""
        Label31.Text = ""
        Label53.Text = ""
        Label57.Text = ""
        Label63.Text = ""
        Label42.Text = ""
        ' A new document starts as Crédito (RadioButton2), with the checkbox off and forma de pago
        ' mode 3.
        RadioButton2.Checked = True
        CheckBox1.Checked = False
        CIUsa_chk = False
        cmdGrabar.Text = ""
        TextBox6.Enabled = True
        Panel1.Visible = False
        Panel4.Visible = False
        cotizacion1.TextoSQL(0)
        cotizacion2.TextoSQL(0)
        CargarFormaPago = 3
        ' Every EstadoDetalle counter and EstadoLimite goes back to 0, so no state is carried over
        ' from the previous document.
        EstadoDetalle = 0
        EstadoDetalle2 = 0
        EstadoDetalle3 = 0
        EstadoDetalle6 = 0
        EstadoDetalle7 = 0
        EstadoDetalle8 = 0
        EstadoDetalle9 = 0
        Label45.Text = ""
        ' The fragment passed in asks the database for GETDATE() formatted with SQL Server style
        ' 103 (dd/mm/yyyy), so the default date comes from the server rather than the local clock.
        ' CDate then turns that text into a Date for Fecha1.
        Fecha1.Text = CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo))
        EstadoLimite = 0
        TextBox2.ReadOnly = False
        dtTDJRegalo.Rows.Clear()
        vueltaregalo = 0

    End Sub
    ''' <summary>
    ''' Clears only the three payment-entry fields and keeps the cuotas already entered.
    ''' Limpiardetallepago below clears the same fields and also empties the cuotas table and grid.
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
    ''' Resets the presupuesto search fields and empties its table and grid. Other parts of the
    ''' document are left as they are.
    ''' </summary>
    Private Sub LimpiarPresupuestoVenta()
        TextBox8.Text = ""
        TextBox5.Text = ""
        dtPresupuestoVenta.Rows.Clear()
        dgPresupuestoVenta.TableStyles.Clear()
        dgPresupuestoVenta.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' Text and Tag are cleared together on TextBox13/TextBox19. The Tag is reset to 0, so no code
    ''' selected earlier stays behind a blank box.
    ''' </summary>
    Private Sub LimpiarEnvase()
        TextBox13.Text = ""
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
    ''' Removes the data bindings from the amount fields so they can be bound again. WinForms throws
    ''' an ArgumentException when a second binding targets a property that is already bound.
    ''' TxtMoneda33 and the fields after it are not unbound here.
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
    ''' Does the same for the header text boxes, labels, checkboxes, RadioButton1, lblTransferencia
    ''' and the date control. It must run before these controls are bound to another record.
    ''' </summary>
    Sub LimpiarDatabinds()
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
        TextBox21.DataBindings.Clear()
        Label19.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label29.DataBindings.Clear()
        Label31.DataBindings.Clear()

        CheckBox1.DataBindings.Clear()
        CheckBox2.DataBindings.Clear()
        RadioButton1.DataBindings.Clear()
        Label45.DataBindings.Clear()


        lblTransferencia.DataBindings.Clear()
        Label53.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' One-time setup: creates the two lookup tables and sets the captions. It sets the decimal
    ''' places (CANDECIMALESCANTIDAD, or 0 for TxtMoneda16 and TxtMoneda28), hides the helper fields
    ''' and applies the fonts. Because it also attaches the KeyPress and KeyDown handlers, a second
    ''' call would attach them twice and Esc or Alt+P would run twice per press.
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

        TxtMoneda33.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda19.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda20.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda21.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda22.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda23.TxtMonedaDecimales = CANDECIMALESCANTIDAD

        TxtMoneda17.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda16.TxtMonedaDecimales = 0
        TxtMoneda26.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda28.TxtMonedaDecimales = 0
        TxtMoneda29.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda30.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda34.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda35.TxtMonedaDecimales = CANDECIMALESCANTIDAD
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
        Label3.Font = New Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        TextBox4.Font = New Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        CheckBox1.Font = New Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        CheckBox2.Font = New Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Label63.Font = New Font("Microsoft Sans Serif", 10, System.Drawing.FontStyle.Bold)
        Label42.Font = New Font("Microsoft Sans Serif", 10, System.Drawing.FontStyle.Bold)
        GroupBox4.Font = New Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)

        RadioButton1.Font = New Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        RadioButton2.Font = New Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Label14.Font = New Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Label15.Font = New Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)

        Label16.Font = New Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Label17.Font = New Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Label18.Font = New Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)

        Label35.Font = New Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Label7.Font = New Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Label27.Font = New Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Label44.Font = New Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)

        ' The local variable is named after the enum type. The fonts created below pass
        ' FontStyle.Bold alone, so they are bold without underline.
        Dim FontStyle As FontStyle
        FontStyle = New System.Drawing.FontStyle
        FontStyle = FontStyle.Bold Or FontStyle.Underline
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
        Label45.ForeColor = Color.IndianRed
        lblTransferencia.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        lblTransferencia.ForeColor = Color.IndianRed
        AddHandler Me.KeyPress, AddressOf Salir
        AddHandler Me.KeyDown, AddressOf Opciones

        Label53.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Label53.ForeColor = Color.DarkRed

    End Sub
    ''' <summary>
    ''' Browse-mode layout: navigation, search, print, delete, new and resend are on, and save and
    ''' cancel are off. The Volcar/Borrar controls are hidden.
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
        btn_ReenvioVenta.Enabled = True
        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Edit-mode layout, the mirror of HabilitarBotones. btn_ReenvioVenta is not touched here and
    ''' keeps its current state. Enabling cmdCancelar is what makes Esc call Cancelar in Salir.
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
        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True
    End Sub
    ''' <summary>
    ''' Locks the header inputs, Panel2 and the detail grid. Because Panel2 is disabled, Alt+P in
    ''' Opciones also does nothing.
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
        dgDetalle.Enabled = False
    End Sub
    ''' <summary>
    ''' Unlocks exactly the controls that DeshabilitarPaneles locks, including Panel2, which turns
    ''' the Alt+P shortcut back on.
    ''' </summary>
    Private Sub HabilitarPaneles()
        TextBox17.Enabled = True
        TextBox3.Enabled = True
        TextBox4.Enabled = True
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
