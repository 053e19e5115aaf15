' Sets up and resets the VentaUnif2022 sales form. On Load it clears the controls and picks price
' type, client type and window title from the form's Tag and the anticipo flags. It then reads
' boundary codes, puts the buttons in browse mode, builds the detVentas detail table and starts a
' new sale. Limpiar, LimpiarDetalle and the two data-binding cleaners return header, detail and
' currency controls to an empty state, while HabilitarBotones and DeshabilitarBotones switch the
' toolbar between browsing and editing. Option Compare Text makes the string comparisons in this
' file, including the control type names, case-insensitive.
Option Compare Text

#Region "Imports"
Imports System.Data.SqlClient
Imports BD.Retorna
Imports BD.Ejecutar
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Math
Imports System.Drawing.Drawing2D
Imports FacturacionElectronica
Imports FnFE
Imports MetroFramework

#End Region

Namespace stock
Partial Public Class VentaUnif2022
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"
    '0: Contado
    '1: Credito Plazo
    '2: Credito Cuotas
    '3: sin definir

#End Region
#Region "Funciones-Clases-Metodos"

    ''' <summary>
    ''' Nos servira para poder asignar a traves de este evento propiedades Standares a algunos controles de una pagina
    ''' </summary>
    ''' <param name="elControl"></param>
    ''' <remarks></remarks>
    Private Sub AsignarEventos(ByVal elControl As Control)

        ' Each size is the configured TAMANO value plus a quarter point, so a TAMANO1 of 8 gives
        ' an 8.25-point font for the input controls.
        Dim TAMANOLbl1 As Single = TAMANO1 + 0.25
        Dim TAMANOLbl2 As Single = TAMANO2 + 0.25
        Dim TAMANOBtn As Single = TAMANO3 + 0.25
        Dim TAMANOBtnBuscar As Single = TAMANO4 + 0.25

        ' Only the direct children of elControl are visited, not controls nested inside group
        ' boxes or panels, so nested controls need their own call. Every child, whatever its type,
        ' gets Salir attached to KeyPress, and calling this twice on the same container attaches
        ' it twice.
        For Each c As Control In elControl.Controls
            AddHandler c.KeyPress, AddressOf Salir

            ' Matching is by the exact runtime type name, so a subclass with another name, or a
            ' type not listed, keeps its own font and colour. The four name groups do not overlap,
            ' so a control receives at most one style.
            If (c.GetType.Name = "TextBox") Or (c.GetType.Name = "RadioButton") Or (c.GetType.Name = "TxtConta") Or (c.GetType.Name = "ComboBox") Or (c.GetType.Name = "TxtMoneda") Or (c.GetType.Name = "DataGrid") Or (c.GetType.Name = "GroupBox") Then
                ' Inputs, grids and group boxes use the first size and CONCOLOR1, whose red, green
                ' and blue parts are read separately through sentfuncion and rebuilt as an opaque
                ' colour with Color.FromArgb.
                c.Font = New Font("Microsoft Sans Serif", TAMANOLbl1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(sentfuncion.ColorRed(CONCOLOR1), sentfuncion.ColorGreen(CONCOLOR1), sentfuncion.ColorBlue(CONCOLOR1))
            End If

            ' Labels and panels take the second size and CONCOLOR2.
            If (c.GetType.Name = "Label") Or (c.GetType.Name = "Panel") Then
                c.Font = New Font("Microsoft Sans Serif", TAMANOLbl2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(sentfuncion.ColorRed(CONCOLOR2), sentfuncion.ColorGreen(CONCOLOR2), sentfuncion.ColorBlue(CONCOLOR2))
            End If

            ' Check boxes share the input size but take CONCOLOR4.
            If (c.GetType.Name = "CheckBox") Or (c.GetType.Name = "FlatCheckBox") Then
                c.Font = New Font("Microsoft Sans Serif", TAMANOLbl1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(sentfuncion.ColorRed(CONCOLOR4), sentfuncion.ColorGreen(CONCOLOR4), sentfuncion.ColorBlue(CONCOLOR4))
            End If

            ' Buttons take the third size and CONCOLOR3.
            If c.GetType.Name = "Button" Then
                c.Font = New Font("Microsoft Sans Serif", TAMANOBtn, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(sentfuncion.ColorRed(CONCOLOR3), sentfuncion.ColorGreen(CONCOLOR3), sentfuncion.ColorBlue(CONCOLOR3))
            End If

        Next
    End Sub

    ''' <summary>
    ''' Al presionar ESC en algun campo se devuelve a la pagina anterior
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Asc turns the typed character into its code. Escape arrives as character 27, which
        ' equals Keys.Escape, so the comparison works even though KeyPress carries characters
        ' rather than keys.
        Dim key As Short = Asc(e.KeyChar)
        If key = System.Windows.Forms.Keys.Escape Then
            ' Because AsignarEventos attaches this handler to every direct child, Escape in any of
            ' them closes the form.
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Muestra un mensaje en la barra superior de la aplicación
    ''' </summary>
    ''' <param name="mensaje_desplegar">Es lo que se muestra en la barra superior</param>
    ''' <remarks></remarks>
    Public Overloads Sub Mensaje(ByVal mensaje_desplegar As String)

        ' The text "0" is treated as no message and shows nothing.
        If mensaje_desplegar <> "0" Then
            ' Each call overwrites the popup's title and message and turns on its auto-show,
            ' auto-hide and ghost settings, with a ghost speed of 25.
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' Al cambiar el color de fondo se repinta la pagina
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh forces an immediate repaint, so OnPaintBackground redraws the gradient with the
        ' new corner colours before the names are stored in Color1 and Color2.
        Me.Refresh()
        ' Color.Name gives a known colour's name, or the ARGB value in hexadecimal for a custom
        ' colour.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Metodo que hace que el fondo del form sea de color degrade
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        ' Declared outside the Try so the Finally block can still dispose it when drawing fails.
        Dim Dibocelindo As Brush = Nothing

        ' If the brush cannot be built, for instance when the client rectangle has zero width or
        ' height as with a minimized form, the exception is swallowed and the background is left
        ' unpainted.
        Try
            ' ForwardDiagonal runs from TopLeftColor at the top-left corner to BottomRightColor at
            ' the bottom-right. The base OnPaintBackground is not called, so this fill replaces
            ' the default background.
            Dibocelindo = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(Dibocelindo, Me.ClientRectangle)
        Catch

        Finally
            ' The brush holds a GDI+ object, so it is released on every paint instead of waiting
            ' for garbage collection.
            If Dibocelindo IsNot Nothing Then Dibocelindo.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Esta funcion se utiliza para limpiar los controles
    ''' su utilidad principal esta en que no tengo encuenta que lo que se desea limpiar no grabe caracteres en blanco
    ''' en los campos del registro actual, pues solo copia del registro vacio esto.
    ''' determinados carcteres no son permitidos por el motor de base de datos
    ''' </summary>
    ''' <remarks></remarks>
    Sub Limpiar()
        'TOMO EL CONTROL GENERAL LUEGO DE SU ENCABEZADO O MAESTRO Y VACIO CADA UNA DE LOS CONTROLES
        'TOMO EL CONTROL GENERAL LUEGO DE SU ENCABEZADO O MAESTRO Y VACIO CADA UNA 
        'DE LAS OPCIONES DEL RADIO BUTTON
        TxtCodventa.Text = ""
        TxtCliente.Text = ""
        TxtTipoComprobante.Text = ""
        TxtNumVenta.Text = ""
        TxtFechaVenta.Text = ""
        TxtMonedaPrincipal.Text = ""
        TxtVendedor.Text = ""
        'TOMO EL CONTROL DETALLE Y VACIO CADA UNO DE SUS CONTROLES
        TxtProducto.Text = ""
        TxtProductoDescripcion.Text = ""
        ' TxtTipoventa is reset to "1" rather than left blank.
        TxtTipoventa.Text = "1"

        TextBox12.Text = ""

        TxtSucursal.Text = ""
        TxtDirEnvio.Text = ""
        TxtPresupuestoCompro.Text = ""
        TxtPresupuesto.Text = ""
        TxtCodPresupuesto.Text = ""
        TxtProfesional.Text = ""
        TxtCondicionPago.Text = ""
        TxtCondicionVenta.Text = ""
        ' Timbrado is form state, not a control, and is cleared with the fields so its value does
        ' not carry into the next sale.
        Timbrado = ""
        LblCondicionVenta.Text = ""
        LblObra.Text = ""
        TxtObra.Text = ""
        Tb_numremision.Text = ""
        LblTipoTransaccion.Text = ""
        Txt_Transaccion.Text = ""
        ' Assigning the integer 0 to Text stores the string "0"; the same happens for TextBox8
        ' below.
        TxtPorcenAnticipo.Text = 0
        ' Clearing TableStyles along with DataSource drops the column layout too, so each grid has
        ' to be styled again when it is next bound.
        DgDetalle.TableStyles.Clear()
        DgDetalle.DataSource = Nothing
        DgCuotas.TableStyles.Clear()
        DgCuotas.DataSource = Nothing

        Panel3.Visible = False

        ' Rows.Clear keeps the columns of dtPresupuestos, detVentas and detCobranza. These tables
        ' must already exist, since reaching Rows through Nothing raises NullReferenceException.
        dtPresupuestos.Rows.Clear()
        detVentas.Rows.Clear()
        detCobranza.Rows.Clear()
        TextBox8.Text = 0
        Estado = 0

        TxtTotalPresupuestos.Text = "0"
        'Limpio los Text Box de Moneda
        TxtCotizacion1.Text = ""
        TxtCotizacion2.Text = ""
        TxtCantidad.Text = ""
        TxtProductoPrecio.Text = ""
        TxtDetalleExenta.Text = ""
        TxtDetalleGravada.Text = ""
        TxtSubTotalExenta.Text = ""
        TxtSubTotalGravada.Text = ""
        TxtTotal.Text = ""
        TxtTotalDescuento.Text = ""
        TxtTotalIva.Text = ""
        TxtTotalFactura.Text = ""
        TxtTotalAnticipo.Text = ""
        TxtMoneda13.Text = ""
        TxtMoneda14.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda16.Text = ""
        TxtDescuento.Text = ""
        TxtMoneda18.Text = ""
        ' TxtMoneda19 to 21 restart at "0" rather than blank, unlike the other amount fields.
        TxtMoneda19.Text = "0"
        TxtMoneda20.Text = "0"
        TxtMoneda21.Text = "0"
        TxtSaldoCliente.Text = ""
        TxtTotalCantidad.Text = ""
        TxtComisionProfesional.Text = ""
        TxtMoneda30.Text = ""
        ' NumericUpDown1 and the cuentacuota counter both restart at zero.
        NumericUpDown1.Value = 0
        cuentacuota = 0
        TextBox22.Text = ""
        TextBox25.Text = ""
        Label35.Visible = False
        LblCliente.Text = ""
        LblTipoComprobante.Text = ""
        LblMonedaPrincipal.Text = ""
        LblVendedor.Text = ""
        LblSucursal.Text = ""
        LblProfesional.Text = ""
        Label36.Text = ""
        LblFecgra.Text = ""
        LblCondicionPago.Text = ""
        RbCotizacion1Venta.Checked = True
        RbCotizacion2Venta.Checked = True

        CmdGrabar.Text = ""
        GroupBox2.Enabled = True
        GroupBox7.Enabled = True
        DgDetalle.Enabled = True
        TxtCantidad.Enabled = True
        TxtDetalleGravada.Enabled = True
        Volcar2.Enabled = True
        ' CargarFormaPago is set to 3, the value listed last, as 'sin definir', in the
        ' Declaraciones comments.
        CargarFormaPago = 3
        LblNroPresupuesto.Text = ""

        ' Quantity-type fields get CANDECIMALESCANTIDAD decimal places again on every clear, while
        ' TxtMoneda16 is fixed at whole numbers.
        TxtCantidad.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda19.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda20.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda21.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda22.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda23.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtDescuento.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtTotalCantidad.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda16.TxtMonedaDecimales = 0
        CONSULTADESC = 0

        ' Limpiar can make TxtCliente read-only but never makes it editable again.
        If GroupPresupuesto.Visible = True Then
            TxtCliente.ReadOnly = True
        End If

        ' Restores the fixed caption of the electronic-invoice link.
        LinkLblFacturaDE.Text = "Datos Factura Electrónica"

    End Sub

    ''' <summary>
    ''' Locks the client only while the budget group is visible, and always locks the main currency
    ''' and GroupBox7. Limpiar re-enables GroupBox7, so this must run after it, as Ventas_Load does.
    ''' </summary>
    Sub ObjetosSoloLectura()
        If GroupPresupuesto.Visible = True Then
            TxtCliente.ReadOnly = True
        End If
        TxtMonedaPrincipal.ReadOnly = True
        GroupBox7.Enabled = False
    End Sub

    ''' <summary>
    ''' Detaches the currency and amount boxes from their data sources, including TxtMoneda22 and
    ''' 23, which Limpiar does not blank. Clearing first lets a later binding be added to the same
    ''' Text property without the ArgumentException WinForms raises for two bindings on one
    ''' property.
    ''' </summary>
    Sub LimpiarDatabindsMoneda()
        TxtCotizacion1.DataBindings.Clear()
        TxtCotizacion2.DataBindings.Clear()
        TxtCantidad.DataBindings.Clear()
        TxtProductoPrecio.DataBindings.Clear()
        TxtDetalleExenta.DataBindings.Clear()
        TxtDetalleGravada.DataBindings.Clear()
        TxtSubTotalExenta.DataBindings.Clear()
        TxtSubTotalGravada.DataBindings.Clear()
        TxtTotal.DataBindings.Clear()
        TxtTotalDescuento.DataBindings.Clear()
        TxtTotalIva.DataBindings.Clear()
        TxtTotalFactura.DataBindings.Clear()
        TxtMoneda13.DataBindings.Clear()
        TxtMoneda14.DataBindings.Clear()
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda16.DataBindings.Clear()
        TxtDescuento.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        TxtMoneda19.DataBindings.Clear()
        TxtMoneda20.DataBindings.Clear()
        TxtMoneda21.DataBindings.Clear()
        TxtMoneda22.DataBindings.Clear()
        TxtMoneda23.DataBindings.Clear()
        TxtTotalCantidad.DataBindings.Clear()
        TxtMoneda30.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Quita las referencias a los origenes de datos de los controles, este
    ''' procedimiento es necesario para evitar conflictos de referencia a valores de campos
    ''' cuando esta en curso el proceso de de pasar datos de un registro nuevo a uno existente
    ''' </summary>
    ''' <remarks></remarks>
    Sub LimpiarDatabinds()
        'Limpia las referencias a los campos en los controles
        TxtCodventa.DataBindings.Clear()
        ' Header, detail and label bindings are removed here, while the currency boxes are handled
        ' by LimpiarDatabindsMoneda, so both calls are needed to unbind the whole form. Once
        ' unbound, setting Text no longer writes into the record the control was tied to.
        TxtCliente.DataBindings.Clear()
        TxtTipoComprobante.DataBindings.Clear()
        TxtNumVenta.DataBindings.Clear()
        TxtFechaVenta.DataBindings.Clear()
        TxtMonedaPrincipal.DataBindings.Clear()
        TxtVendedor.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TxtProducto.DataBindings.Clear()
        TxtProductoDescripcion.DataBindings.Clear()
        TxtTipoventa.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        TextBox14.DataBindings.Clear()
        TextBox15.DataBindings.Clear()
        TextBox16.DataBindings.Clear()
        TxtSucursal.DataBindings.Clear()
        TxtDirEnvio.DataBindings.Clear()
        TxtPresupuestoCompro.DataBindings.Clear()
        TxtPresupuesto.DataBindings.Clear()
        TxtCondicionPago.DataBindings.Clear()
        TxtCondicionVenta.DataBindings.Clear()
        TxtObra.DataBindings.Clear()
        actualizaStockTxt.DataBindings.Clear()
        Txt_Transaccion.DataBindings.Clear()
        LblTipoTransaccion.DataBindings.Clear()
        LblCondicionVenta.DataBindings.Clear()
        LblFecgra.DataBindings.Clear()
        LblCliente.DataBindings.Clear()
        LblTipoComprobante.DataBindings.Clear()
        LblMonedaPrincipal.DataBindings.Clear()
        LblVendedor.DataBindings.Clear()
        LblSucursal.DataBindings.Clear()
        Label36.DataBindings.Clear()
        LblNroPresupuesto.DataBindings.Clear()
        LblCondicionPago.DataBindings.Clear()
        LblObra.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Funcion que limpia los objetos del Detalle de la Venta
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LimpiarDetalle()
        ' For each pair, the '1' control is moved in front of the '2' control in z-order, so where
        ' they share a position the '1' control is the one seen.
        Nuevo1.BringToFront()
        Nuevo2.SendToBack()
        Copiar1.BringToFront()
        Copiar2.SendToBack()
        Zoom1.BringToFront()
        Zoom2.SendToBack()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        TxtProducto.Text = ""
        ' The product Tag is reset to 0 along with its text. TxtObservacion is cleared here,
        ' though Limpiar leaves it alone.
        TxtProducto.Tag = 0
        TxtProductoDescripcion.Text = ""
        TxtCantidad.Text = ""
        TxtProductoPrecio.Text = ""
        TxtDetalleExenta.Text = ""
        TxtObservacion.Text = ""
        TxtDetalleGravada.Text = ""
    End Sub


    ''' <summary>
    ''' Assigns fixed Spanish captions, hides fields not meant to be seen and restyles the number
    ''' and date labels. The saldo group caption is built from MONEDA1 at the moment this runs, so a
    ''' later change to MONEDA1 does not update it.
    ''' </summary>
    Private Sub Texto()
        Lbl_Cliente.Text = "Cliente"
        Lbl_Tipocomprobante.Text = "Tipo de Comprobante"
        Lbl_Numero.Text = "Numero"
        Lbl_Fecha.Text = "Fecha"
        Lbl_Moneda.Text = "Moneda"
        Lbl_Cotizacion1.Text = "Cotizacion 1"
        Lbl_Cotizacion2.Text = "Cotizacion 2"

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
        Lbl_Sucursal.Text = "Sucursal"
        Label34.Text = "Dirección de envío"
        Label35.Text = "Número"
        Label37.Text = "Tipo de Comprobante"
        Label44.Text = "Obra"
        RadioButton1.Text = "Contado"
        RadioButton2.Text = "Crédito"
        RadioButton3.Text = "Incluido"
        RadioButton4.Text = "Desglosado"
        GroupBox8.Text = "Saldo del Cliente (" & MONEDA1 & ")"
        TxtCodventa.Visible = False
        TextBox8.Visible = False
        TxtTipoventa.Visible = False
        TextBox12.Visible = False

        TextBox14.Visible = False
        TextBox15.Visible = False
        TextBox16.Visible = False
        TxtCodPresupuesto.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda19.Visible = False
        TxtMoneda20.Visible = False
        TxtMoneda21.Visible = False
        TxtMoneda22.Visible = False
        TxtMoneda23.Visible = False
        TxtMoneda24.Visible = False
        TxtMonedaTemp.Visible = False
        TxtMonedaTemp2.Visible = False
        TxtMonedaTemp3.Visible = False
        TxtMoneda30.Visible = False
        Panel1.Visible = False 'Este es el que le pone puntitos debajo
        ' These fonts use fixed sizes of 14 and 11 points rather than the TAMANO settings.
        Label36.Font = New Font("Microsoft Sans Serif", 14, FontStyle.Bold)
        Label36.ForeColor = Color.Red
        LblNroPresupuesto.Font = New Font("Microsoft Sans Serif", 14, FontStyle.Bold)
        LblNroPresupuesto.ForeColor = Color.Red
        TxtNumVenta.Font = New Font("Microsoft Sans Serif", 11, FontStyle.Bold)
        TxtNumVenta.ForeColor = Color.AliceBlue
        Lbl_Numero.Font = New Font("Microsoft Sans Serif", 11, FontStyle.Bold)
        Lbl_Numero.ForeColor = Color.Black
        LblFecgra.Font = New Font("Microsoft Sans Serif", 11, FontStyle.Bold)
        LblFecgra.ForeColor = Color.Black

    End Sub

    ''' <summary>
    ''' Funcion que devuelve la fecha del sistema
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FunFecha() As String
        ' Builds day, month and four-digit year joined by literal slashes, so the result is
        ' dd/MM/yyyy whatever the regional date separator; day 5 of month 3 starts "05/03/".
        FunFecha = Format(Now, "dd")
        FunFecha = FunFecha & "/" & Format(Now, "MM")
        FunFecha = FunFecha & "/" & Format(Now, "yyyy")
    End Function

    ''' <summary>
    ''' Browse mode enables record navigation, search, new, annul and delete, disables save and
    ''' cancel, and hides all ten detail-line buttons. CmdModificar stays disabled here and in
    ''' DeshabilitarBotones.
    ''' </summary>
    Sub HabilitarBotones()
        CmdNuevo.Enabled = True
        CmdModificar.Enabled = False
        CmdAnular.Enabled = True
        CmdGrabar.Enabled = False
        CmdCancelar.Enabled = False
        CmdEliminar.Enabled = True
        CmdBuscar.Enabled = True
        CmdPrimero.Enabled = True
        CmdAnterior.Enabled = True
        CmdSiguiente.Enabled = True
        CmdUltimo.Enabled = True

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
    ''' Edit mode is the mirror of HabilitarBotones: only save and cancel are enabled, and the
    ''' detail-line buttons become visible.
    ''' </summary>
    Sub DeshabilitarBotones()
        CmdNuevo.Enabled = False
        CmdModificar.Enabled = False
        CmdAnular.Enabled = False
        CmdGrabar.Enabled = True
        CmdCancelar.Enabled = True
        CmdEliminar.Enabled = False
        CmdBuscar.Enabled = False
        CmdPrimero.Enabled = False
        CmdAnterior.Enabled = False
        CmdSiguiente.Enabled = False
        CmdUltimo.Enabled = False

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

