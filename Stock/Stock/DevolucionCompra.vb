' Sets up and resets a Windows Forms entry screen whose labels read as a purchase return, paints
' its diagonal gradient background, and keeps the two gradient colours in ElriVo.xml beside the
' assembly. On Load, Texto runs first: it creates the working tables, sets label texts and fixed
' decimal counts, hides helper boxes and registers key handlers. Nuevo then clears every box
' through Limpiar, fills in the branch, today's date and the default currency, and switches the
' buttons into edit mode. The currency step chains MonedaPredeterminada to DecimalMoneda,
' DecimalCotizacion and MonedaCotizacion, which read TextBox6.Tag and Fecha1, so the date and
' currency must be set before the rate is fetched. The Enabled state of cmdCancelar and the marker
' text in txtFocus are shared state that Salir and txtFocus_GotFocus read.
Imports System.Xml
Imports System.Configuration
Imports System.Reflection
Imports System.IO
Imports System.Globalization.CultureInfo
Imports System.Convert
Namespace Stock
Partial Public Class DevolucionCompra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Texto creates dtCodigo, dtDescripcion and dtCompra with table names only and no columns; it
    ''' runs before Nuevo on Load, so they exist before any clearing step.
    ''' </summary>
    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable
    Private detDevolucion As DataTable
    Private dtCompra As DataTable

