' Sets up and displays a production stock transfer form: the toolbar buttons, hover swaps for
' paired image controls, the currency and exchange-rate boxes, and loading a saved transfer's
' header into the controls. MonedaPredeterminada puts the default currency into TextBox5 and then
' calls MonedaCotizacion. MonedaCotizacion calls DecimalMonedas and then fetches the day's rates.
' The two AsignarDataBinds methods take the transfer code from TextBox8 and query its header into
' dtDescripcion. They bind the controls to it, set decimals from the saved currency, and clear the
' bindings so the values stay as plain text. They then load envases and detail and mark any linked
' productions. These methods share form fields such as dtMoneda, dtDescripcion, Candecimales,
' CodTicketBal, nomImpresora and intentoReenvios.
Namespace Stock
Partial Public Class TransferenciasProduccion
    Inherits System.Windows.Forms.Form


    Private Sub MonedaPredeterminada()
        Try
            ' Reads the first row of the company's default currency, ordered by PRIORIDAD. If that
            ' table has no rows, Rows(0) throws and the Catch cancels the form.
            dtMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo,
                                          "PRIORIDAD").Tables("Table")

            'PERDIDA DE COTIZACION
            TextBox5.Tag = dtMoneda.Rows(0)("CODMONEDA")
            TextBox5.Text = dtMoneda.Rows(0)("NUMMONEDA")
            Label9.Text = dtMoneda.Rows(0)("DESMONEDA")
            ' TextBox5.Tag must already hold the currency code here, because DecimalMonedas and
            ' the rate lookup inside MonedaCotizacion both read it.
            MonedaCotizacion()

        Catch
            ' Any failure lands here, whether the query fails, the table is empty or a column is
            ' missing. Cancelar runs afterwards, so the form does not stay half set up without a
            ' currency.
            Mensaje("No existe moneda predeterminada", WinPopup1)
            Cancelar()
        Finally

        End Try

    End Sub

    Private Sub MonedaCotizacion()
        Try
            ' Decimals are set before the rate text is filled, so the boxes format the rates with
            ' the right number of decimals.
            DecimalMonedas()
            '------------------Moneda cotizacion--------------
            Dim dtMonedaCotiz As New DataSet

            ' Rates are looked up by company, by the currency code held in TextBox5.Tag and by the
            ' date in Fecha1, so changing the date or the currency needs a new call.
            dtMonedaCotiz = funcion.Moneda_Cotizacion(EmpCodigo, TextBox5.Tag, Fecha1.FechaCadena)

            ' Bindings are cleared before Add because WinForms throws if a second binding targets
            ' the same Text property.
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", dtMonedaCotiz, "Table.Cotizacion1Venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dtMonedaCotiz, "Table.Cotizacion2Venta"))

            ' Adding the binding copies the rate from the DataSet's first row into Text. Clearing
            ' it straight away keeps that value as plain text, so edits do not write back into the
            ' DataSet.
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()

            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        Catch
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.Text = ""
            TxtMoneda2.Text = ""

        Finally
            ' A failed rate lookup blanks both rate boxes in the Catch. This check in
            ' Finally is the only warning, and it shows when either rate box is blank.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Does the same bind-then-clear rate lookup for the product's currency held in TextBox7.Tag
    ''' and fills TxtMoneda15. It has no Try, so an exception from the lookup or the binding reaches
    ''' the caller instead of blanking the box.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        '------------------Moneda cotizacion--------------
        Dim dtMonedaCotiz As New DataSet


        dtMonedaCotiz = funcion.Moneda_Cotizacion(EmpCodigo, TextBox7.Tag, Fecha1.FechaCadena)

        TxtMoneda15.DataBindings.Clear()

        TxtMoneda15.DataBindings.Add(New Binding("Text", dtMonedaCotiz, "Table.Cotizacion1Venta"))

        TxtMoneda15.DataBindings.Clear()

        TxtMoneda15.TextoSQL(TxtMoneda15.Text)

    End Sub
    ''' <summary>
    ''' Applies two separate rules. The rate boxes follow the company setting from DecimalPrincipal,
    ''' while the amount boxes follow the DECIMALES column of the currency in TextBox5.Tag.
    ''' </summary>
    Private Sub DecimalMonedas()
        'SACA LOS CEROS
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0

        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        ' Only the exact string "0" gives whole numbers. Any other returned text, including an
        ' empty one, gives CANDECIMALESIMPORTE. For example, a currency with DECIMALES 0 makes
        ' TxtMoneda4 through txtPrecio show whole amounts.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox5.Tag, EmpCodigo) = "0" Then
            ' Candecimales is a form field, so any later code that reads it sees the setting for
            ' the currency that was in TextBox5.Tag at the last call.
            Candecimales = 0
        Else
            Candecimales = CANDECIMALESIMPORTE
        End If

        TxtMoneda4.TxtMonedaDecimales = Candecimales
        TxtMoneda5.TxtMonedaDecimales = Candecimales
        TxtMoneda6.TxtMonedaDecimales = Candecimales
        txtPrecio.TxtMonedaDecimales = Candecimales
    End Sub
    ''' <summary>
    ''' Works like the amount rule in DecimalMonedas, but for the product currency in TextBox7.Tag.
    ''' A DECIMALES of "0" gives 0 decimals in TxtMoneda15 and TxtMoneda18, and anything else gives
    ''' CANDECIMALESIMPORTE.
    ''' </summary>
    Public Sub DecimalCotizacionProducto()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox7.Tag, EmpCodigo) <> "0" Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
        End If

    End Sub

    ''' <summary>
    ''' These toolbar Click handlers only pass control to the form method with the matching action,
    ''' so all behaviour lives in those methods.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub


    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        ImprimirComprobante(False)
    End Sub


    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub


    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub


    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub
    ''' <summary>
    ''' Instead of calling a method, this writes a keyword into txtFocus and moves focus there. The
    ''' effect therefore depends on the code that reads txtFocus, and changing the string changes
    ''' what runs there.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' Uses the same txtFocus mechanism as Volcar2_Click, this time with the text
    ''' "agregarNuevoDetalle()".
    ''' </summary>
    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub
    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' Each button is a pair of controls. Moving the pointer over the first one hides it and shows
    ''' the second, and leaving the second one reverses this. Clicks are handled on the second
    ''' control (Volcar2, Borrar2), which is the visible one while the pointer is over it.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub
    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub
    ''' <summary>
    ''' Swaps VolcarEnvase1 for VolcarEnvase2 in the same way as the other hover pairs.
    ''' </summary>
    Private Sub VolcarEnvase1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles VolcarEnvase1.MouseMove
        VolcarEnvase1.Visible = False
        VolcarEnvase2.Visible = True
    End Sub
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        ' The transfer code comes from the current row of dtCodigo, so the record navigation
        ' buttons decide which transfer this method loads.
        TextBox8.DataBindings.Add(New Binding("Text", dtCodigo, "CODTRANSFERENCIA"))
        dtDescripcion.Rows.Clear()
        ' Val turns blank or non-numeric text into 0. The header query runs before the zero check
        ' below.
        dtDescripcion = SentTransferenciasProduccion.DsRecorrerDescripcion(Val(TextBox8.Text))

        ' A code of 0 means there is no record to show, so nothing else is bound or loaded.
        If Val(TextBox8.Text) = 0 Then
            Exit Sub
        End If


        ' Each Text/Tag pair holds the visible number in Text and the internal code in Tag. Other
        ' methods read the Tag, for example DecimalMonedas reads TextBox5.Tag.
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))

        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSALDES"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "SUCURSALDESTINO"))
        Label3.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSALDES"))

        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))

        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTRANSFERENCIA"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHATRANSFERENCIA"))

        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        Label9.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))

        TextBox10.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCLOTEORIGEN"))
        TextBox10.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCLOTEORIGEN"))
        Label25.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCLOTEORIGEN"))

        TextBox20.DataBindings.Add(New Binding("Text", dtDescripcion, "NROTIMBRADO"))
        TextBox9.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSALLOTE"))
        TextBox9.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCLOTE"))
        Label23.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSALLOTE"))

        Label89.Visible = True
        Label91.Visible = True
        Label88.DataBindings.Add(New Binding("Text", dtDescripcion, "USUARIO"))
        Label89.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAGRABACION"))

        TextBox14.DataBindings.Add(New Binding("Text", dtDescripcion, "CHAPA"))
        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "CHOFER"))
        TextBox12.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCI"))

        ' Runs after TextBox5.Tag is bound to the record's CODMONEDA, so the decimals follow the
        ' currency the transfer was saved with and not the default one.
        DecimalMonedas()

        ' The rates come from the saved record's COTIZACION1 and COTIZACION2, not from a fresh
        ' lookup, so an old transfer shows the rates it was stored with.
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))


        ' The Tag binding only serves to read CODTICKETBAL into CodTicketBal. The label's Text is
        ' then built from two separate lookups.
        Label16.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODTICKETBAL"))

        CodTicketBal = Label16.Tag

        If CodTicketBal > 0 Then
            Dim BasculaDescricpion As String = funcion.Descripcion_Tabla("NUMBASCULA", "TRANSFERENCIABALANCEADO", "CODTICKETBAL", CodTicketBal, EmpCodigo)
            Dim TicketBalDescripcion As String = funcion.Descripcion_Tabla("NUMTICKETBAL", "TRANSFERENCIABALANCEADO", "CODTICKETBAL", CodTicketBal, EmpCodigo)
            ' An empty ticket number is shown as is. Otherwise CInt removes leading zeros, so
            ' "00045" is shown as 45, and text that is not numeric would throw.
            Label16.Text = "Bascula: " & BasculaDescricpion & "   Ticket Nro: " & If(TicketBalDescripcion = "", TicketBalDescripcion, (CInt(TicketBalDescripcion)))
            Label16.Visible = True
        Else
            Label16.Visible = False
        End If

        ' The Validated handlers are called with Nothing for sender and e to rerun their logic on
        ' the newly bound branch values, so they must not rely on either argument.
        TextBox1_Validated(Nothing, Nothing)
        TextBox2_Validated(Nothing, Nothing)


        ' Whichever branch runs, nomImpresora gets the IMPRESORA from DETPC for SucCodigo, this
        ' comprobante code and IpMaquina.
        If TextBox3.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "75", EmpCodigo) Then
            If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) = True Then
                nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
            Else
                nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
            End If
        Else
            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

        End If

        ' Clearing the bindings only after every value has been read keeps those values in the
        ' controls as plain text.
        LimpiarDatabinds()

        ' This runs after the bindings are gone, so the rates loaded from the record go through
        ' the same TextoSQL step as the freshly looked-up ones in MonedaCotizacion.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        CargarEnvase()
        CargarDetalle()

        ' A result above 0 means a chicken production detail refers to this transfer. The checkbox
        ' then shows that production's number and is checked.
        If funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLODETALLE", "CODTRANSFERENCIA = " & Val(TextBox8.Text) & "---", TextBox8.Text, EmpCodigo) > 0 Then

            FlatCheckBox1.Text = "Producción Nº " & funcion.Descripcion_Tabla("P.NUMPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "PD.CODTRANSFERENCIA", TextBox8.Text, EmpCodigo)
            FlatCheckBox1.Checked = True

        Else
            FlatCheckBox1.Text = "Sin Producción"
            FlatCheckBox1.Checked = False

        End If

        ' Does the same check against the hen production tables and shows the result in
        ' FlatCheckBox2.
        If funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINADETALLE", "CODTRANSFERENCIA = " & Val(TextBox8.Text) & "---", TextBox8.Text, EmpCodigo) > 0 Then

            FlatCheckBox2.Text = "Producción Gallina Nº " & funcion.Descripcion_Tabla("P.NUMPRODUCCION", "PRODUCCIONGALLINA P INNER JOIN PRODUCCIONGALLINADETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "PD.CODTRANSFERENCIA", TextBox8.Text, EmpCodigo)
            FlatCheckBox2.Checked = True

        Else
            FlatCheckBox2.Text = "Sin Producción Gallina"
            FlatCheckBox2.Checked = False

        End If

        ' Resets the resend counter for each loaded transfer, so attempts from a previous record
        ' do not carry over.
        intentoReenvios = 0

    End Sub

    ''' <summary>
    ''' Loads a transfer the same way as AsignarDataBinds, but without binding TextBox8 to dtCodigo.
    ''' The caller must put the code into TextBox8 first.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        LimpiarDatabinds()

        dtDescripcion.Rows.Clear()
        dtDescripcion = SentTransferenciasProduccion.DsRecorrerDescripcion(Val(TextBox8.Text))

        If Val(TextBox8.Text) = 0 Then
            Exit Sub
        End If


        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))

        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSALDES"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "SUCURSALDESTINO"))
        Label3.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSALDES"))

        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))

        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTRANSFERENCIA"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHATRANSFERENCIA"))

        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        Label9.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))

        TextBox10.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCLOTEORIGEN"))
        TextBox10.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCLOTEORIGEN"))
        Label25.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCLOTEORIGEN"))

        TextBox20.DataBindings.Add(New Binding("Text", dtDescripcion, "NROTIMBRADO"))
        TextBox9.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSALLOTE"))
        TextBox9.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCLOTE"))
        Label23.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSALLOTE"))

        Label89.Visible = True
        Label91.Visible = True
        Label88.DataBindings.Add(New Binding("Text", dtDescripcion, "USUARIO"))
        Label89.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAGRABACION"))

        TextBox14.DataBindings.Add(New Binding("Text", dtDescripcion, "CHAPA"))
        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "CHOFER"))
        TextBox12.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCI"))

        DecimalMonedas()

        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))

        Label16.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODTICKETBAL"))

        CodTicketBal = Label16.Tag

        If CodTicketBal > 0 Then
            Dim BasculaDescricpion As String = funcion.Descripcion_Tabla("NUMBASCULA", "TRANSFERENCIABALANCEADO", "CODTICKETBAL", CodTicketBal, EmpCodigo)
            Dim TicketBalDescripcion As String = funcion.Descripcion_Tabla("NUMTICKETBAL", "TRANSFERENCIABALANCEADO", "CODTICKETBAL", CodTicketBal, EmpCodigo)
            Label16.Text = "Bascula: " & BasculaDescricpion & "   Ticket Nro: " & If(TicketBalDescripcion = "", TicketBalDescripcion, (CInt(TicketBalDescripcion)))
            Label16.Visible = True
        Else
            Label16.Visible = False
        End If

        ' Unlike AsignarDataBinds, only TextBox1_Validated is rerun here.
        TextBox1_Validated(Nothing, Nothing)

        ' For the comprobante type matching number "75", the printer comes from
        ' codSucursalPertenece when the ULTIMO check returns True, and from
        ' codSucursalPerteneceDestino otherwise. Every other type uses codSucursalPertenece.
        If TextBox3.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "75", EmpCodigo) Then
            If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) = True Then
                nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
            Else
                nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPerteneceDestino & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
            End If
        Else
            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

        End If

        ' Same as in AsignarDataBinds: bound values are kept as plain text once the bindings are
        ' cleared.
        LimpiarDatabinds()

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        CargarEnvase()
        CargarDetalle()

        ' The linked-production checks repeat those in AsignarDataBinds, keyed by the code in
        ' TextBox8.
        If funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLODETALLE", "CODTRANSFERENCIA = " & Val(TextBox8.Text) & "---", TextBox8.Text, EmpCodigo) > 0 Then

            FlatCheckBox1.Text = "Producción Nº " & funcion.Descripcion_Tabla("P.NUMPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "PD.CODTRANSFERENCIA", TextBox8.Text, EmpCodigo)
            FlatCheckBox1.Checked = True

        Else
            FlatCheckBox1.Text = "Sin Producción"
            FlatCheckBox1.Checked = False

        End If

        If funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINADETALLE", "CODTRANSFERENCIA = " & Val(TextBox8.Text) & "---", TextBox8.Text, EmpCodigo) > 0 Then

            FlatCheckBox2.Text = "Producción Gallina Nº " & funcion.Descripcion_Tabla("P.NUMPRODUCCION", "PRODUCCIONGALLINA P INNER JOIN PRODUCCIONGALLINADETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "PD.CODTRANSFERENCIA", TextBox8.Text, EmpCodigo)
            FlatCheckBox2.Checked = True

        Else
            FlatCheckBox2.Text = "Sin Producción Gallina"
            FlatCheckBox2.Checked = False

        End If

        ' Resets the resend counter for the transfer that was found.
        intentoReenvios = 0

    End Sub

End Class
End Namespace
