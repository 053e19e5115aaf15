' Runs a Windows form for entering a customer remission document, with a gradient background whose
' two colours are saved per form in ElriVo.xml beside the running assembly. On load, Texto sets
' captions, decimal places and key handlers, and Nuevo then clears the form and opens a blank
' document. For that document it fills in the branch and today's date, looks up the default
' currency and its exchange rate for that date, and switches the buttons to edit mode. txtFocus
' acts as a small command channel: the step name stored in its Text runs when it gains focus.
' Decimal places for the amount boxes follow the chosen currency's DECIMALES setting.
Imports System.IO
Imports System.Xml
Imports System.Reflection
Imports Stock.Funcion
Namespace Stock
Partial Public Class RemisionCliente
    Inherits System.Windows.Forms.Form

#Region "METODOS CON COLORES EN EL FORMULARIO"

    ''' <summary>
    ''' Both colour pickers share this handler. Refresh repaints through OnPaintBackground with the
    ''' new gradient, and Color1 and Color2 keep the colour names that _Closing writes back to
    ''' ElriVo.xml.
    ''' </summary>
    Private Sub ColorChanged(sender As Object, e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from the top-left picker colour to the
    ''' bottom-right one. Any failure while building or using the brush is swallowed, so the
    ''' background is simply left unpainted.
    ''' </summary>
    Protected Overloads Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim brush As Brush = Nothing
        Try
            brush = New Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, ClientRectangle)
        Catch generatedExceptionName As Exception
        Finally
            ' Disposing in Finally releases the GDI+ brush even when FillRectangle throws.
            If brush IsNot Nothing Then brush.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' The gradient is sized from ClientRectangle, so the form is repainted after every resize,
    ''' whether or not MakeDataStyle succeeds.
    ''' </summary>
    Private Sub _Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyle()
        Catch ex As Exception

        End Try
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads the gradient colours from ElriVo.xml in the folder of the running assembly. A missing
    ''' file or node is not caught here.
    ''' </summary>
    Private Sub Configuraciones()

        Dim _AppPath As Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim _Location As String = _AppPath.Location
        Dim _Path As String = _Location
        _Path = System.IO.Path.GetDirectoryName(_Location)

        ' Entries are matched by the form's Name plus a suffix; a form named RemisionCliente reads
        ' the keys RemisionClienteColor1 and RemisionClienteColor2.
        Dim _ArchivoConfig As New FileInfo(_Path + "\ElriVo.xml")

        Dim _XML As New XmlDocument
        _XML.Load(_ArchivoConfig.FullName)
        Dim _Sucursal As XmlNode
        ' Only "add" children of configuration/Usuario are considered. Any other node is skipped,
        ' and a key that matches neither suffix leaves the pickers unchanged.
        For Each _Sucursal In _XML.Item("configuration").Item("Usuario")
            If _Sucursal.Name = "add" Then
                If _Sucursal.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = Color.FromName(_Sucursal.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If _Sucursal.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Color.FromName(_Sucursal.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
#End Region

#Region "METODOS PARA EL LOAD DEL FORMULARIO"

    ''' <summary>
    ''' Texto must run first because it creates the DataTables and fixed decimal settings. Nuevo
    ''' then puts the form straight into new-document mode.
    ''' </summary>
    Private Sub Devolucion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Nuevo()
    End Sub

    ''' <summary>
    ''' Writes Color1 and Color2 into the value attribute of the matching existing entries and saves
    ''' the file. Keys that are absent are not created, and a missing file or section raises during
    ''' closing.
    ''' </summary>
    Private Sub _Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim _AppPath As Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim _Location As String = _AppPath.Location
        Dim _Path As String = _Location
        _Path = System.IO.Path.GetDirectoryName(_Location)

        Dim _ArchivoConfig As New FileInfo(_Path + "\ElriVo.xml")

        Dim _XML As New XmlDocument
        _XML.Load(_ArchivoConfig.FullName)
        Dim _Sucursal As XmlNode
        For Each _Sucursal In _XML.Item("configuration").Item("Usuario")
            If _Sucursal.Name = "add" Then
                If _Sucursal.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    _Sucursal.Attributes.GetNamedItem("value").Value = Color1
                End If
                If _Sucursal.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    _Sucursal.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        _XML.Save(_ArchivoConfig.FullName)
    End Sub

    ''' <summary>
    ''' Escape (code 27) means cancel while editing, which is when cmdCancelar is enabled by
    ''' DeshabilitarBotones; in browse mode it closes the form instead.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If (intKeyAscii = 27) Then
            If cmdCancelar.Enabled Then
                Cancelar()
            Else
                'Salir
                Me.Close()
            End If

        End If
    End Sub

#End Region

#Region "METODOS PARA EL MANEJO DE DATOS"
    ''' <summary>
    ''' Resets the header, totals and detail state for a new document. It reopens TextBox2, TextBox7
    ''' and TextBox8 for typing and locks TextBox11, which Nuevo fills from the current branch.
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

        ' Tags hold the selected codes, so 0 here, and "" for the vehicle and city below, means
        ' nothing is selected yet.
        TextBox8.Tag = 0
        TextBox7.Tag = 0

        Label7.Text = ""
        TextBox5.Text = ""

        txtKM.Text = ""
        txtVehiculo.Text = ""
        lblVehiculo.Text = ""
        txtVehiculo.Tag = ""
        txtDireccion.Text = ""
        txtCiudadDestino.Text = ""
        lblCiudad.Text = ""
        txtCiudadDestino.Tag = ""

        ' Removes the detail rows and also the grid's style and source, so the grid stays empty
        ' until it is rebound.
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
        ' The hidden quantity boxes that Texto gives CANDECIMALESCANTIDAD decimals start at "0",
        ' unlike the visible amount boxes, which start empty.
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
        ' The save button caption is blanked here; Nuevo sets it back to "&Grabar" after clearing.
        cmdGrabar.Text = ""

        TxtMoneda4.ReadOnly = False

        ' Per-line counters and prices return to zero so no value from the previous line or
        ' document carries into the next one.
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
    ''' Detaches the amount boxes from any earlier DataSet. WinForms rejects a second binding to the
    ''' same property, so these must be cleared before rebinding.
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
    ''' Does the same for the header fields and labels, including Label31, whose caption Texto sets
    ''' directly.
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

        Label19.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label23.DataBindings.Clear()
        Label30.DataBindings.Clear()
        Label31.DataBindings.Clear()
        Label29.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Runs once per load: it creates the empty CODIGO, DESCRIPCION and VENTA tables, sets
    ''' captions, and hides helper boxes that only carry rates and codes. Quantity boxes get fixed
    ''' decimals here; amount boxes get theirs later from DecimalMoneda.
    ''' </summary>
    Private Sub Texto()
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

        ' Enlarges the document number and the totals so they stand out; TextBox4 is also drawn in
        ' red.
        Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        TextBox4.ForeColor = System.Drawing.Color.IndianRed
        Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        TxtMoneda7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        TxtMoneda8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        TxtMoneda9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        TxtMoneda11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        TxtMoneda10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        TxtMoneda12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)

        'Configurar KeyDown, KeyPress
        AddHandler KeyPress, AddressOf Salir
        ' Handlers are added with AddHandler rather than Handles. Calling Texto a second time
        ' would attach them twice, so Escape would be processed twice.
        AddHandler KeyDown, AddressOf Opciones
    End Sub

    ''' <summary>
    ''' Browse mode: navigation and record actions are on, save and cancel are off, and the
    ''' Volcar/Borrar controls are hidden. DeshabilitarBotones is the exact opposite for edit mode.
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
    ''' Trace for "linea": the text is first set to "agregarNuevoDetalle()" and AgregarDetalle runs.
    ''' If AgregarDetalle leaves the text unchanged, focus goes to TextBox9 and the next If also
    ''' matches, so agregarNuevoDetalle prepares a fresh line. If AgregarDetalle set "nolimpia", the
    ''' method exits at once and no new line is prepared.
    ''' </summary>
    Private Sub txtFocus_GotFocus(sender As Object, e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            AgregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        ' "nolimpia" only returns focus and adds no line.
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If
    End Sub
    ''' <summary>
    ''' TextBox6 must be bound first, because DecimalMoneda and MonedaCotizacion both read
    ''' TextBox6.Tag as the currency code. An exception skips the remaining steps silently; Finally
    ''' then warns whenever no currency number was shown.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim ds As New DataSet
            ds = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")

            TextBox6.DataBindings.Clear()
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", ds, "Table.CODMONEDA"))

            DecimalMoneda()
            DecimalCotizacion()
            MonedaCotizacion()
        Catch ex As Exception

        Finally
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Looks up both sale rates for the currency in TextBox6.Tag on the date in Fecha1, so the date
    ''' must be set beforehand. The warning fires if either rate is empty, including after a
    ''' swallowed exception.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim ds As New DataSet
            ds = funcion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena)

            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()

            TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.Cotizacion1Venta"))
            TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.Cotizacion2Venta"))
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

            ' The hidden TextBox15 and TextBox16 carry, in their Tags, the MONEDA1 and MONEDA2
            ' codes that belong to the two rates.
            TextBox15.DataBindings.Add(New System.Windows.Forms.Binding("Tag", ds, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New System.Windows.Forms.Binding("Tag", ds, "Table.MONEDA2"))

        Catch ex As Exception

        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The binding is removed right after it is added, so TxtMoneda24 is not left tied to the
    ''' DataSet, and TextoSQL then reformats its text. Unlike the header lookups, any error here is
    ''' not caught.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(moneda As Long)
        Dim ds As New DataSet
        ds = funcion.Moneda_Cotizacion(Principal.EmpCodigo, moneda, Fecha1.FechaCadena)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub
    ''' <summary>
    ''' Uses the same pattern as CotizacionMonedaPrecio, but for the currency code held in
    ''' TextBox10.Tag, writing into TxtMoneda15.
    ''' </summary>
    Sub CotizacionMonedaProducto()
        Dim ds As New DataSet
        ds = funcion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena)

        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.Cotizacion1Venta"))

        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
    ''' <summary>
    ''' A currency whose DECIMALES column reads "0" gets whole-number amounts; any other value gives
    ''' CANDECIMALESIMPORTE places. The result is stored in Candecimales and applied to every amount
    ''' and total box.
    ''' </summary>
    Private Sub DecimalMoneda()

        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo) = "0" Then
            Candecimales = 0
        Else
            Candecimales = CANDECIMALESIMPORTE
        End If

        TxtMoneda4.TxtMonedaDecimales = Candecimales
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
    ''' Sets the decimals of the rate boxes from the company-wide flag rather than from the
    ''' document's currency.
    ''' </summary>
    Public Sub DecimalCotizacion()

        If funcion.DecimalPrincipal(EmpCodigo) Then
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
    ''' Fixes the product rate boxes at 5 decimals. When run after DecimalCotizacion or
    ''' DecimalMoneda, this overrides their settings for TxtMoneda15 and TxtMoneda14.
    ''' </summary>
    Public Sub DecimalCotizacionProducto()
        TxtMoneda15.TxtMonedaDecimales = 5
        TxtMoneda18.TxtMonedaDecimales = 5
        TxtMoneda14.TxtMonedaDecimales = 5
    End Sub


    ''' <summary>
    ''' Applies the same DECIMALES rule as DecimalMoneda, but for an explicit currency code, and
    ''' only to the price boxes.
    ''' </summary>
    Sub DecimalPrecio(moneda As Long)

        If (funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo)) = 0 Then
            TxtMoneda24.TxtMonedaDecimales = 0
            txtPrecio.TxtMonedaDecimales = 0
        Else
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
            txtPrecio.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

    End Sub

    ''' <summary>
    ''' Takes CODPRIORIDAD from the first row returned. An empty result throws on Rows(0), which is
    ''' caught, and then the Finally check decides the warning.
    ''' </summary>
    Private Sub OrdenPrioridad()
        Try
            Dim datos As New DataTable
            datos = sentDevolucion.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", Principal.EmpCodigo)
            TextBox14.Tag = datos.Rows(0).Item("CODPRIORIDAD")
        Catch ex As Exception

        Finally
            ' Limpiar does not reset this Tag. On the first call a Nothing Tag compares equal to
            ' 0, so the warning shows; on later calls a failed lookup keeps the previous code.
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique", WinPopup1)
            End If
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Clears the form, fills the branch from SucCodigo, sets today's date, then loads the currency
    ''' and rate for that date. Storing "agregarNuevoDetalle()" in txtFocus makes the first focus on
    ''' it prepare a detail line.
    ''' </summary>
    Private Sub Nuevo()
        Limpiar()
        LimpiarDetalle()

        TextBox11.Text = Principal.funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, Principal.EmpCodigo)
        TextBox11.Tag = SucCodigo
        Label30.Text = Principal.SucDescripcion
        ' Must come before MonedaPredeterminada, because the rate lookup reads Fecha1.FechaCadena.
        Fecha1.Text = Now.ToShortDateString()
        MonedaPredeterminada()

        txtFocus.Text = "agregarNuevoDetalle()"
        ' Edit mode enables Grabar and Cancelar, and with cmdCancelar enabled, Escape now cancels
        ' instead of closing.
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        OrdenPrioridad()
        TextBox3.Focus()
    End Sub

End Class
End Namespace