#Region "/ --V A R I A B L E S --/"

    ''' <summary>
    ''' Gradient colour names recorded by ColorChanged and written to ElriVo.xml by _Closing; they
    ''' stay Nothing until ColorChanged has run.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    ''' <summary>
    ''' Decimal places for the amount boxes, set by DecimalMoneda to either 0 or CANDECIMALESIMPORTE
    ''' according to the current currency.
    ''' </summary>
    Private Candecimales As Integer
    ''' <summary>
    ''' Detail-state flags; Limpiar puts all four back to 0 on every clear.
    ''' </summary>
    Private EstadoDetalle As Integer
    Private EstadoDetalle6 As Integer
    Private EstadoDetalle7 As Integer
    Private EstadoDetalle8 As Integer
    ''' <summary>
    ''' Figures for the current line; Limpiar assigns Nothing, which for a Decimal is 0, so after a
    ''' clear each one reads 0.
    ''' </summary>
    Private canCompra As Decimal
    Private cantidadDevuelta As Decimal
    Private prenetCompra As Decimal
    Private prebruCompra As Decimal
    Private cosCompra As Decimal
    Private ivaCompra As Decimal
    Private descCompra As Decimal
    Private costopromedio As Decimal
    ''' <summary>
    ''' Limpiar sets this to 3 on every clear.
    ''' </summary>
    Private CargarFormaPago As Integer

#End Region

    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda24 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda14 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda21 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda22 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda23 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda11 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda10 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtNroTimbrado As System.Windows.Forms.TextBox

#Region "/ --V I S U A L E S --/"

    ''' <summary>
    ''' Refresh repaints with the new colours. The names are kept in Color1 and Color2 because
    ''' _Closing writes those fields, not the pickers, back to ElriVo.xml.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a gradient from TopLeftColor to BottomRightColor along the
    ''' top-left to bottom-right diagonal. Any exception is swallowed, such as the one
    ''' LinearGradientBrush raises for an empty rectangle when the form is minimised, so painting
    ''' never fails. Finally disposes the brush only if it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush = Nothing
        Try
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            ' b: Tipo de pincel
            ' Me.ClientRectangle: Al igual que el tamaño del formulario
            ' TopLeftColor: Color de inicio del tipo de pincel
            ' BottomRightColor: color al final del tipo de pincel
            ' Forwarddiagonal: Modo degradado
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            If Not b Is Nothing Then b.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid style for the new size and ignores any error from that. Refresh then makes
    ''' OnPaintBackground recompute the gradient over the new client rectangle.
    ''' </summary>
    Private Sub _Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyle()
        Catch ex As System.Exception
        End Try
        Refresh()
    End Sub

    ''' <summary>
    ''' Reads the gradient colours from ElriVo.xml next to the executing assembly. Only "add" nodes
    ''' under configuration/Usuario with the keys DevolucionColor1 and DevolucionColor2 are used;
    ''' other keys are skipped. A missing file makes Load throw, and nothing here catches it.
    ''' </summary>
    Private Sub Configuraciones()
        Dim myAssembly As Assembly = Assembly.GetExecutingAssembly()
        Dim dirprogramLocation As String
        dirprogramLocation = myAssembly.Location
        Dim dirprogramPath As String = dirprogramLocation
        dirprogramPath = Path.GetDirectoryName(dirprogramLocation)

        ' The path comes from the assembly's own folder rather than the working directory, so the
        ' same file is read wherever the program is started from.
        Dim FI As New FileInfo(dirprogramPath & "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(FI.FullName)
        Dim nNode As XmlNode
        ' Item returns Nothing when configuration or Usuario is absent, and For Each over Nothing
        ' throws. A key that appears twice is applied twice, so the last one wins.
        For Each nNode In xmlDoc.Item("configuration").Item("Usuario")
            If nNode.Name = "add" Then
                If nNode.Attributes.GetNamedItem("key").Value = "DevolucionColor1" Then
                    ' Color.FromName matches known colour names; a name it does not know gives a
                    ' colour whose ARGB components are all 0.
                    TopLeftColor.Color = Color.FromName(CType(nNode.Attributes.GetNamedItem("value").Value, String).ToString())
                End If
                If nNode.Attributes.GetNamedItem("key").Value = "DevolucionColor2" Then
                    BottomRightColor.Color = Color.FromName(CType(nNode.Attributes.GetNamedItem("value").Value, String).ToString())
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Texto must come before Nuevo because it creates the tables and sets the decimal counts and
    ''' key handlers that the clearing and currency steps rely on.
    ''' </summary>
    Private Sub Devolucion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Nuevo()
    End Sub

    ''' <summary>Closing validates at most the box that has the focus, as Windows does (Mono's Validate checks none), not every box of the screen as Mono's close does: a box the user never left shows no message.</summary>
    Public Overrides Function ValidateChildren() As Boolean
        Return Validate()
    End Function

    ''' <summary>
    ''' Writes Color1 and Color2 into the same ElriVo.xml entries that Configuraciones reads. Only
    ''' existing "add" nodes with those keys are updated; none are created, so the file must already
    ''' hold them.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim myAssembly As Assembly = Assembly.GetExecutingAssembly()
        Dim dirprogramLocation As String
        dirprogramLocation = myAssembly.Location
        Dim dirprogramPath As String
        dirprogramPath = dirprogramLocation
        dirprogramPath = Path.GetDirectoryName(dirprogramLocation)

        Dim miArchivo As New FileInfo(dirprogramPath & "\ElriVo.xml")
        Dim xmlDocumento As New XmlDocument()

        xmlDocumento.Load(miArchivo.FullName)
        Dim miNodo As XmlNode
        For Each miNodo In xmlDocumento.Item("configuration").Item("Usuario")
            If miNodo.Name = "add" Then
                If miNodo.Attributes.GetNamedItem("key").Value = "DevolucionColor1" Then
                    miNodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If miNodo.Attributes.GetNamedItem("key").Value = "DevolucionColor2" Then
                    miNodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the whole file on every close, whether or not a colour changed. Nothing
        ' catches a failure here, so it propagates out of the Closing handler.
        xmlDocumento.Save(miArchivo.FullName)
    End Sub

    ''' <summary>
    ''' Texto wires this to the form's KeyPress. Asc turns the character into its code, which equals
    ''' Keys.Escape (27) only for Esc. In edit mode, marked by cmdCancelar being enabled, Esc
    ''' cancels the entry; otherwise it closes the form. In edit mode one press therefore cancels
    ''' and a second press closes.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim intAscii As Short
        intAscii = Asc(e.KeyChar)
        If intAscii = System.Windows.Forms.Keys.Escape Then
            If Me.cmdCancelar.Enabled = True Then
                Me.Cancelar()
            Else
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the form to an empty entry state. Code boxes get Tag 0 as well as empty Text, so a
    ''' code from the previous record does not survive the clear. The hidden quantity boxes 17 and
    ''' 19 to 23 get "0" rather than an empty string. TextBox6.Tag is not reset, so the previous
    ''' currency code stays until MonedaPredeterminada rebinds it.
    ''' </summary>
    Public Sub Limpiar()

        TextBox2.ReadOnly = False
        TextBox8.ReadOnly = False
        TextBox6.ReadOnly = False
        TextBox7.ReadOnly = False

        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Fecha1.ResetText()
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox2.Tag = 0
        TextBox3.Tag = 0
        TextBox7.Tag = 0
        TextBox8.Text = ""
        TextBox8.Tag = 0
        TextBox11.Text = ""
        TextBox14.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        txtNroTimbrado.Text = ""
        ' Detaching the grid and dropping its table styles leaves it blank; MakeDataStyle is
        ' called again from _Resize.
        detDevolucion.Rows.Clear()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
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

        TxtMoneda17.Text = "0"
        TxtMoneda18.Text = ""
        TxtMoneda19.Text = "0"
        TxtMoneda20.Text = "0"
        TxtMoneda21.Text = "0"
        TxtMoneda22.Text = "0"
        TxtMoneda23.Text = "0"
        Label19.Text = ""
        Label20.Text = ""
        Label23.Text = ""
        Label30.Text = ""
        Label7.Text = ""
        ' Emptied here; Nuevo sets it back to "&Grabar", where the & makes Alt+G its shortcut.
        cmdGrabar.Text = ""
        TxtMoneda4.ReadOnly = False

        CargarFormaPago = 3
        EstadoDetalle = 0
        EstadoDetalle6 = 0
        EstadoDetalle7 = 0
        EstadoDetalle8 = 0

        canCompra = Nothing
        cantidadDevuelta = Nothing
        prebruCompra = Nothing
        prenetCompra = Nothing
        cosCompra = Nothing
        ivaCompra = Nothing
        descCompra = Nothing
        costopromedio = Nothing

        LimpiarDetalle()

    End Sub

    ''' <summary>
    ''' Removes every binding from the amount boxes, including 14 and 24, whose text Limpiar does
    ''' not blank. Clearing a binding leaves the current text in place, so a caller that wants empty
    ''' boxes also needs Limpiar. Clearing first also keeps a later rebinding from adding a second
    ''' binding to the same property, which the bindings collection rejects.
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
        TxtMoneda15.DataBindings.Clear()

        TxtMoneda17.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        TxtMoneda19.DataBindings.Clear()
        TxtMoneda20.DataBindings.Clear()
        TxtMoneda21.DataBindings.Clear()
        TxtMoneda22.DataBindings.Clear()
        TxtMoneda23.DataBindings.Clear()
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda14.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Does the same for the text boxes, the date box and the labels. Label31 keeps the "Sucursal*"
    ''' caption Texto gave it, because clearing bindings does not change Text.
    ''' </summary>
    Public Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TextBox14.DataBindings.Clear()
        TextBox15.DataBindings.Clear()
        TextBox16.DataBindings.Clear()
        txtNroTimbrado.DataBindings.Clear()

        Label19.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label23.DataBindings.Clear()
        Label30.DataBindings.Clear()
        Label31.DataBindings.Clear()
        Label7.DataBindings.Clear()
    End Sub

    Private Sub Texto()

        dtCodigo = New System.Data.DataTable("CODIGO")
        dtDescripcion = New System.Data.DataTable("DESCRIPCION")
        dtCompra = New System.Data.DataTable("Compra")

        Label1.Text = "Proveedor*"
        Label2.Text = "Comprobante*"
        Label3.Text = "Número"
        Label4.Text = "Fecha"
        Label5.Text = "Moneda*"
        Label6.Text = "Cotización"
        Label8.Text = "Producto*"
        Label10.Text = "Cantidad"
        Label11.Text = "Costo"
        Label12.Text = "Exenta"
        Label13.Text = "Gravada"
        Label14.Text = "Sub Total"
        Label15.Text = "Total"
        Label16.Text = "Descuento"
        Label17.Text = "Total Iva"
        Label18.Text = "Total Devolución"

        Label24.Text = "Comprobante*"
        Label22.Text = "Compra Número*"
        Label31.Text = "Sucursal*"
        ' Most TxtMoneda decimal counts are set later per currency by DecimalMoneda and
        ' DecimalCotizacion. Here TxtMoneda3 is fixed at 5 and the hidden quantity boxes take
        ' CANDECIMALESCANTIDAD.
        TxtMoneda3.TxtMonedaDecimales = 5
        TxtMoneda19.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda20.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda21.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda22.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda23.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda17.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        ' Hidden boxes still carry values. MonedaCotizacion binds TxtMoneda2 and the Tags of
        ' TextBox15 and TextBox16, and CotizacionMonedaProducto fills TxtMoneda15, all while they
        ' are invisible.
        TextBox1.Visible = False
        TextBox14.Visible = False
        TextBox15.Visible = False
        TextBox16.Visible = False
        TxtMoneda2.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda17.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda19.Visible = False
        TxtMoneda20.Visible = False
        TxtMoneda21.Visible = False
        TxtMoneda22.Visible = False
        TxtMoneda23.Visible = False
        TxtMoneda24.Visible = False
        TxtMoneda14.Visible = False

        Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", CType(12, Single), System.Drawing.FontStyle.Bold)

        TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", CType(12, Single), System.Drawing.FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", CType(12, Single), System.Drawing.FontStyle.Bold)
        TxtMoneda7.Font = New System.Drawing.Font("Microsoft Sans Serif", CType(12, Single), System.Drawing.FontStyle.Bold)

        TxtMoneda8.Font = New System.Drawing.Font("Microsoft Sans Serif", CType(12, Single), System.Drawing.FontStyle.Bold)
        Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", CType(12, Single), System.Drawing.FontStyle.Bold)

        TxtMoneda9.Font = New System.Drawing.Font("Microsoft Sans Serif", CType(12, Single), System.Drawing.FontStyle.Bold)
        Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", CType(12, Single), System.Drawing.FontStyle.Bold)

        TxtMoneda11.Font = New System.Drawing.Font("Microsoft Sans Serif", CType(12, Single), System.Drawing.FontStyle.Bold)
        Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", CType(12, Single), System.Drawing.FontStyle.Bold)

        TxtMoneda10.Font = New System.Drawing.Font("Microsoft Sans Serif", CType(12, Single), System.Drawing.FontStyle.Bold)
        Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", CType(12, Single), System.Drawing.FontStyle.Bold)

        TxtMoneda12.Font = New System.Drawing.Font("Microsoft Sans Serif", CType(12, Single), System.Drawing.FontStyle.Bold)
        Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", CType(12, Single), System.Drawing.FontStyle.Bold)
        Label7.ForeColor = Color.IndianRed

        ' AddHandler adds a new subscription on each call, so Texto must run only once per form;
        ' otherwise Salir and Opciones would each receive every key more than once.
        AddHandler KeyPress, AddressOf Salir

        AddHandler KeyDown, AddressOf Opciones
    End Sub

    ''' <summary>
    ''' Browse mode turns on the record, search and navigation buttons, turns off save and cancel,
    ''' and hides the Volcar and Borrar pictures. Salir reads cmdCancelar.Enabled to tell this mode
    ''' from edit mode.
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
        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Edit mode, the mirror image of HabilitarBotones: only save and cancel are enabled, and the
    ''' Volcar and Borrar pictures appear.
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
        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True
    End Sub

    ''' <summary>
    ''' The text of txtFocus is a marker that decides what entering this box does. Trace for
    ''' "linea": the marker becomes "agregarNuevoDetalle()" before AgregarDetalle runs. If
    ''' AgregarDetalle leaves it unchanged, the second If also matches, so agregarNuevoDetalle runs
    ''' too and focus ends on TextBox9. If AgregarDetalle sets "nolimpiar", the method exits and
    ''' leaves focus where it is.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            AgregarDetalle()
            If txtFocus.Text = "nolimpiar" Then Exit Sub
            TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            ' Moving focus to TextBox9 takes it off txtFocus, so the next time focus enters
            ' txtFocus this event fires again.
            TextBox9.Focus()
        End If
        ' With "nolimpiar" the marker is left as it is, so every later entry only sends focus back
        ' to TextBox9 until other code changes the marker.
        If txtFocus.Text = "nolimpiar" Then
            TextBox9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Binds the default currency into TextBox6, showing NUMMONEDA as Text and keeping CODMONEDA in
    ''' Tag. DecimalMoneda and MonedaCotizacion read that Tag, so they are called after the
    ''' bindings. Errors are swallowed, and Finally judges the outcome by the text alone: an empty
    ''' TextBox6, whether from no row or from an exception, shows the popup.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim Dt As New DataSet
            Dt = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            ' Clearing first prevents a second Text or Tag binding on TextBox6, which the bindings
            ' collection would reject.
            TextBox6.DataBindings.Clear()
            TextBox6.DataBindings.Add(New Binding("Text", Dt, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", Dt, "Table.CODMONEDA"))
            DecimalMoneda()
            DecimalCotizacion()
            MonedaCotizacion()
        Catch
        Finally
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the two rates for the currency in TextBox6.Tag at the date in Fecha1, so both must
    ''' be set first; Nuevo fills the date before it calls MonedaPredeterminada. The Tags of
    ''' TextBox15 and TextBox16 receive MONEDA1 and MONEDA2 from the same row.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dt As New DataSet
            dt = funcion.Moneda_Cotizacion(EmpCodigo, CType(TextBox6.Tag, Long), Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", dt, "Table.Cotizacion1Compra"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dt, "Table.Cotizacion2Compra"))
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            TextBox15.DataBindings.Add(New Binding("Tag", dt, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", dt, "Table.MONEDA2"))
        Catch
        Finally
            ' Or evaluates both sides, and a missing first or second rate gives the same message,
            ' naming the date from Fecha1.FechaCadena. Exceptions above are swallowed, so a failed
            ' lookup is reported only when it leaves one of the boxes empty.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " + Fecha1.FechaCadena + " , por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the rate for the currency code held in TextBox10.Tag at Fecha1's date and shows it
    ''' in TxtMoneda15. Unlike MonedaCotizacion it has no Try, so a failed lookup, or a Tag that
    ''' cannot convert to Long, throws to the caller.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim dt As New DataSet
        dt = funcion.Moneda_Cotizacion(EmpCodigo, CType(TextBox10.Tag, Long), Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", dt, "Table.Cotizacion1Compra"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

    ''' <summary>
    ''' Only the string "0" from MONEDA.DECIMALES gives 0 places; any other result gives
    ''' CANDECIMALESIMPORTE. For example, a currency with DECIMALES "0" shows TxtMoneda5 to
    ''' TxtMoneda12 and TxtMoneda14 with no decimals, while TxtMoneda4 stays at 5 either way.
    ''' </summary>
    Private Sub DecimalMoneda()

        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo) = "0" Then
            Candecimales = 0
        Else
            Candecimales = CInt(CANDECIMALESIMPORTE)
        End If
        TxtMoneda4.TxtMonedaDecimales = 5
        TxtMoneda5.TxtMonedaDecimales = Candecimales
        TxtMoneda6.TxtMonedaDecimales = Candecimales
        TxtMoneda7.TxtMonedaDecimales = Candecimales
        TxtMoneda8.TxtMonedaDecimales = Candecimales
        TxtMoneda9.TxtMonedaDecimales = Candecimales
        TxtMoneda10.TxtMonedaDecimales = Candecimales
        TxtMoneda11.TxtMonedaDecimales = Candecimales
        TxtMoneda12.TxtMonedaDecimales = Candecimales
        TxtMoneda14.TxtMonedaDecimales = Candecimales

    End Sub

    ''' <summary>
    ''' The two rate boxes and TxtMoneda15 get CANDECIMALESIMPORTE places when DecimalPrincipal is
    ''' True for the company, and none otherwise.
    ''' </summary>
    Public Sub DecimalCotizacion()
        If funcion.DecimalPrincipal(EmpCodigo) = True Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
            TxtMoneda15.TxtMonedaDecimales = 0
        End If
    End Sub

    ''' <summary>
    ''' Sets 5 places on TxtMoneda15, TxtMoneda18 and TxtMoneda14. DecimalCotizacion also sets
    ''' TxtMoneda15 and DecimalMoneda also sets TxtMoneda14, so whichever of these runs last decides
    ''' their precision.
    ''' </summary>
    Public Sub DecimalCotizacionProducto()
        TxtMoneda15.TxtMonedaDecimales = 5
        TxtMoneda18.TxtMonedaDecimales = 5
        TxtMoneda14.TxtMonedaDecimales = 5
    End Sub

    ''' <summary>
    ''' Starts a new entry. The branch number appears in TextBox11 with its code in Tag, and today's
    ''' date goes into Fecha1 before MonedaPredeterminada because the rate lookup reads that date.
    ''' The marker "agregarNuevoDetalle()" makes the first entry into txtFocus prepare a fresh line.
    ''' DeshabilitarBotones switches to edit mode, in which Esc cancels instead of closing.
    ''' </summary>
    Private Sub Nuevo()
        Limpiar()
        LimpiarDetalle()

        TextBox11.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox11.Tag = SucCodigo
        Label30.Text = SucDescripcion
        Fecha1.Text = Now.ToShortDateString
        MonedaPredeterminada()

        txtFocus.Text = "agregarNuevoDetalle()"

        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        Label7.Text = UsuDescripcion
        TextBox7.ReadOnly = False
        TextBox8.ReadOnly = False
        TextBox2.Focus()

    End Sub
#End Region
End Class
End Namespace
