' Partial Windows Forms class for the return screen. It styles the form with a diagonal gradient
' from two colour pickers and with fonts and colours per control type taken from Principal
' settings. It also resets the header and line fields, and switches the toolbar between browse
' mode and edit mode. The Load handler runs these steps in a fixed order, then reads window state
' and colours from an XML file beside the assembly and looks up the default VAT and price
' priority. Form-level fields such as decimales, candecimales, CargarFormaPago and detDevolucion
' carry state between these methods.
Imports System.IO
Imports System.Xml
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared


Namespace stock
Partial Public Class Devolucion_Telveza
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the text in WinPopup1 under a fixed title, with auto-show and auto-hide switched on.
    ''' IvaPredeterminado and OrdenPrioridad use it to warn when setup data is missing.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_a_desplegar As String)
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_a_desplegar
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupGosth = True
        WinPopup1.WinPopupAutoHide = True
    End Sub
    ''' <summary>
    ''' Both colour pickers share this handler. Refresh forces OnPaintBackground to run again, so
    ''' the gradient is redrawn with the new colours.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        'Do the redraw
        Me.Refresh()

        ' The colour names are kept so they can be written back and later rebuilt with
        ' AColor.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub
    ''' <summary>
    ''' Replaces the default background fill with a diagonal gradient running from TopLeftColor to
    ''' BottomRightColor across the client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim b As Brush = Nothing
        ' LinearGradientBrush throws when the rectangle has zero width or height, for example
        ' while the form is minimized. The empty Catch swallows that and the background is simply
        ' not painted.
        Try
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
                                                                 TopLeftColor.Color, _
                                                                 BottomRightColor.Color, _
                                                                 System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            ' Finally disposes the brush whether or not painting succeeded. A brush that was never
            ' created stays Nothing and is skipped.
            If b IsNot Nothing Then b.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Styles and wires only the direct children of elControl, because there is no recursion.
    ''' Controls placed inside a GroupBox or panel get neither the Escape handler nor the font and
    ''' colour set here.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim fn As New Funcion.Funcion()

        ' Each size is the configured Principal size plus a quarter point, so a TAMANO1 of 8 gives
        ' 8.25.
        Dim tam1 As Single = Principal.TAMANO1 + 0.25
        Dim tam2 As Single = Principal.TAMANO2 + 0.25
        Dim tam3 As Single = Principal.TAMANO3 + 0.25
        Dim tam4 As Single = Principal.TAMANO4 + 0.25

        ' Every direct child gets the Escape handler, whatever its type.
        For Each ctl As Control In elControl.Controls
            AddHandler ctl.KeyPress, AddressOf Salir
            ' Types are matched by their short class name, so a subclass with a different name
            ' matches none of these groups. Input-type controls use size tam1 and colour
            ' CONCOLOR1.
            If (ctl.GetType().Name = "TextBox") Or (ctl.GetType().Name = "RadioButton") Or (ctl.GetType().Name = "TxtConta") Or (ctl.GetType().Name = "ComboBox") Or (ctl.GetType().Name = "TxtMoneda") Or (ctl.GetType().Name = "DataGrid") Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", tam1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(fn.ColorRed(Principal.CONCOLOR1), fn.ColorGreen(Principal.CONCOLOR1), fn.ColorBlue(Principal.CONCOLOR1))
            End If
            ' Labels and group boxes use size tam2 and colour CONCOLOR2.
            If (ctl.GetType().Name = "Label") Or (ctl.GetType().Name = "GroupBox") Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", tam2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(fn.ColorRed(Principal.CONCOLOR2), fn.ColorGreen(Principal.CONCOLOR2), fn.ColorBlue(Principal.CONCOLOR2))
            End If
            ' Check boxes share the input font size but take their colour from CONCOLOR4.
            If (ctl.GetType().Name = "CheckBox") Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", tam1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(fn.ColorRed(Principal.CONCOLOR4), fn.ColorGreen(Principal.CONCOLOR4), fn.ColorBlue(Principal.CONCOLOR4))
            End If
            ' Buttons use size tam3 and colour CONCOLOR3.
            If (ctl.GetType().Name = "Button") Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", tam3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(fn.ColorRed(Principal.CONCOLOR3), fn.ColorGreen(Principal.CONCOLOR3), fn.ColorBlue(Principal.CONCOLOR3))
            End If
        Next
    End Sub
    ''' <summary>
    ''' KeyPress handler attached by AsignarEventos. It closes the form when the typed character has
    ''' code 27, the Escape key.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Returns the header and totals to an empty state. Text is blanked, and the Tag of the boxes
    ''' that carry one is set to 0.
    ''' </summary>
    Public Sub limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox2.Tag = 0
        TextBox3.Text = ""
        TextBox3.Tag = 0
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox7.Tag = 0

        TextBox8.Text = ""
        TextBox8.Tag = 0
        TextBox11.Text = ""
        TextBox11.Tag = 0
        TextBox12.Text = ""
        TextBox14.Text = ""


        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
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
        ' These three boxes are set to 0 rather than to an empty string, so they still hold a
        ' number after the reset.
        TxtMoneda17.Text = 0
        TxtMoneda24.Text = 0
        TxtMoneda26.Text = 0
        Label19.Text = ""
        Label20.Text = ""
        Label21.Text = ""
        Label23.Text = ""
        Label30.Text = ""
        TextBox18.Text = ""
        TextBox18.Tag = 0
        Label26.Text = ""
        cmdGrabar.Text = ""
        ' Bindings are removed so values from a previously bound record are not pushed back into
        ' the boxes.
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
        TxtMoneda26.DataBindings.Clear()
        TxtMoneda24.DataBindings.Clear()
        ' These boxes stay hidden and only hold working values, such as rates and coefficients,
        ' that feed the calculations.
        TextBox1.Visible = False
        TextBox12.Visible = False
        TextBox14.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda17.Visible = False        ' Porcentaje de Iva
        TxtMoneda18.Visible = False        ' Descuento
        TxtMoneda19.Visible = False         ' Total
        TxtMoneda20.Visible = False
        TxtMoneda21.Visible = False
        TxtMoneda22.Visible = False         ' Porcentaje de iva
        TxtMoneda23.Visible = False        ' Coheficiente
        TxtMoneda24.Visible = False        ' % de descuento
        TxtMonedaTemp.Visible = False
        TxtMonedaTemp2.Visible = False
        TxtMonedaTemp3.Visible = False
        TextBox15.Visible = False
        TextBox16.Visible = False
        TxtMoneda4.ReadOnly = False

        ' OrdenPrioridad relies on this reset: because the Tag is set to 0 here, a Tag still at 0
        ' after the lookup means no priority was loaded.
        CargarFormaPago = 3
        cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Resets the line-entry area. Each button pair is swapped so the first variant is in front,
    ''' and the line input fields are blanked without touching the header or totals.
    ''' </summary>
    Private Sub limpiarDetalle()
        Nuevo1.BringToFront()
        Nuevo2.SendToBack()
        Copiar1.BringToFront()
        Copiar2.SendToBack()
        Zoom1.BringToFront()
        Zoom2.SendToBack()
        Volcar1.BringToFront()
        Volcar2.SendToBack()

        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
    End Sub
    ''' <summary>
    ''' Sets the label captions and a default decimal count for the amount boxes. TxtMoneda26 gets
    ''' the quantity decimal count instead. decimalmoneda later replaces these counts per currency.
    ''' </summary>
    Private Sub Texto()
        Label1.Text = "Cliente"
        Label2.Text = "Tipo de Comprobante"
        Label3.Text = "Numero"
        Label4.Text = "Fecha"
        Label5.Text = "Moneda"
        Label6.Text = "Cotizacion"
        Label7.Text = "Cotizacion2"

        Label8.Text = "Codigo"
        Label9.Text = "Descripcion"
        Label10.Text = "Cantidad"
        Label11.Text = "Precio"
        Label12.Text = "Exenta"
        Label13.Text = "Gravada"
        Label14.Text = "Sub-Total"
        Label15.Text = "Total"
        Label16.Text = "Descuento"
        Label17.Text = "Iva"
        Label18.Text = "Total Factura"
        Label24.Text = "Cuota"
        Label25.Text = "Importe"
        Label24.Text = "Tipo de Comprobante"
        Label22.Text = "Numero"
        Label31.Text = "Sucursal"

        TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        TxtMoneda2.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        TxtMoneda3.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        TxtMoneda4.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        TxtMoneda5.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        TxtMoneda6.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        TxtMoneda7.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        TxtMoneda8.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        TxtMoneda9.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        TxtMoneda10.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        TxtMoneda11.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        TxtMoneda12.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        TxtMoneda26.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
    End Sub
    ''' <summary>
    ''' Reads the DECIMALES value for the currency code in TextBox6 from the MONEDA table, for the
    ''' current company.
    ''' </summary>
    Public Sub decimalmoneda()
        decimales = CInt(sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, Principal.EmpCodigo))
        ' The stored value is only tested against zero. For example, 0 gives whole numbers, while
        ' 1 or 4 both give the company's CANDECIMALESIMPORTE.
        If decimales = 0 Then
            candecimales = 0
        Else
            candecimales = CInt(Principal.CANDECIMALESIMPORTE)
        End If
        ' All bindings are removed before the decimal counts change. Any binding needed afterwards
        ' has to be added again after this call.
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
        TxtMonedaTemp.DataBindings.Clear()
        TxtMonedaTemp2.DataBindings.Clear()
        TxtMonedaTemp3.DataBindings.Clear()
        TxtMoneda1.TxtMonedaDecimales = candecimales
        TxtMoneda2.TxtMonedaDecimales = candecimales
        ' TxtMoneda3 and TxtMoneda26 use the quantity decimal count, not the currency one.
        TxtMoneda3.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda4.TxtMonedaDecimales = candecimales
        TxtMoneda5.TxtMonedaDecimales = candecimales
        TxtMoneda6.TxtMonedaDecimales = candecimales
        TxtMoneda7.TxtMonedaDecimales = candecimales
        TxtMoneda8.TxtMonedaDecimales = candecimales
        TxtMoneda9.TxtMonedaDecimales = candecimales
        TxtMoneda10.TxtMonedaDecimales = candecimales
        TxtMoneda11.TxtMonedaDecimales = candecimales
        TxtMoneda12.TxtMonedaDecimales = candecimales
        TxtMoneda15.TxtMonedaDecimales = candecimales
        ' Rate and total helper boxes are fixed at 2 decimals, whatever the currency.
        TxtMoneda17.TxtMonedaDecimales = 2  'iva
        TxtMoneda18.TxtMonedaDecimales = 2  'descuento
        TxtMoneda19.TxtMonedaDecimales = 2 'Total
        TxtMoneda20.TxtMonedaDecimales = 2
        TxtMoneda21.TxtMonedaDecimales = 2
        TxtMoneda22.TxtMonedaDecimales = 2
        TxtMoneda23.TxtMonedaDecimales = 2
        TxtMoneda24.TxtMonedaDecimales = candecimales   'descuento
        TxtMonedaTemp.TxtMonedaDecimales = candecimales
        TxtMonedaTemp2.TxtMonedaDecimales = candecimales
        TxtMonedaTemp3.TxtMonedaDecimales = candecimales
        TxtMoneda26.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
    End Sub
    ''' <summary>
    ''' Builds today's date from three separate Format calls. Day and month are padded to two
    ''' digits. The slash is joined as a literal string, so it does not follow the culture's date
    ''' separator.
    ''' </summary>
    Private Function funFecha() As String
        Dim sFecha As String
        sFecha = Format(Now, "dd")
        sFecha = sFecha & "/" & Format(Now, "MM")
        sFecha = sFecha & "/" & Format(Now, "yyyy")
        funFecha = sFecha
    End Function
    ''' <summary>
    ''' Browse mode enables navigation, new, modify, delete and search, disables save and cancel,
    ''' and hides the line-editing button pairs. DeshabilitarBotones sets the exact opposite, so the
    ''' two must be called in pairs.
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
        Nuevo1.Visible = False
        Nuevo2.Visible = False
        Volcar1.Visible = False
        Volcar2.Visible = False
        Zoom1.Visible = False
        Zoom2.Visible = False
        Copiar1.Visible = False
        Copiar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
    End Sub
    ''' <summary>
    ''' Edit mode is the mirror of HabilitarBotones. Only save and cancel are enabled, and the
    ''' line-editing buttons are shown.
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
        Nuevo1.Visible = True
        Nuevo2.Visible = True
        Volcar1.Visible = True
        Volcar2.Visible = True
        Zoom1.Visible = True
        Zoom2.Visible = True
        Copiar1.Visible = True
        Copiar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True
    End Sub

    ''' <summary>
    ''' Styling and button state are set first, then captions, and then the fields are reset.
    ''' limpiar must run before OrdenPrioridad so that TextBox14.Tag starts at 0.
    ''' </summary>
    Private Sub Devolucion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AsignarEventos(Me)
        HabilitarBotones()
        Texto()
        limpiar()
        limpiarDetalle()
        MoverLinea(Me, False)
        CargarDatos = True
        ' Configuraciones has no error handling, so a missing or malformed XML file raises its
        ' exception out of this Load handler.
        Configuraciones()
        ' The default VAT lookup only runs when the CALCIVA setting equals 1.
        If Principal.CALCIVA = 1 Then
            IvaPredeterminado()
        End If
        OrdenPrioridad()
        Me.Text = "Devolucion - TELVEZA"
        capturaIpmaquina2()
        cmdNuevo.Select()
    End Sub
    ''' <summary>
    ''' Looks for ElriVo.xml in the directory of the executing assembly, not in the current working
    ''' directory.
    ''' </summary>
    Public Sub Configuraciones()
        Dim Ensamblado As System.Reflection.Assembly
        Dim Ruta As String
        Dim Directorio As String
        Ensamblado = System.Reflection.Assembly.GetExecutingAssembly()

        Ruta = Ensamblado.Location

        Directorio = Ruta

        Directorio = System.IO.Path.GetDirectoryName(Ruta)

        Dim xmlFichero As New System.IO.FileInfo(Directorio & "\ElriVo.xml")

        Dim xmlDoc As New System.Xml.XmlDocument()

        'Cargar documento xml '
        xmlDoc.Load(xmlFichero.FullName)

        ' Walks the children of configuration/Usuario and acts only on "add" elements. If either
        ' element is missing, the indexer returns Nothing and the loop throws.
        For Each xmlNodo As XmlNode In xmlDoc("configuration")("Usuario")
            If xmlNodo.Name = "add" Then
                ' A value of "1" maximizes the window, and any other value leaves it normal. A
                ' node without a key or value attribute makes GetNamedItem return Nothing and
                ' throws.
                If xmlNodo.Attributes.GetNamedItem("key").Value = "Devolucion" Then
                    If xmlNodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' The two colour keys hold names that AColor turns back into colours. ColorChanged
                ' writes these names into Color1 and Color2.
                If xmlNodo.Attributes.GetNamedItem("key").Value = "DevolucionColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(xmlNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xmlNodo.Attributes.GetNamedItem("key").Value = "DevolucionColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(xmlNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Reads the default VAT code by binding TextBox12 to the first row of the default-VAT result.
    ''' That code then fetches the rate and coefficient into the hidden boxes TxtMoneda22 and
    ''' TxtMoneda23.
    ''' </summary>
    Private Sub IvaPredeterminado()

        Try
            Dim ds As New DataSet
            Dim dsIva As New DataSet

            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            ds = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", Principal.EmpCodigo)
            TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.CODIVA"))
            ' Val of an empty or non-numeric code gives 0, so the rate lookup then runs with code
            ' 0.
            dsIva = sentIva.DsRecorrerDescripcion2(CLng(Val(TextBox12.Text)), Principal.EmpCodigo)
            TxtMoneda22.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsIva, "Table.PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsIva, "Table.COHEFICIENTE"))
            ' Removing the bindings straight after adding them keeps the loaded values in Text
            ' while detaching the boxes from the data set. TextBox12 stays bound.
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
        Catch
        Finally
            ' Any exception above is swallowed, so an empty rate box is the only sign that no
            ' default VAT was found.
            If TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Binds the Tag of TextBox14 to the priority code of the first row of the price-priority
    ''' order. Errors are shown in a message box before the missing-order check runs.
    ''' </summary>
    Private Sub OrdenPrioridad()
        Try
            Dim ds As New DataSet

            TextBox14.DataBindings.Clear()
            ds = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", Principal.EmpCodigo)
            TextBox14.DataBindings.Add(New System.Windows.Forms.Binding("tag", ds, "Table.CODPRIORIDAD"))

        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ' limpiar set the Tag to 0 beforehand, so 0 here means no row was bound.
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Builds a new, empty detDevolucion table for the return lines, replacing any earlier one.
    ''' Amounts, rates and costs are stored as String, so totals must convert them. Lin, CodProducto
    ''' and CodMoneda are Int64, and Eliminado is Int16.
    ''' </summary>
    Private Sub MakeTable()

        detDevolucion = New DataTable("detDevolucion") 'Para crear una nueva tabla, llamada detDevolucion
        Dim LinDevolucion As New DataColumn("Lin", GetType(Int64)) 'Para crear una nueva columna en la tabla detDevolucion.

        Dim CodDevolucion As New DataColumn("Codigo", GetType(String)) 'Crear otra columna de tipo de dato alfanumerico
        Dim CodProducto As New DataColumn("CodProducto", GetType(Int64))
        Dim DesDevolucion As New DataColumn("Descripcion", GetType(String)) 'Crear otra columna de tipo de dato alfanumerico
        Dim CantDevolucion As New DataColumn("Cantidad", GetType(String)) 'Crear otra columna de tipo de dato alfanumerico
        Dim PrecioDevolucion As New DataColumn("Exenta", GetType(String))
        Dim GravadaDevolucion As New DataColumn("Gravada", GetType(String))
        Dim IVADevolucion As New DataColumn("Iva", GetType(String))
        Dim PorIvaDevolucion As New DataColumn("PorIva", GetType(String))
        Dim PorDescDevolucion As New DataColumn("PorDesc", GetType(String))
        Dim DescuentoDevolucion As New DataColumn("Descuento", GetType(String))
        Dim EliminadoDevolucion As New DataColumn("Eliminado", GetType(Int16))
        Dim UltimoCostoDevolucion As New DataColumn("UltimoCosto", GetType(String))
        Dim CodMonedaDevolucion As New DataColumn("CodMoneda", GetType(Int64))
        Dim Precioventabruto As New DataColumn("Precioventabruto", GetType(String))
        Dim Precioventaneto As New DataColumn("Precioventaneto", GetType(String))
        Dim Precioventalista As New DataColumn("Precioventalista", GetType(String))
        Dim costopromedio As New DataColumn("Costopromedio", GetType(String))
        Dim porcencomi As New DataColumn("Porcencomi", GetType(String))


        ' The order of these Add calls, not the order of the declarations, sets the column
        ' indexes. Lin is 0, Codigo is 1, Exenta is 7, Gravada is 8, Eliminado is 9 and
        ' CodProducto is 10, so code that reads columns by position depends on this sequence.
        detDevolucion.Columns.Add(LinDevolucion)
        detDevolucion.Columns.Add(CodDevolucion)
        detDevolucion.Columns.Add(DesDevolucion)
        detDevolucion.Columns.Add(CantDevolucion)
        detDevolucion.Columns.Add(Precioventabruto)
        detDevolucion.Columns.Add(Precioventaneto)
        detDevolucion.Columns.Add(Precioventalista)
        detDevolucion.Columns.Add(PrecioDevolucion)
        detDevolucion.Columns.Add(GravadaDevolucion)
        detDevolucion.Columns.Add(EliminadoDevolucion)
        detDevolucion.Columns.Add(CodProducto)
        detDevolucion.Columns.Add(IVADevolucion)
        detDevolucion.Columns.Add(PorIvaDevolucion)
        detDevolucion.Columns.Add(PorDescDevolucion)
        detDevolucion.Columns.Add(costopromedio)
        detDevolucion.Columns.Add(UltimoCostoDevolucion)
        detDevolucion.Columns.Add(DescuentoDevolucion)
        detDevolucion.Columns.Add(CodMonedaDevolucion)
        detDevolucion.Columns.Add(porcencomi)

    End Sub


End Class
End Namespace
