' Loads a saved stock transfer into this detail form and sets its exchange rates and decimal
' places. AsignarDataBinds and AsignarDataBindsBuscar fetch the transfer header for the code in
' TextBox8 and bind each control to a column, so the binding fills it. They then load any scale
' ticket and its seal numbers and choose the printer. After that they drop the bindings, reformat
' the rates and load containers, detail lines and the production link. MonedaPredeterminada picks
' the default currency and hands off to MonedaCotizacion. DecimalMonedas reads the currency code
' from TextBox5.Tag, so that Tag must already be set when it runs.
Imports SentTransferencias.SentTransferencias
Imports AxMSComctlLib
Imports vb = Microsoft.VisualBasic

Namespace Stock
Partial Public Class TransferenciasDetalle
    Inherits System.Windows.Forms.Form

    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        ' TextBox8 is bound to the current row of dtCodigo, so its text is the transfer code of
        ' the record the caller has positioned on; every lookup below is keyed on that text.
        TextBox8.DataBindings.Add(New Binding("Text", dtCodigo, "CODTRANSFERENCIA"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentTransferencias.DsRecorrerDescripcion(Val(TextBox8.Text))
        ' Val returns a Double and Nothing converts to 0, so this block runs only for a nonzero
        ' code. For an empty or non-numeric TextBox8 the header fields stay unbound, but
        ' intentoReenvios is still reset at the end.
        If Val(TextBox8.Text) <> Nothing Then
            ' Each Text/Tag pair keeps the number the user sees in Text and the internal code in
            ' Tag. Later code reads TextBox3.Tag, TextBox5.Tag and Label16.Tag, so those Tag
            ' bindings must stay in place.
            TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
            TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
            Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
            TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSALDES"))
            TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "SUCURSALDESTINO"))
            Label3.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSALDES"))
            TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
            TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
            Label5.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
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
            Label88.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
            Label89.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAGRABACION"))

            ' This runs after TextBox5.Tag is bound, because DecimalMonedas looks up the decimal
            ' setting of that currency code.
            DecimalMonedas()
            ' This compares the displayed voucher number, not the code in Tag. Driver, vehicle
            ' plate and ID columns are bound only for voucher number 315.
            If TextBox3.Text = "315" Then
                'choferes
                TextBox14.DataBindings.Add(New Binding("Text", dtDescripcion, "CHAPA"))
                TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "CHOFER"))
                TextBox12.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCI"))
            End If


            TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
            Label16.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODTICKETBAL"))

            ' Label16.Tag receives CODTICKETBAL only through the binding just added; zero or less
            ' means the transfer has no scale ticket.
            CodTicketBal = Label16.Tag
            If CodTicketBal > 0 Then
                Dim balanza = funcion.Descripcion_Tabla("NUMBASCULA", "TRANSFERENCIABALANCEADO", "CODTICKETBAL", CodTicketBal, EmpCodigo)
                Dim ticketBalanza = funcion.Descripcion_Tabla("ISNULL(NUMTICKETBAL,'')", "TRANSFERENCIABALANCEADO", "CODTICKETBAL", CodTicketBal, EmpCodigo)
                ' An empty ticket number becomes "0" before CInt, so the label reads "Ticket Nro:
                ' 0" instead of throwing. Leading zeros are dropped, so "00042" shows as 42.
                Label16.Text = "Bascula: " & balanza & "   Ticket Nro: " & CInt(If(ticketBalanza = "", "0", ticketBalanza))
                Label16.Visible = True

                datosBalanza = Nothing

                datosBalanza = SentTransferencias.DsRecorrerBasculaDetalle(CodTicketBal, EmpCodigo)

                ' The test uses TextBox14's text as it stands after the 315 branch. When a plate
                ' is present, the three driver fields are rebound to the scale record, replacing
                ' the values that came from the transfer header.
                If TextBox14.Text <> "" Then
                    TextBox11.DataBindings.Clear()
                    TextBox12.DataBindings.Clear()
                    TextBox14.DataBindings.Clear()
                    TextBox11.DataBindings.Add(New Binding("Text", datosBalanza, "deschofer"))
                    TextBox12.DataBindings.Add(New Binding("Text", datosBalanza, "cichofer"))
                    TextBox14.DataBindings.Add(New Binding("Text", datosBalanza, "chapaVehiculo"))
                End If
                ' The seal arrays must hold at least six top entries, eight side entries and two
                ' auxiliary entries, because the indexes below are fixed.
                TextBox15.Text = datosBalanza.precintasArriba(0)
                TextBox16.Text = datosBalanza.precintasArriba(1)
                TextBox17.Text = datosBalanza.precintasArriba(2)
                TextBox18.Text = datosBalanza.precintasArriba(3)

                TextBox24.Text = datosBalanza.precintasArriba(4)
                TextBox23.Text = datosBalanza.precintasArriba(5)

                TextBox22.Text = datosBalanza.precintasLaterales(0)
                TextBox21.Text = datosBalanza.precintasLaterales(1)

                TextBox28.Text = datosBalanza.precintasLaterales(2)
                TextBox27.Text = datosBalanza.precintasLaterales(3)

                TextBox26.Text = datosBalanza.precintasLaterales(4)
                TextBox25.Text = datosBalanza.precintasLaterales(5)

                TextBox32.Text = datosBalanza.precintasLaterales(6)
                TextBox31.Text = datosBalanza.precintasLaterales(7)

                TextBox30.Text = datosBalanza.precintasAux(0)
                TextBox29.Text = datosBalanza.precintasAux(1)
            Else
                ' Without a ticket the label is hidden and the seal fields are cleared, so a
                ' previously shown transfer leaves nothing behind.
                Label16.Visible = False
                limpiarDatosBalanza()
            End If

            ' The Validated handlers are called directly with Nothing for sender and e. They run
            ' before the printer lookup, which reads codSucursalPertenece and
            ' codSucursalPerteneceDestino.
            Call TextBox1_Validated(Nothing, Nothing)
            Call TextBox2_Validated(Nothing, Nothing)
            ' Or evaluates both lookups every time. The comparison takes the codes of voucher
            ' numbers 75 and 315 from TIPOCOMPROBANTE rather than assuming them.
            If TextBox3.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "75", EmpCodigo) Or TextBox3.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "315", EmpCodigo) Then
                ' For these two voucher types, a DETPC row flagged ULTIMO for the origin branch
                ' and this machine's IP selects the origin branch's printer. Without one, the
                ' printer is taken from the destination branch's row.
                If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                Else
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPerteneceDestino & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                End If
            Else
                nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
            End If

            ' Bindings are dropped only after every value read from them above has been used.
            LimpiarDatabinds()
            ' Each rate's current text is passed back through the control's TextoSQL, after
            ' DecimalMonedas has set its decimal places.
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            CargarEnvase()
            CargarDetalle()

            ' A count above zero means a production record references this transfer. The check box
            ' then shows that production's number and is checked; otherwise it reads "Sin
            ' Producción".
            If funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLODETALLE", "CODTRANSFERENCIA = " & Val(TextBox8.Text) & "---", TextBox8.Text, EmpCodigo) > 0 Then
                FlatCheckBox1.Text = "Producción Nº " & funcion.Descripcion_Tabla("P.NUMPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "PD.CODTRANSFERENCIA", TextBox8.Text, EmpCodigo)
                FlatCheckBox1.Checked = True
            Else
                FlatCheckBox1.Text = "Sin Producción"
                FlatCheckBox1.Checked = False
            End If
        End If

        ' The resend attempt counter starts again for each transfer loaded, whether or not the
        ' code was valid.
        intentoReenvios = 0

    End Sub
    ''' <summary>
    ''' Same load as AsignarDataBinds, but TextBox8 is not rebound, so it must already hold the code
    ''' to look up.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As System.Int64)
        LimpiarDatabinds()
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentTransferencias.DsRecorrerDescripcion(Val(TextBox8.Text))
        ' Here a zero code leaves the method before any binding or lookup, and intentoReenvios is
        ' not touched.
        If Val(TextBox8.Text) = Nothing Then Exit Sub
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSALDES"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "SUCURSALDESTINO"))
        Label3.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSALDES"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label5.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTRANSFERENCIA"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHATRANSFERENCIA"))
        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        Label9.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
        TextBox10.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCLOTEORIGEN"))
        TextBox10.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCLOTEORIGEN"))
        Label25.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCLOTEORIGEN"))

        Label89.Visible = True
        Label91.Visible = True
        Label88.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
        Label89.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAGRABACION"))

        TextBox20.DataBindings.Add(New Binding("Text", dtDescripcion, "NROTIMBRADO"))
        TextBox9.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSALLOTE"))
        TextBox9.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCLOTE"))
        Label23.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSALLOTE"))

        ' Decimal places are set before the rate bindings, so the bound rates display with the
        ' currency's precision.
        DecimalMonedas()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        If TextBox3.Text = "315" Then
            TextBox14.DataBindings.Add(New Binding("Text", dtDescripcion, "CHAPA"))
            TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "CHOFER"))
            TextBox12.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCI"))
        End If

        Label16.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODTICKETBAL"))

        CodTicketBal = Label16.Tag
        If CodTicketBal > 0 Then
            Dim balanza = funcion.Descripcion_Tabla("NUMBASCULA", "TRANSFERENCIABALANCEADO", "CODTICKETBAL", CodTicketBal, EmpCodigo)
            ' Unlike AsignarDataBinds, NUMTICKETBAL is read without ISNULL; an empty result still
            ' becomes 0 through the If below.
            Dim ticketBalanza = funcion.Descripcion_Tabla("NUMTICKETBAL", "TRANSFERENCIABALANCEADO", "CODTICKETBAL", CodTicketBal, EmpCodigo)
            Label16.Text = "Bascula: " & balanza & "   Ticket Nro: " & CInt(If(ticketBalanza = "", "0", ticketBalanza))
            Label16.Visible = True

            datosBalanza = Nothing

            datosBalanza = SentTransferencias.DsRecorrerBasculaDetalle(CodTicketBal, EmpCodigo)

            If TextBox14.Text <> "" Then
                TextBox11.DataBindings.Clear()
                TextBox12.DataBindings.Clear()
                TextBox14.DataBindings.Clear()
                TextBox11.DataBindings.Add(New Binding("Text", datosBalanza, "deschofer"))
                TextBox12.DataBindings.Add(New Binding("Text", datosBalanza, "cichofer"))
                TextBox14.DataBindings.Add(New Binding("Text", datosBalanza, "chapaVehiculo"))
            End If
            TextBox15.Text = datosBalanza.precintasArriba(0)
            TextBox16.Text = datosBalanza.precintasArriba(1)
            TextBox17.Text = datosBalanza.precintasArriba(2)
            TextBox18.Text = datosBalanza.precintasArriba(3)

            TextBox24.Text = datosBalanza.precintasArriba(4)
            TextBox23.Text = datosBalanza.precintasArriba(5)

            TextBox22.Text = datosBalanza.precintasLaterales(0)
            TextBox21.Text = datosBalanza.precintasLaterales(1)

            TextBox28.Text = datosBalanza.precintasLaterales(2)
            TextBox27.Text = datosBalanza.precintasLaterales(3)

            TextBox26.Text = datosBalanza.precintasLaterales(4)
            TextBox25.Text = datosBalanza.precintasLaterales(5)

            TextBox32.Text = datosBalanza.precintasLaterales(6)
            TextBox31.Text = datosBalanza.precintasLaterales(7)

            TextBox30.Text = datosBalanza.precintasAux(0)
            TextBox29.Text = datosBalanza.precintasAux(1)
        Else
            Label16.Visible = False
            limpiarDatosBalanza()
        End If

        ' Only the origin branch's Validated handler runs before the printer lookup here.
        Call TextBox1_Validated(Nothing, Nothing)
        If TextBox3.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "75", EmpCodigo) Or TextBox3.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "315", EmpCodigo) Then
            If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
            Else
                nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPerteneceDestino & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
            End If
        Else
            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
        End If

        LimpiarDatabinds()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        CargarEnvase()
        CargarDetalle()

        If funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLODETALLE", "CODTRANSFERENCIA = " & Val(TextBox8.Text) & "---", TextBox8.Text, EmpCodigo) > 0 Then
            FlatCheckBox1.Text = "Producción Nº " & funcion.Descripcion_Tabla("P.NUMPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "PD.CODTRANSFERENCIA", TextBox8.Text, EmpCodigo)
            FlatCheckBox1.Checked = True
        Else
            FlatCheckBox1.Text = "Sin Producción"
            FlatCheckBox1.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Predeterminado is asked for the MONEDA row ordered by PRIORIDAD. Row 0 is treated as the
    ''' default currency, and its code, number and name fill TextBox5 and Label9.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            dtMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            ' With no rows, Rows(0) throws. The Catch then shows the missing-currency message and
            ' cancels the form.
            TextBox5.Tag = dtMoneda.Rows(0)("CODMONEDA")
            TextBox5.Text = dtMoneda.Rows(0)("NUMMONEDA")
            Label9.Text = dtMoneda.Rows(0)("DESMONEDA")
            MonedaCotizacion()
        Catch
            Mensaje("No existe moneda predeterminada", WinPopup1)
            Call Cancelar()
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the selling rates for the currency in TextBox5.Tag on the date in Fecha1 and copies
    ''' them into the two rate boxes.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try

            ' Decimal places are set first, so that TextoSQL below formats the rates for the
            ' selected currency.
            DecimalMonedas()
            Dim dtMonedaCotizacion As New DataSet
            dtMonedaCotizacion = funcion.Moneda_Cotizacion(EmpCodigo, TextBox5.Tag, Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            ' The path "Table.Cotizacion1Venta" points at the first row of the DataSet's table
            ' named Table. Adding the binding copies the value in, and clearing it right away
            ' keeps the value without tying the box to the DataSet.
            TxtMoneda1.DataBindings.Add(New Binding("Text", dtMonedaCotizacion, "Table.Cotizacion1Venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dtMonedaCotizacion, "Table.Cotizacion2Venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Catch
        Finally
            ' Length = Nothing means a length of zero. The warning appears when either rate is
            ' empty, including after an exception swallowed by the empty Catch.
            If (TxtMoneda1.Text.Length = Nothing Or TxtMoneda2.Text.Length = Nothing) Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same bind-then-clear copy for the currency in TextBox7.Tag, but fills only
    ''' TxtMoneda15 with the first selling rate. It has no Try, so a failing lookup reaches the
    ''' caller.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim dtMonedaCotizacion As New DataSet
        dtMonedaCotizacion = funcion.Moneda_Cotizacion(EmpCodigo, TextBox7.Tag, Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", dtMonedaCotizacion, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

    ''' <summary>
    ''' The two rate boxes take their precision from the company setting DecimalPrincipal: zero
    ''' decimals when it is false, CANDECIMALESIMPORTE otherwise.
    ''' </summary>
    Private Sub DecimalMonedas()
        If Not funcion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        ' Only a DECIMALES value of exactly "0" gives whole-number amounts. "2", an empty string
        ' or any other value gives CANDECIMALESIMPORTE.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox5.Tag, EmpCodigo) = "0" Then
            Candecimales = 0
        Else
            Candecimales = CANDECIMALESIMPORTE
        End If

        ' The chosen precision is stored in Candecimales and applied to the amount boxes and the
        ' price box.
        TxtMoneda4.TxtMonedaDecimales = Candecimales
        TxtMoneda5.TxtMonedaDecimales = Candecimales
        TxtMoneda6.TxtMonedaDecimales = Candecimales
        txtPrecio.TxtMonedaDecimales = Candecimales
    End Sub

End Class
End Namespace
