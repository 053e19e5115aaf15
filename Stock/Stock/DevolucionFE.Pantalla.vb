' Runs the screen for a credit-note return ("NOTA DE CREDITO"): it sets captions and formats,
' clears fields, and switches the buttons between browse and edit modes. It also fills in the
' default branch, currency, exchange rate, decimal places and price priority from database
' helpers, paints a gradient background, and saves the form's colours to ElriVo.xml on close. On
' load, Texto builds the tables, captions and key handlers, then Nuevo calls Limpiar and loads the
' defaults in a fixed order. Later steps read values set by earlier ones: the currency code kept
' in TextBox6.Tag and the date in Fecha1. The text of txtFocus acts as a command that tells its
' focus handler which detail action to run.
Option Strict Off
Option Explicit On
Imports System.Xml
Imports Stock.Funcion
Imports WinPopup.WinPopup
Imports sentDevolucion

Namespace Stock
Partial Public Class DevolucionFE
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Working tables for the code, description and sale lookups. Each is created again on every
	''' call to Texto, so any earlier contents are dropped.
	''' </summary>
	Dim dtCodigo, dtDescripcion, dtVenta As DataTable
    ''' <summary>
    ''' Candecimales holds the decimal places for amounts in the current currency, as last set by
    ''' DecimalMoneda.
    ''' </summary>
    Dim Candecimales, Estado As Integer
