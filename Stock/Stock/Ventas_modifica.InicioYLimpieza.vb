' Code for a sales-voucher form that builds and resets its working state: it sets up captions,
' fonts and in-memory tables, clears every input and binding, and switches the toolbar between
' browsing and editing. On load, Ventas_Load runs Texto to build the tables and attach the Esc
' handler, then limpiar to blank everything. Salir reads cmdGrabar.Enabled, which HabilitarBotones
' turns off and DeshabilitarBotones turns on, to decide whether Esc needs a confirmation. The
' gradient background reads the two colour pickers, and ColorChanged repaints when either changes.
' The clearing routines are public so that other parts of the form can return it to an empty
' voucher.
Namespace Stock
Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto rather than through Handles. It reacts only to
    ''' character code 27 (Esc); every other key falls through untouched.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim c As Short
        c = Asc(e.KeyChar)
        ' cmdGrabar is enabled only while editing (DeshabilitarBotones), so the confirmation
        ' appears only when there may be unsaved changes. In browse mode (HabilitarBotones) Esc
        ' closes at once.
        If c = 27 Then
            If Me.cmdGrabar.Enabled = True Then
                ' Answering No leaves the form open and keeps the voucher being entered; Yes falls
                ' through to Close.
                If MsgBox("¿Desea Cancelar la carga de este Comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ventas") = MsgBoxResult.No Then Exit Sub
                Me.Close()
            Else
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' One handler serves both colour pickers. Refresh forces a full repaint, so OnPaintBackground
    ''' redraws the gradient with the new colour straight away.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()

        ' Color.Name gives a known colour's name or, for a custom colour, its ARGB value in hex.
        ' That text is kept in Color1 and Color2.
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of a flat background colour.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim brush As Brush
        ' If the brush constructor throws, for example on an empty client rectangle while the form
        ' is minimized, the empty Catch leaves the background unpainted for that pass instead of
        ' raising an error during painting.
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
              TopLeftColor.Color, BottomRightColor.Color, _
              System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            ' brush stays Nothing when the constructor threw, so it is checked before Dispose. The
            ' brush is released on every paint to avoid leaking GDI handles.
            If Not brush Is Nothing Then brush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the form to an empty voucher. It clears text, labels, grids and detail tables,
    ''' resets state flags and totals, and rebuilds the payment and item tables. It needs Texto to
    ''' have run first, because detVentas is created only by MakeTable, which only Texto calls.
    ''' </summary>
    Public Sub limpiar()

        'Limpia Detalle de Productos
        limpiarDetalle()

        'LIMPIA TEXTBOX
        actualizaDetalle = True
        ' These flags are reset here so that panel display and save conditions start over for the
        ' next voucher.
        MostrarPanel = False
        YaMostroPrimerPanel = False
        CondicionGrabar = False

        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""

        ' ResetText puts the date picker back to its default value, and Refresh redraws it at
        ' once.
        Fecha1.ResetText()
        Fecha1.Refresh()


        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox35.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        ' TextBox13 and several TxtMoneda boxes below are reset to "0" rather than left empty,
        ' which keeps later numeric reads of those boxes from getting blank text.
        TextBox13.Text = "0"
        TextBox14.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        TextBox17.Text = ""
        TextBox18.Text = ""

        TextBox23.Text = ""
        TextBox24.Text = ""
        TextBox30.Text = ""
        TextBox27.Text = ""
        TextBox29.Text = ""
        TextBox26.Text = ""
        TextBox28.Text = ""
        TextBox32.Text = ""
        TextBox31.Text = ""
        TextBox33.Text = ""
        TextBox34.Text = ""
        TxtMoneda34.Text = ""

        TextBox34.Enabled = True
        TextBox35.Enabled = True

        CodigoLinea.Text = ""
        TextBox36.Text = ""
        TextBox5.Text = ""
        TextBox20.Text = ""
        TextBox21.Text = ""
        TextBox19.Text = ""
        TextBox37.Text = ""
        TextBox39.Text = ""
        ' Tag values are reset together with the text, because the Tag carries a value of its own
        ' beside what is shown.
        TextBox39.Tag = 0
        TextBox40.Text = ""
        TextBox40.Tag = 0
        TextBox41.Text = ""
        TextBox42.Text = ""
        TextBox4.Visible = False

        CmdImprimir.Enabled = True
        ' Each grid is unbound after its table is emptied, so that a new table can be bound later
        ' without the grid still pointing at the old one.
        detTarjeta.Rows.Clear()
        dgtarjetas.DataSource = Nothing
        ' Removing the table styles as well stops the layout of the previous voucher from carrying
        ' over when new data is bound.
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        DgCuotas.TableStyles.Clear()
        DgCuotas.DataSource = Nothing
        detTpy.Rows.Clear()
        dgTpy.DataSource = Nothing
        detRango.Rows.Clear()
        dgRangosGenerados.DataSource = Nothing
        detDsn.Rows.Clear()
        dgDsn.DataSource = Nothing
        dgEsn.DataSource = Nothing
        detSimcard.Rows.Clear()
        dgSimcard.DataSource = Nothing
        detVentas.Rows.Clear()
        detCobranza.Rows.Clear()
        detRemision.Rows.Clear()
        dtFormaCobro.Rows.Clear()
        dtCheque.Rows.Clear()
        dtTarjeta.Rows.Clear()
        dtNotaCredito.Rows.Clear()
        ' TextBox8 gets the integer 0, which VB converts to the text "0".
        TextBox8.Text = 0
        Estado = 0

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
        TxtMoneda13.Text = ""
        TxtMoneda14.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda16.Text = ""
        TxtMoneda17.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda19.Text = "0"
        TxtMoneda20.Text = "0"
        TxtMoneda21.Text = "0"
        TxtMoneda22.Text = "0"
        TxtMoneda23.Text = "0"
        TxtMoneda25.Text = "0"
        TxtMoneda26.Text = ""
        TxtMoneda27.Text = "0"
        TextBox24.Text = ""
        TxtMoneda30.Text = ""
        TxtMoneda29.Text = ""
        TxtMoneda28.Text = ""
        TxtMoneda31.Text = ""
        TxtMoneda32.Text = ""
        TxtMoneda33.Text = ""
        NumericUpDown1.Value = 0
        cuentacuota = 0
        TextBox22.Text = ""
        TextBox25.Text = ""

        Label19.Text = ""
        Label20.Text = ""
        Label21.Text = ""
        Label29.Text = ""
        Label31.Text = ""
        Label37.Text = "0"
        Label48.Text = ""
        Label45.Text = ""
        Label55.Text = ""
        Label51.Text = ""
        Label56.Text = ""
        Label61.Text = ""

        ' Resets the radio groups to their first option, which Texto labels Contado for
        ' RadioButton1.
        rbCotizacion1Venta.Checked = True
        rbCotizacion2Venta.Checked = True
        RadioButton1.Checked = True
        cmdGrabar.Text = ""
        GroupBox2.Enabled = True
        GroupBox7.Enabled = True
        TextBox6.Enabled = True


        'PANELES DE LOS TPYS
        Panel1.Visible = False
        Panel3.Visible = False
        Panel4.Visible = False
        Panel5.Visible = False
        Panel6.Visible = False
        Panel7.Visible = False
        Panel8.Visible = False
        Panel9.Visible = False
        Panel10.Visible = False
        Panel11.Visible = False
        Panel12.Visible = False


        ' Label86 shows status messages, so it is emptied for the new voucher.
        Label86.Text = "" 'Mensaje
        MostrarPaneles = True

        cotizacion.Text = "0"
        cotizacion1.Text = "0"
        cotizacion2.Text = "0"

        ' The amount fields and the change (vuelto) go back to zero so that a new payment does not
        ' build on the last one.
        importeFactura.Text = "0"
        importeFormaCobro.Text = "0"
        importeAuxiliar = 0
        importeIngresado = 0
        importeTotal = 0
        vuelto = 0
        'Carga predeterminada de forma de pago
        CargarFormaPago = 3

        'Flags de estado para distintos formularios
        EstadoDetalle = 0
        EstadoDetalle2 = 0
        EstadoDetalle3 = 0
        EstadoDetalle6 = 0
        EstadoDetalle7 = 0

        'Tablas de Cobranzas y Vueltos
        MakeTableFormaCobro()
        MakeTableCheque()
        MakeTableTarjeta()
        MakeTableNotaCredito()
        MakeTableTpy()
        MakeTableTarjetas()
        MakeTableDsn()
        MakeTableSimcard()

        TipoImpresion = "Ticket"

        'Limpiar las variables para el sorteo de los productos
        CantidadAux = 0
        ' The three product vectors are cleared together, so they start empty and stay the same
        ' length.
        VectorProductoCodigo.Clear()
        VectorProductoBarra.Clear()
        VectorProductoCantidad.Clear()

        DesBloquearControles()
        ASR = 0
        ' TextBox35 is left enabled but read-only, so it can show text and take focus while typing
        ' into it is blocked.
        TextBox35.ReadOnly = True

    End Sub

    ''' <summary>
    ''' Removes the data bindings from the TxtMoneda boxes. A property already bound cannot be bound
    ''' again without an exception, so this must run before the boxes are bound to another record.
    ''' TxtMoneda boxes not listed keep their bindings.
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
        TxtMoneda13.DataBindings.Clear()
        TxtMoneda14.DataBindings.Clear()
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda16.DataBindings.Clear()
        TxtMoneda17.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        TxtMoneda19.DataBindings.Clear()
        TxtMoneda20.DataBindings.Clear()
        TxtMoneda21.DataBindings.Clear()
        TxtMoneda22.DataBindings.Clear()
        TxtMoneda23.DataBindings.Clear()
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda26.DataBindings.Clear()
        TxtMoneda27.DataBindings.Clear()
        TxtMoneda31.DataBindings.Clear()
        TxtMoneda32.DataBindings.Clear()

    End Sub
    ''' <summary>
    ''' Same as LimpiarDatabindsMoneda for the text boxes, labels, date picker and CodigoLinea that
    ''' show header fields. After this the controls keep their current text but no longer follow a
    ''' data source.
    ''' </summary>
    Public Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        ' Refresh redraws the date picker right after it is unbound.
        Fecha1.Refresh()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox35.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        TextBox13.DataBindings.Clear()
        TextBox15.DataBindings.Clear()
        TextBox16.DataBindings.Clear()
        TextBox17.DataBindings.Clear()
        TextBox18.DataBindings.Clear()
        CodigoLinea.DataBindings.Clear()
        TextBox41.DataBindings.Clear()
        Label19.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label21.DataBindings.Clear()
        Label29.DataBindings.Clear()
        Label31.DataBindings.Clear()
        Label61.DataBindings.Clear()
        TextBox42.DataBindings.Clear()
    End Sub


    ''' <summary>
    ''' Clears only the entry line for the current item, not the whole voucher. limpiar calls it
    ''' first and then clears several of the same boxes again.
    ''' </summary>
    Private Sub limpiarDetalle()

        'BOTONES EN EL DETALLE POS
        Nuevo1.BringToFront()
        ' Each detail button comes as a stacked pair; bringing the "1" control to the front and
        ' sending the "2" control back shows the first of each pair.
        Nuevo2.SendToBack()
        Copiar1.BringToFront()
        Copiar2.SendToBack()
        Zoom1.BringToFront()
        Zoom2.SendToBack()
        Volcar1.BringToFront()
        Volcar2.SendToBack()

        'LIMPIA TEXTBOX
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox35.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda33.Text = ""
        TextBox36.Text = ""
        TextBox38.Text = ""
        TextBox35.Enabled = True
    End Sub

    ''' <summary>
    ''' One-time setup called from Ventas_Load: captions, decimal places, hidden helper fields,
    ''' fonts and colours, the in-memory tables, and the Esc handler.
    ''' </summary>
    Private Sub Texto()
        ' The lookup tables are created here, before MakeTable and the other builders, so that
        ' they exist before any search fills them.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        Label1.Text = "Cliente*"
        Label2.Text = "Tipo de Comprobante*"
        Label3.Text = "Numero"
        Label4.Text = "Fecha*"
        Label5.Text = "Moneda*"
        Label6.Text = "Cotizacion 1"
        Label7.Text = "Cotizacion 2"
        Label8.Text = "Código*"
        Label9.Text = "Descripción"
        Label70.Text = "Origen"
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
        Label28.Text = "Vendedor*"
        Label30.Text = "% Descuento"
        Label32.Text = "Sucursal*"
        Label34.Text = "Dirección de envío"
        Label35.Text = "Importe Cobrado"
        Label36.Text = "Vuelto"
        Label71.Text = "% Desc."
        Label72.Text = "Prioridad"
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
        Label84.Text = "O.T."

        RadioButton1.Text = "Contado"
        RadioButton2.Text = "Crédito"
        RadioButton3.Text = "Incluido"
        RadioButton4.Text = "Desglosado"

        ''Ajuste de Decimales
        TxtMoneda3.TxtMonedaDecimales = 5

        ' Quantity and amount boxes take their decimal places from Principal's settings, so they
        ' follow the global configuration instead of a fixed count like TxtMoneda3's 5.
        TxtMoneda19.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda20.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda21.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda22.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda23.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda17.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda26.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda33.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE

        ' Zero decimals makes TxtMoneda16 show whole numbers only.
        TxtMoneda16.TxtMonedaDecimales = 0

        ' These controls are hidden but still used: limpiar and the binding routines keep writing
        ' to them, so they hold values the user does not see.
        TextBox1.Visible = False
        TextBox8.Visible = False
        TextBox11.Visible = False
        TextBox12.Visible = False
        TextBox13.Visible = False
        TextBox14.Visible = False
        TextBox15.Visible = False
        TextBox16.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda19.Visible = False
        TxtMoneda20.Visible = False
        TxtMoneda21.Visible = False
        TxtMoneda22.Visible = False
        TxtMoneda23.Visible = False
        TxtMoneda24.Visible = False
        TxtMoneda27.Visible = False
        CodigoLinea.Visible = False
        TxtMoneda31.Visible = False
        TxtMoneda32.Visible = False
        TextBox40.Visible = False

        'TIPO DE LETRA
        Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        Label61.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, Drawing.FontStyle.Bold)
        TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, Drawing.FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        TextBox42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Bold)
        TextBox42.ForeColor = Color.IndianRed
        RadioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14, Drawing.FontStyle.Bold)
        RadioButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14, Drawing.FontStyle.Bold)
        RadioButton1.ForeColor = System.Drawing.Color.Blue
        RadioButton2.ForeColor = System.Drawing.Color.Blue
        Label78.Font = New System.Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Bold)
        Label79.Font = New System.Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Bold)
        Label81.Font = New System.Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Bold)
        Label82.Font = New System.Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Bold)
        Label78.ForeColor = System.Drawing.Color.Purple
        Label79.ForeColor = System.Drawing.Color.Purple
        Label81.ForeColor = System.Drawing.Color.Purple
        Label82.ForeColor = System.Drawing.Color.Purple
        Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, Drawing.FontStyle.Bold)
        Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, Drawing.FontStyle.Bold)
        Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, Drawing.FontStyle.Bold)
        Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, Drawing.FontStyle.Bold)
        Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, Drawing.FontStyle.Bold)
        Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, Drawing.FontStyle.Bold)
        Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, Drawing.FontStyle.Bold)

        Label37.ForeColor = Color.IndianRed

        TxtMoneda9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        TxtMoneda9.ForeColor = Color.IndianRed
        TxtMoneda10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        TxtMoneda10.ForeColor = Color.IndianRed
        TxtMoneda11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        TxtMoneda11.ForeColor = Color.IndianRed
        TxtMoneda12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        TxtMoneda12.ForeColor = Color.IndianRed
        TxtMoneda25.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        TxtMoneda25.ForeColor = Color.IndianRed
        Label84.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, Drawing.FontStyle.Bold)
        Label84.ForeColor = Color.Black
        TextBox39.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        TextBox39.ForeColor = Color.Black
        Label80.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, Drawing.FontStyle.Bold)
        Label80.ForeColor = Color.Black
        TextBox40.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        TextBox40.ForeColor = Color.Black
        TextBox41.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        TextBox41.ForeColor = Color.Black
        ' MakeTable is called only here, so detVentas is built once per form and is emptied later,
        ' never recreated.
        MakeTable()
        MakeTableFormaCobro()
        MakeTableCheque()
        MakeTableTarjeta()
        MakeTableNotaCredito()


        MakeTableTpy()
        MakeTableTarjetas()
        MakeTableDsn()
        MakeTableSimcard()

        ' The handler is added with AddHandler, so each call to Texto attaches one more copy. If
        ' Texto ran twice, Esc would run Salir twice.
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub
    'END TEXTO

    Private Function funFecha() As String
        ' Builds the date as day/month/year, each part zero-padded to two digits except the
        ' four-digit year. Each part reads Now separately.
        funFecha = Format(Now, "dd")
        funFecha = funFecha & "/" & Format(Now, "MM")
        funFecha = funFecha & "/" & Format(Now, "yyyy")
    End Function

    ''' <summary>
    ''' Browse mode: navigation, search, edit, void and delete are on, while save and cancel are
    ''' off. Because cmdGrabar is off, Salir lets Esc close without asking.
    ''' </summary>
    Public Sub HabilitarBotones()
        Me.cmdNuevo.Enabled = False
        Me.cmdModificar.Enabled = True
        Me.cmdAnular.Enabled = True
        Me.cmdGrabar.Enabled = False
        Me.cmdCancelar.Enabled = False
        Me.cmdEliminar.Enabled = True
        Me.cmdBuscar.Enabled = True
        Me.cmdPrimero.Enabled = True
        Me.cmdAnterior.Enabled = True
        Me.cmdSiguiente.Enabled = True
        Me.cmdUltimo.Enabled = True
        Me.cmdCobro.Enabled = True

        'BOTONES EN EL DETALLE POS
        cmdAceptaFormaCobro.Enabled = False
        cmdEliminaFormaCobro.Enabled = False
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
    ''' Edit mode, the reverse of HabilitarBotones: only save and cancel stay usable, navigation is
    ''' locked so the record cannot change in the middle of an edit, and the detail buttons appear.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        Me.cmdNuevo.Enabled = False
        Me.cmdModificar.Enabled = False
        Me.cmdAnular.Enabled = False
        Me.cmdGrabar.Enabled = True
        Me.cmdCancelar.Enabled = True
        Me.cmdEliminar.Enabled = False
        Me.cmdBuscar.Enabled = False
        Me.cmdPrimero.Enabled = False
        Me.cmdAnterior.Enabled = False
        Me.cmdSiguiente.Enabled = False
        Me.cmdUltimo.Enabled = False
        Me.cmdCobro.Enabled = False
        ' The TPY, ESN and Simcard buttons are switched off here, but HabilitarBotones does not
        ' switch them back on.
        cmdMostrarTPY.Enabled = False
        CmdMostrarESN.Enabled = False
        cmdMostrarSimcard.Enabled = False

        'BOTONES EN EL DETALLE POS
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
    ''' The order matters: Texto must build the tables and attach the Esc handler before limpiar
    ''' clears them.
    ''' </summary>
    Private Sub Ventas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Event wiring from Principal is applied both to the form and to Panel1 on its own, so
        ' controls inside that panel also get the shared events.
        Principal.AsignarEventos(Me)
        Principal.AsignarEventos(Panel1)
        CodigoLinea.Visible = True
        HabilitarPaneles()
        HabilitarBotones()
        Me.Texto()
        ' limpiar runs after HabilitarBotones, so the form opens empty and in browse mode, with
        ' focus on the Modificar button.
        limpiar()
        MoverLinea(Me, False)
        Configuraciones()
        OrdenPrioridad()
        cmdModificar.Focus()

    End Sub 'ventas_load

    'Crea detVentas
    Private Sub MakeTable()
        'Crear tabla detVentas
        detVentas = New DataTable("detVentas")
        Dim Lin As New DataColumn("Lin", GetType(Long))
        Dim cod_pro As New DataColumn("CodProducto", GetType(String))
        Dim cod_Linea As New DataColumn("CodLinea", GetType(Long))
        Dim cod_Prioridad As New DataColumn("CodPrioridad", GetType(Long))
        Dim cod_barra As New DataColumn("CodigoBarra", GetType(String))
        Dim num_prioridad As New DataColumn("NumPrioridad", GetType(String))
        Dim des_pro As New DataColumn("Descripcion", GetType(String))
        Dim cod_mone As New DataColumn("CodMonedaProducto", GetType(String))
        Dim cant As New DataColumn("Cantidad", GetType(String))
        Dim precio_vta_bruto As New DataColumn("Precioventabruto", GetType(String))
        Dim precio_vta_neto As New DataColumn("Precioventaneto", GetType(String))
        Dim precio_vta_lista As New DataColumn("Precioventalista", GetType(String))
        Dim costo_pro As New DataColumn("Costopromedio", GetType(String))
        Dim ultimo_costo As New DataColumn("UltimoCosto", GetType(String))
        Dim por_iva As New DataColumn("PorIva", GetType(String))
        Dim por_desc As New DataColumn("PorDesc", GetType(String))
        Dim por_comi As New DataColumn("Porcencomi", GetType(String))
        Dim desc As New DataColumn("Descuento", GetType(String))
        Dim Exenta As New DataColumn("Exenta", GetType(String))
        Dim Gravada As New DataColumn("Gravada", GetType(String))
        Dim iva As New DataColumn("Iva", GetType(String))
        Dim cod_Sucursal As New DataColumn("CodSucursal", GetType(String))
        Dim des_Sucursal As New DataColumn("DesSucursal", GetType(String))
        Dim Rangos As New DataColumn("Rangos", GetType(String))
        Dim NumCelular As New DataColumn("NumCelular", GetType(String))
        ' The columns are added in a fixed order, so code that reads detVentas by position depends
        ' on this order.
        detVentas.Columns.Add(Lin)
        detVentas.Columns.Add(cod_pro)
        detVentas.Columns.Add(cod_Linea)
        detVentas.Columns.Add(cod_Prioridad)
        detVentas.Columns.Add(cod_barra)
        detVentas.Columns.Add(num_prioridad)
        detVentas.Columns.Add(des_pro)
        detVentas.Columns.Add(cod_mone)
        detVentas.Columns.Add(cant)
        detVentas.Columns.Add(precio_vta_bruto)
        detVentas.Columns.Add(precio_vta_neto)
        detVentas.Columns.Add(precio_vta_lista)
        detVentas.Columns.Add(costo_pro)
        detVentas.Columns.Add(ultimo_costo)
        detVentas.Columns.Add(por_iva)
        detVentas.Columns.Add(por_desc)
        detVentas.Columns.Add(por_comi)
        detVentas.Columns.Add(desc)
        detVentas.Columns.Add(Exenta)
        detVentas.Columns.Add(Gravada)
        detVentas.Columns.Add(iva)
        detVentas.Columns.Add(cod_Sucursal)
        detVentas.Columns.Add(des_Sucursal)
        detVentas.Columns.Add(Rangos)
        detVentas.Columns.Add(NumCelular)
    End Sub

End Class  'class

End Namespace
