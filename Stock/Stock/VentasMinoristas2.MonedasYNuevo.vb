' Prepares a retail sale form with its defaults: the default currency and its exchange rates for
' the sale date, decimal places for amount, rate and price fields, the default VAT, the price
' priority order and an installment split of a due period. Nuevo drives the sequence: it sets
' permissions and visibility, clears the form, loads a configured client and voucher type, sets
' today's date, then loads currency, VAT and priority. Most lookups bind a control to a returned
' DataSet to pull a first-row value into it, then clear the binding. Codes travel between methods
' through control Tags and shared fields.
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports Principal.conexion
Imports Principal.funcion
Imports System.ComponentModel
Namespace Stock
Partial Public Class VentasMinoristas2
    Inherits System.Windows.Forms.Form

#Region "Funciones"
    ''' <summary>
    ''' The currency number goes to Text and its code to Tag. Both bindings must exist before the
    ''' calls below: DecimalMoneda reads TextBox6.Text, and MonedaCotizacion reads TextBox6.Tag.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dsMoneda As New DataSet
            dsMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            TextBox6.DataBindings.Add(New Binding("Text", dsMoneda, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", dsMoneda, "Table.CODMONEDA"))

            ' Any exception here or in the three calls jumps to the empty Catch and skips the
            ' remaining steps. Only the Finally check on TextBox6.Text reports it.
            codmoneda = CLng(TextBox6.Tag)
            DecimalMoneda()
            DecimalCotizacion()
            MonedaCotizacion()
        Catch
        Finally
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una", WinPopup1)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The rates are looked up for the currency code in TextBox6.Tag and the date in Fecha1, so
    ''' both must be set first.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dsCotizacion As New DataSet
            dsCotizacion = funcion.Moneda_Cotizacion(EmpCodigo, CLng(TextBox6.Tag), Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", dsCotizacion, "Table.Cotizacion1Venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dsCotizacion, "Table.Cotizacion2Venta"))
            ' Clearing right after binding keeps the pulled value in Text without tying the field
            ' to the DataSet. TextoSQL is then given that text.
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

            ' Unlike the rate fields, the MONEDA1 and MONEDA2 codes stay bound to these Tags.
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            TextBox15.DataBindings.Add(New Binding("Tag", dsCotizacion, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", dsCotizacion, "Table.MONEDA2"))
        Catch
        Finally
            ' Or evaluates both sides, so a missing rate in either field triggers the warning.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' This has the same bind-then-clear pattern for any currency code, taking only the first sale
    ''' rate into TxtMoneda24. It has no Try, so lookup errors reach the caller.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim dsCotizacion As New DataSet
        dsCotizacion = funcion.Moneda_Cotizacion(EmpCodigo, moneda, Fecha1.FechaCadena)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", dsCotizacion, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)

    End Sub
    ''' <summary>
    ''' The currency comes from the product's code in TextBox10.Tag, and the rate lands in
    ''' TxtMoneda15.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim dsCotizacion As New DataSet
        dsCotizacion = funcion.Moneda_Cotizacion(EmpCodigo, CLng(TextBox10.Tag), Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", dsCotizacion, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
    ''' <summary>
    ''' DECIMALES acts only as a zero/non-zero switch. For example, 0 gives 0 decimals, while 1 with
    ''' CANDECIMALESIMPORTE "2" gives 2. The currency is matched by its number (TextBox6.Text), and
    ''' the result is kept in canDecimales and pushed to every amount field.
    ''' </summary>
    Public Sub DecimalMoneda()
        If CDbl(funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)) = 0 Then
            canDecimales = 0
        Else
            canDecimales = CInt(CANDECIMALESIMPORTE)
        End If
        TxtMoneda4.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda5.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda6.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda7.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda8.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda9.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda10.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda11.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda12.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda13.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda14.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda25.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda27.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda32.TxtMonedaDecimales = CStr(canDecimales)
    End Sub
    ''' <summary>
    ''' Rate fields follow the company-wide DecimalPrincipal flag instead of the currency's own
    ''' DECIMALES column.
    ''' </summary>
    Public Sub DecimalCotizacion()
        If funcion.DecimalPrincipal(EmpCodigo) = True Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = CStr(0)
            TxtMoneda2.TxtMonedaDecimales = CStr(0)
            TxtMoneda15.TxtMonedaDecimales = CStr(0)
        End If
    End Sub
    ''' <summary>
    ''' Product quantity or price fields always use 5 decimals.
    ''' </summary>
    Public Sub DecimalProducto()
        TxtMoneda18.TxtMonedaDecimales = CStr(5)
        TxtMoneda31.TxtMonedaDecimales = CStr(5)
    End Sub
    ''' <summary>
    ''' Unlike DecimalMoneda, the currency here is matched by code (CODMONEDA), not by number.
    ''' </summary>
    Public Sub DecimalPrecio(ByVal moneda As Long)
        If CDbl(funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(moneda), EmpCodigo)) = 0 Then
            TxtMoneda24.TxtMonedaDecimales = CStr(0)
        Else
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        txtPrecio.TxtMonedaDecimales = CStr(5)
    End Sub
    ''' <summary>
    ''' The VAT code is bound first because its text feeds the percentage and coefficient lookup.
    ''' Val turns empty text into 0.
    ''' </summary>
    Private Sub IvaPredeterminado()
        Try
            Dim dsIva As New DataSet
            Dim dtIva As New DataSet
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            dsIva = funcion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")
            TextBox12.DataBindings.Add(New Binding("Text", dsIva, "Table.CODIVA"))
            dtIva = sentIva.DsRecorrerDescripcion2(CLng(Val(TextBox12.Text)), EmpCodigo)

            TxtMoneda22.DataBindings.Add(New Binding("Text", dtIva, "Table.PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New Binding("Text", dtIva, "Table.COHEFICIENTE"))
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()

            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)

        Catch ex As Exception
            ' Here errors are shown in a message box instead of being swallowed. The Finally
            ' warning still runs afterwards.
            MsgBox(ex.ToString)
        Finally
            If TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno", WinPopup1)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Only the first row's CODPRIORIDAD is kept, so the lookup's ordering decides which priority
    ''' wins.
    ''' </summary>
    Private Sub OrdenPrioridad()
        Try
            Dim dtPrioridad As New DataTable
            dtPrioridad = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo).Tables(0)
            TextBox14.Tag = dtPrioridad.Rows(0).Item("CODPRIORIDAD")
        Catch
        Finally
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique", WinPopup1)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' This splits diasVencimiento into a frequency and an installment count. For 20 days you get
    ''' frecuencia 20 and no installments. For 90 days you get 3 installments every 30 days. When
    ''' the quotient holds a fraction (45/30 = 1.5), it falls back to one period of 45 days and no
    ''' installments.
    ''' </summary>
    Private Sub PrimerVencimiento()
        frecuencia = 0
        cantidadcuotas = 0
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
        ConfiguracionVenta()
        ' On these two machine identifiers, price modification is switched on globally and
        ' TextBox17 becomes editable for every user level.
        If IpMaquina.Equals("014") Or IpMaquina.Equals("015") Then
            Principal.MODIFICAPRECIO = 1
            TextBox17.ReadOnly = False
        Else

            If Principal.UsuNivel = 3 Then '3 es Recepcionista
                TextBox17.ReadOnly = True
            Else
                TextBox17.ReadOnly = False
            End If

        End If

        ' The four limit labels and fields are shown or hidden together, following CONTROLLIMITE.
        If Principal.CONTROLLIMITE = 0 Then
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
        ' These texts name routines, likely for whatever handles focus to use next.
        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"
        DeshabilitarBotones()
        HabilitarPaneles()
        Me.cmdGrabar.Text = "&Grabar"
        TextBox17.Text = "0602"
        ' The validation handler runs directly with Nothing arguments so the fixed code takes
        ' effect as if typed.
        TextBox17_Validated(Nothing, Nothing)

        ' The ticket range and default client come from the configuration row with CODCONFIG 1.
        ' The client code in TextBox2.Tag is then used to fill its number and name.
        TextBox3.Tag = funcion.Validar_Tabla("RANGOTICKET", "VENTASCONFIG", "CODCONFIG", "1", CStr(EmpCodigo))
        TextBox3.Text = funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "AUI", EmpCodigo)
        Label20.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "AUI", EmpCodigo)
        TextBox2.Tag = funcion.Validar_Tabla("CLIENTE", "VENTASCONFIG", "CODCONFIG", "1", CStr(EmpCodigo))
        TextBox2.Text = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", CStr(TextBox2.Tag), EmpCodigo)
        Label19.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", CStr(TextBox2.Tag), EmpCodigo)
        ' The date must be set before MonedaPredeterminada, because the rate lookup uses
        ' Fecha1.FechaCadena.
        Fecha1.Text = Now.ToShortDateString
        MonedaPredeterminada()
        ' MODIFICAPRECIO may already have been forced to 1 by the machine check above.
        If MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If
        If CDbl(CALCIVA) = 1 Then
            IvaPredeterminado()
        End If
        If CDbl(CALCDESC) = 1 Then
            TxtMoneda17.ReadOnly = False
        Else
            TxtMoneda17.ReadOnly = True
        End If
        OrdenPrioridad()
        Label45.Text = Principal.UsuDescripcion
        ' The voucher and client handlers run only after all defaults are loaded, so they see the
        ' final values.
        TextBox3_Validated(Nothing, Nothing)
        TextBox2_Validated(Nothing, Nothing)
        cmdImportacion.Focus()
    End Sub


#End Region

End Class
End Namespace