#Region "Codigo Repetido complit.vb"
    ''' <summary>
    ''' Repaints with the new colours and keeps their names in Color1 and Color2, which _Closing
    ''' writes back to ElriVo.xml.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh repaints the whole form, so OnPaintBackground redraws the gradient with the new
        ' colours at once.
        Me.Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the client area with a diagonal gradient, from TopLeftColor at the top left to
    ''' BottomRightColor at the bottom right, instead of the default plain background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim b As System.Drawing.Brush
        ' LinearGradientBrush throws when the rectangle has zero width or height. The empty Catch
        ' makes such a paint draw nothing instead of failing, and b then stays Nothing.
        Try
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is disposed only if it was actually created, so a failed constructor does
            ' not lead to a second exception here.
            If Not b Is Nothing Then b.Dispose()
        End Try
    End Sub
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Errors from rebuilding the grid style during a resize are swallowed so that a resize
        ' never aborts. The Refresh after it then redraws the gradient to the new size.
        Try
            Call MakeDataStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads this form's colours from ElriVo.xml beside the executing assembly. Only "add" entries
    ''' under configuration/Usuario whose key is the form Name plus "Color1" or "Color2" are used. A
    ''' missing file or element raises an exception to the caller.
    ''' </summary>
    Private Sub Configuraciones()
        Dim _Ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim Ruta As String = _Ensamblado.Location
        Dim Carpeta As String = Ruta
        Carpeta = System.IO.Path.GetDirectoryName(Ruta)
        Dim fichero As System.IO.FileInfo = New System.IO.FileInfo(Carpeta & "\ElriVo.xml")
        Dim doc As XmlDocument = New XmlDocument
        doc.Load(fichero.FullName)
        Dim docNodo As XmlNode
        ' Walks the child nodes of configuration/Usuario. If either element is missing, Item
        ' returns Nothing and the loop fails, as the summary says.
        For Each docNodo In doc.Item("configuration").Item("Usuario")
            If docNodo.Name = "add" Then
                ' An "add" node without a "key" attribute makes GetNamedItem return Nothing, and
                ' this line then throws.
                If docNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(docNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If docNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(docNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    Private Sub Devolucion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Texto must run before Nuevo: it creates the tables, sets the quantity decimals and
        ' registers the key handlers that the rest of the screen relies on.
        Call Texto()
        Call Nuevo()
        ' TextBox9 is set after Nuevo because Limpiar, called inside Nuevo, empties TextBox9.
        ' Setting it earlier would be wiped out.
        TextBox9.Text = "71"
    End Sub
    ''' <summary>Closing validates at most the box that has the focus, as Windows does (Mono's Validate checks none), not every box of the screen as Mono's close does: a box the user never left shows no message.</summary>
    Public Overrides Function ValidateChildren() As Boolean
        Return Validate()
    End Function
    ''' <summary>
    ''' Writes Color1 and Color2 back into the existing "add" entries for this form and saves the
    ''' file. Keys not already in the file are not added, so a form without entries keeps no colours
    ''' between runs.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim _Ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim Ruta As String = _Ensamblado.Location
        Dim Carpeta As String = Ruta
        Carpeta = System.IO.Path.GetDirectoryName(Ruta)
        Dim fichero As System.IO.FileInfo = New System.IO.FileInfo(Carpeta & "\ElriVo.xml")
        Dim doc As XmlDocument = New XmlDocument
        ' The file is loaded again here rather than reused from Configuraciones. A missing
        ' ElriVo.xml throws out of the closing handler.
        doc.Load(fichero.FullName)
        Dim docNodo As XmlNode
        For Each docNodo In doc.Item("configuration").Item("Usuario")
            If docNodo.Name = "add" Then
                If docNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    docNodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If docNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    docNodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the whole document to the same path, so other entries and forms keep their
        ' stored values.
        doc.Save(fichero.FullName)
    End Sub
    ''' <summary>
    ''' KeyPress handler registered in Texto. Asc gives 27 for the Escape character, which equals
    ''' Keys.Escape, so only Escape is acted on.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Select Case KeyAscii
            Case System.Windows.Forms.Keys.Escape
                ' cmdCancelar is enabled only in edit mode (DeshabilitarBotones). In that mode
                ' Escape abandons the edit; in browse mode Escape closes the form.
                If cmdCancelar.Enabled = True Then
                    Call Cancelar()
                Else
                    Me.Close()
                End If
        End Select
    End Sub
#End Region

    ''' <summary>
    ''' Resets every header, total and detail field to the state of a blank document. The boxes
    ''' marked ReadOnly = False become editable again, and the code Tags go back to 0 so that the
    ''' lookups start with no selection.
    ''' </summary>
    Public Sub Limpiar()
        TextBox2.ReadOnly = False
        TextBox8.ReadOnly = False
        TextBox7.ReadOnly = False
        Me.txtSucursalCob.Text = ""
        Me.txtSucursalCob.Tag = 0
        Me.lblSucursalCob.Text = ""
        TextBox1.Text = ""
        TextBox2.Text = "3958"
        TextBox3.Text = "NCE"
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
        ' Hidden quantity boxes (see Texto) start at "0" rather than empty, unlike the visible
        ' amount boxes.
        TxtMoneda17.Text = "0"
        TxtMoneda18.Text = ""
        TxtMoneda19.Text = "0"
        TxtMoneda20.Text = "0"
        TxtMoneda21.Text = "0"
        TxtMoneda22.Text = "0"
        TxtMoneda23.Text = "0"
        Label19.Text = "EMPRESA MODELO S.R.L."
        Label20.Text = "NOTA DE CREDITO"
        Label23.Text = ""
        Label30.Text = ""
        Label29.Text = ""
        cmdGrabar.Text = ""
        TxtMoneda4.ReadOnly = False
        ' Resets the per-line working values of the detail entry (price, cost, IVA, discount,
        ' commission, quantities) so that nothing carries over into the next document.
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
        TipoLista = 0
        Me.txtTimbrado.Text = ""
        Me.TextBox17.Text = ""
        LimpiarDetalle()

    End Sub
    ''' <summary>
    ''' Removes all bindings from the amount boxes. A property can hold only one binding, and adding
    ''' a second one to the same property throws, so these must be cleared before binding again.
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
    ''' Same as LimpiarDatabindsMoneda for the header boxes and labels. It must run before they are
    ''' bound to a new record.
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
        Me.txtTimbrado.DataBindings.Clear()
        TextBox17.DataBindings.Clear()
        Label19.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label23.DataBindings.Clear()
        Label30.DataBindings.Clear()
        Label31.DataBindings.Clear()
        Label29.DataBindings.Clear()
        Me.txtSucursalCob.DataBindings.Clear()
        Me.lblSucursalCob.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' One-time setup: creates the lookup tables, sets captions and quantity decimals, hides the
    ''' boxes that only carry codes or internal rates, and enlarges the number and total fields.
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
        ' Quantity boxes get CANDECIMALESCANTIDAD once here. Amount boxes get their decimals from
        ' DecimalMoneda instead, because that count depends on the currency.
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
        Label3.Font = New Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        Label14.Font = New Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda7.Font = New Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda8.Font = New Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label15.Font = New Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda9.Font = New Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label17.Font = New Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda11.Font = New Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label16.Font = New Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda10.Font = New Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label18.Font = New Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda12.Font = New Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        ' Both handlers are added every time Texto runs. Calling Texto a second time would make
        ' each key press run Salir and Opciones twice, so it is called only from Load.
        AddHandler KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Salir)
        AddHandler KeyDown, New System.Windows.Forms.KeyEventHandler(AddressOf Opciones)
    End Sub
    ''' <summary>
    ''' Browse mode: navigation, search, new, modify and delete are on, while save and cancel are
    ''' off and the Volcar and Borrar controls are hidden. DeshabilitarBotones is the exact
    ''' opposite, and the cmdCancelar state is what Salir reads.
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
    ''' Uses txtFocus.Text as a command. Example: with "linea", the text becomes
    ''' "agregarNuevoDetalle()" and AgregarDetalle runs. If AgregarDetalle sets "nolimpia", the
    ''' handler stops there. Otherwise the second If also matches, so agregarNuevoDetalle runs too
    ''' and focus ends in TextBox9.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            AgregarDetalle()
            ' Leaving here skips the focus move so that the state AgregarDetalle left behind is
            ' kept.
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
#Region "Moneda y Cotizacion"
    ''' <summary>
    ''' Binds TextBox6 to the top-priority currency: its number goes to Text and its code to Tag.
    ''' The decimal and rate steps that follow read TextBox6.Tag, so they must come after these
    ''' bindings.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dtsMondeda As New DataSet
            dtsMondeda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            ' "Table.NUMMONEDA" is the path to the first table of the DataSet, which takes the
            ' default name Table when the adapter fills it.
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtsMondeda, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtsMondeda, "Table.CODMONEDA"))
            DecimalMoneda()
            DecimalCotizacion()
            MonedaCotizacion()
        Catch
        Finally
            ' The Finally runs even when an exception was swallowed, so a failed lookup and an
            ' empty result both end in the same message.
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads the two sale exchange rates for the currency in TextBox6.Tag on the date in Fecha1. It
    ''' binds them to TxtMoneda1 and TxtMoneda2, reformats them with TextoSQL, and keeps the codes
    ''' of the two reference currencies in the Tags of the hidden boxes.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dtsMonedaCotizacion As New DataSet
            dtsMonedaCotizacion = funcion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtsMonedaCotizacion, "Table.Cotizacion1Venta"))
            TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtsMonedaCotizacion, "Table.Cotizacion2Venta"))
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            TextBox15.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtsMonedaCotizacion, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtsMonedaCotizacion, "Table.MONEDA2"))
        Catch
            ' On failure both rate boxes are emptied, so the check in Finally always reports the
            ' missing rate.
            TxtMoneda1.TextoSQL("")
            TxtMoneda2.TextoSQL("")
        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The binding only copies Cotizacion1Venta for the given currency and date into TxtMoneda24.
    ''' Clearing it at once leaves that value unlinked before TextoSQL formats it. No error handling
    ''' here, so a failed lookup reaches the caller.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim dtsMonedaCotizacionPrecio As New DataSet
        dtsMonedaCotizacionPrecio = funcion.Moneda_Cotizacion(EmpCodigo, moneda, Fecha1.FechaCadena)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtsMonedaCotizacionPrecio, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub
    ''' <summary>
    ''' Same one-time copy as CotizacionMonedaPrecio, into TxtMoneda15. It uses the product's
    ''' currency code held in TextBox10.Tag.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim dtsMonedaCotizacionProducto As New DataSet
        dtsMonedaCotizacionProducto = funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtsMonedaCotizacionProducto, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
    ''' <summary>
    ''' Only the exact text "0" from DECIMALES gives whole-number amounts. Any other value,
    ''' including an empty one, gives CANDECIMALESIMPORTE. Example: a currency stored with 0 shows a
    ''' total of 1500 rather than 1500.00.
    ''' </summary>
    Private Sub DecimalMoneda()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo) = "0" Then
            Candecimales = 0
        Else
            Candecimales = CInt(CANDECIMALESIMPORTE)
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
    ''' Rate boxes show decimals only when the company's main currency uses them, as
    ''' DecimalPrincipal reports. Otherwise rates display as whole numbers.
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
    ''' Fixes five decimals on the product-rate boxes. If called after DecimalCotizacion or
    ''' DecimalMoneda, it overrides what those set on TxtMoneda15 and TxtMoneda14, so the call order
    ''' decides the final format.
    ''' </summary>
    Public Sub DecimalCotizacionProducto()
        TxtMoneda15.TxtMonedaDecimales = 5
        TxtMoneda18.TxtMonedaDecimales = 5
        TxtMoneda14.TxtMonedaDecimales = 5
    End Sub
    Public Sub DecimalPrecio(ByVal moneda As Long)
        ' Compares DECIMALES as a number. A stored "0.00" therefore also counts as zero here,
        ' while DecimalMoneda would not match it. A non-numeric value makes CDbl throw to the
        ' caller.
        If CDbl(funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo)) = 0 Then
            TxtMoneda24.TxtMonedaDecimales = 0
            txtPrecio.TxtMonedaDecimales = 0
        Else
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
            txtPrecio.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Keeps the code from the first row of the price-priority table in TextBox14.Tag. An empty
    ''' table makes Rows(0) throw; the Catch swallows that, and the Finally reports it.
    ''' </summary>
    Private Sub OrdenPrioridad()
        Try
            Dim dtaOrdenPrioridad As New DataTable
            dtaOrdenPrioridad = sentDevolucion.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)
            TextBox14.Tag = dtaOrdenPrioridad.Rows(0).Item("CODPRIORIDAD")
        Catch
        Finally
            ' With Option Strict Off this comparison is late-bound, so a Tag that was never set
            ' (Nothing) also counts as 0 and triggers the message.
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique", WinPopup1)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Starts a new document. Fields are cleared first, then the user's branch is filled in from
    ''' the session values SucCodigo and SucDescripcion.
    ''' </summary>
    Private Sub Nuevo()
        Call Limpiar()
        LimpiarDetalle()
        TextBox11.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox11.Tag = SucCodigo
        Label30.Text = SucDescripcion
        ' The date must be set before MonedaPredeterminada, because MonedaCotizacion looks up the
        ' rate for Fecha1.FechaCadena. Today's date is used.
        Fecha1.Text = Now.ToShortDateString
        MonedaPredeterminada()
        If CALCIVA = 1 Then IvaPredeterminado()
        ' Primes txtFocus so that the next time it gets focus, the handler starts a new detail
        ' line.
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        ' The ampersand makes the G an Alt+G shortcut for the save button, whose caption Limpiar
        ' had emptied.
        cmdGrabar.Text = "&Grabar"
        OrdenPrioridad()
        TextBox3.Focus()
    End Sub

End Class
End Namespace
