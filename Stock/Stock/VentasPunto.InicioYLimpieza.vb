' Sets up, themes and resets a point-of-sale sales form, and switches its buttons between a
' browsing state and an editing state. On Load it hooks Escape-to-close and applies the shared
' fonts and colours to child controls. It then looks up the cash register, writes captions, builds
' the payment tables, clears every entry field, runs the configuration routines and finally calls
' Nuevo. limpiar, limpiarDetalle and the two LimpiarDatabinds routines reset the field values,
' grids, tables and totals that other routines of the form fill. The background is painted as a
' diagonal gradient between two colour pickers, whose colour names are kept in Color1 and Color2.
Option Strict Off
Option Explicit On

Imports MetroFramework
Imports Funcion
Imports LaMarvin.Windows.Forms.ColorPicker


Namespace stock
Partial Public Class VentasPunto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks only the direct children of elControl, not nested ones, which is why Load calls it
    ''' separately for the form, GroupBox1, GroupBox3 and Panel1. Calling it twice on the same
    ''' container attaches Salir twice to each child.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)

        Dim sentFuncion As Funcion.Funcion = New Funcion.Funcion()
        ' Each size is the shared setting plus a quarter point, so a TAMANO1 of 8 gives 8.25-point
        ' text.
        Dim Tamano1 As Single = Principal.TAMANO1 + 0.25 'TEXTBOX COMBOBOX
        Dim Tamano2 As Single = Principal.TAMANO2 + 0.25 'LABEL - PANEL
        Dim Tamano3 As Single = Principal.TAMANO3 + 0.25 'BUTTON
        Dim Tamano4 As Single = Principal.TAMANO4 + 0.25 'CHECKBOX

        Dim ctr As Control

        For Each ctr In elControl.Controls
            ' The handler is attached before the name filter, so the excluded controls still close
            ' the form on Escape.
            AddHandler ctr.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Salir)


            ' Controls with these four names keep their designer font and colour.
            If ctr.Name <> "Label36" And ctr.Name <> "Label37" And ctr.Name <> "Label3" And ctr.Name <> "TextBox4" Then


                ' Matching uses the exact runtime type name, so a derived control whose class has
                ' another name falls through every branch unstyled. Group boxes and data grids get
                ' the text-box size and colour here.
                If ctr.GetType().Name = "TextBox" Or ctr.GetType().Name = "RadioButton" Or ctr.GetType().Name = "TxtConta" Or ctr.GetType().Name = "ComboBox" Or ctr.GetType().Name = "TxtMoneda" Or ctr.GetType().Name = "DataGrid" Or ctr.GetType().Name = "GroupBox" Then
                    ctr.Font = New System.Drawing.Font("Microsoft Sans Serif", Tamano1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                    ' The colour is rebuilt from the red, green and blue parts that Funcion
                    ' extracts from the stored setting CONCOLOR1.
                    ctr.ForeColor = Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR1), sentFuncion.ColorGreen(Principal.CONCOLOR1), sentFuncion.ColorBlue(Principal.CONCOLOR1))
                End If

                If ctr.GetType().Name = "Label" Or ctr.GetType().Name = "Panel" Then
                    ctr.Font = New System.Drawing.Font("Microsoft Sans Serif", Tamano2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                    ctr.ForeColor = Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR2), sentFuncion.ColorGreen(Principal.CONCOLOR2), sentFuncion.ColorBlue(Principal.CONCOLOR2))
                End If

                ' Check boxes share the text-box size Tamano1 but take their colour from
                ' CONCOLOR4.
                If ctr.GetType().Name = "CheckBox" Or ctr.GetType().Name = "FlatCheckBox" Then
                    ctr.Font = New System.Drawing.Font("Microsoft Sans Serif", Tamano1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                    ctr.ForeColor = Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR4), sentFuncion.ColorGreen(Principal.CONCOLOR4), sentFuncion.ColorBlue(Principal.CONCOLOR4))
                End If

                If ctr.GetType().Name = "Button" Then
                    ctr.Font = New System.Drawing.Font("Microsoft Sans Serif", Tamano3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                    ctr.ForeColor = Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR3), sentFuncion.ColorGreen(Principal.CONCOLOR3), sentFuncion.ColorBlue(Principal.CONCOLOR3))
                End If

            End If

        Next

    End Sub

    ''' <summary>
    ''' Asc gives the character code of the key pressed; 27 is Escape, so Escape in any control
    ''' hooked by AsignarEventos closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 27 Then
            Me.Close()
        End If

    End Sub
    Sub Mensaje(ByVal mensaje_desplegar As String)

        ' The string "0" means no message, so a caller can pass it to suppress the popup.
        If mensaje_desplegar = "0" Then Exit Sub

        ' Setting these properties is what shows the popup: auto-show and auto-hide are on, with a
        ' ghost speed of 25.
        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_desplegar

        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupGosth = True

    End Sub

    ''' <summary>
    ''' Refresh forces a repaint, so OnPaintBackground redraws the gradient with the new picker
    ''' colours. The names are then stored; Color.Name is a known colour name or a hex ARGB string
    ''' for unnamed colours.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object,
          ByVal e As EventArgs)
        'refresh the form
        Refresh()


        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub
    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from the top-left picker colour to the
    ''' bottom-right one. The base method is not called, so this fill replaces the default
    ''' background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)

        Dim br As Drawing.Brush = Nothing
        Try
            ' LinearGradientBrush throws for an empty rectangle, such as a minimized form. The
            ' empty Catch then skips painting for that pass, and Finally disposes the brush
            ' whether or not drawing succeeded.
            br = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            If br IsNot Nothing Then br.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Resets the whole entry screen to a blank sale. It clears text, grids, detail and payment
    ''' tables and form-level totals, and restores default selections and panel visibility.
    ''' </summary>
    Sub limpiar()

        ' These radio buttons are unchecked here, but RadioButton1 is checked again further down,
        ' so the screen ends with it selected.
        RadioButton1.Checked = False
        RadioButton6.Checked = False
        RadioButton7.Checked = False
        TextBox17.Focus()
        TextBox1.Text = "" 'num

        txtCliente.Text = "" : TextBox3.Text = ""
        TextBox19.Text = "" : TextBox4.Text = "" : Label65.Text = "" : Label64.Text = "" : TextBox5.Text = "" : TextBox6.Text = "" : TextBox7.Text = ""

        TextBox9.Text = "" : TextBox10.Text = ""


        ' Unlike most fields, these two are reset to "1" and "0" rather than left empty.
        TextBox11.Text = "1" : TextBox12.Text = ""
        TextBox13.Text = "0"

        TextBox17.Text = "" : TextBox18.Text = ""

        ' TextBox23 returns to the default code "EFE" instead of empty.
        TextBox23.Text = "EFE" : TextBox24.Text = "" : TextBox30.Text = ""
        TextBox27.Text = "" : TextBox29.Text = "" : TextBox26.Text = "" : TextBox28.Text = ""
        TextBox32.Text = "" : TextBox31.Text = "" : TextBox33.Text = "" : TextBox20.Text = "" : txtKmRecorridos.Text = ""

        ' Each Tag is reset to 0 together with the text and the label next to it.
        TextBox21.Text = "" : TextBox21.Tag = 0 : Label70.Text = ""
        TextBox34.Text = "" : TextBox34.Tag = 0 : Label72.Text = ""
        TextBox35.Text = "" : TextBox36.Text = ""

        ' The grids are unbound and lose their table styles. The tables below are emptied in place
        ' rather than replaced, so other references to them stay valid.
        dgDetalle.TableStyles.Clear() : dgDetalle.DataSource = Nothing : DgCuotas.TableStyles.Clear() : DgCuotas.DataSource = Nothing

        ' Rows.Clear needs these tables to exist already. Load runs Texto, which builds the
        ' payment tables, before limpiar.
        detVentasPunto.Rows.Clear()
        detCobranza.Rows.Clear()

        detRemision.Rows.Clear()


        dtFormaCobro.Rows.Clear() : dtCheque.Rows.Clear() : dtTarjeta.Rows.Clear() : dtNotaCredito.Rows.Clear()
        ' With Option Strict Off the integer 0 is converted implicitly to the text "0".
        TextBox8.Text = 0
        Estado = 0


        ' Most currency fields become empty, but several are reset to "0", which keeps them
        ' readable as numbers.
        TxtMoneda1.Text = "" : TxtMoneda2.Text = "" : TxtMoneda3.Text = "" : TxtMoneda4.Text = "" : TxtMoneda5.Text = ""
        TxtMoneda6.Text = "" : TxtMoneda7.Text = "" : TxtMoneda8.Text = "" : TxtMoneda9.Text = "" : TxtMoneda10.Text = ""
        TxtMoneda11.Text = "" : TxtMoneda12.Text = "" : TxtMoneda13.Text = "" : TxtMoneda14.Text = "" : TxtMoneda15.Text = ""
        TxtMoneda16.Text = "" : TxtMoneda17.Text = "" : TxtMoneda18.Text = "" : TxtMoneda19.Text = "0" : TxtMoneda20.Text = "0"
        TxtMoneda21.Text = "0" : TxtMoneda22.Text = "0" : TxtMoneda23.Text = "0" : TxtMoneda25.Text = "0" : TxtMoneda26.Text = ""
        TxtMoneda27.Text = "0"
        TextBox24.Text = "" : TxtMoneda30.Text = "" : TxtMoneda29.Text = ""
        TxtMoneda28.Text = "" : TxtMoneda31.Text = "0" : TxtMoneda32.Text = "" : TxtMoneda33.Text = ""


        ' Setting a NumericUpDown value outside its Minimum and Maximum throws, so both ranges
        ' must include these values.
        NumericUpDown1.Value = 0
        NumericUpDown2.Value = 1
        ' cuentacuota is reset together with the numeric counters above.
        cuentacuota = 0

        TextBox22.Text = "" : TextBox25.Text = ""


        Label19.Text = "" : Label20.Text = "" : Label21.Text = ""
        Label29.Text = "" : Label31.Text = "" : Label37.Text = "0"
        Label48.Text = "" : Label45.Text = "" : Label55.Text = "" : Label51.Text = "" : Label56.Text = ""
        Label75.Text = "" : Label76.Text = ""
        ' Both can stay checked only if they sit in different containers, because checking a
        ' RadioButton unchecks the others in the same container.
        rbCotizacion1Venta.Checked = True
        rbCotizacion2Venta.Checked = True

        ' cmdGrabar's caption is emptied here.
        RadioButton1.Checked = True : RadioButton5.Checked = False : RadioButton6.Checked = False : cmdGrabar.Text = ""
        GroupBox2.Enabled = True : GroupBox7.Enabled = True : TextBox6.Enabled = True
        GroupBox4.Enabled = True
        Panel1.Visible = False : Panel3.Visible = False : cmdCobro.Enabled = True

        ' Exchange rates, invoice and payment amounts are cleared, and the form-level running
        ' totals and change are zeroed so the next sale starts from nothing.
        cotizacion.Text = "0" : cotizacion1.Text = "0" : cotizacion2.Text = "0"
        importeFactura.Text = "0" : importeFormaCobro.Text = "0"
        importeAuxiliar = 0 : importeIngresado = 0 : importeTotal = 0 : vuelto = 0

        ' The payment panel is hidden and sent behind the other controls, and CargarFormaPago
        ' returns to 3.
        Panel4.SendToBack() : Panel4.Visible = False : CargarFormaPago = 3
        lblDatoComprobanteDE.Visible = False
    End Sub
    ''' <summary>
    ''' Removes bindings from the currency fields before they are rebound. Adding a second binding
    ''' for the same property throws ArgumentException. TxtMoneda24, 28 to 30 and 32 are not
    ''' included.
    ''' </summary>
    Sub LimpiarDatabindsMoneda()
        TxtMoneda1.DataBindings.Clear() : TxtMoneda2.DataBindings.Clear() : TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear() : TxtMoneda5.DataBindings.Clear() : TxtMoneda6.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear() : TxtMoneda8.DataBindings.Clear() : TxtMoneda9.DataBindings.Clear()
        TxtMoneda10.DataBindings.Clear() : TxtMoneda11.DataBindings.Clear() : TxtMoneda12.DataBindings.Clear()
        TxtMoneda13.DataBindings.Clear() : TxtMoneda14.DataBindings.Clear() : TxtMoneda15.DataBindings.Clear()
        TxtMoneda16.DataBindings.Clear() : TxtMoneda17.DataBindings.Clear() : TxtMoneda18.DataBindings.Clear()
        TxtMoneda19.DataBindings.Clear() : TxtMoneda20.DataBindings.Clear() : TxtMoneda21.DataBindings.Clear()
        TxtMoneda22.DataBindings.Clear() : TxtMoneda23.DataBindings.Clear() : TxtMoneda25.DataBindings.Clear()
        TxtMoneda26.DataBindings.Clear() : TxtMoneda27.DataBindings.Clear() : TxtMoneda31.DataBindings.Clear()
        TxtMoneda33.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Does the same for the text boxes and labels that get bound to record data, so they can be
    ''' rebound to another source.
    ''' </summary>
    Sub LimpiarDatabinds()
        Label64.DataBindings.Clear() : Label65.DataBindings.Clear() : Label66.DataBindings.Clear()
        TextBox19.DataBindings.Clear()
        TextBox1.DataBindings.Clear() : txtCliente.DataBindings.Clear() : TextBox3.DataBindings.Clear() : TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear() : TextBox6.DataBindings.Clear() : TextBox7.DataBindings.Clear() : TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear() : TextBox10.DataBindings.Clear() : TextBox11.DataBindings.Clear() : TextBox12.DataBindings.Clear()
        TextBox13.DataBindings.Clear() : TextBox14.DataBindings.Clear() : TextBox15.DataBindings.Clear() : TextBox16.DataBindings.Clear()
        TextBox17.DataBindings.Clear() : TextBox18.DataBindings.Clear() : TextBox21.DataBindings.Clear()
        TextBox34.DataBindings.Clear() : TextBox35.DataBindings.Clear() : TextBox36.DataBindings.Clear()
        Label70.DataBindings.Clear() : Label72.DataBindings.Clear()
        Label19.DataBindings.Clear() : Label20.DataBindings.Clear() : Label21.DataBindings.Clear()
        Label29.DataBindings.Clear() : Label31.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Resets only the line-entry area, leaving the header and totals untouched. Each paired button
    ''' is swapped so that its "1" control is in front.
    ''' </summary>
    Private Sub limpiarDetalle()

        Nuevo1.BringToFront() : Nuevo2.SendToBack() : Copiar1.BringToFront() : Copiar2.SendToBack()
        Zoom1.BringToFront() : Zoom2.SendToBack() : Volcar1.BringToFront() : Volcar2.SendToBack()

        TextBox9.Text = "" : TextBox9.Tag = 0 : TextBox10.Text = ""
        TxtMoneda3.Text = "" : TxtMoneda4.Text = "" : TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        ' TxtMoneda29 and TxtMoneda32 are set to 0 and made editable again.
        TxtMoneda29.Text = 0
        TxtMoneda29.ReadOnly = False : TxtMoneda32.Text = 0 : TxtMoneda32.ReadOnly = False
    End Sub

    ''' <summary>
    ''' Writes captions, sets the decimal places, hides fields kept only for internal values and
    ''' builds the payment tables. It must run before limpiar, which clears those tables.
    ''' </summary>
    Private Sub Texto()

        RadioButton5.Visible = False : RadioButton5.Enabled = False

        Label1.Text = "Cliente"
        Label2.Text = "Tipo de Comprobante"
        Label3.Text = "Numero"
        ' These labels copy the captions just set on Label2 and Label3, so both pairs read the
        ' same.
        Label63.Text = Label2.Text
        Label66.Text = Label3.Text
        TextBox19.ReadOnly = True

        Label4.Text = "Fecha"
        Label5.Text = "Moneda"
        Label6.Text = "Cotizacion 1"
        Label7.Text = "Cotizacion 2"

        Label8.Text = "Código"
        Label9.Text = "Descripción"
        Label10.Text = "Cantidad"
        Label11.Text = "Precio"
        Label12.Text = "Exenta"
        Label13.Text = "Gravada"
        Label14.Text = "SubTotal"
        Label15.Text = "Total"
        Label16.Text = "Descuento"
        Label17.Text = "Iva"
        Label18.Text = "Total Factura"

        Label24.Text = "Cuota"
        Label25.Text = "Importe"
        Label26.Text = "Vencimiento"
        Label27.Text = "Total"

        Label28.Text = "Vendedor"
        Label30.Text = "% Descuento"
        Label32.Text = "Sucursal"
        Label34.Text = "Dirección de envío"
        Label35.Text = "Importe Cobrado"
        Label36.Text = "Vuelto"

        Label38.Text = "Caja"
        Label39.Text = "Cajero"


        Label47.Text = "Tipo"
        Label46.Text = "Moneda"
        Label44.Text = "Cotizacion1"
        Label43.Text = "Cotizacion2"
        Label42.Text = "Importe"
        Label54.Text = "Banco"
        Label53.Text = "Número"
        Label52.Text = "Estado"
        Label50.Text = "Librador"
        Label49.Text = "Vencimiento"
        Label58.Text = "Tipo"
        Label57.Text = "Número"
        Label59.Text = "Número"

        RadioButton1.Text = "Contado"
        RadioButton2.Text = "Crédito"

        RadioButton3.Text = "Incluido"
        RadioButton4.Text = "Desglosado"

        ' Quantity-style currency fields use the shared decimal count. TxtMoneda16 is forced to
        ' whole numbers below.
        TxtMoneda3.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda19.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda20.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda21.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda22.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda23.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda17.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda26.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda29.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda32.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD

        TxtMoneda16.TxtMonedaDecimales = 0

        ' Hidden fields still hold values that other code reads and writes; only their display is
        ' suppressed.
        TextBox1.Visible = False : TextBox8.Visible = False : TextBox11.Visible = False : TextBox12.Visible = False
        TextBox13.Visible = False
        TextBox14.Visible = False : TextBox15.Visible = False : TextBox16.Visible = False
        TxtMoneda15.Visible = False : TxtMoneda18.Visible = False : TxtMoneda19.Visible = False : TxtMoneda20.Visible = False
        TxtMoneda21.Visible = False : TxtMoneda22.Visible = False : TxtMoneda23.Visible = False : TxtMoneda24.Visible = False
        TxtMoneda27.Visible = False : TxtMonedaTemp.Visible = False : TxtMonedaTemp2.Visible = False : TxtMonedaTemp3.Visible = False

        TxtMoneda33.Visible = False
        GroupBox8.Text = "Impresion"
        RadioButton5.Text = "Boleta"
        RadioButton6.Text = "Factura"
        RadioButton7.Text = "Ticket"

        ' These create the tables that limpiar later empties with Rows.Clear.
        MakeTableFormaCobro()
        MakeTableCheque()
        MakeTableTarjeta()

        MakeTableNotaCredito()

    End Sub

    ''' <summary>
    ''' Builds the current date as two-digit day, two-digit month and four-digit year. The slashes
    ''' are concatenated literally, so the separator does not depend on the culture.
    ''' </summary>
    Private Function funFecha() As String
        funFecha = Format(Now, "dd")
        funFecha = funFecha & "/" & Format(Now, "MM")
        funFecha = funFecha & "/" & Format(Now, "yyyy")
    End Function

    ''' <summary>
    ''' Browsing state: record navigation, new, edit, delete and output buttons are on, save and
    ''' cancel are off, and the detail-line buttons are hidden. DeshabilitarBotones is its mirror,
    ''' and cmdCobro stays enabled in both.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdNuevo.Enabled = True : cmdModificar.Enabled = True : cmdAnular.Enabled = True : cmdGrabar.Enabled = False : cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True : cmdBuscar.Enabled = True : cmdPrimero.Enabled = True : cmdAnterior.Enabled = True : cmdSiguiente.Enabled = True : cmdUltimo.Enabled = True : cmdCobro.Enabled = True
        cmdAceptaFormaCobro.Enabled = False : cmdEliminaFormaCobro.Enabled = False

        Nuevo1.Visible = False : Nuevo2.Visible = False : Volcar1.Visible = False : Volcar2.Visible = False
        Zoom1.Visible = False : Zoom2.Visible = False : Copiar1.Visible = False : Copiar2.Visible = False
        Borrar1.Visible = False : Borrar2.Visible = False

        cmdEnviarMail.Enabled = True
        cmdImprimir.Enabled = True
        cmdImprimirTicketCambio.Enabled = True
        btnReenviarWebService.Enabled = True
    End Sub

    ''' <summary>
    ''' Editing state: navigation and record actions are off, save and cancel are on, and the
    ''' detail-line buttons become visible.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False : cmdModificar.Enabled = False : cmdAnular.Enabled = False : cmdGrabar.Enabled = True : cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False : cmdBuscar.Enabled = False : cmdPrimero.Enabled = False : cmdAnterior.Enabled = False : cmdSiguiente.Enabled = False : cmdUltimo.Enabled = False : cmdCobro.Enabled = True
        Nuevo1.Visible = True : Nuevo2.Visible = True : Volcar1.Visible = True : Volcar2.Visible = True
        Zoom1.Visible = True : Zoom2.Visible = True : Copiar1.Visible = True : Copiar2.Visible = True
        Borrar1.Visible = True : Borrar2.Visible = True

        cmdEnviarMail.Enabled = False
        cmdImprimir.Enabled = False
        cmdImprimirTicketCambio.Enabled = False
        btnReenviarWebService.Enabled = False

    End Sub

    ''' <summary>
    ''' Order matters. Styling runs first, then the register lookup and button state. Texto builds
    ''' the tables before limpiar clears them, and Nuevo runs only after everything is reset and
    ''' configured.
    ''' </summary>
    Private Sub VentasPunto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        AsignarEventos(Me)
        AsignarEventos(GroupBox1)
        AsignarEventos(GroupBox3)
        AsignarEventos(Panel1)

        ' NumeroCaja1 comes from sentFuncion.Validar_Tabla, given the CAJA table and column names,
        ' Label40's text and the current company code.
        NumeroCaja1 = sentFuncion.Validar_Tabla("NUMCAJA", "CAJA", "NUMEROCAJA", Label40.Text, Principal.EmpCodigo)

        HabilitarBotones()
        Texto()
        limpiar()
        limpiarDetalle()

        MoverLinea(Me, False)

        ' CargarDatos is set before the configuration routines run.
        CargarDatos = True


        Configuraciones()
        VerificarDatos()
        OrdenPrioridad()
        HabilitarReImpresion()
        WinPopup1.BringToFront()

        ' tipoprecio is set to 2 only after the configuration routines have run.
        tipoprecio = 2

        txtCliente.Focus()

        Nuevo()

    End Sub

    ''' <summary>
    ''' Shows cmdImprimir only when the permission check returns a non-zero value. It also leaves
    ''' Principal.ModuloCodigo set to this option's name after it returns.
    ''' </summary>
    Private Sub HabilitarReImpresion()
        Principal.ModuloCodigo = "Reimprimir Factura"
        Dim reimprimir = sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas)
        If reimprimir = 0 Then
            cmdImprimir.Visible = False
        Else
            cmdImprimir.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Creates a new detVentasPunto table, replacing any earlier instance, so anything still bound
    ''' to the old table will not see the new one. Columns are added in a different order from their
    ''' declarations, and that order is the table's column order.
    ''' </summary>
    Private Sub MakeTable()
        detVentasPunto = New DataTable("detVentasPunto")
        ' Most amounts are stored as strings; only Lin, CodProducto and CodMoneda are Long, and
        ' Eliminado is Short.
        Dim Lin As New DataColumn("Lin", GetType(Long))
        Dim Codigo As New DataColumn("Codigo", GetType(String))
        Dim CodProducto As New DataColumn("CodProducto", GetType(Long))
        Dim Descripcion As New DataColumn("Descripcion", GetType(String))
        Dim Cantidad As New DataColumn("Cantidad", GetType(String))
        Dim DescuentoLinea As New DataColumn("DescuentoLinea", GetType(String))
        Dim Exenta As New DataColumn("Exenta", GetType(String))
        Dim Gravada As New DataColumn("Gravada", GetType(String))
        Dim Iva As New DataColumn("Iva", GetType(String))
        Dim PorIva As New DataColumn("PorIva", GetType(String))
        Dim PorDesc As New DataColumn("PorDesc", GetType(String))
        Dim Descuento As New DataColumn("Descuento", GetType(String))
        Dim Eliminado As New DataColumn("Eliminado", GetType(Short))
        Dim UltimoCosto As New DataColumn("UltimoCosto", GetType(String))
        Dim CodMoneda As New DataColumn("CodMoneda", GetType(Long))
        Dim Precioventabruto As New DataColumn("Precioventabruto", GetType(String))
        Dim Precioventaneto As New DataColumn("Precioventaneto", GetType(String))
        Dim Precioventalista As New DataColumn("Precioventalista", GetType(String))
        Dim Costopromedio As New DataColumn("Costopromedio", GetType(String))
        Dim Porcencomi As New DataColumn("Porcencomi", GetType(String))


        detVentasPunto.Columns.Add(Lin)
        detVentasPunto.Columns.Add(Codigo)
        detVentasPunto.Columns.Add(Descripcion)
        detVentasPunto.Columns.Add(Cantidad)
        detVentasPunto.Columns.Add(Precioventabruto) 'bruto
        detVentasPunto.Columns.Add(Precioventaneto) 'neto
        detVentasPunto.Columns.Add(Precioventalista) 'lista


        detVentasPunto.Columns.Add(Exenta)
        detVentasPunto.Columns.Add(Gravada)
        detVentasPunto.Columns.Add(Eliminado)
        detVentasPunto.Columns.Add(CodProducto)
        detVentasPunto.Columns.Add(Iva)
        detVentasPunto.Columns.Add(PorIva)
        detVentasPunto.Columns.Add(PorDesc)
        detVentasPunto.Columns.Add(Costopromedio)
        detVentasPunto.Columns.Add(UltimoCosto)
        detVentasPunto.Columns.Add(DescuentoLinea)
        detVentasPunto.Columns.Add(Descuento)
        detVentasPunto.Columns.Add(CodMoneda)
        detVentasPunto.Columns.Add(Porcencomi)

    End Sub
End Class
End Namespace
