' Sets up a sales order form for a new entry: it fills the branch, the voucher type "EXP", today's
' date, the default currency with its exchange rates and decimal places, the default VAT and the
' price-priority code, then enables the entry controls. Nuevo drives the flow;
' MonedaPredeterminada in turn calls DecimalMoneda, DecimalCotizacion and MonedaCotizacion in that
' order. Several lookups bind a control to a DataSet and then clear the binding at once, so the
' control keeps only the current row's value as plain text. The text of txtFocus works as a flag
' that tells its GotFocus handler which action to run next.
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports BD.Funcion
Namespace Stock
Partial Public Class VentasOrdenes
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Unlocks the header, detail-entry and total controls so the user can type; Nuevo calls it
    ''' once the defaults are loaded.
    ''' </summary>
    Private Overloads Sub HabilitarPaneles()
        Me.TextBox17.Enabled = True
        Me.TextBox3.Enabled = True
        Me.TextBox4.Enabled = True
        Me.TextBox6.Enabled = True
        Me.Fecha1.Enabled = True

        Me.TxtMoneda17.Enabled = True
        Me.TextBox2.Enabled = True
        Me.TextBox7.Enabled = True
        Me.TextBox18.Enabled = True
        Me.TextBox9.Enabled = True
        Me.TextBox10.Enabled = True

        Me.TxtMoneda1.Enabled = True
        Me.TxtMoneda3.Enabled = True
        Me.TxtMoneda4.Enabled = True
        Me.TxtMoneda5.Enabled = True
        Me.TxtMoneda6.Enabled = True

        Me.Panel2.Enabled = True
        Me.LinkLabel1.Enabled = True
    End Sub
    ''' <summary>
    ''' The text of txtFocus names the pending action. For "linea" the flag is first set to
    ''' "agregarNuevoDetalle()", then agregarDetalle runs; if that call changed the flag to
    ''' "nolimpia" the handler stops there.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If Me.txtFocus.Text = "linea" Then
            'agregar nueva fila
            Me.txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If Me.txtFocus.Text = "nolimpia" Then Exit Sub
            Me.TextBox9.Focus()
        End If
        ' The checks are not exclusive. If "linea" was handled and the flag still reads
        ' "agregarNuevoDetalle()", agregarNuevoDetalle also runs here in the same event.
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            Me.TextBox9.Focus()
        End If
        If txtFocus.Text = "nolimpia" Then
            Me.TextBox9.Focus()
        End If
    End Sub
    Private Sub MonedaPredeterminada()
        Try
            'si encuentra moneda predeterminada
            Dim ds As New DataSet
            ' Binds the returned row's currency number to Text and its code to Tag. Tag must be
            ' filled before the cast below, and before MonedaCotizacion, which reads it.
            ds = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            Me.TextBox6.DataBindings.Clear()
            Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMMONEDA"))
            Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", ds, "Table.CODMONEDA"))
            Me.codmoneda = CType(Me.TextBox6.Tag, Long)
            ' DecimalMoneda reads TextBox6.Text and MonedaCotizacion reads its Tag and the Fecha1
            ' date, so the currency and the date must be set before these calls.
            DecimalMoneda()
            DecimalCotizacion()
            MonedaCotizacion()
        Catch
        Finally
            ' When no default currency came back, Text stays empty and the warning is shown,
            ' whether or not an exception was swallowed above.
            If Me.TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una", Me.WinPopup1)
            End If
        End Try
    End Sub
    Private Sub MonedaCotizacion()
        Try
            Dim ds As New DataSet
            ' Fetches the sale rates of the current currency for the date in Fecha1; binding and
            ' then clearing copies Cotizacion1Venta and Cotizacion2Venta into the two rate boxes
            ' as plain values.
            ds = Principal.funcion.Moneda_Cotizacion(EmpCodigo, CType(Me.TextBox6.Tag, Long), Me.Fecha1.FechaCadena)
            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda2.DataBindings.Clear()
            Me.TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.Cotizacion1Venta"))
            Me.TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.Cotizacion2Venta"))
            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda2.DataBindings.Clear()
            Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
            Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)
            Me.TextBox15.DataBindings.Clear()
            Me.TextBox16.DataBindings.Clear()
            ' Unlike the rate boxes, these Tag bindings are left in place.
            Me.TextBox15.DataBindings.Add(New System.Windows.Forms.Binding("Tag", ds, "Table.MONEDA1"))
            Me.TextBox16.DataBindings.Add(New System.Windows.Forms.Binding("Tag", ds, "Table.MONEDA2"))
        Catch
        Finally
            ' The Or checks both boxes, so an empty value in either rate triggers the warning with
            ' the date that was searched.
            If Me.TxtMoneda1.Text.Length = 0 Or Me.TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Me.Fecha1.FechaCadena & " , por favor ingrese una", Me.WinPopup1)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Copies rate 1 of the given currency, for the form's date, into TxtMoneda24. There is no Try
    ''' here, so lookup errors reach the caller.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim ds As New DataSet
        ds = Principal.funcion.Moneda_Cotizacion(EmpCodigo, moneda, Me.Fecha1.FechaCadena)
        Me.TxtMoneda24.DataBindings.Clear()
        Me.TxtMoneda24.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.Cotizacion1Venta"))
        Me.TxtMoneda24.DataBindings.Clear()
        Me.TxtMoneda24.TextoSQL(Me.TxtMoneda24.Text)
    End Sub
    ''' <summary>
    ''' Same lookup as CotizacionMonedaPrecio, but keyed by the product currency code held in
    ''' TextBox10.Tag; the result goes to TxtMoneda15.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim ds As New DataSet
        ds = Principal.funcion.Moneda_Cotizacion(EmpCodigo, CType(Me.TextBox10.Tag, Long), Me.Fecha1.FechaCadena)
        Me.TxtMoneda15.DataBindings.Clear()
        Me.TxtMoneda15.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.Cotizacion1Venta"))
        Me.TxtMoneda15.DataBindings.Clear()
        Me.TxtMoneda15.TextoSQL(Me.TxtMoneda15.Text)
    End Sub
    Public Sub DecimalMoneda()
        Dim decimales As String
        ' Looks up the currency's DECIMALES value by its number. Zero gives 0 decimals, and any
        ' other value gives CANDECIMALESIMPORTE: for example "2" and "4" both yield
        ' CANDECIMALESIMPORTE.
        decimales = funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Me.TextBox6.Text, EmpCodigo)
        If CType(decimales, Double) = 0 Then
            Me.canDecimales = 0
        Else
            Me.canDecimales = CANDECIMALESIMPORTE
        End If
        'asignar decimales total
        Me.TxtMoneda4.TxtMonedaDecimales = Me.canDecimales
        Me.TxtMoneda5.TxtMonedaDecimales = Me.canDecimales
        Me.TxtMoneda6.TxtMonedaDecimales = Me.canDecimales

        Me.TxtMoneda7.TxtMonedaDecimales = Me.canDecimales
        Me.TxtMoneda8.TxtMonedaDecimales = Me.canDecimales
        Me.TxtMoneda9.TxtMonedaDecimales = Me.canDecimales
        Me.TxtMoneda10.TxtMonedaDecimales = Me.canDecimales


        Me.TxtMoneda11.TxtMonedaDecimales = Me.canDecimales
        Me.TxtMoneda12.TxtMonedaDecimales = Me.canDecimales
        Me.TxtMoneda13.TxtMonedaDecimales = Me.canDecimales
        Me.TxtMoneda14.TxtMonedaDecimales = Me.canDecimales

        Me.TxtMoneda25.TxtMonedaDecimales = Me.canDecimales
        Me.TxtMoneda27.TxtMonedaDecimales = Me.canDecimales
        'asignar decimales neto
        Me.TxtMoneda32.TxtMonedaDecimales = Me.canDecimales

    End Sub
    Public Sub DecimalCotizacion()
        ' One company-wide flag chooses between CANDECIMALESIMPORTE and 0 decimals for the three
        ' exchange-rate boxes.
        If funcion.DecimalPrincipal(EmpCodigo) = True Then
            Me.TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            Me.TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
            Me.TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            Me.TxtMoneda1.TxtMonedaDecimales = 0
            Me.TxtMoneda2.TxtMonedaDecimales = 0
            Me.TxtMoneda15.TxtMonedaDecimales = 0
        End If
    End Sub
    Public Sub DecimalProducto()

        ' Product quantity fields always use five decimals, whatever the currency.
        Me.TxtMoneda18.TxtMonedaDecimales = 5
        Me.TxtMoneda31.TxtMonedaDecimales = 5

    End Sub
    Public Sub DecimalPrecio(ByVal moneda As Long)
        Dim decimales As String
        ' Applies the same zero/non-zero rule as DecimalMoneda, but looks the currency up by its
        ' code instead of its number, and applies it to the two price boxes.
        decimales = funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo)
        If CType(decimales, Double) = 0 Then
            'asignar decimales precio
            Me.TxtMoneda24.TxtMonedaDecimales = 0
            Me.txtPrecio.TxtMonedaDecimales = 0
        Else
            'asignar decimales precio
            Me.TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
            Me.txtPrecio.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
    End Sub
    'PARA SELECCIONAR IVA PREDETERMINADO
    Private Sub IvaPredeterminado()
        Try
            'traer iva predeterminado
            Dim ds As New DataSet
            Dim ds2 As DataSet
            ' Clearing first matters on repeat calls, because adding a second binding for the same
            ' property throws.
            Me.TextBox12.DataBindings.Clear()
            Me.TxtMoneda22.DataBindings.Clear()
            Me.TxtMoneda23.DataBindings.Clear()
            ds = funcion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")
            Me.TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.CODIVA"))
            ' Val turns the VAT code text into a number, with non-numeric text giving 0, and then
            ' reads that code's percentage and coefficient.
            ds2 = sentIva.DsRecorrerDescripcion2(Val(Me.TextBox12.Text), EmpCodigo)
            Me.TxtMoneda22.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds2, "Table.PORCENTAJEIVA"))
            Me.TxtMoneda23.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds2, "Table.COHEFICIENTE"))
            Me.TxtMoneda22.DataBindings.Clear()
            Me.TxtMoneda23.DataBindings.Clear()
            Me.TxtMoneda22.TextoSQL(Me.TxtMoneda22.Text)
            Me.TxtMoneda23.TextoSQL(Me.TxtMoneda23.Text)
        Catch ex As Exception
            ' Errors here are shown with full detail, and the Finally check still runs afterwards.
            MsgBox(ex.ToString)
        Finally
            If Me.TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno", Me.WinPopup1)
            End If
        End Try
    End Sub
    Private Sub OrdenPrioridad()
        Try
            'traer orden de prioridad de precio
            Dim ds2 As New DataTable
            ds2 = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)
            ' Only the first row's code is kept. An empty table makes Rows(0) throw, the exception
            ' is caught, and the Tag is left as it was.
            Me.TextBox14.Tag = ds2.Rows(0)("CODPRIORIDAD")
        Catch
        Finally
            If Me.TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique", Me.WinPopup1)
            End If
        End Try

    End Sub
    Private Sub PrimerVencimiento()
        ' Both outputs are reset so that no earlier value leaks into the result.
        Me.frecuencia = 0
        Me.cantidadcuotas = 0
        ' Splits diasVencimiento into a frequency and an instalment count. For example, 20 days
        ' gives frequency 20 with count 0, and 90 days gives 90/30 = 3, a whole number, so the
        ' frequency is 30 and the count is 3.
        If Me.diasVencimiento <= 30 Then
            Me.frecuencia = Me.diasVencimiento
            Me.cantidadcuotas = 0
        Else
            Me.cantidadcuotas = Me.diasVencimiento / 30
            If Int(Me.cantidadcuotas) = Me.cantidadcuotas Then
                Me.frecuencia = 30
                Me.cantidadcuotas = Int(Me.cantidadcuotas)
            Else
                Me.frecuencia = Me.diasVencimiento
                Me.cantidadcuotas = 0
            End If
        End If
    End Sub
    Private Sub Nuevo()
        ' The order matters: clear the form, set the branch and voucher type, then the date, and
        ' only then the currency, because the rate lookup uses the date.
        DeshabilitarBotones()
        limpiar()
        limpiarDetalle()
        Me.TextBox17.Tag = SucCodigo
        Me.TextBox17.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CType(SucCodigo, String), EmpCodigo)
        Me.Label31.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CType(SucCodigo, String), EmpCodigo)

        Me.TextBox3.Text = "EXP"
        ' Resolves the code of the "EXP" voucher type, then runs its Validated handler directly,
        ' with Nothing arguments, to apply the same logic a user edit would trigger.
        Me.TextBox3.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "EXP", CType(EmpCodigo, String))
        Me.Label20.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Me.TextBox3.Tag, EmpCodigo)
        TextBox3_Validated(Nothing, Nothing)

        ' The date is set and validated before MonedaPredeterminada, since the exchange rates are
        ' fetched for Fecha1.FechaCadena.
        Me.Fecha1.Text = Now.ToShortDateString
        Fecha1_Validated(Nothing, Nothing)

        MonedaPredeterminada()

        ' These set the flags that the focus handlers read to decide whether to add a detail line
        ' or instalments.
        Me.txtFocus.Text = "agregarNuevoDetalle()"
        Me.textfocus2.Text = "agregarcuotas()"
        HabilitarPaneles()
        cmdGrabar.Text = "&Grabar"

        ' ConfiguracionVenta runs before the MODIFICAPRECIO, CALCIVA and CALCDESC checks below. A
        ' MODIFICAPRECIO of 0 locks the price box, and any other value unlocks it.
        ConfiguracionVenta()
        If MODIFICAPRECIO = 0 Then
            Me.TxtMoneda4.ReadOnly = True
        Else
            Me.TxtMoneda4.ReadOnly = False
        End If
        ' The default VAT is loaded only when CALCIVA is exactly 1, and the discount box is
        ' editable only when CALCDESC is exactly 1.
        If CALCIVA = 1 Then
            IvaPredeterminado()
        End If
        If CALCDESC = 1 Then
            Me.TxtMoneda17.ReadOnly = False

        Else
            Me.TxtMoneda17.ReadOnly = True
        End If

        OrdenPrioridad()
        ' If the voucher type or TextBox4 is still empty, focus returns to the voucher field;
        ' otherwise entry starts at TextBox2.
        If Me.TextBox3.Text = "" Or Me.TextBox4.Text = "" Then
            Me.TextBox3.Focus()
        Else
            Me.TextBox2.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Unlike Nuevo, this keeps the loaded data and defaults. It only disables the buttons, moves
    ''' focus and relabels the save button, whose "&amp;" marks the Alt+G shortcut.
    ''' </summary>
    Private Sub Modificar()
        DeshabilitarBotones()
        Me.TextBox2.Focus()
        cmdGrabar.Text = "&Grabar Mod."
    End Sub
End Class
End Namespace
