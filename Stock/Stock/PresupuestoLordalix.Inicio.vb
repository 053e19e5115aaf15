' Startup, appearance and state helpers for a Metro-styled quote form: painting a two-colour
' gradient, loading and saving those colours in an XML file, clearing and binding the data-entry
' boxes, and switching between a browsing mode and an editing mode. On load, Texto sets captions,
' decimal counts, hidden boxes and fonts before Nuevo runs. Button and panel pairs flip the same
' controls in opposite directions, and the Escape key reads cmdCancelar.Enabled to decide between
' cancelling an edit and closing. Currency helpers bind a box to the first row of a looked-up
' DataSet and then detach it, keeping only the copied text, and decimal counts follow the chosen
' currency.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml
Imports MetroFramework

Namespace Stock
Partial Public Class PresupuestoLordalix
    Inherits MetroFramework.Forms.MetroForm

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Handles both colour pickers: Refresh forces a repaint, so OnPaintBackground draws the
    ''' gradient with the new pair at once.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        Me.Refresh()

        ' Color.Name is the form that Configuraciones turns back into a colour with
        ' Color.FromName; _Closing saves the same names, read from the pickers.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor at the top-left to
    ''' BottomRightColor at the bottom-right; the base method is not called, so the default
    ''' background is never drawn underneath.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim brush As System.Drawing.Brush
        ' Any failure while building or drawing the brush is swallowed, so a bad paint leaves the
        ' background unpainted rather than raising from the paint cycle; Finally disposes the
        ' brush either way.
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            ' Draw Brush To Screen
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            If brush IsNot Nothing Then brush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The gradient brush is sized from ClientRectangle, so after a resize the form must repaint or
    ''' the old gradient stays stretched; errors from MakeDataStyle are ignored so the repaint still
    ''' happens.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        Try
            MakeDataStyle()
        Catch ex As Exception

        End Try

        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads the gradient colours from ElriVo.xml beside the running assembly, under
    ''' configuration/Usuario, matching add elements whose key is the form's Name plus "Color1" or
    ''' "Color2"; for example a form named PresupuestoLordalix reads keys PresupuestoLordalixColor1
    ''' and PresupuestoLordalixColor2. There is no Try here, so a missing or malformed file raises
    ''' from Load to the caller.
    ''' </summary>
    Private Sub Configuraciones()
        Dim asm As System.Reflection.Assembly
        Dim archivoconfig As System.IO.FileInfo
        Dim docconfig As XmlDocument
        Dim nodoconfig As XmlNode
        Dim nombre As String
        Dim ruta As String

        asm = System.Reflection.Assembly.GetExecutingAssembly

        nombre = asm.Location
        ruta = nombre

        ruta = System.IO.Path.GetDirectoryName(nombre)

        archivoconfig = New IO.FileInfo(ruta & "\ElriVo.xml")

        docconfig = New XmlDocument

        docconfig.Load(archivoconfig.FullName)

        For Each nodoconfig In docconfig.Item("configuration").Item("Usuario")
            ' Only add elements are considered; other child nodes such as comments are skipped,
            ' and keys that match neither colour leave the pickers unchanged.
            If nodoconfig.Name = "add" Then
                If nodoconfig.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Color.FromName(CStr(nodoconfig.Attributes.GetNamedItem("value").Value.ToString))
                End If
                If nodoconfig.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Color.FromName(CStr(nodoconfig.Attributes.GetNamedItem("value").Value.ToString))
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Texto runs first so captions, decimal counts, the two DataTables and the Escape handler are
    ''' in place before Nuevo is called.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Texto()
        Nuevo()

        Principal.MostrarEnBarraDeTareas()
    End Sub

    ''' <summary>Closing validates at most the box that has the focus, as Windows does (Mono's Validate checks none), not every box of the screen as Mono's close does: a box the user never left shows no message.</summary>
    Public Overrides Function ValidateChildren() As Boolean
        Return Validate()
    End Function

    ''' <summary>
    ''' Writes the current picker colours back into the same ElriVo.xml entries that Configuraciones
    ''' reads, then saves the file on every close. Only existing add elements with a matching key
    ''' are updated; if a key is absent, nothing is added and that colour is not stored.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing


        Dim asm As System.Reflection.Assembly
        Dim archivoconfig As System.IO.FileInfo
        Dim docconfig As XmlDocument
        Dim nodoconfig As XmlNode
        Dim nombre As String
        Dim ruta As String

        asm = System.Reflection.Assembly.GetExecutingAssembly

        nombre = asm.Location
        ruta = nombre

        ruta = System.IO.Path.GetDirectoryName(nombre)

        archivoconfig = New IO.FileInfo(ruta & "\ElriVo.xml")

        docconfig = New XmlDocument

        docconfig.Load(archivoconfig.FullName)

        For Each nodoconfig In docconfig.Item("configuration").Item("Usuario")
            If nodoconfig.Name = "add" Then
                If nodoconfig.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    nodoconfig.Attributes.GetNamedItem("value").Value = TopLeftColor.Color.Name.ToString
                End If
                If nodoconfig.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    nodoconfig.Attributes.GetNamedItem("value").Value = BottomRightColor.Color.Name.ToString
                End If
            End If
        Next

        docconfig.Save(archivoconfig.FullName)
    End Sub

    ''' <summary>
    ''' Escape has character code 27, the same value as Keys.Escape, so the comparison works on the
    ''' KeyPress character. In editing mode (cmdCancelar enabled by DeshabilitarBotones) Escape
    ''' cancels the edit; in browsing mode it closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = Keys.Escape Then

            If cmdCancelar.Enabled = True Then
                Cancelar()
            Else
                Me.Close()
            End If

        End If

    End Sub
    ''' <summary>
    ''' Resets the form to an empty quote: the detail rows go first through limpiarDetalle, then
    ''' every header and total box, the grid, the flags and the checkboxes. Several TxtMoneda boxes
    ''' are reset with TextoSQL(0) instead of an empty string, and TxtMoneda32 is not touched here.
    ''' </summary>
    Public Sub limpiar()

        limpiarDetalle()
        actualizaDetalle = True
        espedido = False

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
        txtTipoLista.Text = ""
        txtFormaCobro.Text = ""
        txtFormaCobro.Tag = 0
        ' The grid is detached (no table styles, no data source) before the rows of detPresupuesto
        ' are cleared.
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        detPresupuesto.Rows.Clear()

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
        TxtMoneda17.TextoSQL(0)
        TxtMoneda18.Text = ""
        TxtMoneda19.TextoSQL(0)
        TxtMoneda20.TextoSQL(0)
        TxtMoneda21.TextoSQL(0)
        TxtMoneda22.TextoSQL(0)
        TxtMoneda23.TextoSQL(0)
        TxtMoneda31.Text = ""

        Label19.Text = ""
        Label20.Text = ""
        Label29.Text = ""
        Label31.Text = ""
        Label39.Text = ""


        ' Back to defaults: Contado selected, the EstadoDetalle counters at 0 and CheckBox2
        ' captioned Venta again.
        RadioButton1.Checked = True
        cmdGrabar.Text = ""
        TextBox6.Enabled = True
        CargarFormaPago = 3

        EstadoDetalle = 0
        EstadoDetalle2 = 0
        EstadoDetalle3 = 0
        EstadoDetalle6 = 0
        EstadoDetalle7 = 0
        lblFormaCobro.Text = ""
        CheckBox1.Checked = False
        CheckBox2.Checked = False
        CheckBox2.Text = "Venta"
    End Sub


    ''' <summary>
    ''' Removes all bindings from the amount boxes. A WinForms control cannot take a second binding
    ''' on a property that is already bound, so this must run before those boxes are bound again to
    ''' another record.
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
        TxtMoneda31.DataBindings.Clear()
        TxtMoneda32.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Same purpose for the header boxes, labels and checkboxes; TextBox14 is not in this list,
    ''' unlike in limpiar.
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
        txtTipoLista.DataBindings.Clear()
        Label19.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label29.DataBindings.Clear()
        Label31.DataBindings.Clear()
        Label39.DataBindings.Clear()
        CheckBox1.DataBindings.Clear()
        CheckBox2.DataBindings.Clear()
        RadioButton1.DataBindings.Clear()
        lblFormaCobro.DataBindings.Clear()
        txtFormaCobro.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' One-time setup called from _Load: creates the empty CODIGO and DESCRIPCION tables, sets
    ''' captions (an asterisk marks required fields), gives the quantity boxes CANDECIMALESCANTIDAD
    ''' decimals and hides helper boxes that only carry values between methods.
    ''' </summary>
    Private Sub Texto()

        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        'etiquetas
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
        Label18.Text = "Total Presupuesto"
        RadioButton1.Text = "Contado"
        RadioButton2.Text = "Crédito"
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda19.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda20.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda21.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda22.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda23.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda17.TxtMonedaDecimales = CANDECIMALESCANTIDAD

        TextBox1.Visible = False
        TextBox11.Visible = False
        TextBox12.Visible = False
        TextBox14.Visible = False
        TextBox15.Visible = False
        TextBox16.Visible = False
        TxtMoneda2.Visible = False ' cotizacion2
        TxtMoneda15.Visible = False 'monedaproducto
        TxtMoneda18.Visible = False
        TxtMoneda19.Visible = False
        TxtMoneda20.Visible = False
        TxtMoneda21.Visible = False
        TxtMoneda22.Visible = False
        TxtMoneda23.Visible = False
        TxtMoneda24.Visible = False 'cotizacion1 precio
        TxtMoneda31.Visible = False
        TxtMoneda32.Visible = False
        'fuente labels
        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        CheckBox1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        CheckBox2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        GroupBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        RadioButton1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        RadioButton2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label14.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label15.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label16.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label17.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label18.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda8.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda9.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda10.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda11.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda12.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        cmdImprimir.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        ' Hooks Escape handling; each call to Texto adds one more handler, so it relies on being
        ' run once per form.
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Browsing mode: navigation, new, search, print and delete are on, save and cancel are off,
    ''' and the Volcar and Borrar buttons are hidden. DeshabilitarBotones sets every one of these to
    ''' the opposite state.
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
        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False

    End Sub

    ''' <summary>
    ''' Editing mode, the mirror of HabilitarBotones; enabling cmdCancelar here is what makes Escape
    ''' cancel instead of close.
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
        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True

    End Sub

    ''' <summary>
    ''' Locks the header inputs and Panel2 while browsing; HabilitarPaneles unlocks exactly the same
    ''' set.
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
    End Sub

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
    End Sub
    ''' <summary>
    ''' txtFocus acts as a command slot: its Text says what to do when it gets focus. Trace for
    ''' "linea": the text becomes "agregarNuevoDetalle()", agregarDetalle runs, and unless it
    ''' changed the text to "nolimpia" focus goes to TextBox9; the second If then still sees
    ''' "agregarNuevoDetalle()", so agregarNuevoDetalle also runs in the same call.
    ''' </summary>
    Private Sub txtFocus_GotFocus(sender As Object, e As EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            ' "nolimpia" set by agregarDetalle stops here, so neither the focus move nor
            ' agregarNuevoDetalle happens.
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If

        If txtFocus.Text = "agregarNuevoDetalle()" Then

            agregarNuevoDetalle()
            TextBox9.Focus()

        End If
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()

        End If
    End Sub
    ''' <summary>
    ''' Loads the default currency and binds TextBox6 Text to NUMMONEDA and Tag to CODMONEDA of the
    ''' returned table. These bindings stay attached, unlike the quote boxes in MonedaCotizacion.
    ''' </summary>
    Private Sub MonedaPredeterminada()

        Try
            Dim ds As New DataSet
            ds = Funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))

            TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            ' The order matters: DecimalMoneda reads TextBox6.Text and MonedaCotizacion reads
            ' TextBox6.Tag, so both must come after the bindings.
            codmoneda = TextBox6.Tag
            DecimalMoneda()
            DecimalCotizacion()
            MonedaCotizacion()


        Catch

        Finally
            ' Errors are swallowed; an empty TextBox6 after the attempt, whether from a failure or
            ' from no row, is what triggers the message.
            If TextBox6.Text = "" Then
                Principal.Mensaje("No existe una moneda predeterminada, por favor ingrese una", WinPopup1)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Gets the rates for the currency in TextBox6.Tag on the date in Fecha1 and keeps TextBox15
    ''' and TextBox16 Tag bound to MONEDA1 and MONEDA2.
    ''' </summary>
    Private Sub MonedaCotizacion()

        Try
            Dim dsCot As New DataSet

            dsCot = Funcion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena) 'saco el dataset con la cotizacion de la moneda y fecha seleccionada
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()

            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()

            ' Adding a binding copies the first row's value into Text; clearing it right after
            ' keeps that text but detaches the box, so later edits don't write back into dsCot.
            ' TextoSQL is then given the copied text.
            TxtMoneda1.DataBindings.Add(New Binding("Text", dsCot, "Table.Cotizacion1Venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dsCot, "Table.Cotizacion2Venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

            TextBox15.DataBindings.Add(New Binding("Tag", dsCot, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", dsCot, "Table.MONEDA2"))

        Catch
        Finally
            ' Either rate missing, from no row or from a swallowed error, shows the message naming
            ' the date used.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Principal.Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Same bind, copy, detach pattern for the sale rate of the given currency into the hidden
    ''' TxtMoneda24; there is no Try, so lookup errors reach the caller.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(moneda As Long)

        Dim dsCot As New DataSet
        dsCot = Funcion.Moneda_Cotizacion(EmpCodigo, moneda, Fecha1.FechaCadena) 'saco el dataset con la cotizacion de la moneda y fecha seleccionada
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", dsCot, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)

    End Sub

    ''' <summary>
    ''' Same pattern for the currency held in TextBox10.Tag, with the rate going into the hidden
    ''' TxtMoneda15.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()

        Dim dsCot As New DataSet
        dsCot = Funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena) 'saco el dataset con la cotizacion de la moneda y fecha seleccionada
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", dsCot, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)

    End Sub
    ''' <summary>
    ''' A lookup result of 0 for the currency number in TextBox6 gives the amount and total boxes no
    ''' decimals; any other result gives them CANDECIMALESIMPORTE. It must be called again whenever
    ''' TextBox6 changes.
    ''' </summary>
    Public Sub DecimalMoneda()
        If Funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo) = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
        TxtMoneda4.TxtMonedaDecimales = canDecimales
        TxtMoneda5.TxtMonedaDecimales = canDecimales
        TxtMoneda6.TxtMonedaDecimales = canDecimales
        TxtMoneda7.TxtMonedaDecimales = canDecimales
        TxtMoneda8.TxtMonedaDecimales = canDecimales
        TxtMoneda9.TxtMonedaDecimales = canDecimales
        TxtMoneda10.TxtMonedaDecimales = canDecimales
        TxtMoneda11.TxtMonedaDecimales = canDecimales
        TxtMoneda12.TxtMonedaDecimales = canDecimales
        TxtMoneda32.TxtMonedaDecimales = canDecimales
    End Sub
    ''' <summary>
    ''' The rate boxes follow a single company-wide switch from DecimalPrincipal rather than the
    ''' selected currency: CANDECIMALESIMPORTE decimals when it is True, none otherwise.
    ''' </summary>
    Public Sub DecimalCotizacion()
        If Funcion.DecimalPrincipal(EmpCodigo) = True Then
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
    ''' The two hidden helper boxes always get 5 decimals, whatever currency is chosen.
    ''' </summary>
    Public Sub DecimalProducto()
        TxtMoneda18.TxtMonedaDecimales = 5
        TxtMoneda31.TxtMonedaDecimales = 5
    End Sub

#End Region

End Class
End Namespace
