' Holds the save, cancel, record-navigation, lookup, currency and printing procedures of the order
' form, plus the button and keyboard handlers that call them. Grabar validates garment type,
' fabric and quantity, then passes the header fields, many detail text values and the tables
' dtProduccion, dtShop and dt to SentOrdenFabricacion222.Insertar. Navigation moves the
' BindingContext position over dtCodigo, and AsignarDataBinds uses the current code to fetch
' dtDescripcion and fill the header controls. The shared flag CargarDatos is set by Grabar,
' Cancelar and Buscar. The next VerificarDatos call then reloads dtCodigo, so a navigation after a
' save or cancel sees fresh rows. The currency helpers copy decimal settings and exchange rates
' into the TxtMoneda fields through short-lived bindings.
Namespace Stock
Partial Public Class FrmOrdenfabricacion222
    Inherits System.Windows.Forms.Form

#Region "   Procedimientos"

    ''' <summary>
    ''' Checks the three required inputs in order and stops at the first failure, showing a popup
    ''' and focusing that field. Val returns 0 for empty or non-numeric text, so a garment type of
    ''' "abc" fails the first check just like an empty one.
    ''' </summary>
    Private Sub Grabar()
        If Val(TextBox7.Text) = 0 Then
            Mensaje("Ingrese Tipo de Prenda", WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If
        ' TextBox2.Tag holds the fabric code, filled either by the CODLINEA binding in
        ' AsignarDataBinds or by a lookup; a code of 0 means no fabric was chosen.
        If TextBox2.Tag = 0 Then
            Mensaje("Seleccione un Tejido", WinPopup1)
            TextBox2.Focus()
            Exit Sub
        End If
        ' Rejects an empty, non-numeric or zero quantity. For example, "0" gives Val 0 and is
        ' refused, while "12" passes.
        If txtmoneda1.Text = "" Or Val(txtmoneda1.Text) = 0 Then
            Mensaje("Ingrese una cantidad válida", WinPopup1)
            txtmoneda1.Focus()
            Exit Sub
        End If
        ' The caption of cmdGrabar selects the mode: "&Grabar" inserts a new order, and "&Grabar
        ' Mod." is the modify caption.
        If cmdGrabar.Text = "&Grabar" Then
            Dim chequear As Long
            ' Insertar gets the date as a string, the garment type and fabric codes from the Tags,
            ' the quantity as the control's base value and the company code. It also gets the
            ' three tables dtProduccion, dtShop and dt and the remaining field texts in a fixed
            ' order, so the argument order must match Insertar's parameters. A result of 0 signals
            ' a failed insert.
            chequear = SentOrdenFabricacion222.Insertar(Fecha1.FechaCadena, (TextBox7.Tag), (TextBox2.Tag), TextBox3.Text, TxtMoneda1.TxtMonedaBase, TextBox4.Text, EmpCodigo, TextBox1.Text,
                                                        TextBox11.Tag, txtmoneda3.Text, txtmoneda7.Text, txtmoneda8.Text, txtmoneda9.Text, txtmoneda10.Text, txtmoneda11.Text, txtmoneda13.Text,
                                                        txtmoneda14.Text, txtmoneda16.Text, txtmoneda20.Text, txtmoneda17.Text, txtmoneda19.Text, txtmoneda22.Text, txtmoneda21.Text, txtmoneda23.Text,
                                                        dtProduccion, dtShop, dt, TxtMoneda5.TxtMonedaBase, TxtMoneda69.TxtMonedaBase, TxtMoneda70.TxtMonedaBase, TxtMoneda71.TxtMonedaBase, TxtMoneda72.TxtMonedaBase,
                                                        TextBox25.Text, TextBox26.Text, TextBox27.Text, TextBox28.Text, TextBox29.Text, TextBox30.Text, TextBox31.Text,
                                                        TextBox32.Text, TextBox33.Text, TextBox34.Text, TextBox35.Text, TextBox36.Text, TextBox37.Text, TextBox38.Text, TextBox39.Text, txtmoneda24.Text, txtmoneda25.Text,
                                                        txtmoneda27.Text, txtmoneda28.Text, txtmoneda30.Text, txtmoneda31.Text, txtmoneda33.Text, txtmoneda34.Text, txtmoneda36.Text, txtmoneda37.Text, txtmoneda39.Text,
                                                        txtmoneda40.Text, txtmoneda42.Text, txtmoneda43.Text, txtmoneda45.Text, txtmoneda46.Text, txtmoneda48.Text, txtmoneda49.Text, txtmoneda51.Text, txtmoneda52.Text, txtmoneda54.Text,
                                                        txtmoneda55.Text, txtmoneda57.Text, txtmoneda58.Text, txtmoneda60.Text, txtmoneda61.Text, txtmoneda63.Text, txtmoneda64.Text, txtmoneda66.Text, txtmoneda67.Text)

            ' On failure the method returns before HabilitarBotones, so the form stays in its
            ' editing state and the user can correct the data and retry.
            If chequear = 0 Then
                Mensaje("Error al grabar", WinPopup1)
                Exit Sub
            End If
            Mensaje("Grabado correctamente", WinPopup1)
        ElseIf cmdGrabar.Text = "&Grabar Mod." Then
        End If
        ' After a save the buttons are restored and CargarDatos is set, so the next navigation
        ' reloads dtCodigo and includes the new order.
        Call HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        ' Resets the caption so that the next save runs in insert mode.
        If cmdGrabar.Text = "&Grabar Mod." Then cmdGrabar.Text = "&Grabar"
    End Sub

    ''' <summary>
    ''' Only a Yes answer does anything. Setting CargarDatos before VerificarDatos forces a full
    ''' reload of dtCodigo, and that reload rebinds the header to the current record.
    ''' </summary>
    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ordenfabricacion") = MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada", WinPopup1)
            Call Limpiar()
            Call HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            cmdNuevo.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Requires a selected order, identified by a nonzero TextBox1.Tag; when one is selected, this
    ''' method only moves focus to the New button.
    ''' </summary>
    Private Sub Eliminar()
        If Val(TextBox1.Tag) = 0 Then
            Mensaje("Seleccione una Orden de Fabricación", WinPopup1)
            Exit Sub
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Each navigation method first runs VerificarDatos, so any pending reload happens before the
    ''' position changes. It then sets the CurrencyManager position for dtCodigo and rebinds the
    ''' header for the new current code.
    ''' </summary>
    Sub Primero()
        VerificarDatos()
        BindingContext.Item(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Sub Siguiente()
        VerificarDatos()
        ' Adds one to the position; the CurrencyManager keeps the position inside the row range,
        ' so at the last row it stays there.
        BindingContext.Item(dtCodigo).Position += +1
        AsignarDataBinds()
    End Sub

    Sub Anterior()
        VerificarDatos()
        ' Subtracts one; at row 0 the position stays at 0.
        BindingContext.Item(dtCodigo).Position += -1
        AsignarDataBinds()
    End Sub

    Sub Ultimo()
        VerificarDatos()
        ' Moves to the last index, e.g. 10 rows give position 9.
        BindingContext.Item(dtCodigo).Position = BindingContext.Item(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Opens the lookup over adjustments joined with voucher type, concept and branch, filtered by
    ''' company. It shows the type as 'MENOS (-)' when TIPOAJUSTE is 0 and 'MAS (+)' otherwise, with
    ''' the date as dd/mm/yyyy (style 103) and the branch.
    ''' </summary>
    Sub Buscar()
        'llamada a la clase buscar
        MdBuscador.Buscar_Tabla("AJUSTE A INNER JOIN TIPOCOMPROBANTE TC ON A.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CONCEPTO C ON A.CODCONCEPTO = C.CODCONCEPTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL", "RTRIM(TC.NUMTIPOCOMPRO) + ' ' + RTRIM(NUMAJUSTE) + ' - ' + RTRIM(C.DESCONCEPTO)", "CODAJUSTE", "RTRIM(NUMAJUSTE)", "Buscar Ajuste", "A.CODEMPRESA = ", "", "", "(CASE WHEN TIPOAJUSTE = 0 THEN 'MENOS (-)' ELSE 'MAS (+)' END)", "Tipo", "CONVERT(VARCHAR(10),FECHAAJUSTE,103)", "Fecha", "RTRIM(S.NUMSUCURSAL) + ' ' + RTRIM(S.DESSUCURSAL)", "Sucursal", "", "", "")

        'controlo si aprete el boton v de la ventana buscar 
        If MdBuscador.Campo_clave_tablas <> "0" Then
            ' A key other than "0" means the user confirmed a row. Only the reload flag is set
            ' here, and the data is refreshed on the next VerificarDatos call.
            CargarDatos = True
        End If
    End Sub

    ''' <summary>
    ''' Reloads the list of order codes lazily, only when CargarDatos is True, and then clears the
    ''' flag. Later navigation reuses the same table and keeps its position.
    ''' </summary>
    Sub VerificarDatos()
        If CargarDatos = True Then
            ' Empties the old table before the variable is pointed at the newly fetched one.
            dtCodigo.Rows.Clear()

            ' The text "NULL" in SucCodigoPertenece selects the company-wide list; any other value
            ' restricts the list to that branch.
            If SucCodigoPertenece = "NULL" Then
                dtCodigo = SentOrdenFabricacion222.DsRecorrerCodigo(EmpCodigo)
            Else
                dtCodigo = SentOrdenFabricacion222.DsRecorrerCodigoSucursalPertenece(EmpCodigo, SucCodigoPertenece)
            End If
            ' Must run after dtCodigo is replaced, because existing bindings still refer to the
            ' previous table object.
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Fills the header from the current dtCodigo row. TextBox1 is bound to the row's code, that
    ''' code fetches dtDescripcion, and each header control is bound to a column. The clear helpers
    ''' run both before the bindings are added and again once the values are shown. Running them
    ''' first avoids adding a second binding for the same control property, which Windows Forms
    ''' rejects.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' TextBox1 shows CODORDENFABRICACION of the row at the current BindingContext position;
        ' that text is the key passed to DsRecorrerDescripcion.
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODORDENFABRICACION"))
        dtDescripcion.Rows.Clear()

        ' Val gives 0 when the Text is empty or not numeric.
        dtDescripcion = SentOrdenFabricacion222.DsRecorrerDescripcion(Val(TextBox1.Text))


        'Cabecera del comprobante
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHA"))

        ' Tag receives the internal garment-type code that Grabar validates and inserts, Text the
        ' visible number, and Label29 the description; the fabric fields below follow the same
        ' pattern.
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODRUBRO"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMRUBRO"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESRUBRO"))

        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODLINEA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMLINEA"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESLINEA"))

        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "MODELO"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "MODELO"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "CANTIDADSOLICITADA"))
        ' Sets the decimals of TxtMoneda1 after the quantity is bound.
        DecimalMoneda()

        Label12.DataBindings.Add(New Binding("Text", dtDescripcion, "USUARIO"))
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        'precarga de moneda para poder txtfocus en la linea inferior
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        ' TextoSQL is called with the control's current text so the value is in place before
        ' CargarDetalle runs.
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)


        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        ' Loads the detail part last, after the header values are in place.
        CargarDetalle()
    End Sub

    ''' <summary>
    ''' Follows the same bind-then-clear pattern as AsignarDataBinds, but uses adjustment columns:
    ''' concept, currency and two exchange rates.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        dtDescripcion.Rows.Clear()
        'Cabecera del comprobante


        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAAJUSTE"))
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCONCEPTO"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCONCEPTO"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCONCEPTO"))

        ' TextBox6.Tag receives the currency code that DecimalMoneda reads, which is why
        ' DecimalMoneda runs after this binding.
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
        DecimalMoneda()


        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        Label12.DataBindings.Add(New Binding("Text", dtDescripcion, "USUARIO"))

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        'precarga de moneda para poder txtfocus en la linea inferior
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        CargarDetalle()
    End Sub

    ''' <summary>
    ''' Without a configured printer name, only a "not printed" message is shown. Otherwise the
    ''' report is sent to nomImpresora as one uncollated copy, with start and end page 0.
    ''' </summary>
    Private Sub ImprimirComprobante()
        If MsgBox("¿Desea imprimir este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste") = MsgBoxResult.Yes Then
            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso", WinPopup1)
            Else
                Mensaje("Imprimiendo comprobante", WinPopup1)
                reporte = New Reportes.impAjuste
                'muestra la impresora en la que se va a imprimir 
                reporte.PrintOptions.PrinterName = nomImpresora
                reporte.PrintToPrinter(1, False, 0, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Takes the first row of the default-currency result. Any exception, including an empty result
    ''' where Rows(0) fails, shows a message and calls Cancelar, which still asks the user to
    ''' confirm.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            dtMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox6.Tag = (dtMoneda.Rows(0).Item("CODMONEDA"))
            TextBox6.Text = (dtMoneda.Rows(0).Item("NUMMONEDA"))
            Label7.Text = dtMoneda.Rows(0).Item("DESMONEDA")
            ' Runs after TextBox6.Tag is set, because the rate lookup uses that code.
            MonedaCotizacion()
        Catch
            Mensaje("No existe moneda predeterminada", WinPopup1)
            Cancelar()

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Two settings are made independently. The company-level flag from DecimalPrincipal sets the
    ''' decimals of TxtMoneda1 and TxtMoneda2. The DECIMALES value of the currency in TextBox6.Tag
    ''' sets Candecimales for TxtMoneda4, TxtMoneda6 and TxtMoneda12.
    ''' </summary>
    Private Sub DecimalMoneda()
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        'verifica si la moneda tiene decimales
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo) = "0" Then
            ' Only the exact text "0" disables decimals. For example, a currency with DECIMALES
            ' "0" gives 0 decimals in the grid fields even when the company flag is True.
            Candecimales = 0
        Else
            Candecimales = CANDECIMALESIMPORTE
        End If
        'decimales en los grid
        TxtMoneda4.TxtMonedaDecimales = Candecimales
        TxtMoneda6.TxtMonedaDecimales = Candecimales
        'decimales en la general 
        TxtMoneda12.TxtMonedaDecimales = Candecimales
    End Sub

    ''' <summary>
    ''' Copies the two sale rates for the chosen currency and date into TxtMoneda1 and TxtMoneda2,
    ''' and swallows any exception. The Finally block then warns when no rate was found.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dtMone As New DataSet
            DecimalMoneda()

            dtMone = funcion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena)

            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            ' The path "Table.Cotizacion1venta" reads column Cotizacion1venta of the DataSet table
            ' "Table", taking its first row as current.
            TxtMoneda1.DataBindings.Add(New Binding("Text", dtMone, "Table.Cotizacion1venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dtMone, "Table.Cotizacion2venta"))

            ' Removing the bindings right away leaves the copied values in the controls without
            ' tying them to dtMone.
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()


            'precarga de moneda para poder txtfocus en la linea inferior
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        Catch

        Finally
            ' Runs even after an exception. Only an exact text of "0" in either field triggers the
            ' warning, which includes the date used.
            If txtmoneda1.Text = "0" Or TxtMoneda2.Text = "0" Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same copy-through-binding approach for currency code 1 into txtmoneda15, but
    ''' without a Try, so a failing lookup propagates to the caller.
    ''' </summary>
    Private Sub CotizacionMonedaProducto()
        Dim dtMone As New DataSet


        dtMone = funcion.Moneda_Cotizacion(EmpCodigo, 1, Fecha1.FechaCadena)

        txtmoneda15.DataBindings.Clear()

        txtmoneda15.DataBindings.Add(New Binding("Text", dtMone, "Table.Cotizacion1Venta"))

        txtmoneda15.DataBindings.Clear()


        'precarga de moneda para poder txtfocus en la linea inferior
        txtmoneda15.TextoSQL(txtmoneda15.Text)

    End Sub

    Sub DecimalCotizacionProducto()
        ' When the DECIMALES lookup for currency code 1 compares equal to True, TxtMoneda15 and
        ' TxtMoneda18 get CANDECIMALESIMPORTE decimals; otherwise they get 0.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", "1", EmpCodigo) = True Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = CANDECIMALESIMPORTE

        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
        End If
    End Sub

#End Region

#Region "  Botones"

    ''' <summary>
    ''' Each button handler only delegates to the matching procedure above, so behaviour changes
    ''' belong in those procedures.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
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

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    Private Sub Volcar2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        agregarDetalle()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Borrar1 and Borrar2 sit in the same place as two images. Hovering Borrar1 swaps in Borrar2,
    ''' and leaving Borrar2 swaps back. Clicks are handled only on Borrar2, so the delete fires only
    ''' while the hover image is showing; Volcar1 and Volcar2 work the same way.
    ''' </summary>
    Private Sub b_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        'cambio las fotos al mover el mouse sobre los botones    
        Borrar1.Visible = False
        Borrar2.Visible = True

    End Sub

    Private Sub b_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        'cambio las fotos al salir el mouse sobre los botones
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    Private Sub v_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        'cambio de fotos al mover el mouse sobre los botones

        Volcar1.Visible = False
        Volcar2.Visible = True

    End Sub

    Private Sub v_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        'cambio de fotos al mover el mouse sobre los botones
        Volcar1.Visible = True
        Volcar2.Visible = False

    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Select Case Asc(e.KeyChar)
            ' Keys.Enter equals 13, the code of the carriage-return character, so comparing it
            ' with Asc(e.KeyChar) detects Enter.
            Case Keys.Enter
                TextBox2.Focus()
        End Select
        ' Typing "*" opens the garment-type lookup; a confirmed choice fills the code, number and
        ' description together.
        If Asc(e.KeyChar) = 42 Then '42 = *
            'llamada a la clase buscar
            MdBuscador.Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "", "", "", "", "", "", "", "", "", "", "", "", "")

            'controlo si aprete el boton v de la ventana buscar 
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox7.Tag = MdBuscador.Campo_clave_tablas
                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Label29.Text = MdBuscador.Campo_descripcion_tablas
            End If
            ' Marked as handled even when the lookup is cancelled, so the "*" never reaches the
            ' text.
            e.Handled = True
        End If

        ' Suppresses the null character so it never reaches the text.
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                ' Enter in the date moves on to TextBox1.
                TextBox1.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                txtFocus.Text = "linea"
                txtFocus.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
        End Select
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
            Case Keys.Down
        End Select
    End Sub

    Private Sub txtmoneda19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
            Case Keys.Down
        End Select
    End Sub

    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
            Case Keys.Down
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Both arrow keys leave the date for the garment-type field.
                TextBox7.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Up and Down move along the same chain as Enter: date, garment type, fabric.
                Fecha1.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        ' Shows whatever message the date control produced during its own validation, after focus
        ' leaves it.
        Mensaje(Fecha1.Mensaje, WinPopup1)
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' The helper receives cmdGrabar, TextBox7 and Label29 along with the RUBRO table and
        ' column names, and returns the message shown in the popup.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODRUBRO", "RUBRO", "DESRUBRO", "NUMRUBRO", EmpCodigo), WinPopup1)

        ' A Tag of 0 after validation means no valid garment type, so focus is sent back to the
        ' field.
        If TextBox7.Tag = 0 Then
            Mensaje("Tipo de prenda no válido", WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If
    End Sub


#End Region


End Class
End Namespace