#End Region
#Region "Eventos"

    Private Sub Ventas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Order matters here: Limpiar re-enables GroupBox7 and ObjetosSoloLectura later disables
        ' it again, and MakeTable replaces detVentas after Limpiar has cleared the old rows.
        Limpiar()
        ' The form's Tag picks the mode. Modes 1 and 3 use price and client type 1, modes 2 and 4
        ' use type 2, and modes 3 and 4 hide the budget group. A Tag of Nothing converts to 0,
        ' matches no case and leaves tipoprecio, tipocliente and the title unchanged.
        Select Case CInt(Me.Tag)
            Case 1
                tipoprecio = 1
                tipocliente = 1
                Me.Text = "Ventas con Presupuesto Precio Mayorista"
            Case 2
                tipoprecio = 2
                tipocliente = 2
                Me.Text = "Ventas con Presupuesto Precio Detalle"
            Case 3
                tipoprecio = 1
                tipocliente = 1
                GroupPresupuesto.Visible = False
                Me.Text = "Ventas sin Presupuesto Precio Mayorista"
            Case 4
                tipoprecio = 2
                tipocliente = 2
                GroupPresupuesto.Visible = False
                Me.Text = "Ventas sin Presupuesto Precio Detalle"
        End Select

        'Condicion
        If Tipoventaneta = 1 Then
            ' Tag 2 with Tipoventaneta 1 gives the title "Ventas con Presupuesto Precio Detalle -
            ' Neto".
            Me.Text += " - Neto"
        End If

        ' An anticipo sale replaces the whole title, dropping the Tag text and any " - Neto"
        ' suffix. It also shows TxtPorcenAnticipo, LblAnticipo and TxtObservacion and disables
        ' TxtDescuento. VentaAnticipo is checked first, so it wins over VentaConAnticipo.
        If VentaAnticipo = True Then
            GroupPresupuesto.Text = "DE ANTICIPO"
            Me.Text = "Ventas de Anticipo"
            TxtPorcenAnticipo.Visible = True
            LblAnticipo.Visible = True
            TxtObservacion.Visible = True
            TxtPorcenAnticipo.Visible = True
            TxtDescuento.Enabled = False
        ElseIf VentaConAnticipo = 1 Then
            GroupPresupuesto.Text = "CON ANTICIPO"
            Me.Text = "Ventas con Anticipo"
        End If

        ' Extremos must return at least two rows, or Rows(1) throws IndexOutOfRangeException.
        ' Codigos(0) takes the first row, and Codigos(1) and Codigos(2) both take the second.
        Dim Dt As DataTable = sentVentas.Extremos(EmpCodigo)
        Codigos(0) = Dt.Rows(0).Item(0)
        Codigos(1) = Dt.Rows(1).Item(0)
        Codigos(2) = Dt.Rows(1).Item(0)

        HabilitarBotones()

        LimpiarDetalle()
        MoverLinea(Me, False)
        CargarDatos = True
        Configuraciones() 'Configura los tamaños de los controles de la barra de strip y los controles del proceo de carga de datos
        OrdenPrioridad()
        ObjetosSoloLectura()
        IvaPredeterminado()


        ' The machine is registered as active only outside the debugger. On failure the
        ' comprobante type is cleared, Tag included, and focus moves to it so the user has to
        ' choose it again.
        If Debugger.IsAttached = False Then
            If sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, TxtTipoComprobante.Tag, UsuCodigo, 1) = False Then
                Mensaje("Ha ocurrido un error al intentar activar esta máquina")
                TxtTipoComprobante.Tag = 0
                TxtTipoComprobante.Text = ""
                LblTipoComprobante.Text = ""
                TxtTipoComprobante.Focus()
            End If
        End If
        CmdNuevo.Focus()

        'Tablas
        MakeTable()
        Nuevo()
        ' A fresh detVentas exists before Nuevo is called, and TxtCliente is then made read-only
        ' whatever the budget group's visibility.
        TxtCliente.ReadOnly = True
        ModuloCodigo = "ReimprimirFactura"
        ' A return of 0 from the permission check for ReimprimirFactura hides the print button for
        ' this user; any other value leaves it visible.
        If sentfuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then 'MENU NO PERMITIDO
            CmdImprimir.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Gives the passed table a unique PRESUPUESTO string column and a decimal TOTAL column, then
    ''' binds DGPresupuestos to it. Adding the same budget twice throws ConstraintException. Both
    ''' columns are ReadOnly, so a value can be set while a row is new but changing it after the row
    ''' is added throws ReadOnlyException.
    ''' </summary>
    Private Sub MakeTablePresupuestos(ByRef DT As DataTable)

        Dim Presupuesto As New DataColumn
        Presupuesto.DataType = System.Type.GetType("System.String")
        Presupuesto.ColumnName = "PRESUPUESTO"
        Presupuesto.ReadOnly = True
        Presupuesto.Unique = True
        Presupuesto.Caption = "PRESUPUESTO"
        Presupuesto.DefaultValue = ""

        Dim ACobrar As New DataColumn
        ACobrar.DataType = System.Type.GetType("System.Decimal")
        ACobrar.ColumnName = "TOTAL"
        ACobrar.ReadOnly = True
        ACobrar.Unique = False
        ACobrar.Caption = "TOTAL"
        ACobrar.DefaultValue = (0)

        'Declarando el MAKE TABLE
        DT.Columns.Clear()
        DT.Columns.Add(Presupuesto)
        DT.Columns.Add(ACobrar)

        ' The grid is bound only after the columns exist, so its layout is built from these two
        ' columns.
        DGPresupuestos.DataSource = DT

    End Sub

    ''' <summary>
    ''' Replaces detVentas with a new, empty table on each call, so anything bound to the old
    ''' instance keeps pointing at it. Most amounts are stored as strings and need conversion before
    ''' arithmetic; only Lin, CodProducto and CodMoneda are Long, and Eliminado is Int16. No key is
    ''' set, so duplicate lines are accepted.
    ''' </summary>
    Private Sub MakeTable()

        detVentas = New DataTable("detVentas")

        Dim Lin As New DataColumn("Lin", GetType(Long))
        Dim Codigo As New DataColumn("Codigo", GetType(String))
        Dim CodProducto As New DataColumn("CodProducto", GetType(Long))
        Dim Descripcion As New DataColumn("Descripcion", GetType(String))
        Dim Cantidad As New DataColumn("Cantidad", GetType(String))
        Dim ExentaNeta As New DataColumn("ExentaNeta", GetType(String))
        Dim Exentabruta As New DataColumn("Exentabruta", GetType(String))
        Dim GravadaNeta As New DataColumn("GravadaNeta", GetType(String))
        Dim GravadaBruta As New DataColumn("GravadaBruta", GetType(String))
        Dim baseGravadaIva As New DataColumn("baseGravadaIva", GetType(String))
        Dim Iva As New DataColumn("Iva", GetType(String))
        Dim PorIva As New DataColumn("PorIva", GetType(String))
        Dim PorDesc As New DataColumn("PorDesc", GetType(String))
        Dim Descuento As New DataColumn("Descuento", GetType(String))
        Dim Eliminado As New DataColumn("Eliminado", GetType(Int16))

        Dim UltimoCosto As New DataColumn("UltimoCosto", GetType(String))
        Dim CodMoneda As New DataColumn("CodMoneda", GetType(Long))

        Dim Precioventabruto As New DataColumn("Precioventabruto", GetType(String))
        Dim Precioventabrutodec As New DataColumn("Precioventabrutodec", GetType(String))
        Dim Precioventaneto As New DataColumn("Precioventaneto", GetType(String))
        Dim Precioventanetoiva As New DataColumn("Precioventanetoiva", GetType(String))
        Dim Precioventalista As New DataColumn("Precioventalista", GetType(String))

        Dim Costopromedio As New DataColumn("Costopromedio", GetType(String))
        Dim CoefIva As New DataColumn("CoefIva", GetType(String))

        Dim Porcencomi As New DataColumn("Porcencomi", GetType(String))
        Dim Facturar As New DataColumn("Facturar", GetType(String))
        Dim observacion As New DataColumn("Observacion", GetType(String))
        Dim AnticipoPorPrecioItem As New DataColumn("AnticipoPorPrecioItem", GetType(String))
        Dim montoAnticipo As New DataColumn("MONTOANTICIPO", GetType(String))

        ' Column positions follow this Add order, not the declaration order above. Lin is 0,
        ' Codigo 1, Descripcion 2, Cantidad 3 and Precioventabruto 4, and MONTOANTICIPO is last at
        ' 28 of 29 columns.
        detVentas.Columns.Add(Lin)
        detVentas.Columns.Add(Codigo)
        detVentas.Columns.Add(Descripcion)
        detVentas.Columns.Add(Cantidad)
        detVentas.Columns.Add(Precioventabruto)
        detVentas.Columns.Add(Precioventaneto)
        detVentas.Columns.Add(Precioventanetoiva)
        detVentas.Columns.Add(Precioventalista)
        detVentas.Columns.Add(ExentaNeta)
        detVentas.Columns.Add(Exentabruta)
        detVentas.Columns.Add(GravadaNeta)
        detVentas.Columns.Add(GravadaBruta)
        detVentas.Columns.Add(Precioventabrutodec)
        detVentas.Columns.Add(baseGravadaIva)
        detVentas.Columns.Add(Eliminado)
        detVentas.Columns.Add(CodProducto)
        detVentas.Columns.Add(Iva)
        detVentas.Columns.Add(PorIva)
        detVentas.Columns.Add(PorDesc)
        detVentas.Columns.Add(Costopromedio)
        detVentas.Columns.Add(UltimoCosto)
        detVentas.Columns.Add(Descuento)
        detVentas.Columns.Add(CodMoneda)
        detVentas.Columns.Add(Porcencomi)
        detVentas.Columns.Add(Facturar)
        detVentas.Columns.Add(CoefIva)
        detVentas.Columns.Add(observacion)
        detVentas.Columns.Add(AnticipoPorPrecioItem)
        detVentas.Columns.Add(montoAnticipo)

    End Sub

#End Region


End Class
End Namespace
