' Sets up the sales budget form's defaults. It loads the company's default currency, exchange
' rates, VAT rate and price priority, and sets how many decimals each amount box shows. Lookups
' return DataSets, and each value is taken from the first row by adding a data binding to a
' control; most places then clear the binding, so the control keeps the value but stops following
' the DataSet. Exchange rates are fetched for the date in Fecha1, so that date must be set before
' the currency routines run, as Nuevo does. The sales and payment defaults both write the shared
' codmoneda field, and the txtFocus text box works as a state flag that is read when it gains
' focus.
Imports System.Data.SqlClient
Imports funcion.Funciones
Imports Presupuesto = SentPresupuesto.Presupuesto
Imports System.ComponentModel
Imports MetroFramework

Namespace Stock
Partial Public Class VentasPresupuesto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Re-enables the header and entry controls; Nuevo calls it after DeshabilitarBotones has
    ''' disabled the buttons.
    ''' </summary>
    Private Sub HabilitarPaneles()
        TextBox17.Enabled = True
        TextBox3.Enabled = True
        TextBox4.Enabled = True
        TextBox6.Enabled = True
        Fecha1.Enabled = True
        TxtMoneda17.Enabled = True
        TextBox2.Enabled = True
        TextBox7.Enabled = True
        TextBox18.Enabled = True
        TextBox9.Enabled = True
        TextBox10.Enabled = True
        TxtMoneda1.Enabled = True
        TxtMoneda3.Enabled = True
        TxtMoneda4.Enabled = True
        TxtMoneda5.Enabled = True
        TxtMoneda6.Enabled = True
        Panel2.Enabled = True
        LinkLabel1.Enabled = True
    End Sub

    ''' <summary>
    ''' txtFocus.Text holds a pending action rather than user text. When focus arrives, the value
    ''' set earlier decides whether a detail line is added, a new empty detail is started, or focus
    ''' only returns to TextBox9.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then  'cuando hace enter en chkIva
            ' Set before agregarDetalle runs. Unless agregarDetalle replaces it, the next If also
            ' fires and agregarNuevoDetalle runs straight after, so one Enter on the line leads to
            ' both calls.
            txtFocus.Text = "agregarNuevoDetalle()"
            Call agregarDetalle()
            ' agregarDetalle writes nolimpiar when the entry must not be cleared; leaving here
            ' skips both the refocus and the new-detail step.
            If txtFocus.Text = "nolimpiar" Then Exit Sub
            Call TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            Call agregarNuevoDetalle()
            Call TextBox9.Focus()
        End If
        ' A nolimpiar flag left by an earlier call only moves focus, so the entered values stay.
        If txtFocus.Text = "nolimpiar" Then
            Call TextBox9.Focus()
        End If
    End Sub

    Private Sub MonedaPredeterminada()
        Try
            Dim ds As New DataSet
            ds = Principal.funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            Call TextBox6.DataBindings.Clear()
            ' These two bindings are not cleared afterwards, so TextBox6 keeps following this
            ' DataSet until the next call clears them.
            Call TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            Call TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            ' Tag holds the internal code and Text holds the displayed number. DecimalMoneda looks
            ' up by the number and MonedaCotizacion by the Tag, so both must be filled before
            ' those calls.
            codmoneda = CLng(TextBox6.Tag)
            DecimalMoneda()
            DecimalCotizacion()
            Call MonedaCotizacion()
        Catch
        Finally
            ' The empty Catch swallows any failure above, so an empty currency number is the only
            ' sign left, and it raises the popup.
            If TextBox6.Text = "" Then
                Call Principal.Mensaje("No existe una moneda predeterminada, por favor ingrese una", Me.WinPopup1)
            End If
        End Try
    End Sub

    Private Sub MonedaCotizacion()
        Try
            Dim ds As New DataSet
            ' Rates depend on both the currency and the date taken from Fecha1, so a changed date
            ' needs this to run again.
            ds = Principal.funcion.Moneda_Cotizacion(Principal.EmpCodigo, CLng(TextBox6.Tag), Fecha1.FechaCadena)
            Call TxtMoneda1.DataBindings.Clear()
            Call TxtMoneda2.DataBindings.Clear()

            Call TxtMoneda1.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
            Call TxtMoneda2.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion2Venta"))
            ' Clearing right after adding keeps the first-row value in Text but detaches the box
            ' from the DataSet.
            Call TxtMoneda1.DataBindings.Clear()
            Call TxtMoneda2.DataBindings.Clear()
            Call TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            Call TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            Call TextBox15.DataBindings.Clear()
            Call TextBox16.DataBindings.Clear()
            ' Unlike the rate boxes, these Tags stay bound to the DataSet.
            Call TextBox15.DataBindings.Add(New Binding("Tag", ds, "Table.MONEDA1"))
            Call TextBox16.DataBindings.Add(New Binding("Tag", ds, "Table.MONEDA2"))

        Catch
        Finally
            ' Raises the popup if either rate box is empty once the lookup has finished or failed.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Call Principal.Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", Me.WinPopup1)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same bind-and-clear copy as MonedaCotizacion, but for the price's own currency and
    ''' with no Try, so a failing lookup reaches the caller.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(codMonedaPrecio As Long)
        Dim ds As New DataSet
        ds = Principal.funcion.Moneda_Cotizacion(Principal.EmpCodigo, codMonedaPrecio, Fecha1.FechaCadena)
        Call TxtMoneda24.DataBindings.Clear()

        Call TxtMoneda24.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        Call TxtMoneda24.DataBindings.Clear()
        Call TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub


    ''' <summary>
    ''' Fetches the sale rate for the currency whose code sits in TextBox10.Tag; like
    ''' CotizacionMonedaPrecio, it has no error handling.
    ''' </summary>
    Sub CotizacionMonedaProducto()
        Dim ds As New DataSet
        ds = Principal.funcion.Moneda_Cotizacion(Principal.EmpCodigo, CLng(TextBox10.Tag), Fecha1.FechaCadena)
        Call TxtMoneda15.DataBindings.Clear()

        Call TxtMoneda15.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        Call TxtMoneda15.DataBindings.Clear()
        Call TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

    Sub DecimalMoneda()


        ' DECIMALES works as a switch. Val gives 0 for 0, empty or non-numeric text, which means
        ' whole amounts; any other value, such as 2 or 4, gives the global CANDECIMALESIMPORTE
        ' rather than the stored count.
        If Val(Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, Principal.EmpCodigo)) = 0 Then
            canDecimales = 0
        Else
            canDecimales = Principal.CANDECIMALESIMPORTE
        End If

        ' canDecimales is a field, so the choice outlives this call; these boxes all take the same
        ' precision.
        TxtMoneda4.TxtMonedaDecimales = canDecimales
        TxtMoneda5.TxtMonedaDecimales = canDecimales
        TxtMoneda6.TxtMonedaDecimales = canDecimales
        TxtMoneda7.TxtMonedaDecimales = canDecimales
        TxtMoneda8.TxtMonedaDecimales = canDecimales
        TxtMoneda9.TxtMonedaDecimales = canDecimales
        TxtMoneda10.TxtMonedaDecimales = canDecimales
        TxtMoneda11.TxtMonedaDecimales = canDecimales
        TxtMoneda12.TxtMonedaDecimales = canDecimales
        TxtMoneda13.TxtMonedaDecimales = canDecimales
        TxtMoneda14.TxtMonedaDecimales = canDecimales
        TxtMoneda25.TxtMonedaDecimales = canDecimales
        TxtMoneda27.TxtMonedaDecimales = canDecimales
        TxtMoneda32.TxtMonedaDecimales = canDecimales

    End Sub

    Sub DecimalCotizacion()
        ' Rate boxes follow a company-wide setting, not the currency: DecimalPrincipal true gives
        ' CANDECIMALESIMPORTE places, false gives none.
        If Principal.funcion.DecimalPrincipal(Principal.EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda30.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda29.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda15.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
            TxtMoneda30.TxtMonedaDecimales = 0
            TxtMoneda29.TxtMonedaDecimales = 0
            TxtMoneda15.TxtMonedaDecimales = 0
        End If
    End Sub

    Sub DecimalProducto()
        ' Fixed at five places, whatever the currency or company settings.
        TxtMoneda18.TxtMonedaDecimales = 5
        TxtMoneda31.TxtMonedaDecimales = 5
    End Sub

    Sub DecimalPrecio(codMonedaPrecio As Long)
        ' Same switch as DecimalMoneda, but keyed by CODMONEDA, the internal code, rather than the
        ' displayed number.
        If Val(Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", codMonedaPrecio, Principal.EmpCodigo)) = 0 Then
            TxtMoneda24.TxtMonedaDecimales = 0
            txtPrecio.TxtMonedaDecimales = 0
        Else
            TxtMoneda24.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            txtPrecio.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        End If
    End Sub


    ''' <summary>
    ''' Mirrors MonedaPredeterminada for the payment section. It writes the same codmoneda field, so
    ''' whichever of the two runs last decides that value.
    ''' </summary>
    Private Sub MonedaPredeterminadaCobro()
        Try
            Dim ds As New DataSet
            ds = Principal.funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            Call TextBox24.DataBindings.Clear()
            Call Label45.DataBindings.Clear()
            Call Label45.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            Call TextBox24.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            Call TextBox24.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            ' Unlike TextBox6, these bindings are dropped once the values are copied.
            Call TextBox24.DataBindings.Clear()
            Call Label45.DataBindings.Clear()
            codmoneda = CLng(TextBox24.Tag)
            ' Moneda must be set before DecimalMonedaCobro, which looks up decimals by it.
            Moneda = TextBox24.Text
            Call DecimalMonedaCobro()
            Call MonedaCotizacionCobro()
        Catch
        Finally
            If TextBox24.Text = "" Then
                Call Principal.Mensaje("No existe una moneda predeterminada, por favor ingrese una", Me.WinPopup1)
            End If
        End Try
    End Sub

    Private Sub MonedaCotizacionCobro()
        Try

            Dim ds As New DataSet
            ' Payments read the purchase rates from the Compra columns, while the sales header
            ' reads the Venta columns.
            ds = Principal.funcion.Moneda_Cotizacion(Principal.EmpCodigo, CLng(TextBox24.Tag), Fecha1.FechaCadena)
            Call TxtMoneda30.DataBindings.Clear()
            Call TxtMoneda29.DataBindings.Clear()
            Call TxtMoneda30.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Compra"))
            Call TxtMoneda29.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion2Compra"))
            Call TxtMoneda30.DataBindings.Clear()
            Call TxtMoneda29.DataBindings.Clear()
            ' Decimals are set before TextoSQL runs on the copied rates.
            Call DecimalCotizacion()

            Call TxtMoneda30.TextoSQL(TxtMoneda30.Text)
            Call TxtMoneda29.TextoSQL(TxtMoneda29.Text)

        Catch
            ' Emptying both boxes on failure makes the Finally check raise the popup instead of
            ' keeping earlier rates.
            TxtMoneda30.Text = ""
            TxtMoneda29.Text = ""
        Finally
            ' Only the first rate is checked here, unlike MonedaCotizacion, which checks both.
            If TxtMoneda30.Text.Length = 0 Then
                Call Principal.Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", Me.WinPopup1)
            End If
        End Try

    End Sub

    Private Sub DecimalMonedaCobro()
        ' Same DECIMALES switch as DecimalMoneda, keyed by the payment currency number in Moneda;
        ' the result goes to canDecimalesFormaCobro.
        If Val(Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Moneda, Principal.EmpCodigo)) = 0 Then
            canDecimalesFormaCobro = 0
        Else
            canDecimalesFormaCobro = Principal.CANDECIMALESIMPORTE
        End If
        importeFormaCobro.TxtMonedaDecimales = canDecimalesFormaCobro
        TxtMoneda28.TxtMonedaDecimales = canDecimalesFormaCobro
    End Sub

    Private Sub IvaPredeterminado()
        Try
            Dim ds As New DataSet
            Dim dt As New DataSet
            Dim codIva As Long
            Call TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            Call TxtMoneda23.DataBindings.Clear()
            ' The default VAT code is bound into TextBox12 and stays bound; its Text then drives
            ' the rate lookup below.
            ds = Principal.funcion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", Principal.EmpCodigo, "PRIORIDAD")
            Call TextBox12.DataBindings.Add(New Binding("Text", ds, "Table.CODIVA"))
            ' Val turns an empty or non-numeric code into 0 before the lookup.
            dt = sentIva.DsRecorrerDescripcion2(Val(TextBox12.Text), Principal.EmpCodigo)
            Call TxtMoneda22.DataBindings.Add(New Binding("Text", dt, "Table.PORCENTAJEIVA"))
            Call TxtMoneda23.DataBindings.Add(New Binding("Text", dt, "Table.COHEFICIENTE"))
            Call TxtMoneda22.DataBindings.Clear()
            Call TxtMoneda23.DataBindings.Clear()
            Call TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            Call TxtMoneda23.TextoSQL(TxtMoneda23.Text)
        Catch ex As System.Exception
            ' Unlike the other loaders, this one shows a failure to the user with the full
            ' exception text.
            MsgBox(ex.ToString)
        Finally
            If TxtMoneda22.Text = "" Then
                Call Principal.Mensaje("No existe un IVA predeterminado, por favor ingrese uno", Me.WinPopup1)
            End If
        End Try

    End Sub


    Private Sub OrdenPrioridad()
        Try

            Dim dt As New DataTable
            ' Only the first row's CODPRIORIDAD is kept; an empty table makes Rows(0) throw, and
            ' the empty Catch swallows it.
            dt = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", Principal.EmpCodigo).Tables(0)
            TextBox14.Tag = dt.Rows(0).Item("CODPRIORIDAD")
        Catch
        Finally
            ' If the lookup threw, Tag still holds whatever it had before, and this check tests
            ' that value.
            If TextBox14.Tag = 0 Then
                Call Principal.Mensaje("No existe orden en Precio Prioridad, por favor verifique", Me.WinPopup1)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Splits diasVencimiento into frecuencia, the days between due dates, and cantidadcuotas, the
    ''' number of instalments.
    ''' </summary>
    Private Sub PrimerVencimiento()
        frecuencia = 0
        cantidadcuotas = 0
        ' Up to 30 days counts as one period: 20 days gives frecuencia 20 and cantidadcuotas 0.
        If diasVencimiento <= 30 Then
            frecuencia = diasVencimiento
            cantidadcuotas = 0
        Else
            cantidadcuotas = diasVencimiento / 30
            ' Only whole multiples of 30 become 30-day instalments: 90 gives 90 / 30 = 3, so
            ' frecuencia 30 and 3 cuotas. When the stored quotient has a fraction, the whole term
            ' becomes one period with 0 cuotas.
            If Int(cantidadcuotas) = cantidadcuotas Then
                frecuencia = 30
                cantidadcuotas = Int(cantidadcuotas)
            Else
                frecuencia = diasVencimiento
                cantidadcuotas = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets the form for a new budget; the order matters because later steps read what earlier
    ''' steps set.
    ''' </summary>
    Private Sub Nuevo()
        Call limpiar()
        Call limpiarDetalle()
        Call DeshabilitarBotones()
        ' Tag holds the branch code used as the lookup key, and TextBox17 and Label31 show that
        ' branch's number and description.
        TextBox17.Tag = 2
        TextBox17.Text = Principal.funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox17.Tag, Principal.EmpCodigo)
        Label31.Text = Principal.funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox17.Tag, Principal.EmpCodigo)
        ' The default voucher type comes from RANGOTICKET in the VENTASCONFIG row with code 1.
        TextBox3.Tag = Principal.funcion.Validar_Tabla("RANGOTICKET", "VENTASCONFIG", "CODCONFIG", "1 ", Principal.EmpCodigo)
        TextBox3.Text = Principal.funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, Principal.EmpCodigo)
        Label20.Text = Principal.funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, Principal.EmpCodigo)
        ' Validated handlers are called directly with Nothing to run their side effects for the
        ' preset values, so they must not depend on sender or e.
        Call TextBox3_Validated(Nothing, Nothing)
        Call TextBox4_Validated(Nothing, Nothing)
        TextBox2.Tag = 1
        TextBox2.Text = Principal.funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
        Label19.Text = Principal.funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
        ' The date is set before MonedaPredeterminada because exchange rates are fetched for
        ' Fecha1.
        Fecha1.Text = Now.ToShortDateString
        Call TextBox2_Validated(Nothing, Nothing)
        Call TextBox7_Validated(Nothing, Nothing)
        Call MonedaPredeterminada()

        ' Arms txtFocus so that the next time it gains focus, a new detail line is started.
        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"
        DeshabilitarBotones()
        HabilitarPaneles()
        cmdGrabar.Text = "&Grabar"
        TxtMoneda17.ReadOnly = True
        TxtMoneda1.ReadOnly = True

        Call Principal.ConfiguracionVenta()
        ' MODIFICAPRECIO = 0 locks TxtMoneda4 against editing; any other value unlocks it.
        If Principal.MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If

        ' The default VAT is loaded only when CALCIVA is 1.
        If Principal.CALCIVA = 1 Then
            Call IvaPredeterminado()
        End If
        Call OrdenPrioridad()

        TextBox9.Focus()

        ' Clears per-budget values so nothing carries over from the previous budget.
        celNumero = ""
        celNumero1 = ""
        MontoMiniCarga = 0

    End Sub

End Class
End Namespace
