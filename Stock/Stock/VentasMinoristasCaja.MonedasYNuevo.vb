' Sets up a retail cash sale on the form and keeps its line items consistent. Nuevo resets the
' form and loads the default currency, exchange rates, VAT and price priority from the database,
' then shows or locks fields according to configuration flags. The hidden txtFocus box acts as a
' command slot: its text ("linea", "agregarNuevoDetalle()" or "nolimpia") tells its GotFocus
' handler whether to add the entered line, open a fresh line or only refocus. After a line is
' added, every row of that product gets the lowest list price, totals are recomputed and the
' credit limit is checked. DecimalMoneda sets canDecimales, which drives the rounding of row
' amounts.
Imports JalreNix

Imports System.IO.Ports

Namespace Stock
Partial Public Class VentasMinoristasCaja
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Makes two passes over detVentas. The first finds the lowest list price among rows with this
    ''' product code. The second writes that price as both net and gross price and recomputes
    ''' Gravada. Example: rows listed at 120 (quantity 2) and 100 (quantity 1) both become 100, with
    ''' Gravada 200 and 100.
    ''' </summary>
    Private Sub UnificarPrecioProductoEnDetalle(codProducto As Integer)

        Dim codIva As Integer = funcion.ExecuteScalar("SELECT CODIVA FROM PRODUCTOS WHERE CODPRODUCTO = " & codProducto)

        ' The two listed machine codes skip unification entirely, so each row keeps its own price.
        If IpMaquina <> "014" And IpMaquina <> "015" Then


            ' Products whose CODIVA is 1 are also left with per-row prices.
            If codIva <> "1" Then

                Dim precioMenor As Decimal = 0

                For Each fila As DataRow In detVentas.Rows
                    If CInt(fila("CODPRODUCTO")) = codProducto Then

                        ' Zero doubles as the "not yet set" marker, so the first matching row
                        ' always seeds precioMenor.
                        If precioMenor = 0 OrElse CDec(fila("precioventalista")) < precioMenor Then
                            precioMenor = CDec(fila("precioventalista"))
                        End If

                    End If

                Next

                ' If no positive price was found, for example when every matching row lists 0, no
                ' row is changed.
                If precioMenor > 0 Then

                    For Each fila As DataRow In detVentas.Rows
                        If CInt(fila("CODPRODUCTO")) = codProducto Then

                            fila("Precioventaneto") = precioMenor
                            fila("Precioventabruto") = precioMenor

                            ' Gravada is rebuilt from CANTIDAD so the row amount matches the new
                            ' price. It is rounded to the currency's decimals, so with 0 decimals
                            ' 2 × 99.6 gives 199.
                            fila("Gravada") = Math.Round(CDec(fila("CANTIDAD")) * precioMenor, canDecimales)
                        End If
                    Next
                End If
            End If
        End If

    End Sub

    Private Sub txtFocus_GotFocus(sender As Object, e As EventArgs) Handles txtFocus.GotFocus

        ' One-shot flag: this focus event is consumed and the flag is cleared, so the next focus
        ' is processed normally.
        If banIgnorarFocusPorStock Then
            banIgnorarFocusPorStock = False
            Exit Sub
        End If

        ' While this flag is set, the handler does nothing and the flag stays set.
        If NoForzarBajaLineaParaPoderAplicarLosDescuentos Then Exit Sub
        NoForzarBajaLineaParaPoderAplicarLosDescuentos = False

        If txtFocus.Text = "linea" Then
            ' The command is switched before agregarDetalle so the block below opens a fresh line
            ' afterwards. The exception is when agregarDetalle leaves "nolimpia", which stops the
            ' handler before price unification and totals.
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub

            UnificarPrecioProductoEnDetalle(TextBox9.Tag)

            dgDetalle.Refresh()

            ' Totals are recomputed after unification so they use the unified prices.
            MakeTotales()
            TextBox9.Focus()

            ' The limit check applies only when CONTROLLIMITE is 1 and RadioButton2 is checked. A
            ' negative TxtMoneda39 means the limit was exceeded.
            If CONTROLLIMITE = 1 And RadioButton2.Checked = True Then

                If CDec(TxtMoneda39.Text) < 0 Then
                    If UsuNivel = 1 Then
                        If MsgBox("El Cliente ha superado el Límite de Crédito establecido." & vbCrLf & "¿Desea Continuar?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "Venta Salón") = MsgBoxResult.No Then
                            EliminarDetalleLimite()
                            Exit Sub
                        End If
                    Else
                        ' This style shows only an OK button, so for users who are not level 1 the
                        ' last line is always removed.
                        If MsgBox("El Cliente ha superado el Límite de Crédito establecido." & vbCrLf & "Se eliminará el ultimo detalle...", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Critical, "Venta Salón") = MsgBoxResult.Ok Then
                            EliminarDetalleLimite()
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If

        ' Reached both after a "linea" entry and when this command was already pending.
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If

        If txtFocus.Text = "nolimpia" Then

            TextBox9.Focus()

        End If

        ' ControlLista runs on every path that gets this far, including "nolimpia".
        ControlLista()

    End Sub

    Private Sub MonedaPredeterminada()
        Try
            ' Any error is shown. The Finally block reports a missing default currency
            ' whenever TextBox6 ends up empty.
            Dim ds As New DataSet
            ds = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            ' Text and Tag bind to the first row of the default-currency table. DecimalMoneda
            ' reads TextBox6.Text and MonedaCotizacion reads TextBox6.Tag, so both must come after
            ' these bindings.
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            codmoneda = TextBox6.Tag
            DecimalMoneda()
            DecimalCotizacion()
            MonedaCotizacion()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una", WinPopup1)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Uses a bind-then-clear pattern: adding the binding copies the current row value into Text,
    ''' and clearing it detaches the box so later edits are not written back. Errors are silenced,
    ''' and the Finally block reports a missing rate when either text is empty. TextBox15 and
    ''' TextBox16 keep their Tag bindings.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim ds As New DataSet
            ds = funcion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion2Venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            TextBox15.DataBindings.Add(New Binding("Tag", ds, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", ds, "Table.MONEDA2"))
        Catch

        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Same bind-then-clear pattern for a given currency into TxtMoneda24. With no error handling,
    ''' exceptions reach the caller.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim ds As New DataSet
        ds = funcion.Moneda_Cotizacion(EmpCodigo, moneda, Fecha1.FechaCadena)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub

    ''' <summary>
    ''' Loads the sell rate of the currency held in TextBox10.Tag into TxtMoneda15.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim ds As New DataSet
        ds = funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

    ''' <summary>
    ''' A DECIMALES value of 0 means whole amounts. Otherwise CANDECIMALESIMPORTE is used for
    ''' canDecimales and all the sale amount fields.
    ''' </summary>
    Public Sub DecimalMoneda()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo) = 0 Then
            canDecimales = 0
            decimalesventas(canDecimales)
        Else
            canDecimales = CANDECIMALESIMPORTE
            decimalesventas(canDecimales)
        End If
    End Sub
    Private Sub decimalesventas(ByVal decimalventa As Integer)
        TxtMoneda4.TxtMonedaDecimales = decimalventa
        TxtMoneda5.TxtMonedaDecimales = decimalventa
        TxtMoneda6.TxtMonedaDecimales = decimalventa
        TxtMoneda7.TxtMonedaDecimales = decimalventa
        TxtMoneda8.TxtMonedaDecimales = decimalventa
        TxtMoneda9.TxtMonedaDecimales = decimalventa
        TxtMoneda10.TxtMonedaDecimales = decimalventa
        TxtMoneda11.TxtMonedaDecimales = decimalventa
        TxtMoneda12.TxtMonedaDecimales = decimalventa
        TxtMoneda13.TxtMonedaDecimales = decimalventa
        TxtMoneda14.TxtMonedaDecimales = decimalventa
        TxtMoneda25.TxtMonedaDecimales = decimalventa
        TxtMoneda27.TxtMonedaDecimales = decimalventa
        TxtMoneda32.TxtMonedaDecimales = decimalventa
    End Sub

    ''' <summary>
    ''' Rate fields get CANDECIMALESIMPORTE decimals only when DecimalPrincipal reports true for the
    ''' company, and whole numbers otherwise.
    ''' </summary>
    Public Sub DecimalCotizacion()
        If funcion.DecimalPrincipal(EmpCodigo) = True Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
            TxtMoneda15.TxtMonedaDecimales = 0
        End If
    End Sub

    Public Sub DecimalProducto()
        TxtMoneda18.TxtMonedaDecimales = 5
        TxtMoneda31.TxtMonedaDecimales = 5
    End Sub

    ''' <summary>
    ''' Only TxtMoneda24 depends on the currency; txtPrecio is always fixed at 5 decimals.
    ''' </summary>
    Public Sub DecimalPrecio(ByVal moneda As Long)
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) = 0 Then
            TxtMoneda24.TxtMonedaDecimales = 0
        Else
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        txtPrecio.TxtMonedaDecimales = 5
    End Sub

    ''' <summary>
    ''' Finds the default CODIVA, then looks up its percentage and coefficient. Val turns empty text
    ''' into 0 for that lookup. Errors are shown with full detail.
    ''' </summary>
    Private Sub IvaPredeterminado()
        Try
            Dim ds As New DataSet
            Dim ivas As New DataSet
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            ds = funcion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")

            TextBox12.DataBindings.Add(New Binding("Text", ds, "Table.CODIVA"))

            ivas = sentIva.DsRecorrerDescripcion2(Val(TextBox12.Text), EmpCodigo)

            TxtMoneda22.DataBindings.Add(New Binding("Text", ivas, "Table.PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New Binding("Text", ivas, "Table.COHEFICIENTE"))

            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()

            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno", WinPopup1)
            End If

        End Try
    End Sub

    Private Sub OrdenPrioridad()
        Try
            Dim dtPrioridad As New DataTable
            ' Only the first row of the priority order is used. If the table is empty, Rows(0)
            ' throws, the error is swallowed and the Tag keeps its earlier value.
            dtPrioridad = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo).Tables(0)
            TextBox14.Tag = dtPrioridad.Rows(0)("CODPRIORIDAD")
        Catch

        Finally
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique", WinPopup1)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Derives the instalment schedule from diasVencimiento. Up to 30 days gives one period of that
    ''' length and 0 cuotas (15 → frequency 15). An exact multiple of 30 gives monthly instalments
    ''' (90 → 3 cuotas of 30). Any other case keeps the whole span as the frequency with 0 cuotas.
    ''' </summary>
    Private Sub PrimerVencimiento()
        frecuencia = 0 : cantidadcuotas = 0
        If diasVencimiento <= 30 Then
            frecuencia = diasVencimiento
            cantidadcuotas = 0
        Else
            cantidadcuotas = diasVencimiento / 30
            If Int(cantidadcuotas) = cantidadcuotas Then
                frecuencia = 30
                cantidadcuotas = Int(cantidadcuotas)
            Else
                frecuencia = diasVencimiento
                cantidadcuotas = 0
            End If
        End If
    End Sub


    Private Sub Nuevo()


        ' ConfiguracionVenta runs first, and the flags checked below are read after it.
        ConfiguracionVenta()

        ' These machine codes force MODIFICAPRECIO to 1, which later makes TxtMoneda4 editable.
        If IpMaquina.Equals("014") Or IpMaquina.Equals("015") Then
            MODIFICAPRECIO = 1
            TextBox17.ReadOnly = False
        Else
            If UsuNivel = 3 Then
                TextBox17.ReadOnly = True
            Else
                TextBox17.ReadOnly = False
            End If
        End If


        btn_ReenvioVenta.Enabled = False

        ' The credit-limit labels and amounts are visible only when CONTROLLIMITE is nonzero.
        If CONTROLLIMITE = 0 Then
            Label49.Visible = False
            Label48.Visible = False
            Label47.Visible = False
            Label46.Visible = False
            TxtMoneda36.Visible = False
            TxtMoneda37.Visible = False
            TxtMoneda38.Visible = False
            TxtMoneda39.Visible = False
        Else
            Label49.Visible = True
            Label48.Visible = True
            Label47.Visible = True
            Label46.Visible = True
            TxtMoneda36.Visible = True
            TxtMoneda37.Visible = True
            TxtMoneda38.Visible = True
            TxtMoneda39.Visible = True
        End If

        limpiar()
        limpiarDetalle()
        ' Seeds the command so the first txtFocus focus opens a fresh detail line.
        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"
        DeshabilitarBotones()
        HabilitarPaneles()
        cmdGrabar.Text = "&Grabar"
        Me.TextBox17.Text = codSucursalMinorista.Trim
        ' The validation handlers are called directly with Nothing so their logic runs for the
        ' prefilled values.
        Me.TextBox17_Validated(Nothing, Nothing)
        TextBox3.Tag = funcion.Validar_Tabla("RANGOTICKET", "VENTASCONFIG", "CODCONFIG", "1", EmpCodigo)
        TextBox3.Text = funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", compminorista, EmpCodigo)
        Label20.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", compminorista, EmpCodigo)
        TextBox2.Tag = funcion.Validar_Tabla("CLIENTE", "VENTASCONFIG", "CODCONFIG", "1", EmpCodigo)
        TextBox2.Text = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
        Label19.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
        TextBox20.Text = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
        Fecha1.Text = Now.ToShortDateString
        ' The default currency must be bound before TextBox6_Validated runs on it.
        MonedaPredeterminada()
        TextBox6_Validated(Nothing, Nothing)
        If MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If
        If CALCIVA = 1 Then
            IvaPredeterminado()
        End If
        If CALCDESC = 1 Then
            TxtMoneda17.ReadOnly = False
        Else
            TxtMoneda17.ReadOnly = True
        End If
        OrdenPrioridad()
        Label45.Text = UsuDescripcion


        TextBox3_Validated(Nothing, Nothing)
        TextBox2_Validated(Nothing, Nothing)

        ' Both focus flags are reset so state left over from the previous sale cannot suppress
        ' line handling.
        NoForzarBajaLineaParaPoderAplicarLosDescuentos = False
        banIgnorarFocusPorStock = False

        cmdImportacion.Focus()

        ' Payment, retention and gift-card tables are emptied for the new sale.
        dtCheque.Rows.Clear()
        dtTarjeta.Rows.Clear()
        dtNotaCredito.Rows.Clear()
        dtFormaPago.Rows.Clear()
        dtRetencion.Rows.Clear()
        dtTDJRegalo.Rows.Clear()

    End Sub

End Class
End Namespace
