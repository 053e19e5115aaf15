' Supports a retail sales form: gradient background painting, colour persistence, keyboard
' shortcuts, and clearing or enabling the entry controls. On Load, Texto sets captions, decimal
' places, fonts and hidden fields and attaches the KeyPress and KeyDown handlers, then Nuevo runs.
' ColorChanged copies the two picker colours into Color1 and Color2; _Closing writes those into
' ElriVo.xml beside the assembly, and Configuraciones reads them back into the pickers. limpiar
' and the smaller clearing methods blank fields, detach grids and empty their tables.
' HabilitarBotones and DeshabilitarBotones switch the toolbar between browsing and editing, and
' txtFocus's Text acts as a command string.
Imports System.Drawing.Drawing2D


Namespace Stock
Partial Public Class VentasMinoristas2015
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The colour names are kept in Color1 and Color2 because _Closing writes them to ElriVo.xml,
    ''' and Configuraciones reads them back with AColor.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh repaints the whole form at once, so OnPaintBackground redraws the gradient with
        ' the new picker colour.
        Me.Refresh()

        ' Color.Name gives the known colour name, or the ARGB value in hex for an unnamed colour,
        ' so either form can reach the configuration file.
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Replaces the default background fill without calling the base method. The gradient runs
    ''' diagonally from TopLeftColor at the top-left corner to BottomRightColor at the bottom-right,
    ''' over the current client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim myBrush As Brush
        Try
            ' LinearGradientBrush throws when the rectangle has zero width or height, for example
            ' while the form is minimized. The empty Catch then skips painting for that pass.
            myBrush = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(myBrush, Me.ClientRectangle)
        Catch
        Finally
            ' If the constructor threw, myBrush was never assigned, so the Nothing test guards the
            ' Dispose.
            If Not (myBrush Is Nothing) Then myBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid styles through MakeDataStyle and ignores any error from it. Then it
    ''' repaints everything, because the gradient is stretched over the whole client rectangle.
    ''' Without the Refresh, only the newly exposed strip would be painted, and it would not match
    ''' the old area.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyle()
        Catch ex As Exception

        End Try
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the gradient colours from ElriVo.xml next to the executing assembly. Load throws if
    ''' the file is missing. Only "add" entries under configuration/Usuario with key VentasColor1 or
    ''' VentasColor2 are used.
    ''' </summary>
    Private Sub Configuraciones()
        '====================INICIALIZADO==========================================
        Dim Assembly As System.Reflection.Assembly
        Dim strCodeBase As String
        Dim strDirectorio As String
        Dim infArch As System.IO.FileInfo

        ' Location is the full path of the loaded assembly file, so the settings file is looked up
        ' in the program's own folder rather than the working directory.
        Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        strCodeBase = Assembly.Location
        strDirectorio = strCodeBase
        strDirectorio = System.IO.Path.GetDirectoryName(strCodeBase)
        infArch = New System.IO.FileInfo(strDirectorio & "\ElriVo.xml")

        Dim docXML As New Xml.XmlDocument()
        ' Load throws if the file is missing or is not well-formed XML, and nothing here catches
        ' it.
        docXML.Load(infArch.FullName)
        ' The indexers return the first child element with each name. If configuration or Usuario
        ' is missing, the result is Nothing and the loop throws. Comments and text nodes inside
        ' Usuario are skipped by the Name = "add" test.
        For Each nodo As Xml.XmlNode In docXML("configuration")("Usuario")
            If nodo.Name = "add" Then
                ' GetNamedItem returns Nothing when an "add" element has no key attribute, so such
                ' an element makes this line throw. If a key appears twice, the later entry wins,
                ' because both tests are checked on every node.
                If nodo.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Texto must run before Nuevo. It creates dtCodigo and dtDescripcion, sets decimal places and
    ''' attaches the key handlers, and Nuevo starts from that state.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Texto()

        Nuevo()

    End Sub

    ''' <summary>
    ''' Updates only the value attributes of VentasColor1 and VentasColor2 entries that already
    ''' exist under configuration/Usuario. No entry is added when a key is absent, and all other
    ''' entries are saved back unchanged. Load or Save failures, such as a missing or read-only
    ''' file, are not caught and surface while the form is closing.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Assembly As System.Reflection.Assembly
        Dim strCodeBase As String
        Dim strDirectorio As String
        Dim infArch As System.IO.FileInfo

        Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        strCodeBase = Assembly.Location
        strDirectorio = strCodeBase
        strDirectorio = System.IO.Path.GetDirectoryName(strCodeBase)

        infArch = New System.IO.FileInfo(strDirectorio & "\ElriVo.xml")

        Dim docXML As New Xml.XmlDocument()
        docXML.Load(infArch.FullName)
        ' Walks the same path as Configuraciones, so the file layout must match in both places for
        ' the colours to round-trip.
        For Each nodo As System.Xml.XmlNode In docXML("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        docXML.Save(infArch.FullName)
    End Sub


    ''' <summary>
    ''' Attached to KeyPress by Texto. Escape (character 27) undoes the innermost open state in a
    ''' fixed priority: Panel1, then Panel3, then Panel4, then an edit in progress. cmdCancelar is
    ''' enabled only by DeshabilitarBotones. The form closes only when none of these applies. The
    ''' cancel handlers receive Nothing for sender and e, so they must not use their arguments.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then

            If Panel1.Visible = True Then
                btCancelar_Click(Nothing, Nothing)
            ElseIf Panel3.Visible = True Then
                cmdCancelarEnvase_Click(Nothing, Nothing)
            ElseIf Panel4.Visible = True Then
                cmdCancelarPresupuestoVenta_Click(Nothing, Nothing)

            ElseIf cmdCancelar.Enabled = True Then
                Call Cancelar()

            Else
                Me.Close()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Attached to KeyDown by Texto. Alt+P loads a sales budget only while Panel2 is enabled, that
    ''' is, between HabilitarPaneles and DeshabilitarPaneles. The KeyEventArgs is passed on as a
    ''' plain EventArgs.
    ''' </summary>
    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        If e.Alt = True And e.KeyCode = Keys.P Then

            If Panel2.Enabled = True Then
                CargarPresupuestoVenta_Click(sender, e)
            End If

        End If

    End Sub
    ''' <summary>
    ''' Resets the whole document for a new entry. limpiarDetalle runs first, and actualizaDetalle
    ''' is set afterwards, so the flag is True once limpiar returns whatever limpiarDetalle left in
    ''' it.
    ''' </summary>
    Sub limpiar()


        limpiarDetalle()

        actualizaDetalle = True

        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        ' ResetText clears the picker's text, but the date is overwritten again with the server
        ' date at the end of this method.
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
        TextBox20.Text = ""
        ' Each grid loses its styles and data source before its table is emptied. Rows.Clear keeps
        ' the columns of detVentas, detCobranza and the other tables, so later code can refill and
        ' rebind them without rebuilding the schema.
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
        Label63.Text = ""
        Label42.Text = ""
        Label51.Text = ""
        GroupBox4.Enabled = False
        ' Checking RadioButton2 unchecks RadioButton1, so a cleared document defaults to
        ' "Crédito".
        RadioButton2.Checked = True
        CheckBox1.Checked = False
        cmdGrabar.Text = ""
        TextBox6.Enabled = True
        Panel1.Visible = False
        Panel4.Visible = False
        cotizacion1.TextoSQL(0)
        cotizacion2.TextoSQL(0)
        CargarFormaPago = 3
        EstadoDetalle = 0
        EstadoDetalle2 = 0
        EstadoDetalle3 = 0
        EstadoDetalle6 = 0
        EstadoDetalle7 = 0
        EstadoDetalle8 = 0
        EstadoDetalle9 = 0
        Label45.Text = "" ''CambiaVendedor
        Label51.Text = "" ''Factura Manual
        CodTicket = 0
        ' The date comes from the database server, not the local clock. SQL Server style 103
        ' formats it as dd/mm/yyyy, and CDate then parses that text using the current culture's
        ' date order.
        Fecha1.Text = CDate(Principal.funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo))
        ' ReadOnly is reset here, so a TextBox2 locked by other code is editable again for the new
        ' document.
        TextBox2.ReadOnly = False

    End Sub

    ''' <summary>
    ''' Blanks only the amount, total and due-date inputs of the payment entry and keeps the
    ''' instalment rows already added.
    ''' </summary>
    Private Sub LimpiaFormaPago()
        TxtMoneda16.Text = "" ''Importe 
        TxtMoneda13.Text = "" ''Total 
        TextBox25.Text = "" ''Vencimiento
    End Sub
    ''' <summary>
    ''' Like LimpiaFormaPago, but also removes every instalment row in detCobranza and detaches
    ''' DgCuotas from it.
    ''' </summary>
    Private Sub Limpiardetallepago()
        TxtMoneda16.Text = "" ''Importe 
        TxtMoneda13.Text = "" ''Total 
        TextBox25.Text = "" ''Vencimiento
        detCobranza.Rows.Clear()
        DgCuotas.TableStyles.Clear()
        DgCuotas.DataSource = Nothing
    End Sub

    Private Sub LimpiarPresupuestoVenta()

        TextBox8.Text = ""
        TextBox5.Text = ""
        dtPresupuestoVenta.Rows.Clear()
        dgPresupuestoVenta.TableStyles.Clear()
        dgPresupuestoVenta.DataSource = Nothing

    End Sub

    ''' <summary>
    ''' Tag is reset to 0 together with Text, so code that reads these Tags sees zero instead of the
    ''' previous selection.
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
    ''' Must run before these controls are bound to a new source. Adding a second binding to the
    ''' same property of a control throws an ArgumentException. Only the controls listed here are
    ''' cleared, so a newly bound TxtMoneda control has to be added to this list.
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

    End Sub

    ''' <summary>
    ''' Serves the same purpose as LimpiarDatabindsMoneda for the text boxes, labels, check boxes
    ''' and the radio button, and it has the same rule about rebinding.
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
        CheckBox1.DataBindings.Clear()
        CheckBox2.DataBindings.Clear()
        RadioButton1.DataBindings.Clear()
        Label45.DataBindings.Clear()
        Label51.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Runs once from _Load. Calling it again would recreate dtCodigo and dtDescripcion and attach
    ''' Salir and Opciones a second time, so each key press would be handled twice.
    ''' </summary>
    Private Sub Texto()

        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        ' A trailing asterisk on a caption marks a field the user must fill.
        Label32.Text = "Sucursal" + "*"
        Label2.Text = "Comprobante" + "*"
        Label3.Text = "Numero"
        Label4.Text = "Fecha" + "*"
        Label1.Text = "Cliente" + "*"
        Label28.Text = "Vendedor" + "*"
        Label34.Text = "Envíar a"
        Label5.Text = "Moneda" + "*"
        Label6.Text = "Cotización"
        Label30.Text = "% Descuento"
        Label8.Text = "Producto" + "*"
        Label41.Text = "Cantidad Bruta"
        Label10.Text = "Cantidad neta"
        Label11.Text = "Precio"
        Label12.Text = "Exenta"
        Label13.Text = "Gravada"
        Label14.Text = "Total Exenta/Gravada" 'Total Exenta + Gravada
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

        ' Quantity fields use CANDECIMALESCANTIDAD decimal places, while TxtMoneda16 and
        ' TxtMoneda28 are limited to whole numbers.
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


        ' These controls stay on the form, hidden, and are still cleared by limpiar and the
        ' databinding helpers, so values can still be kept in them.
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

        Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        CheckBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        CheckBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label63.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        RadioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        RadioButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        Dim fs As System.Drawing.FontStyle
        fs = New System.Drawing.FontStyle
        fs = FontStyle.Bold Or FontStyle.Underline
        TxtMoneda7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda25.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda27.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda34.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        cmdImprimir.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label45.ForeColor = Color.IndianRed

        Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 7, FontStyle.Bold)
        Label50.ForeColor = Color.BLUE

        Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Regular)
        Label51.ForeColor = Color.BLUE

        AddHandler KeyPress, AddressOf Salir
        AddHandler KeyDown, AddressOf Opciones

    End Sub

    ''' <summary>
    ''' Browsing state: navigation, new, print and delete are enabled, while save, cancel and import
    ''' are disabled. The Volcar and Borrar controls are always hidden. Salir relies on cmdCancelar
    ''' being disabled here.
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
        cmdImportacion.Enabled = False
        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Editing state, the reverse of HabilitarBotones. The Volcar and Borrar controls appear only
    ''' when UsuNivel is 1 and stay hidden for any other level.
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
        cmdImportacion.Enabled = True
        If UsuNivel = 1 Then

            Volcar1.Visible = True
            Volcar2.Visible = True
            Borrar1.Visible = True
            Borrar2.Visible = True

        Else

            Volcar1.Visible = False
            Volcar2.Visible = False
            Borrar1.Visible = False
            Borrar2.Visible = False

        End If

    End Sub


    ''' <summary>
    ''' Locks the header inputs, the detail panel and the detail grid. HabilitarPaneles unlocks the
    ''' same controls, so a control added to one list must be added to the other.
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
    ''' Unlocking Panel2 also re-enables the Alt+P budget shortcut in Opciones.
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

    ''' <summary>
    ''' txtFocus's Text acts as a command. "linea" first switches the text to
    ''' "agregarNuevoDetalle()" and runs agregarDetalle. If the text is still that value afterwards,
    ''' the second test also runs agregarNuevoDetalle in the same call. The text is not reset here,
    ''' so it keeps its last value for the next time the control gains focus.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then

            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            ' agregarDetalle signals "nolimpia" by rewriting the text. In that case this exit
            ' skips the focus move, agregarNuevoDetalle and ControlLista.
            If txtFocus.Text = "nolimpia" Then Exit Sub
            ' Moving focus to TextBox9 takes it off txtFocus, so GotFocus can fire again the next
            ' time txtFocus is focused.
            TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then

            agregarNuevoDetalle()
            TextBox9.Focus()

        End If
        If txtFocus.Text = "nolimpia" Then

            TextBox9.Focus()

        End If

        ' Runs after every path except the early exit above, including when the text matched none
        ' of the three commands.
        ControlLista()

    End Sub
End Class
End Namespace
