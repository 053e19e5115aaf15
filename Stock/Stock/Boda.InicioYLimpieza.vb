' Partial form code that sets up and resets the wedding-registry entry screen, paints its diagonal
' gradient background and keeps its two gradient colours in ElriVo.xml beside the executing
' assembly. _Load runs Texto, which sets captions, precision, hidden fields and the Escape
' handler, and then Nuevo. _Closing writes the colours back. Two pairs of methods switch between
' browse and edit states: HabilitarBotones and DeshabilitarBotones for the buttons, and
' HabilitarPaneles and DeshabilitarPaneles for the input fields. The currency region binds the
' default currency and its exchange rates from funcion queries into TxtMoneda boxes, then detaches
' most of them. It also sets each box's decimal places from the currency's DECIMALES value.
#Region "Imports"
Imports System.Xml
Imports System.IO
Imports System.Drawing.Imaging
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
#End Region

Namespace Stock
Partial Public Class Boda
    Inherits System.Windows.Forms.Form
#Region "Color"
    ''' <summary>
    ''' Refresh repaints the gradient with the new colour. Color1 and Color2 hold the colour names
    ''' that _Closing writes to ElriVo.xml and Configuraciones reads back through Funcion.AColor.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        ' Color.Name gives the known colour name for named colours and an eight-digit hex ARGB
        ' text otherwise, and that text is what _Closing stores.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the whole client area as one diagonal gradient from TopLeftColor to BottomRightColor.
    ''' The base method is not called, so BackColor is never painted. LinearGradientBrush throws
    ''' when the rectangle has zero width or height, as when the form is minimized. The empty Catch
    ''' then leaves the background unpainted for that pass.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As Brush = Nothing
        Try
            br = New Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, ClientRectangle)
        Catch
        Finally
            ' The brush holds a GDI+ handle and is made anew on every paint, so it is freed here
            ' even when FillRectangle fails. br stays Nothing if the constructor itself threw.
            If Not br Is Nothing Then
                br.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' MakeDataStyle is re-run on every resize and its exceptions are discarded. Refresh follows
    ''' because the gradient is computed from ClientRectangle and must be redrawn to stretch over
    ''' the new size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyle()
        Catch ex As Exception

        End Try
        Refresh()
    End Sub
    ''' <summary>
    ''' Reads this form's two background colours from ElriVo.xml in the executing assembly's
    ''' folder. Entries are "add" nodes under configuration/Usuario whose key is the form Name
    ''' followed by "Color1" or "Color2". Nothing is caught here, so a missing file, a missing
    ''' configuration or Usuario element, or an "add" node without a key attribute raises an
    ''' exception to the caller.
    ''' </summary>
    Private Sub Configuraciones()
        'Create a FileInfo object
        Dim asm As System.Reflection.Assembly
        asm = System.Reflection.Assembly.GetExecutingAssembly()
        Dim nombrearchivo As String = ""
        Dim strName As String = asm.Location
        nombrearchivo = strName
        ' Only the folder of the assembly is kept; for an assembly at X\Stock.exe the file read is
        ' X\ElriVo.xml.
        nombrearchivo = System.IO.Path.GetDirectoryName(strName)
        Dim fi As FileInfo = New FileInfo(nombrearchivo + "\ElriVo.xml")
        Dim xmldoc As New XmlDocument()
        Dim xmlnode As XmlNodeList
        Dim xmldelnode As XmlNode
        xmldoc.Load(fi.FullName)
        ' The XmlNode string indexer returns the first child element with that name, or Nothing,
        ' so a missing element fails on ChildNodes with a NullReferenceException.
        xmlnode = xmldoc("configuration")("Usuario").ChildNodes

        For Each xmldelnode In xmlnode
            If xmldelnode.Name = "add" Then
                ' Keys are matched exactly and case-sensitively against the form's Name plus a
                ' suffix: with Name "Boda" the key must be "BodaColor1". Comments and other
                ' non-"add" nodes are skipped by the test above.
                If xmldelnode.Attributes.GetNamedItem("key").Value = Name.ToString & "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(xmldelnode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xmldelnode.Attributes.GetNamedItem("key").Value = Name.ToString & "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(xmldelnode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Texto runs before Nuevo because it creates dtCodigo and dtDescripcion, sets the quantity
    ''' precisions and hooks Salir. Focus is then placed on Fecha2 so typing starts on the date.
    ''' Both printer panels start hidden.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Nuevo()
        ActiveControl = Fecha2
        Fecha2.Focus()
        Fecha2.Select()
        Fecha2.Focus()
        panelcambiarimpresoras.Visible = False
        paneleleccionimpresora.Visible = False
    End Sub

    ''' <summary>
    ''' Writes Color1 and Color2 into existing "add" nodes only. If no node has the matching key,
    ''' nothing is added and that colour is not saved. Nothing is caught, so a missing or malformed
    ''' file raises during closing. Save overwrites the file in place. In this form, Color1 and
    ''' Color2 are assigned only by ColorChanged.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        '=== Cambiando el Valor del Atributo ===
        'Create a FileInfo object
        Dim asm As System.Reflection.Assembly
        asm = System.Reflection.Assembly.GetExecutingAssembly()
        Dim nombrearchivo As String = ""
        Dim strName As String = asm.Location
        nombrearchivo = strName
        nombrearchivo = System.IO.Path.GetDirectoryName(strName)
        Dim fi As FileInfo = New FileInfo(nombrearchivo + "\ElriVo.xml")
        Dim xmldoc As New XmlDocument()
        Dim xmlnode As XmlNodeList
        Dim xmldelnode As XmlNode
        xmldoc.Load(fi.FullName)
        xmlnode = xmldoc("configuration")("Usuario").ChildNodes
        For Each xmldelnode In xmlnode
            If xmldelnode.Name = "add" Then
                If xmldelnode.Attributes.GetNamedItem("key").Value = Name.ToString & "Color1" Then xmldelnode.Attributes.GetNamedItem("value").Value = Color1
                If xmldelnode.Attributes.GetNamedItem("key").Value = Name.ToString & "Color2" Then xmldelnode.Attributes.GetNamedItem("value").Value = Color2
            End If
        Next
        xmldoc.Save(fi.FullName)
    End Sub
    ''' <summary>
    ''' Hooked to the form's KeyPress by Texto. Character code 27 is Escape. While cmdCancelar is
    ''' enabled (edit mode, set by DeshabilitarBotones), Escape cancels the edit; otherwise it
    ''' closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim aKey As Short
        aKey = Asc(e.KeyChar)
        If aKey = 27 Then
            If cmdCancelar.Enabled = True Then
                Cancelar()
            Else
                Me.Close()
            End If
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Returns the entry fields to their empty state. limpiarDetalle runs first and
    ''' actualizaDetalle is set afterwards. Data bindings are left in place; LimpiarDatabinds and
    ''' LimpiarDatabindsMoneda remove them separately.
    ''' </summary>
    Public Sub limpiar()
        limpiarDetalle()
        actualizaDetalle = True
        Fecha1.ResetText()
        Fecha1.Refresh()
        Fecha2.ResetText()
        Fecha2.Refresh()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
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
        TextBox8.Text = ""
        TextBox5.Text = ""
        TextBox13.Text = ""
        TextBox19.Enabled = False
        TextBox19.Text = ""
        TextBox20.Text = ""
        ' The grid loses its table styles and data source before detBoda rows are cleared.
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        detBoda.Rows.Clear()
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
        ' The quantity-precision boxes (17 and 19 to 23) are reset through TextoSQL(0) rather than
        ' to empty text.
        TxtMoneda17.TextoSQL(0)
        TxtMoneda18.Text = ""
        TxtMoneda19.TextoSQL(0)
        TxtMoneda20.TextoSQL(0)
        TxtMoneda21.TextoSQL(0)
        TxtMoneda22.TextoSQL(0)
        TxtMoneda23.TextoSQL(0)
        TxtMoneda31.Text = ""
        TxtMoneda32.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        Label29.Text = ""
        Label31.Text = ""
        Label21.Text = ""
        Label23.Text = ""
        ' Payment goes back to the first option, captioned "Contado" by Texto. CargarFormaPago and
        ' the EstadoDetalle flags return to their initial values.
        RadioButton1.Checked = True
        cmdGrabar.Text = ""
        TextBox6.Enabled = True
        CargarFormaPago = 3
        EstadoDetalle = 0
        EstadoDetalle2 = 0
        EstadoDetalle3 = 0
        EstadoDetalle6 = 0
        EstadoDetalle7 = 0
        CheckBox1.Checked = False
        CheckBox2.Checked = False
        CheckBox3.Checked = False
        CheckBox2.Text = "Venta"
        ' Of the entry fields, only TextBox6 is re-enabled here; TextBox7, TextBox18, TextBox5 and
        ' TextBox13 end disabled.
        TextBox7.Enabled = False
        TextBox18.Enabled = False
        TextBox5.Enabled = False
        TextBox13.Enabled = False
    End Sub
    ''' <summary>
    ''' Removes bindings from the same TxtMoneda boxes that limpiar empties. TxtMoneda24 and
    ''' txtPrecio are not touched here.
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
    ''' Unbinds the header, date, label and option controls. Each date control is refreshed after
    ''' its bindings are removed.
    ''' </summary>
    Public Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha1.Refresh()
        Fecha2.DataBindings.Clear()
        Fecha2.Refresh()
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
        TextBox5.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox13.DataBindings.Clear()
        TextBox19.DataBindings.Clear()
        TextBox20.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label29.DataBindings.Clear()
        Label31.DataBindings.Clear()
        Label19.DataBindings.Clear()
        Label21.DataBindings.Clear()
        CheckBox1.DataBindings.Clear()
        CheckBox2.DataBindings.Clear()
        RadioButton1.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' One-time setup called from _Load. It replaces dtCodigo and dtDescripcion with new empty
    ''' tables. Calling it again would attach Salir to KeyPress a second time, so Escape would be
    ''' handled twice per press.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label32.Text = "Sucursal*"
        Label2.Text = "Comprobante*"
        Label3.Text = "Numero"
        Label4.Text = "Fecha Carga*"
        Label1.Text = "Codigo Novia*"
        Label28.Text = "Telefono"
        Label34.Text = "Direccion"
        Label9.Text = "Codigo Novio*"
        Label7.Text = "Telefono"
        Label22.Text = "Direccion"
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
        ' Quantity boxes get CANDECIMALESCANTIDAD here. Amount boxes get their precision later,
        ' from DecimalMoneda, once the currency is known.
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda19.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda20.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda21.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda22.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda23.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda17.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        ' Hidden boxes still carry working values. TxtMoneda2 holds the second rate, TxtMoneda15
        ' the product's rate and TxtMoneda24 the price currency's rate. TextBox15 and TextBox16
        ' carry MONEDA1 and MONEDA2 in their Tag.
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
        Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        CheckBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        CheckBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)


        GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        RadioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        RadioButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        cmdImprimir.Font = New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        AddHandler KeyPress, AddressOf Salir
    End Sub
#Region "Botones"
    ''' <summary>
    ''' Browse state: navigation, search, edit, delete, print and new are available, while save and
    ''' cancel are off. The Volcar and Borrar controls are hidden.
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
        cmdModificar.Enabled = True
        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
    End Sub
    ''' <summary>
    ''' Edit state, the exact inverse of HabilitarBotones: only save and cancel stay usable, and
    ''' Volcar and Borrar are shown. The enabled cmdCancelar is what Salir checks.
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
        cmdModificar.Enabled = False
        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True

    End Sub

#End Region

#Region "Habilitar_paneles"
    ''' <summary>
    ''' Locks the header and line-entry fields and Panel2.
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
    ''' <summary>
    ''' Not a full inverse of DeshabilitarPaneles. TextBox7 and TextBox18 are left as they are, so
    ''' they stay disabled until other code enables them.
    ''' </summary>
    Private Sub HabilitarPaneles()
        TextBox17.Enabled = True
        TextBox3.Enabled = True
        TextBox4.Enabled = True
        TextBox6.Enabled = True
        Fecha1.Enabled = True
        TxtMoneda17.Enabled = True
        TextBox2.Enabled = True
        TextBox9.Enabled = True
        TextBox10.Enabled = True
        TxtMoneda1.Enabled = True
        TxtMoneda3.Enabled = True
        TxtMoneda4.Enabled = True
        TxtMoneda5.Enabled = True
        TxtMoneda6.Enabled = True
        Panel2.Enabled = True
    End Sub
#End Region

    ''' <summary>
    ''' txtFocus acts as a command token set elsewhere. With "linea", the token becomes
    ''' "agregarNuevoDetalle()" and agregarDetalle runs. If agregarDetalle leaves the token
    ''' unchanged, the second If also matches, so agregarNuevoDetalle runs next and focus goes to
    ''' TextBox9. If agregarDetalle sets "nolimpia", the handler exits at once. This handler never
    ''' resets the token, so a later focus repeats the matching branch.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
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

#Region "Cotización_Moneda"
    ''' <summary>
    ''' TextBox6 must be bound first. DecimalMoneda reads its Text (NUMMONEDA), and MonedaCotizacion
    ''' reads its Tag (CODMONEDA). Any exception skips the remaining steps and is reported once the
    ''' currency is bound. The Finally still warns when no default currency was found.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim ds As New DataSet()
            ' The "Table.X" binding paths read the current row of the DataSet table named Table.
            ' NoPredeterminado returns the default currency's code, number and description.
            ds = funcion.NoPredeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            ' Read straight after binding, so it depends on the binding already having pushed
            ' CODMONEDA into Tag.
            codmoneda = TextBox6.Tag
            DecimalMoneda()
            DecimalCotizacion()
            MonedaCotizacion()
        Catch ex As Exception
            If TextBox6.Text <> "" Then Mensaje(ex.Message, WinPopup1)
        Finally
            If TextBox6.Text = "" Then Mensaje("No existe una moneda predeterminada, por favor ingrese una", WinPopup1)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the selling rates for the bound currency on Fecha1's date. Each rate is bound, then
    ''' unbound at once and rewritten through TextoSQL, so the box keeps a fixed copy that later
    ''' DataSet changes don't touch. TextBox15 and TextBox16 stay bound to MONEDA1 and MONEDA2.
    ''' MonedaPredeterminada calls DecimalCotizacion just before this method, so the rate precision
    ''' is already set.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim cot As New DataSet()
            cot = funcion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", cot, "Table.Cotizacion1Venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", cot, "Table.Cotizacion2Venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            TextBox15.DataBindings.Add(New Binding("Tag", cot, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", cot, "Table.MONEDA2"))

        Catch

        Finally
            ' Runs after both success and a swallowed exception, so any failure that leaves either
            ' rate box empty shows this warning with the date used.
            If (TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0) Then Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
        End Try
    End Sub
    ''' <summary>
    ''' Same bind, unbind and TextoSQL pattern for any currency code, writing its first selling rate
    ''' into hidden TxtMoneda24. There is no Try, so lookup or binding errors reach the caller, and
    ''' a missing rate gives no warning.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim cot As New DataSet()
        cot = funcion.Moneda_Cotizacion(EmpCodigo, moneda, Fecha1.FechaCadena)
        TxtMoneda24.DataBindings.Clear()

        TxtMoneda24.DataBindings.Add(New Binding("Text", cot, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub
    ''' <summary>
    ''' The product's currency code is taken from TextBox10.Tag; its first selling rate for Fecha1's
    ''' date lands in hidden TxtMoneda15.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim cot As New DataSet()
        cot = funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()

        TxtMoneda15.DataBindings.Add(New Binding("Text", cot, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
    ''' <summary>
    ''' Looks up DECIMALES for the currency whose NUMMONEDA is TextBox6.Text. Any non-zero value
    ''' gives CANDECIMALESIMPORTE, not the stored count: DECIMALES 2 or 3 both yield
    ''' CANDECIMALESIMPORTE, and 0 yields whole amounts. The result is kept in canDecimales and
    ''' applied to every amount and total box.
    ''' </summary>
    Sub DecimalMoneda()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, Principal.EmpCodigo) = 0 Then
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
    ''' Rate boxes TxtMoneda1, TxtMoneda2 and TxtMoneda15 follow the company-wide DecimalPrincipal
    ''' flag rather than the selected currency. True gives CANDECIMALESIMPORTE, and False gives 0.
    ''' </summary>
    Sub DecimalCotizacion()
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
    ''' Fixed at five decimals whatever the currency.
    ''' </summary>
    Public Sub DecimalProducto()
        TxtMoneda18.TxtMonedaDecimales = 5
        TxtMoneda31.TxtMonedaDecimales = 5
    End Sub
    ''' <summary>
    ''' Unlike DecimalMoneda, this lookup is keyed by CODMONEDA, the internal code, not NUMMONEDA.
    ''' TxtMoneda24 and txtPrecio always get the same precision, so the price and its currency rate
    ''' match: a currency with DECIMALES 0 makes both whole numbers.
    ''' </summary>
    Public Sub DecimalPrecio(ByVal moneda As Long)
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, Principal.EmpCodigo) = 0 Then
            TxtMoneda24.TxtMonedaDecimales = 0
            txtPrecio.TxtMonedaDecimales = 0
        Else
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
            txtPrecio.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
    End Sub


#End Region

End Class
End Namespace
