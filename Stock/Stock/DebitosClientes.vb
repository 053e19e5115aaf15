' Shows and edits customer debit records in a form with a diagonal gradient background, and keeps
' the window state and the two gradient colors in ElriVo.xml beside the executing assembly.
' Configuraciones reads those settings at load and the Closing handler writes them back, using the
' color names that ColorChanged stores in Color1/Color2. Load runs a fixed order: style the
' controls, clear the fields, set captions, then enter new-record mode when Tag is 1 or browse
' mode otherwise, and apply saved settings last. Browsing reuses one dataset, dsRecorrer, which
' VerificarDatos reloads only while CargarDatos is True. Option Compare Text makes every string
' comparison here case-insensitive, including the XML key checks and control type-name checks.
Option Compare Text
Imports System.Xml
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports Funcion.FuncionString
Imports System.IO
Imports BD.FuncionBD

Namespace stock
Partial Public Class DebitosClientes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fires when either color picker changes; the repaint uses the new colors, and the stored
    ''' names are what the Closing handler later writes to the settings file.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        '
        ' Invoke OnPaintBackground so background gets refreshed
        '
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background with a gradient from TopLeftColor in the top-left corner to
    ''' BottomRightColor in the bottom-right, over the whole client area. LinearGradientBrush throws
    ''' for a zero-size rectangle, as when the form is minimized; the empty Catch skips painting
    ''' then, and Finally still disposes any brush that was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush
        Try
            b = New LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, ClientRectangle)
        Catch
        Finally
            If Not b Is Nothing Then
                b.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so it has to be redrawn whenever the form changes
    ''' size.
    ''' </summary>
    Private Sub DebitosClientes_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Refresh()
    End Sub

    ''' <summary>
    ''' Applies the saved window state and gradient colors. The XML file and its
    ''' configuration/Usuario elements must exist; otherwise Load or the element lookup throws and
    ''' the exception reaches the caller.
    ''' </summary>
    Public Sub Configuraciones()
        Dim MiAssem As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        ' Name of the *executing* assembly 
        Dim sAssemblyFileName As String = MiAssem.Location
        Dim sApplicationStartupPath As String = sAssemblyFileName

        ' For example, an assembly at C:\App\Stock.exe gives C:\App, so the file read is
        ' C:\App\ElriVo.xml.
        sApplicationStartupPath = System.IO.Path.GetDirectoryName(sAssemblyFileName)
        Dim strArchivo As New System.IO.FileInfo(sApplicationStartupPath & "\ElriVo.xml")
        ' crear instancia de XmlDocument  
        Dim doc As New XmlDocument
        'cargar archivo xml 
        doc.Load(strArchivo.FullName)
        ' The XmlNode indexer returns the first child element with the given name, so only the
        ' first Usuario element under configuration is scanned.
        For Each NodoUsuario As XmlNode In doc("configuration")("Usuario")
            If NodoUsuario.Name = "add" Then
                ' Each add element needs both key and value attributes; a missing one makes
                ' GetNamedItem return Nothing and the .Value access fail.
                If NodoUsuario.Attributes.GetNamedItem("key").Value = "DebitosClientes" Then
                    ' Only the exact value "1" maximizes; any other value, including "0", gives a
                    ' normal window.
                    If NodoUsuario.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If
                If NodoUsuario.Attributes.GetNamedItem("key").Value = "DebitosClientesColor1" Then
                    ' Color.FromName turns the stored name back into a Color, the reverse of the
                    ' Color.Name value saved by the Closing handler.
                    TopLeftColor.Color = System.Drawing.Color.FromName(NodoUsuario.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If NodoUsuario.Attributes.GetNamedItem("key").Value = "DebitosClientesColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(NodoUsuario.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it walks the same add entries, overwrites the values of the three
    ''' keys, and saves the whole document before the form closes.
    ''' </summary>
    Private Sub DebitosClientes_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim MiAssem As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        ' Name of the *executing* assembly 
        Dim sAssemblyFileName As String = MiAssem.Location
        Dim sApplicationStartupPath As String = sAssemblyFileName

        sApplicationStartupPath = System.IO.Path.GetDirectoryName(sAssemblyFileName)
        Dim strArchivo As New System.IO.FileInfo(sApplicationStartupPath & "\ElriVo.xml")
        'crear instancia de XmlDocument  
        Dim doc As New XmlDocument
        'cargar archivo xml 
        doc.Load(strArchivo.FullName)
        'recorrer todos los nodos child del elemento raiz 
        For Each NodoUsuario As XmlNode In doc("configuration")("Usuario")
            If NodoUsuario.Name = "add" Then
                If NodoUsuario.Attributes.GetNamedItem("key").Value = "DebitosClientes" Then
                    If WindowState = FormWindowState.Maximized Then
                        ' The integer is converted to the string "1" or "0", which is the format
                        ' Configuraciones compares against.
                        NodoUsuario.Attributes.GetNamedItem("value").Value = 1
                    Else
                        NodoUsuario.Attributes.GetNamedItem("value").Value = 0
                    End If
                End If

                If NodoUsuario.Attributes.GetNamedItem("key").Value = "DebitosClientesColor1" Then
                    ' Color1 and Color2 are set in ColorChanged and hold the color names at the
                    ' moment of closing.
                    NodoUsuario.Attributes.GetNamedItem("value").Value = Color1
                End If
                If NodoUsuario.Attributes.GetNamedItem("key").Value = "DebitosClientesColor2" Then
                    NodoUsuario.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        doc.Save(strArchivo.FullName)
    End Sub

    ''' <summary>
    ''' Styles only the direct children of elControl, without recursing. That is why Load calls it
    ''' for the form and for Panel1 and Panel2 separately. Every child also gets the Escape handler
    ''' Salir, so calling it twice on the same container would attach that handler twice.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFuncion As Funcion.Funcion = New Funcion.Funcion
        ' Each font size is the configured size plus a quarter point.
        Dim Tamaño1 As Single = TAMANO1 + 0.25
        Dim Tamaño2 As Single = TAMANO2 + 0.25
        Dim Tamaño3 As Single = TAMANO3 + 0.25
        Dim Tamaño4 As Single = TAMANO4 + 0.25
        For Each tbx As Control In elControl.Controls
            AddHandler tbx.KeyPress, AddressOf Salir
            ' Matching uses the runtime class name only, so a derived control with a different
            ' class name gets no styling from these checks.
            If tbx.GetType().Name = "TextBox" Or tbx.GetType().Name = "RadioButton" Or tbx.GetType().Name = "TxtConta" Or tbx.GetType().Name = "ComboBox" Or tbx.GetType().Name = "TxtMoneda" Or tbx.GetType().Name = "NumericUpDown" Then
                tbx.Font = New Font("Microsoft Sans Serif", Tamaño1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The ColorRed, ColorGreen and ColorBlue calls on the same CONCOLOR value give the
                ' three components passed to Color.FromArgb.
                tbx.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR1), sentFuncion.ColorGreen(CONCOLOR1), sentFuncion.ColorBlue(CONCOLOR1))
            End If

            If tbx.GetType().Name = "Label" Or tbx.GetType().Name = "GroupBox" Or tbx.GetType().Name = "Panel" Then
                tbx.Font = New Font("Microsoft Sans Serif", Tamaño2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                tbx.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR2), sentFuncion.ColorGreen(CONCOLOR2), sentFuncion.ColorBlue(CONCOLOR2))
            End If

            ' Check boxes share the first font size with text inputs but take their own color,
            ' CONCOLOR4.
            If tbx.GetType().Name = "CheckBox" Then
                tbx.Font = New Font("Microsoft Sans Serif", Tamaño1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                tbx.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR4), sentFuncion.ColorGreen(CONCOLOR4), sentFuncion.ColorBlue(CONCOLOR4))
            End If

            If tbx.GetType().Name = "Button" Then
                tbx.Font = New Font("Microsoft Sans Serif", Tamaño3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                tbx.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Character code 27 is Escape, so pressing Esc in any control wired by AsignarEventos closes
    ''' the form and runs the settings-saving Closing handler.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        Select Case keyAscii
            Case 27
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Browse mode: navigation, new, modify, delete and search are available, and save and cancel
    ''' are off. DeshabilitarBotones sets the exact opposite state.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscarCodigo.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
    End Sub

    ''' <summary>
    ''' Edit mode: only save and cancel stay active, so the user cannot move to another record while
    ''' one is being edited.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdModificar.Enabled = False
        cmdEliminar.Enabled = False
        cmdBuscarCodigo.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
    End Sub

    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        ' The string "0" means there is nothing to show; any other text is shown in a popup that
        ' appears and hides by itself.
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' Reloads the dataset only while CargarDatos is True, then clears the flag, so later
    ''' navigation reuses the loaded rows. Setting the flag again elsewhere forces a fresh query for
    ''' EmpCodigo on the next navigation.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dsRecorrer.Clear()
            dsRecorrer = sentDebitosCliente.DsRecorrerCodigo(EmpCodigo)
            DgCuotas.DataSource = dsRecorrer
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Empties every field and drops its data bindings. Without that, bound controls would keep
    ''' showing, and writing into, the current dataset row. Fields cleared here stay unbound until
    ''' AsignarDataBinds runs again.
    ''' </summary>
    Public Sub limpiar()
        TextBox8.Text = ""
        ' The integer 5 becomes the text "5"; Load sets it again after Nuevo in new-record mode.
        TextBox9.Text = 5
        TextBox17.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox25.Text = ""

        Label9.Text = ""
        Label10.Text = ""
        Label11.Text = ""
        Label16.Text = ""
        Label17.Text = ""

        TxtMoneda4.Visible = False
        TxtMoneda5.Visible = False
        TextBox10.Visible = False

        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda3.Text = ""

        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda13.Text = ""
        TxtMoneda14.Text = ""

        TextBox8.Visible = False
        TextBox9.Visible = False

        TxtMoneda16.Text = ""

        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""

        ' Setting Value to 0 needs the control's Minimum to be 0 or lower; otherwise NumericUpDown
        ' throws.
        NumericUpDown1.Value = 0

        TextBox22.Text = ""

        'quitar binds:


        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()

        TxtMoneda7.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        TxtMoneda13.DataBindings.Clear()
        TxtMoneda14.DataBindings.Clear()


        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()

        TxtMoneda16.DataBindings.Clear()

        TextBox8.Visible = False
        CargarFormaPago = 3
    End Sub
    ''' <summary>
    ''' Sets the captions, the decimal places for the amount fields and the button tooltips. Load
    ''' calls it after limpiar, so these settings are in place before any data is bound.
    ''' </summary>
    Private Sub Texto()
        Label1.Text = "Sucursal"
        Label2.Text = "Cliente"
        Label3.Text = "Tipo Comprobante"
        Label4.Text = "Moneda"
        Label5.Text = "Vendedor"
        Label6.Text = "Numero"
        Label7.Text = "Fecha"
        Label14.Text = "Cotizacion1"
        Label15.Text = "Cotizacion2"
        Label19.Text = "Total Exentas"
        Label8.Text = "Total Gravadas"
        Label13.Text = "Descuento"
        Label12.Text = "Iva"
        Label18.Text = "Total Factura"

        Label24.Text = "Cuota"
        Label25.Text = "Importe"
        Label26.Text = "Vencimiento"
        Label27.Text = "Total"

        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda6.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda7.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda8.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda13.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda14.TxtMonedaDecimales = CANDECIMALESIMPORTE
        ' This field always shows whole numbers, whatever the currency.
        TxtMoneda16.TxtMonedaDecimales = 0

        Tool.SetToolTip(cmdNuevo, "Crea un registro nuevo")
        Tool.SetToolTip(cmdModificar, "Modifica un registro")
        Tool.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Tool.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(cmdBuscarCodigo, "Busca registros")
    End Sub
    ''' <summary>
    ''' limpiar runs before Texto, and both run before any mode is chosen, so the fields are empty
    ''' and formatted first. Configuraciones runs last, so saved window state and colors are applied
    ''' after the layout is set up.
    ''' </summary>
    Private Sub DebitosClientes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        AsignarEventos(Panel1)
        AsignarEventos(Panel2)
        limpiar()
        Texto()
        ' Tag is compared loosely: an unset Tag does not equal 1, so the form opens in browse mode
        ' unless the caller sets Tag to 1.
        If Me.Tag = 1 Then
            DeshabilitarBotones()
            Nuevo()

            ' Puts the default 5 back after Nuevo has run.
            TextBox9.Text = 5
        Else
            HabilitarBotones()
            VerificarDatos()
        End If
        ' Hides the six highlight lines at start; their position is computed from the form itself.
        MoverLinea(Me, False)
        Configuraciones()
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Chooses the decimal places of the two exchange-rate fields from DecimalPrincipal for the
    ''' company. Their bindings are dropped first, so these fields show no dataset value until they
    ''' are bound again.
    ''' </summary>
    Public Sub DecimalCotizacion()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()

        If sentFuncion.DecimalPrincipal(EmpCodigo) = True Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        End If
    End Sub

    ''' <summary>
    ''' Sets the decimal places of the amount fields from the currency whose number is in TextBox4.
    ''' </summary>
    Public Sub DecimalMoneda()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda13.DataBindings.Clear()
        TxtMoneda14.DataBindings.Clear()
        TxtMoneda16.DataBindings.Clear()

        ' The DECIMALES column of the matching MONEDA row decides the format.
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox4.Text.Trim, EmpCodigo, True)
        ' A currency with DECIMALES 0 shows whole amounts; any other value gives
        ' CANDECIMALESIMPORTE places.
        If decimales = 0 Then
            candecimales = 0
        Else
            candecimales = CANDECIMALESIMPORTE
        End If

        TxtMoneda6.TxtMonedaDecimales = candecimales
        TxtMoneda7.TxtMonedaDecimales = candecimales
        TxtMoneda3.TxtMonedaDecimales = candecimales
        TxtMoneda8.TxtMonedaDecimales = candecimales
        TxtMoneda9.TxtMonedaDecimales = candecimales
        TxtMoneda13.TxtMonedaDecimales = candecimales
        TxtMoneda14.TxtMonedaDecimales = candecimales
        TxtMoneda16.TxtMonedaDecimales = 0
    End Sub
    ''' <summary>
    ''' Builds today's date as two-digit day, two-digit month and four-digit year, separated by
    ''' slashes.
    ''' </summary>
    Private Function funFecha() As String
        Dim date_string As String

        date_string = Format(Now(), "dd")
        date_string = date_string & "/" & Format(Now(), "MM")
        date_string = date_string & "/" & Format(Now(), "yyyy")
        Return date_string

    End Function

    ''' <summary>
    ''' Places six thin controls around elObjeto as a highlight frame and shows or hides them.
    ''' elObjeto is late-bound and must expose Location, Width and Height. Example for an object at
    ''' (100, 50), 200 wide and 20 high: Linea1 is a 3x45 bar at (98, 25), Linea2 is 204 wide at y
    ''' 69, Linea3 is 22 high at x 299, and Linea6 is 184 wide along y 25.
    ''' </summary>
    Public Sub MoverLinea(ByVal elObjeto As Object, ByVal Mostrar As Boolean)
        ' BringToFront keeps the lines above the framed control instead of hidden behind it.
        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()

        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar
        Linea6.Visible = Mostrar

        Linea1.SetBounds(elObjeto.Location.X - 2, elObjeto.Location.Y - 25, 3, 45)
        Linea2.SetBounds(elObjeto.Location.X - 2, elObjeto.Location.Y + 19, (elObjeto.Width + 4), 3)
        Linea3.SetBounds(elObjeto.Location.X + elObjeto.Width - 1, elObjeto.Location.Y - 2, 3, elObjeto.Height + 2)
        Linea4.SetBounds(elObjeto.Location.X + elObjeto.Width - 16, elObjeto.Location.Y - 2, 15, 3)
        Linea5.SetBounds(elObjeto.Location.X + elObjeto.Width - 18, elObjeto.Location.Y - 25, 3, 25)
        Linea6.SetBounds(elObjeto.Location.X - 2, elObjeto.Location.Y - 25, elObjeto.Width - 16, 3)

    End Sub
    ''' <summary>
    ''' Each toolbar button only forwards to its matching public routine, so the same actions can
    ''' also be started from code.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdBuscarCodigo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscarCodigo.Click
        BuscarCodigoXNumero()
    End Sub

    ''' <summary>
    ''' Clears both detail-state flags, makes sure the dataset is loaded, moves the "Table" binding
    ''' position to the first row, and rebinds the fields to it.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0
        EstadoDetalle2 = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position = 0
        AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Siguiente()
        EstadoDetalle = 0
        EstadoDetalle2 = 0
        VerificarDatos()
        ' The CurrencyManager keeps Position within the row range, so pressing next on the last
        ' row leaves the position on that row.
        Me.BindingContext(dsRecorrer, "Table").Position += 1
        AsignarDataBinds(dsRecorrer)
    End Sub
End Class
End Namespace
