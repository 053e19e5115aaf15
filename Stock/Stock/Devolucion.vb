' A Windows Forms entry screen for returns that paints a diagonal gradient background, keeps its
' two colours in ElriVo.xml, and resets, labels and fills its header fields. Devolucion_Load runs
' Texto once to set captions, decimals and key handlers, then Nuevo to start a blank record. Nuevo
' clears every field, sets branch and today's date, then loads the default currency. That cascades
' into DecimalMoneda, DecimalCotizacion and MonedaCotizacion, all of which read TextBox6.Tag and
' Fecha1. Color1 and Color2 carry colour names from ColorChanged to _Closing, and
' cmdCancelar.Enabled tells browse mode from edit mode.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Data.SqlClient.SqlException
Imports System.Drawing.Printing
Namespace Stock
Partial Public Class Devolucion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refresh makes OnPaintBackground redraw with the new picker colours. The colour names are
    ''' then kept in Color1 and Color2, which _Closing writes back to ElriVo.xml. A colour without a
    ''' known name gives its ARGB value in hex as its Name.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background with a gradient from TopLeftColor to BottomRightColor over
    ''' the client area; the base method is not called. The empty Catch matters because
    ''' LinearGradientBrush throws ArgumentException on a zero-width or zero-height rectangle, as
    ''' when the form is minimised. In that case nothing is painted and no error shows.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush = Nothing
        Try
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            ' b stays Nothing if the constructor threw, so this check lets Finally dispose the
            ' brush only when one was made.
            If (Not b Is Nothing) Then
                b.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Any exception from MakeDataStyle is swallowed so resizing never fails. Refresh then repaints
    ''' so the gradient stretches to the new size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As EventArgs)
        Try
            MakeDataStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Keys are the form's Name
    ''' followed by "Color1" or "Color2", so renaming the form loses its saved colours. There is no
    ''' Try here: a missing file, or an "add" node without a key or value attribute, throws.
    ''' </summary>
    Private Sub Configuraciones()
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim temp1 As String = asm.Location
        Dim temp As String = temp1
        temp = IO.Path.GetDirectoryName(temp1)
        Dim fichero As New IO.FileInfo(temp & "\ElriVo.xml")
        Dim configDoc As New Xml.XmlDocument
        configDoc.Load(fichero.FullName)
        Dim configNode As Xml.XmlNode

        ' Only "add" children of configuration/Usuario are examined, and both key tests run on
        ' every node, so if a key appears twice the later node wins. If either element is absent,
        ' Item returns Nothing and the For Each throws.
        For Each configNode In configDoc.Item("configuration").Item("Usuario")
            If configNode.Name = "add" Then
                If configNode.Attributes.GetNamedItem("key").Value = (Me.Name.ToString & "Color1") Then
                    ' The stored text is passed unchanged to Funcion.AColor; it is the same text
                    ' _Closing writes from Color1.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(configNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If configNode.Attributes.GetNamedItem("key").Value = (Me.Name.ToString & "Color2") Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(configNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Texto must come first: it creates dtCodigo, dtDescripcion and dtVenta and hooks the key
    ''' handlers that Nuevo's record then relies on.
    ''' </summary>
    Private Sub Devolucion_Load(ByVal sender As Object, ByVal e As EventArgs)
        Texto()
        Nuevo()
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones but writes instead of reads: only existing "add" nodes whose key
    ''' matches this form's Name get a new value, and no node is ever created. A file without those
    ''' keys therefore never stores the colours. There is no Try, so a missing or malformed file
    ''' throws while the form closes.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim location As String = asm.Location
        Dim temp As String = location
        temp = System.IO.Path.GetDirectoryName(location)
        Dim fichero As New IO.FileInfo(temp & "\ElriVo.xml")
        Dim configDoc As New System.Xml.XmlDocument
        configDoc.Load(fichero.FullName)
        Dim configNode As System.Xml.XmlNode

        For Each configNode In configDoc.Item("configuration").Item("Usuario")
            If configNode.Name = "add" Then
                If configNode.Attributes.GetNamedItem("key").Value = (Me.Name.ToString & "Color1") Then
                    configNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If configNode.Attributes.GetNamedItem("key").Value = (Me.Name.ToString & "Color2") Then
                    configNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The file is rewritten even when no key matched.
        configDoc.Save(fichero.FullName)
    End Sub

    ''' <summary>
    ''' Escape arrives as KeyChar Chr(27), Asc gives 27, and that equals Keys.Escape (27). While a
    ''' record is being edited cmdCancelar is enabled and Escape cancels the edit; in browse mode
    ''' Escape closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, _
                     ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = System.Windows.Forms.Keys.Escape Then
            If cmdCancelar.Enabled = True Then
                Cancelar()
            Else
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the form to a blank record: it unlocks TextBox2, TextBox7 and TextBox8, empties the
    ''' visible fields and detaches the grid. It also zeroes the running sale values and the
    ''' EstadoDetalle flags. The hidden quantity boxes TxtMoneda17 and 19 to 23 get "0" rather than
    ''' empty text. cmdGrabar's caption is blanked here and restored by Nuevo.
    ''' </summary>
    Public Sub Limpiar()
        TextBox2.ReadOnly = False
        TextBox8.ReadOnly = False
        TextBox7.ReadOnly = False
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Fecha1.ResetText()
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox11.Text = ""
        TextBox11.ReadOnly = True
        TextBox14.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox13.Text = ""
        TextBox8.Tag = 0
        TextBox7.Tag = 0
        Label7.Text = ""
        TextBox5.Text = ""
        ' detDevolucion loses its rows and the grid loses both styles and source, so nothing stale
        ' is drawn until the grid is bound again.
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
        Label29.Text = ""
        cmdGrabar.Text = ""
        TxtMoneda4.ReadOnly = False
        CargarFormaPago = 3
        EstadoDetalle = 0
        EstadoDetalle6 = 0
        EstadoDetalle7 = 0
        EstadoDetalle8 = 0
        canventa = 0
        cantidadDevuelta = 0
        prebruventa = 0
        prenetventa = 0
        prelisventa = 0
        cosventa = 0
        ivaventa = 0
        descventa = 0
        porcomiventa = 0
        costopromedio = 0
        tipoLista = 0
        TextBox12.Text = ""
        TextBox17.Text = ""
        LimpiarDetalle()
    End Sub

    ''' <summary>
    ''' Also covers TxtMoneda14 and TxtMoneda24, which Limpiar does not empty. Bindings must be
    ''' cleared before rebinding, since WinForms throws ArgumentException when two bindings target
    ''' the same property. Clearing a binding leaves the last shown text in the box, which is why
    ''' Limpiar empties texts separately.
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
    ''' Same as LimpiarDatabindsMoneda for the text boxes, date, labels and the hidden TextBox15, 16
    ''' and 18.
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
        TextBox13.DataBindings.Clear()
        TextBox14.DataBindings.Clear()
        TextBox15.DataBindings.Clear()
        TextBox16.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        TextBox17.DataBindings.Clear()
        TextBox18.DataBindings.Clear()
        Label19.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label23.DataBindings.Clear()
        Label30.DataBindings.Clear()
        Label31.DataBindings.Clear()
        Label29.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Runs once per form. A second call would attach Salir and Opciones again, and each key would
    ''' then be handled twice. The boxes hidden here still carry values for other methods:
    ''' TextBox14.Tag gets the priority code, TextBox15 and TextBox16 Tags get the rate currencies,
    ''' and TxtMoneda24 and TxtMoneda15 get rates.
    ''' </summary>
    Private Sub Texto()
        ' Each call replaces these three tables with new empty ones.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtVenta = New DataTable("VENTA")
        Label1.Text = "Cliente*"
        Label2.Text = "Comprobante*"
        Label3.Text = "Número"
        Label4.Text = "Fecha"
        Label5.Text = "Moneda*"
        Label6.Text = "Cotización"
        Label8.Text = "Producto*"
        Label10.Text = "Cantidad"
        Label11.Text = "Precio"
        Label12.Text = "Exenta"
        Label13.Text = "Gravada"
        Label14.Text = "Sub Total"
        Label15.Text = "Total"
        Label16.Text = "Descuento"
        Label17.Text = "Total Iva"
        Label18.Text = "Total Devolución"
        Label24.Text = "Comprobante*"
        Label22.Text = "Factura Número*"
        Label31.Text = "Sucursal*"
        Label28.Text = "Vendedor*"
        Label9.Text = "Nro de Timbrado"
        Label21.Text = "Observación"
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda19.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda20.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda21.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda22.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda23.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda17.TxtMonedaDecimales = CANDECIMALESCANTIDAD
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
        ' The receipt number and the totals get a larger bold font so they stand out.
        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed

        Label14.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda8.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        Label15.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda9.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        Label17.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda11.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        Label16.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda10.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label18.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda12.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        ' KeyPress goes to Salir, which handles Escape; KeyDown goes to Opciones.
        AddHandler Me.KeyPress, AddressOf Me.Salir
        AddHandler Me.KeyDown, AddressOf Me.Opciones
    End Sub

    ''' <summary>
    ''' Browse mode: navigation, new, modify, delete and search are on; save and cancel are off; the
    ''' Volcar and Borrar controls are hidden. DeshabilitarBotones is the exact inverse for edit
    ''' mode, and Salir reads cmdCancelar.Enabled to tell the two apart.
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
    ''' txtFocus.Text works as a state token. From "linea" the text becomes "agregarNuevoDetalle()"
    ''' before the second If is tested, so AgregarDetalle runs and then agregarNuevoDetalle runs
    ''' too. From "agregarNuevoDetalle()", which Nuevo sets, only the second runs. "nolimpiar" only
    ''' moves focus back to TextBox9.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As EventArgs)
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            AgregarDetalle()
            TextBox9.Focus()
        End If

        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If

        If txtFocus.Text = "nolimpiar" Then
            TextBox9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Binds TextBox6 to the first row of the default currency: number as Text, code as Tag. The
    ''' binding must exist before the three calls, because all of them read TextBox6.Tag. Any
    ''' exception is swallowed, and an empty TextBox6 in Finally is the only sign of failure.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dt As New DataSet
            dt = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dt, "Table.NUMMONEDA"))
            Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dt, "Table.CODMONEDA"))
            DecimalMoneda()
            DecimalCotizacion()
            MonedaCotizacion()
        Catch
        Finally
            If Me.TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the selling rates for the currency in TextBox6.Tag on Fecha1's date. It binds both
    ''' rates into TxtMoneda1 and TxtMoneda2 and the two rate currencies into the Tags of TextBox15
    ''' and TextBox16. Finally also runs after a swallowed exception, so any empty rate, from no row
    ''' or an error, shows the warning.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dt As New DataSet
            dt = funcion.Moneda_Cotizacion(EmpCodigo, Me.TextBox6.Tag, Me.Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dt, "Table.Cotizacion1Venta"))
            TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dt, "Table.Cotizacion2Venta"))
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            TextBox15.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dt, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dt, "Table.MONEDA2"))
        Catch
        Finally
            If (TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0) Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The binding is added and removed at once, so the box keeps the rate text it loaded from the
    ''' first row without staying tied to dt. No Try here, so lookup errors reach the caller.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim dt As New DataSet
        dt = funcion.Moneda_Cotizacion(EmpCodigo, moneda, Me.Fecha1.FechaCadena)
        TxtMoneda24.DataBindings.Clear()
        Me.TxtMoneda24.DataBindings.Add(New System.Windows.Forms.Binding("Text", dt, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub

    ''' <summary>
    ''' Same pattern as CotizacionMonedaPrecio, but for the currency in TextBox10.Tag and into
    ''' TxtMoneda15.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim dt As New DataSet
        dt = funcion.Moneda_Cotizacion(EmpCodigo, Me.TextBox10.Tag, Me.Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        Me.TxtMoneda15.DataBindings.Add(New System.Windows.Forms.Binding("Text", dt, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

    ''' <summary>
    ''' Compares the DECIMALES text with the exact string "0". A currency stored with 0 decimals
    ''' gives whole-number amounts in TxtMoneda4 to 12 and 14; any other text, even "0.00" or empty,
    ''' gives CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMoneda()
        If (funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(Me.TextBox6.Tag), CStr(EmpCodigo))) = "0" Then
            Candecimales = 0
        Else
            Candecimales = CInt(CANDECIMALESIMPORTE)
        End If
        Me.TxtMoneda4.TxtMonedaDecimales = CStr(Candecimales)
        Me.TxtMoneda5.TxtMonedaDecimales = CStr(Candecimales)
        Me.TxtMoneda6.TxtMonedaDecimales = CStr(Candecimales)
        Me.TxtMoneda7.TxtMonedaDecimales = CStr(Candecimales)
        Me.TxtMoneda8.TxtMonedaDecimales = CStr(Candecimales)
        Me.TxtMoneda9.TxtMonedaDecimales = CStr(Candecimales)
        Me.TxtMoneda10.TxtMonedaDecimales = CStr(Candecimales)
        Me.TxtMoneda11.TxtMonedaDecimales = CStr(Candecimales)
        Me.TxtMoneda12.TxtMonedaDecimales = CStr(Candecimales)
        Me.TxtMoneda14.TxtMonedaDecimales = CStr(Candecimales)
    End Sub

    ''' <summary>
    ''' The boolean from DecimalPrincipal chooses between CANDECIMALESIMPORTE and no decimals for
    ''' both rate boxes and TxtMoneda15.
    ''' </summary>
    Public Sub DecimalCotizacion()
        '-- Coloco la canitdad de decimales en Cotizacion 1
        If funcion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = CStr(0)
            TxtMoneda2.TxtMonedaDecimales = CStr(0)
            TxtMoneda15.TxtMonedaDecimales = CStr(0)
        End If
    End Sub

    ''' <summary>
    ''' Fixes five decimals. On TxtMoneda15 and TxtMoneda14 whichever of this, DecimalCotizacion or
    ''' DecimalMoneda runs last decides the setting.
    ''' </summary>
    Public Sub DecimalCotizacionProducto()
        TxtMoneda15.TxtMonedaDecimales = CStr(5)
        TxtMoneda18.TxtMonedaDecimales = CStr(5)
        TxtMoneda14.TxtMonedaDecimales = CStr(5)
    End Sub

    ''' <summary>
    ''' Unlike DecimalMoneda this converts DECIMALES with CDbl, so "0.00" counts as zero, while
    ''' empty text throws InvalidCastException to the caller.
    ''' </summary>
    Public Sub DecimalPrecio(ByVal moneda As Long)
        If CDbl(funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(moneda), CStr(EmpCodigo))) = 0 Then
            Me.TxtMoneda24.TxtMonedaDecimales = CStr(0)
            txtPrecio.TxtMonedaDecimales = CStr(0)
        Else
            Me.TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
            txtPrecio.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    ''' <summary>
    ''' Takes the first row returned and keeps its CODPRIORIDAD in the hidden TextBox14.Tag. With no
    ''' rows, Rows(0) throws, the exception is swallowed and Tag keeps its old value. Under late
    ''' binding a Tag of Nothing compares equal to 0, so a form that never got a priority shows the
    ''' message.
    ''' </summary>
    Private Sub OrdenPrioridad()
        'Coloco el que tiene la prioridad 1
        Try
            Dim dtDatos As New DataTable
            dtDatos = sentDevolucion.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)
            TextBox14.Tag = dtDatos.Rows(0).Item("CODPRIORIDAD")
        Catch
        Finally
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique", WinPopup1)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Starts a blank record in edit mode; Limpiar already calls LimpiarDetalle, so the detail is
    ''' cleared twice. The branch comes from SucCodigo and SucDescripcion.
    ''' </summary>
    Private Sub Nuevo()
        Limpiar()
        LimpiarDetalle()
        TextBox11.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(SucCodigo), CStr(EmpCodigo))
        TextBox11.Tag = SucCodigo
        Label30.Text = SucDescripcion
        ' The date is set before MonedaPredeterminada because the rate lookup uses
        ' Fecha1.FechaCadena.
        Fecha1.Text = Now.ToShortDateString
        MonedaPredeterminada()
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        OrdenPrioridad()
        TextBox18.Text = "2"
        ' The handler is called directly with Nothing for sender and e, so it must use neither.
        TextBox18_Validated(Nothing, Nothing)
        TextBox3.Focus()
    End Sub

End Class
End Namespace
