' Option Compare Text makes every "=" string comparison in this file case-insensitive, including
' the control type-name checks below. The code styles the quote form, resets its fields and data
' bindings, and builds the in-memory table that holds the quote's line items. On load it styles
' the controls first, then sets captions, clears the header and line-entry fields, and chooses the
' price list from the form's Tag. It then creates the detail table and starts a new record.
' HabilitarBotones and DeshabilitarBotones switch the form between browsing and editing, and two
' color pickers drive the gradient background.
Option Compare Text

Imports Funcion.Funcion
Imports System.Math
Imports System.Data.SqlClient
Imports System.Data
Imports System.Drawing.Drawing2D
Imports BD.Funciones

Namespace stock
Partial Public Class PresupuestoUnif2023
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Walks only the direct children of elControl, because Controls is not recursive. That is why
    ''' the Load handler calls it again for each group box whose contents need styling. Every child
    ''' gets Salir on KeyPress, so Escape closes the form from any of them. Font and color are
    ''' chosen by the runtime class name, so a subclass with a different name matches no branch.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim Fnc As New Funcion.Funcion

        ' Each configured size gets 0.25 points added. For example, TAMANO1 = 8 gives 8.25 pt for
        ' inputs and check boxes, TAM2 is used for labels and panels, and TAM3 for buttons.
        Dim TAM1 As Single = TAMANO1 + 0.25
        Dim TAM2 As Single = TAMANO2 + 0.25
        Dim TAM3 As Single = TAMANO3 + 0.25
        Dim TAM4 As Single = TAMANO4 + 0.25


        For Each oControl As Control In elControl.Controls
            AddHandler oControl.KeyPress, AddressOf Salir

            If oControl.GetType().Name = "TextBox" Or _
                        oControl.GetType().Name = "RadioButton" Or _
                        oControl.GetType().Name = "TxtConta" Or _
                        oControl.GetType().Name = "ComboBox" Or _
                        oControl.GetType().Name = "TxtMoneda" Or _
                        oControl.GetType().Name = "DataGrid" Or _
                        oControl.GetType().Name = "GroupBox" Then


                oControl.Font = New Font("Microsoft Sans Serif", TAM1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' Fnc splits the stored color value CONCOLOR1 into its red, green and blue parts
                ' to rebuild the Color.
                oControl.ForeColor = Color.FromArgb(Fnc.ColorRed(CONCOLOR1), Fnc.ColorGreen(CONCOLOR1), Fnc.ColorBlue(CONCOLOR1))
            End If

            If oControl.GetType().Name = "Label" Or _
                        oControl.GetType().Name = "Panel" Then

                oControl.Font = New Font("Microsoft Sans Serif", TAM2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                oControl.ForeColor = Color.FromArgb(Fnc.ColorRed(CONCOLOR2), Fnc.ColorGreen(CONCOLOR2), Fnc.ColorBlue(CONCOLOR2))
            End If

            If oControl.GetType().Name = "CheckBox" Or _
                            oControl.GetType().Name = "FlatCheckBox" Then

                oControl.Font = New Font("Microsoft Sans Serif", TAM1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                oControl.ForeColor = Color.FromArgb(Fnc.ColorRed(CONCOLOR4), Fnc.ColorGreen(CONCOLOR4), Fnc.ColorBlue(CONCOLOR4))
            End If

            If oControl.GetType().Name = "Button" Then
                oControl.Font = New Font("Microsoft Sans Serif", TAM3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                oControl.ForeColor = Color.FromArgb(Fnc.ColorRed(CONCOLOR3), Fnc.ColorGreen(CONCOLOR3), Fnc.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub


    ''' <summary>
    ''' Asc returns the character code of the pressed key, and code 27 is Escape. Any other key is
    ''' left for the control's own handling.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim keyascii As Int16 = CType(Asc(e.KeyChar), Int16)
        If keyascii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The string "0" serves as the "no message" value: it shows nothing. Any other text is loaded
    ''' into WinPopup1 with auto show and auto hide turned on.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)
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
    ''' Refresh repaints the form so OnPaintBackground uses the newly picked colors. The color names
    ''' are then copied into Color1 and Color2.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from the top-left picker's color to
    ''' the bottom-right picker's color, across the whole client area. If the client area is empty,
    ''' for example when the form is minimized, the brush constructor throws. The Catch then leaves
    ''' the background unpainted and blendBrush stays Nothing, which is why the Finally checks it
    ''' before Dispose.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim blendBrush As Brush

        Try
            blendBrush = _
                New LinearGradientBrush(Me.ClientRectangle, _
                    TopLeftColor.Color, _
                    BottomRightColor.Color, _
                    LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(blendBrush, Me.ClientRectangle)

        Catch ex As Exception
        Finally
            If Not blendBrush Is Nothing Then
                blendBrush.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Resets the header, totals and line-entry fields for a blank quote. A few fields get defaults
    ''' instead of blanks: TextBox11 gets "1", TextBox13 gets "0", and the TxtMoneda17 and
    ''' TxtMoneda19 to 23 fields get "0". It empties the rows of detPresupuestoVentas and
    ''' detCobranza but keeps their columns, and unbinds the grid.
    ''' </summary>
    Sub limpiar()
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.TextBox2.Tag = "0"
        Me.TextBox3.Text = ""
        Me.TextBox3.Tag = "0"
        Me.TextBox4.Text = ""
        Me.TextBox5.Text = ""
        Me.TextBox6.Text = ""
        Me.TextBox7.Text = ""
        Me.TextBox9.Text = ""
        Me.TextBox10.Text = ""
        Me.TextBox11.Text = "1"
        Me.TextBox12.Text = ""
        Me.TextBox13.Text = "0"
        Me.TextBox17.Text = ""
        Me.TextBox19.Text = ""
        ' Clearing the table styles and DataSource first leaves the grid showing nothing while the
        ' rows are removed.
        Me.dgDetalle.TableStyles.Clear()
        Me.dgDetalle.DataSource = Nothing
        detPresupuestoVentas.Rows.Clear()
        detCobranza.Rows.Clear()
        Me.TextBox8.Text = 0
        Me.TxtMoneda1.Text = ""
        Me.TxtMoneda2.Text = ""
        Me.TxtMoneda3.Text = ""
        Me.TxtMoneda4.Text = ""
        Me.TxtMoneda5.Text = ""
        Me.TxtMoneda6.Text = ""
        Me.TxtMoneda7.Text = ""
        Me.TxtMoneda8.Text = ""
        Me.TxtMoneda9.Text = ""
        Me.TxtMoneda10.Text = ""
        Me.TxtMoneda11.Text = ""
        Me.TxtMoneda12.Text = ""
        Me.TxtMoneda15.Text = ""

        Me.TxtMoneda17.Text = "0"
        Me.TxtMoneda17.TextoSQL(Me.TxtMoneda17.Text)
        Me.TxtMoneda18.Text = ""

        Me.TxtMoneda19.Text = "0"
        Me.TxtMoneda19.TextoSQL(Me.TxtMoneda19.Text)
        Me.TxtMoneda20.Text = "0"
        Me.TxtMoneda20.TextoSQL(Me.TxtMoneda20.Text)
        Me.TxtMoneda21.Text = "0"
        Me.TxtMoneda21.TextoSQL(Me.TxtMoneda21.Text)
        Me.TxtMoneda22.Text = "0"
        Me.TxtMoneda22.TextoSQL(Me.TxtMoneda22.Text)
        Me.TxtMoneda23.Text = "0"
        Me.TxtMoneda23.TextoSQL(Me.TxtMoneda23.Text)
        Me.TxtMoneda26.Text = ""

        Me.Label19.Text = ""
        Me.Label20.Text = ""
        Me.Label21.Text = ""
        Me.Label29.Text = ""
        Me.Label31.Text = ""
        Me.Label22.Visible = False

        Me.rbCotizacion1Venta.Checked = True
        Me.rbCotizacion2Venta.Checked = True
        Me.cmdGrabar.Text = ""

        Me.GroupBox2.Enabled = True
        Me.GroupBox7.Enabled = True
        ' CargarFormaPago is set to 3 together with RadioButton3, whose caption from Texto is
        ' "Incluido", rather than "Desglosado".
        CargarFormaPago = 3
        Me.RadioButton4.Checked = False
        Me.RadioButton3.Checked = True

        Me.cb_remision.Checked = False

        Me.TextBox6.ReadOnly = True
        Me.Label23.Text = ""
    End Sub
    ''' <summary>
    ''' Removes the bindings from every currency field. Adding a second binding for the same
    ''' property of a control throws, so this must run before the fields are bound to another record
    ''' source.
    ''' </summary>
    Sub LimpiarDatabindsMoneda()
        Me.TxtMoneda1.DataBindings.Clear()
        Me.TxtMoneda2.DataBindings.Clear()
        Me.TxtMoneda3.DataBindings.Clear()
        Me.TxtMoneda4.DataBindings.Clear()
        Me.TxtMoneda5.DataBindings.Clear()
        Me.TxtMoneda6.DataBindings.Clear()
        Me.TxtMoneda7.DataBindings.Clear()
        Me.TxtMoneda8.DataBindings.Clear()
        Me.TxtMoneda9.DataBindings.Clear()
        Me.TxtMoneda10.DataBindings.Clear()
        Me.TxtMoneda11.DataBindings.Clear()
        Me.TxtMoneda12.DataBindings.Clear()
        Me.TxtMoneda15.DataBindings.Clear()
        Me.TxtMoneda17.DataBindings.Clear()
        Me.TxtMoneda18.DataBindings.Clear()
        Me.TxtMoneda19.DataBindings.Clear()
        Me.TxtMoneda20.DataBindings.Clear()
        Me.TxtMoneda21.DataBindings.Clear()
        Me.TxtMoneda22.DataBindings.Clear()
        Me.TxtMoneda23.DataBindings.Clear()
        Me.TxtMoneda26.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Does the same for the plain text boxes, labels and the check box. TextBox14 to 16 are
    ''' unbound here even though limpiar never clears their text.
    ''' </summary>
    Sub LimpiarDatabinds()
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
        Me.TextBox4.DataBindings.Clear()
        Me.TextBox5.DataBindings.Clear()
        Me.TextBox6.DataBindings.Clear()
        Me.TextBox7.DataBindings.Clear()
        Me.TextBox8.DataBindings.Clear()
        Me.TextBox9.DataBindings.Clear()
        Me.TextBox10.DataBindings.Clear()
        Me.TextBox11.DataBindings.Clear()
        Me.TextBox12.DataBindings.Clear()
        Me.TextBox13.DataBindings.Clear()
        Me.TextBox14.DataBindings.Clear()
        Me.TextBox15.DataBindings.Clear()
        Me.TextBox16.DataBindings.Clear()
        Me.TextBox17.DataBindings.Clear()
        Me.Label19.DataBindings.Clear()
        Me.Label20.DataBindings.Clear()
        Me.Label21.DataBindings.Clear()
        Me.Label29.DataBindings.Clear()
        Me.Label31.DataBindings.Clear()

        Me.TextBox19.DataBindings.Clear()
        Me.Label23.DataBindings.Clear()
        Me.cb_remision.DataBindings.Clear()

    End Sub
    ''' <summary>
    ''' Prepares for a new line item. For each image-button pair, the "1" control goes to the top of
    ''' the z-order and the "2" control goes behind it. The line-entry fields are cleared and
    ''' EstadoDetalle is set back to 0.
    ''' </summary>
    Private Sub limpiarDetalle()

        Me.Nuevo1.BringToFront()
        Me.Nuevo2.SendToBack()

        Me.Copiar1.BringToFront()
        Me.Copiar2.SendToBack()

        Me.Zoom1.BringToFront()
        Me.Zoom2.SendToBack()

        Me.Volcar1.BringToFront()
        Me.Volcar2.SendToBack()

        Me.TextBox9.Text = ""
        Me.TextBox9.Tag = 0
        Me.TextBox10.Text = ""
        Me.TxtMoneda3.Text = ""
        Me.TxtMoneda4.Text = ""
        Me.TxtMoneda5.Text = ""
        Me.TxtMoneda6.Text = ""
        EstadoDetalle = 0

    End Sub
    ''' <summary>
    ''' Sets the captions, and gives every quantity-type currency field the same number of decimals,
    ''' CANDECIMALESCANTIDAD. It hides helper fields that hold values but are not meant for input.
    ''' Load runs this after AsignarEventos, so the bold 14-point red style on Label22 and Label23
    ''' overrides the generic label font.
    ''' </summary>
    Private Sub Texto()
        Me.Label1.Text = "Cliente"
        Me.Label2.Text = "Tipo de Comprobante"
        Me.Label3.Text = "Número"
        Me.Label4.Text = "Fecha"
        Me.Label5.Text = "Moneda"
        Me.Label6.Text = "Cotizacion 1"
        Me.Label7.Text = "Cotizacion 2"
        Me.Label8.Text = "Código"
        Me.Label9.Text = "Descripción"
        Me.Label10.Text = "Cantidad"
        Me.Label11.Text = "Precio"
        Me.Label12.Text = "Exenta"
        Me.Label13.Text = "Gravada"
        Me.Label14.Text = "SubTotal"
        Me.Label15.Text = "Total"
        Me.Label16.Text = "Descuento"
        Me.Label17.Text = "Iva"
        Me.Label18.Text = "Total Factura"
        Me.Label28.Text = "Vendedor"
        Me.Label30.Text = "% Descuento"

        Label32.Text = "Sucursal"

        Me.RadioButton1.Text = "Contado"
        Me.RadioButton2.Text = "Crédito"
        Me.RadioButton3.Text = "Incluido"
        Me.RadioButton4.Text = "Desglosado"

        Me.TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD

        Me.TxtMoneda19.TxtMonedaDecimales = CANDECIMALESCANTIDAD

        Me.TxtMoneda20.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        Me.TxtMoneda21.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        Me.TxtMoneda22.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        Me.TxtMoneda23.TxtMonedaDecimales = CANDECIMALESCANTIDAD

        Me.TxtMoneda17.TxtMonedaDecimales = CANDECIMALESCANTIDAD

        Me.TxtMoneda26.TxtMonedaDecimales = CANDECIMALESCANTIDAD


        Me.TextBox1.Visible = False

        Me.TextBox8.Visible = False
        Me.TextBox11.Visible = False
        Me.TextBox12.Visible = False
        Me.TextBox13.Visible = False
        Me.TextBox14.Visible = False
        Me.TextBox15.Visible = False
        Me.TextBox16.Visible = False
        Me.TextBox19.Visible = False

        Me.TxtMoneda15.Visible = False
        Me.TxtMoneda18.Visible = False
        Me.TxtMoneda19.Visible = False
        Me.TxtMoneda20.Visible = False
        Me.TxtMoneda21.Visible = False
        Me.TxtMoneda22.Visible = False
        Me.TxtMoneda23.Visible = False
        Me.TxtMoneda24.Visible = False
        Me.TxtMonedaTemp.Visible = False
        Me.TxtMonedaTemp2.Visible = False
        Me.TxtMonedaTemp3.Visible = False

        Me.Label22.Font = New Font("Microsoft Sans Serif", 14, FontStyle.Bold)
        Me.Label22.ForeColor = Color.Red

        Me.Label23.Font = New Font("Microsoft Sans Serif", 14, FontStyle.Bold)
        Me.Label23.ForeColor = Color.Red

    End Sub
    ''' <summary>
    ''' Builds the date as day/month/four-digit year from the current clock. The "/" is concatenated
    ''' literally, so the separator does not depend on regional settings.
    ''' </summary>
    Private Function funFecha() As String
        Dim DesFecha As String
        DesFecha = Format(Now, "dd")
        DesFecha = DesFecha & "/" & Format(Now, "MM")
        DesFecha = DesFecha & "/" & Format(Now, "yyyy")
        Return DesFecha
    End Function

    ''' <summary>
    ''' Browse mode: New, Modify, Delete, Search and the record navigation buttons are on, while
    ''' Save and Cancel are off. All the line-editing image buttons are hidden. DeshabilitarBotones
    ''' below sets each of these to the opposite state.
    ''' </summary>
    Public Sub HabilitarBotones()
        Me.cmdNuevo.Enabled = True
        Me.cmdModificar.Enabled = True
        Me.cmdGrabar.Enabled = False
        Me.cmdCancelar.Enabled = False
        Me.cmdEliminar.Enabled = True
        Me.cmdBuscar.Enabled = True
        Me.cmdPrimero.Enabled = True
        Me.cmdAnterior.Enabled = True
        Me.cmdSiguiente.Enabled = True
        Me.cmdUltimo.Enabled = True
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
    Public Sub DeshabilitarBotones()
        Me.cmdNuevo.Enabled = False
        Me.cmdModificar.Enabled = False
        Me.cmdGrabar.Enabled = True
        Me.cmdCancelar.Enabled = True
        Me.cmdEliminar.Enabled = False
        Me.cmdBuscar.Enabled = False
        Me.cmdPrimero.Enabled = False
        Me.cmdAnterior.Enabled = False
        Me.cmdSiguiente.Enabled = False
        Me.cmdUltimo.Enabled = False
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
    ''' The order matters. Styling comes before Texto so Texto's label fonts take effect. Fields are
    ''' cleared before the price mode is chosen. MakeTable runs before Nuevo so that a fresh detail
    ''' table exists when the new record starts.
    ''' </summary>
    Private Sub PresupuestoVenta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AsignarEventos(Me)
        AsignarEventos(Me.GroupBox1)
        AsignarEventos(Me.GroupBox3)
        AsignarEventos(Me.GroupBox7)
        Me.HabilitarBotones()
        Me.Texto()
        Me.limpiar()
        Me.limpiarDetalle()

        MoverLinea(Me, False)

        CargarDatos = True

        Configuraciones()
        OrdenPrioridad()

        ' A Tag of 1 selects wholesale, setting tipoPrecio and tipocliente to 1; any other Tag
        ' value selects retail, setting both to 2. With Tipoventaneta = 1 as well, the title
        ' becomes "Presupuesto Precio Mayorista - Neto".
        If Me.Tag = 1 Then
            tipoPrecio = 1
            tipocliente = 1
            Text = "Presupuesto Precio Mayorista"
        Else
            tipoPrecio = 2
            tipocliente = 2
            Text = "Presupuesto Precio Detalle"
        End If

        If Tipoventaneta = 1 Then
            Text = Text + " - Neto"
        End If

        Me.MakeTable()

        Me.cmdNuevo.Focus()
        Nuevo()
        ' TextBox2 is locked only after Nuevo has run, so it stays read-only for the new record.
        TextBox2.ReadOnly = True
    End Sub

    ''' <summary>
    ''' Replaces detPresupuestoVentas with a new, empty table each time it runs. Anything still
    ''' bound to the old instance will not see the new table until it is rebound. The amount and
    ''' price columns are typed as String, so sorting or Compute on them works on text. Only Lin,
    ''' CodProducto and CodMoneda are Long, and Eliminado is Int16.
    ''' </summary>
    Private Sub MakeTable()
        detPresupuestoVentas = New DataTable("detPresupuestoVentas")

        Dim lin As New DataColumn("Lin", GetType(Long))
        Dim Codigo As New DataColumn("Codigo", GetType(String))
        Dim CodProducto As New DataColumn("CodProducto", GetType(Long))
        Dim Descripcion As New DataColumn("Descripcion", GetType(String))
        Dim Cantidad As New DataColumn("Cantidad", GetType(String))
        Dim Exenta As New DataColumn("Exenta", GetType(String))
        Dim Gravada As New DataColumn("Gravada", GetType(String))
        ' The column names differ from some variable names: this column is "GravadaBruta", costo
        ' is "UltimoCosto" and porcComi is "Porcencomi". Lookups by name must use the column
        ' names.
        Dim GravadaBruto As New DataColumn("GravadaBruta", GetType(String))
        Dim Iva As New DataColumn("Iva", GetType(String))
        Dim PorIva As New DataColumn("PorIva", GetType(String))
        Dim PorDesc As New DataColumn("PorDesc", GetType(String))
        Dim Descuento As New DataColumn("Descuento", GetType(String))


        Dim eliminado As New DataColumn("Eliminado", GetType(Int16))
        Dim costo As New DataColumn("UltimoCosto", GetType(String))
        Dim moneda As New DataColumn("CodMoneda", GetType(Long))
        Dim Precioventabruto As New DataColumn("Precioventabruto", GetType(String))
        Dim Precioventaneto As New DataColumn("Precioventaneto", GetType(String))
        Dim Precioventanetoiva As New DataColumn("Precioventanetoiva", GetType(String))

        Dim Precioventalista As New DataColumn("Precioventalista", GetType(String))
        Dim costopromedio As New DataColumn("Costopromedio", GetType(String))

        Dim porcComi As New DataColumn("Porcencomi", GetType(String))


        ' The order of the Add calls, not the order of the declarations, fixes the column
        ' ordinals. Lin is 0, Codigo 1, Descripcion 2 and Cantidad 3, the price columns are 4 to
        ' 7, and Porcencomi is last at 20. Code that reads columns by index depends on this order.
        detPresupuestoVentas.Columns.Add(lin)
        detPresupuestoVentas.Columns.Add(Codigo)
        detPresupuestoVentas.Columns.Add(Descripcion)
        detPresupuestoVentas.Columns.Add(Cantidad)

        detPresupuestoVentas.Columns.Add(Precioventabruto)
        detPresupuestoVentas.Columns.Add(Precioventaneto)
        detPresupuestoVentas.Columns.Add(Precioventanetoiva)
        detPresupuestoVentas.Columns.Add(Precioventalista)

        detPresupuestoVentas.Columns.Add(Exenta)
        detPresupuestoVentas.Columns.Add(Gravada)
        detPresupuestoVentas.Columns.Add(GravadaBruto)
        detPresupuestoVentas.Columns.Add(eliminado)

        detPresupuestoVentas.Columns.Add(CodProducto)
        detPresupuestoVentas.Columns.Add(Iva)
        detPresupuestoVentas.Columns.Add(PorIva)
        detPresupuestoVentas.Columns.Add(PorDesc)

        detPresupuestoVentas.Columns.Add(costopromedio)
        detPresupuestoVentas.Columns.Add(costo)
        detPresupuestoVentas.Columns.Add(Descuento)
        detPresupuestoVentas.Columns.Add(moneda)
        detPresupuestoVentas.Columns.Add(porcComi)

    End Sub

End Class
End Namespace
