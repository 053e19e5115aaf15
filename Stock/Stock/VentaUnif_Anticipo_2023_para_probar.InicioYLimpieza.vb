' Resets, styles and boots a sales form that can work with or without a budget and for advance
' payments. On load, Ventas_Load clears the fields, picks the price and client type from the
' form's Tag, sets the window title from the advance flags, reads boundary codes, puts the buttons
' in browse mode, then rebuilds the detVentas table and starts a new entry. HabilitarBotones and
' DeshabilitarBotones switch between browse mode and edit mode. The two LimpiarDatabinds methods
' drop field bindings so the fields can be bound to a new source. Option Compare Text makes every
' string "=" in this file ignore case, which includes the type-name checks and the "0" check in
' Mensaje.
Option Compare Text

Imports Funcion.FuncionesClass
Imports Funcion
Imports System.Data.SqlClient
Imports sentAutorizacionPresupuesto.Autorizaciones
Imports SentDetallePc


Namespace stock
Partial Public Class VentaUnif_Anticipo_2023_para_probar
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks only the direct children of elControl, not their children. It hooks Escape handling
    ''' onto each child and sets font and colour by the control's simple type name.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        'Definir el Tamaño de Letra de los Controles en el Formulario para hacerlo mas presentable
        Dim TamanoLetra1 As Single = TAMANO1 + 0.25
        Dim TamanoLetra2 As Single = TAMANO2 + 0.25
        Dim TamanoLetra3 As Single = TAMANO3 + 0.25
        Dim TamanoLetra4 As Single = TAMANO4 + 0.25

        Dim ctl As Control

        For Each ctl In elControl.Controls
            ' Because every direct child gets this handler, pressing Escape while any of them has
            ' focus closes the form.
            AddHandler ctl.KeyPress, AddressOf Salir

            ' GetType().Name is the class name without its namespace, so a subclass with a
            ' different class name matches none of these branches and keeps its designer styling.
            If ctl.GetType().Name = "TextBox" Or ctl.GetType().Name = "RadioButton" Or ctl.GetType().Name = "TxtConta" Or ctl.GetType().Name = "ComboBox" Or ctl.GetType().Name = "TxtMoneda" Or ctl.GetType().Name = "DataGrid" Or ctl.GetType().Name = "GroupBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", TamanoLetra1, FontStyle.Regular, GraphicsUnit.Point, 0)
                ' The colour is built from the red, green and blue values that sentfuncion returns
                ' for the CONCOLOR1 setting. The other branches do the same with CONCOLOR2, 4 and
                ' 3.
                ctl.ForeColor = Color.FromArgb(sentfuncion.ColorRed(CONCOLOR1), sentfuncion.ColorGreen(CONCOLOR1), sentfuncion.ColorBlue(CONCOLOR1))
            End If

            If ctl.GetType().Name = "Label" Or ctl.GetType().Name = "Panel" Then
                ctl.Font = New Font("Microsoft Sans Serif", TamanoLetra2, FontStyle.Regular, GraphicsUnit.Point, 0)
                ctl.ForeColor = Color.FromArgb(sentfuncion.ColorRed(CONCOLOR2), sentfuncion.ColorGreen(CONCOLOR2), sentfuncion.ColorBlue(CONCOLOR2))
            End If

            If ctl.GetType().Name = "CheckBox" Or ctl.GetType().Name = "FlatCheckBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", TamanoLetra1, FontStyle.Regular, GraphicsUnit.Point, 0)
                ctl.ForeColor = Color.FromArgb(sentfuncion.ColorRed(CONCOLOR4), sentfuncion.ColorGreen(CONCOLOR4), sentfuncion.ColorBlue(CONCOLOR4))
            End If

            If ctl.GetType().Name = "Button" Then
                ctl.Font = New Font("Microsoft Sans Serif", TamanoLetra3, FontStyle.Regular, GraphicsUnit.Point, 0)
                ctl.ForeColor = Color.FromArgb(sentfuncion.ColorRed(CONCOLOR3), sentfuncion.ColorGreen(CONCOLOR3), sentfuncion.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Asc gives the character code of the pressed key. Code 27 is Escape, and every other key is
    ''' ignored.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAsc As Short = Asc(e.KeyChar)

        If KeyAsc = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Shows nothing itself. It only loads the message and auto-show/auto-hide settings into
    ''' WinPopup1, and the popup component acts on them.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)
        ' "0" is a sentinel that suppresses the popup, so callers can pass a result code straight
        ' through and only real text gets displayed.
        If mensaje_desplegar <> "0" Then
            Me.WinPopup1.WinPopupTitulo = "ElriVo"
            Me.WinPopup1.WinPopupMensaje = mensaje_desplegar
            Me.WinPopup1.WinPopupAutoHide = True
            Me.WinPopup1.WinPopupGosthSpeed = 25
            Me.WinPopup1.WinPopupAutoShow = True
            Me.WinPopup1.WinPopupGosth = True
        End If
    End Sub

    'agregado formulario
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh forces a repaint, so OnPaintBackground redraws the gradient with the colours
        ' just picked.
        Me.Refresh()

        ' Color.Name gives the known colour name, or a hex ARGB string for a custom colour, and
        ' that text is what Color1 and Color2 keep.
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor across the client area, without calling the base method.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' br is declared outside the Try so the Finally can dispose it even when the fill fails.
        Dim br As Brush = Nothing
        Try
            Try
                ' The brush constructor throws when the client area has zero width or height, for
                ' example while the form is minimised. The inner Catch swallows that, and the
                ' background is simply not painted for that pass.
                br = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(br, Me.ClientRectangle)
            Catch ex As Exception

            End Try
        Finally
            ' Runs whether or not painting succeeded, so a brush created before a failed fill is
            ' still released.
            If br IsNot Nothing Then br.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Resets every entry field, total, grid and working table to its empty state. Most fields
    ''' become "", but TxtTipoventa, TxtMoneda19 to 21, TxtTotalPresupuestos, TxtPorcenAnticipo and
    ''' TextBox8 start at a value. It only sets Text; bindings are left in place and are removed by
    ''' LimpiarDatabinds and LimpiarDatabindsMoneda.
    ''' </summary>
    Sub Limpiar()

        TxtCodventa.Text = ""
        TxtCliente.Text = ""
        TxtTipoComprobante.Text = ""
        TxtNumVenta.Text = ""
        TxtFechaVenta.Text = ""
        TxtMonedaPrincipal.Text = ""
        TxtVendedor.Text = ""
        TxtProducto.Text = ""
        TxtProductoDescripcion.Text = ""
        ' TxtTipoventa returns to "1" rather than empty, so the hidden sale-type field always
        ' holds a value after a reset.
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
        Timbrado = ""
        LblCondicionVenta.Text = ""

        LblObra.Text = ""
        TxtObra.Text = ""
        Tb_numremision.Text = ""
        LblTipoTransaccion.Text = ""
        Txt_Transaccion.Text = ""

        ' The integer 0 is converted implicitly, so the field shows "0".
        TxtPorcenAnticipo.Text = 0

        ' Clearing the table styles as well as the data source stops column layouts from the
        ' previous record carrying over to the next source.
        DgDetalle.TableStyles.Clear()
        DgDetalle.DataSource = Nothing


        DgCuotas.TableStyles.Clear()
        DgCuotas.DataSource = Nothing

        Panel3.Visible = False

        ' Clears rows but keeps the columns, so dtPresupuestos, detVentas and detCobranza must
        ' already refer to tables when this runs.
        dtPresupuestos.Rows.Clear()

        detVentas.Rows.Clear()
        detCobranza.Rows.Clear()

        Me.TextBox8.Text = 0

        Estado = 0
        TxtTotalPresupuestos.Text = "0"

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
        ' These three hidden amount fields restart at "0" instead of empty.
        TxtMoneda19.Text = "0"
        TxtMoneda20.Text = "0"
        TxtMoneda21.Text = "0"
        TxtSaldoCliente.Text = ""
        TxtTotalCantidad.Text = ""

        TxtComisionProfesional.Text = ""
        TxtMoneda30.Text = ""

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

        ' Every reset puts CargarFormaPago back to 3.
        CargarFormaPago = 3

        LblNroPresupuesto.Text = ""

        ' Decimal places are applied again on every reset. The quantity-type fields use
        ' CANDECIMALESCANTIDAD, and TxtMoneda16 is fixed at whole numbers.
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
        ' During Ventas_Load this runs before the Select that hides GroupPresupuesto in modes 3
        ' and 4, so on that first call the group's visibility is still the designer value.
        If GroupPresupuesto.Visible = True Then
            TxtCliente.ReadOnly = True
        End If
        LinkLblFacturaDE.Text = "Datos Factura Electrónica"

    End Sub


    ''' <summary>
    ''' Locks the currency field and disables GroupBox7. The client field is locked only while the
    ''' budget group is showing, although Ventas_Load later locks it in every mode.
    ''' </summary>
    Sub ObjetosSoloLectura()
        If GroupPresupuesto.Visible = True Then
            TxtCliente.ReadOnly = True
        End If
        TxtMonedaPrincipal.ReadOnly = True


        GroupBox7.Enabled = False

    End Sub

    ''' <summary>
    ''' Removes the bindings from the rate, amount and total fields. Each call is needed before
    ''' those fields are bound again, because WinForms rejects a second binding to the same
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
    ''' Removes the bindings from the header fields and their description labels, so the form can be
    ''' bound to another record or data source without duplicate-binding errors.
    ''' </summary>
    Sub LimpiarDatabinds()

        TxtCodventa.DataBindings.Clear()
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
    ''' Resets the single-line item entry area.
    ''' </summary>
    Private Sub LimpiarDetalle()

        ' Each toolbar action has two overlapping controls. Bringing the "1" one to the front and
        ' sending the "2" one back makes the "1" variant the one that is seen.
        Nuevo1.BringToFront()
        Nuevo2.SendToBack()

        Copiar1.BringToFront()
        Copiar2.SendToBack()

        Zoom1.BringToFront()
        Zoom2.SendToBack()

        Volcar1.BringToFront()
        Volcar2.SendToBack()


        TxtProducto.Text = ""
        ' A Tag of 0 marks that no product is selected in the item entry.
        TxtProducto.Tag = 0

        TxtProductoDescripcion.Text = ""
        TxtCantidad.Text = ""
        TxtProductoPrecio.Text = ""
        TxtDetalleExenta.Text = ""
        TxtObservacion.Text = ""
        TxtDetalleGravada.Text = ""

    End Sub

    ''' <summary>
    ''' Sets the fixed captions and hides the helper fields that hold codes and intermediate amounts
    ''' but are not meant for the user.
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

        ' The balance group's caption shows the MONEDA1 currency label. For example, MONEDA1 =
        ' "USD" gives "Saldo del Cliente (USD)".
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
        Panel1.Visible = False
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
    ''' Builds the current date as day/month/four-digit year. The "/" is joined as plain text, so
    ''' the separator is the same whatever the regional settings. For example, day 7 of month 9
    ''' gives "07/09/" followed by the year.
    ''' </summary>
    Private Function FunFecha() As String

        Dim FechaR As String = Format(Now, "dd")
        FechaR = FechaR & "/" & Format(Now, "MM")
        FechaR = FechaR & "/" & Format(Now, "yyyy")

        Return (FechaR)

    End Function

    ''' <summary>
    ''' Browse mode: navigation, new, void, delete and search are enabled; save and cancel are
    ''' disabled; the item-entry buttons are hidden.
    ''' </summary>
    Sub HabilitarBotones()

        CmdNuevo.Enabled = True
        ' Modificar stays disabled both here and in DeshabilitarBotones.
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
    ''' Edit mode, the mirror of HabilitarBotones: save and cancel are enabled, browsing and record
    ''' actions are disabled, and the item-entry buttons are shown.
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

    ''' <summary>
    ''' The order of calls matters here. Fields are reset first, the mode comes from Tag, boundary
    ''' codes are read before the button and detail setup, and MakeTable rebuilds detVentas just
    ''' before Nuevo starts the first entry.
    ''' </summary>
    Private Sub Ventas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Runs before MakeTable, so it clears the rows of whatever detVentas already refers to.
        ' MakeTable then replaces that table.
        Limpiar()

        ' Tags 1 and 3 select type 1 for price and client, and tags 2 and 4 select type 2. Tags 3
        ' and 4 also hide the budget group. Any other Tag matches no case and leaves both types as
        ' they were.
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

        ' Appends " - Neto" to the title chosen above.
        If Tipoventaneta = 1 Then
            Me.Text = Me.Text & " - Neto"
        End If

        ' With VentaAnticipo set, the whole title is replaced, so any " - Neto" suffix is dropped.
        ' VentaConAnticipo = 0 means a sale of an advance; any other value means a sale with an
        ' advance. Discount entry is also disabled in this mode.
        If VentaAnticipo = True Then
            If VentaConAnticipo = 0 Then
                GroupPresupuesto.Text = "DE ANTICIPO"
                Me.Text = "Ventas de Anticipo"
            Else
                GroupPresupuesto.Text = "CON ANTICIPO"
                Me.Text = "Ventas con Anticipo"
            End If

            TxtPorcenAnticipo.Visible = True
            LblAnticipo.Visible = True
            TxtObservacion.Visible = True
            TxtPorcenAnticipo.Visible = True
            TxtDescuento.Enabled = False
        End If

        If AplicarAnticipo = True Then
        End If
        '*****************************************************************
        Dim dtEx As DataTable = sentVentas.Extremos(EmpCodigo)
        ' Takes the first column of the first two rows, so Extremos must return at least two rows
        ' or these lines throw. Codigos(1) and Codigos(2) both take row 1.
        Codigos(0) = dtEx.Rows(0).Item(0)
        Codigos(1) = dtEx.Rows(1).Item(0)
        Codigos(2) = dtEx.Rows(1).Item(0)
        '*****************************************************************

        HabilitarBotones()

        LimpiarDetalle()

        MoverLinea(Me, False)

        CargarDatos = True

        Configuraciones()

        OrdenPrioridad()

        ObjetosSoloLectura()

        IvaPredeterminado()

        ' The activation call is skipped under a debugger. When it fails, the comprobante type is
        ' cleared and focus moves there so the user must enter it again.
        If Not (Debugger.IsAttached) Then
            If Not (sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, TxtTipoComprobante.Tag, UsuCodigo, 1)) Then
                Mensaje("Ha ocurrido un error al intentar activar esta máquina")
                TxtTipoComprobante.Tag = 0
                TxtTipoComprobante.Text = ""
                LblTipoComprobante.Text = ""
                TxtTipoComprobante.Focus()
            End If
        End If

        CmdNuevo.Focus()

        MakeTable()
        'configuracion de Presupuesto
        Nuevo()

        'nombre de Ventanas de Autorizacion
        TxtCliente.ReadOnly = True

        ' If the user has no access to the "ReimprimirFactura" option (a result of 0), the print
        ' button is hidden.
        ModuloCodigo = "ReimprimirFactura"
        'controlo que tenga acceso a botones
        If sentfuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            CmdImprimir.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds DT's columns in place and binds it to DGPresupuestos, so the grid shows the
    ''' PRESUPUESTO and TOTAL columns.
    ''' </summary>
    Private Sub MakeTablePresupuestos(ByRef DT As DataTable)

        Dim Column As New DataColumn
        Column.DataType = System.Type.GetType("System.String")
        Column.ColumnName = "PRESUPUESTO"
        Column.ReadOnly = True
        ' Because PRESUPUESTO is unique, adding the same budget twice throws a
        ' ConstraintException. Both columns are read-only, so their values can be set when a row
        ' is added but not changed later.
        Column.Unique = True
        Column.Caption = "PRESUPUESTO"
        Column.DefaultValue = ""

        Dim Column2 As New DataColumn
        Column2.DataType = System.Type.GetType("System.Decimal")
        Column2.ColumnName = "TOTAL"
        Column2.ReadOnly = True
        Column2.Unique = False
        Column2.Caption = "TOTAL"
        Column2.DefaultValue = 0


        ' The existing columns are cleared first so that repeated calls do not try to add a second
        ' column with the same name.
        DT.Columns.Clear()
        DT.Columns.Add(Column)
        DT.Columns.Add(Column2)
        DGPresupuestos.DataSource = DT

    End Sub
    ''' <summary>
    ''' Creates a new detVentas table each time it runs, so anything still holding the old table no
    ''' longer sees the rows added from now on.
    ''' </summary>
    Private Sub MakeTable()

        ' Only Lin, CodProducto, CodMoneda and Eliminado are numeric. Every amount, price, rate
        ' and percentage column is a String, so code reading them must convert them before doing
        ' arithmetic.
        detVentas = New DataTable("detVentas")
        Dim column0 As New DataColumn("Lin", GetType(System.Int64))
        Dim column As New DataColumn("Codigo", GetType(System.String))
        Dim column2 As New DataColumn("CodProducto", GetType(System.Int64))
        Dim column3 As New DataColumn("Descripcion", GetType(System.String))
        Dim column4 As New DataColumn("Cantidad", GetType(System.String))
        Dim column5 As New DataColumn("ExentaNeta", GetType(System.String))
        Dim column6 As New DataColumn("Exentabruta", GetType(System.String))
        Dim column7 As New DataColumn("GravadaNeta", GetType(System.String))
        Dim column8 As New DataColumn("GravadaBruta", GetType(System.String))
        Dim column9 As New DataColumn("baseGravadaIva", GetType(System.String))
        Dim column13 As New DataColumn("Iva", GetType(System.String))
        Dim column14 As New DataColumn("PorIva", GetType(System.String))
        Dim column11 As New DataColumn("PorDesc", GetType(System.String))
        Dim column12 As New DataColumn("Descuento", GetType(System.String))
        Dim column15 As New DataColumn("Eliminado", GetType(System.Int16))
        Dim column17 As New DataColumn("UltimoCosto", GetType(System.String))
        Dim col1 As New DataColumn("CodMoneda", GetType(System.Int64))
        Dim col2 As New DataColumn("Precioventabruto", GetType(System.String))
        Dim col21 As New DataColumn("Precioventabrutodec", GetType(System.String))
        Dim col3 As New DataColumn("Precioventaneto", GetType(System.String))
        Dim col4 As New DataColumn("Precioventanetoiva", GetType(System.String))
        Dim col5 As New DataColumn("Precioventalista", GetType(System.String))
        Dim col8 As New DataColumn("Costopromedio", GetType(System.String))

        Dim col9 As New DataColumn("CoefIva", GetType(System.String))
        Dim col10 As New DataColumn("Porcencomi", GetType(System.String))

        Dim col11 As New DataColumn("Facturar", GetType(System.String))
        Dim col12 As New DataColumn("Observacion", GetType(System.String))
        Dim col13 As New DataColumn("AnticipoPorPrecioItem", GetType(System.String))
        Dim col14 As New DataColumn("MONTOANTICIPO", GetType(System.String))

        ' Column positions follow this Add order, not the declaration order. Positional access and
        ' the default grid layout depend on it, so insert new columns at the end.
        detVentas.Columns.Add(column0)
        detVentas.Columns.Add(column)
        detVentas.Columns.Add(column3)

        detVentas.Columns.Add(column4)
        detVentas.Columns.Add(col2)
        detVentas.Columns.Add(col3)
        detVentas.Columns.Add(col4)
        detVentas.Columns.Add(col5)
        detVentas.Columns.Add(column5)
        detVentas.Columns.Add(column6)
        detVentas.Columns.Add(column7)
        detVentas.Columns.Add(column8)
        detVentas.Columns.Add(col21)
        detVentas.Columns.Add(column9)
        detVentas.Columns.Add(column15)
        detVentas.Columns.Add(column2)
        detVentas.Columns.Add(column13)
        detVentas.Columns.Add(column14)
        detVentas.Columns.Add(column11)
        detVentas.Columns.Add(col8)
        detVentas.Columns.Add(column17)
        detVentas.Columns.Add(column12)
        detVentas.Columns.Add(col1)
        detVentas.Columns.Add(col10)
        detVentas.Columns.Add(col11)
        detVentas.Columns.Add(col9)
        detVentas.Columns.Add(col12)
        detVentas.Columns.Add(col13)
        detVentas.Columns.Add(col14)

    End Sub

End Class
End Namespace
