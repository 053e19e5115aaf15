' Sets up the wholesale sales form's currency, exchange rates, decimal places, VAT, price priority
' and instalment split, and drives the adding of detail lines. Nuevo resets the form and chains
' the defaults: MonedaPredeterminada binds the default currency, then sets decimal places and
' fetches that date's exchange rates; the default VAT and the price-priority order are loaded
' after it. txtFocus's Text acts as a command slot: strings such as "linea",
' "agregarNuevoDetalle()" or "nolimpia" tell the GotFocus handler whether to add a line, open a
' new one or leave the current one alone. Missing setup is reported through Mensaje on WinPopup1.
Imports BD
Imports System.Data
Imports VB = Microsoft.VisualBasic

Namespace Stock
Partial Public Class VentasMayoristas
    Inherits System.Windows.Forms.Form

    Private Sub txtFocus_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        Dim result As Integer

        ' The counter is reset on every focus event, so after this handler it can only be 0 or 1.
        conLineaDetalle = 0

        If txtFocus.Text = "linea" Then

            ' The command text is set before agregarDetalle runs. If the text comes back as
            ' "nolimpia", the handler stops. If the text is left unchanged, the block further down
            ' opens a new detail line.
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub

            conLineaDetalle = conLineaDetalle + 1

            TextBox9.Focus()

            ' The credit check runs only when limit control is on and RadioButton2 is checked. A
            ' negative value in TxtMoneda39 triggers the check.
            If CONTROLLIMITE = 1 And RadioButton2.Checked Then
                If CType(TxtMoneda39.Text, Decimal) < 0 Then
                    Try
                        ' Level 1 users may accept the overdraft and keep the line. Every other
                        ' level can only acknowledge, and the line is removed.
                        If UsuNivel = 1 Then
                            result = MsgBox("El Cliente ha superado el Límite de Crédito establecido" & vbNewLine & " ¿Desea Continuar? ", MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "Venta")
                            If result = vbYes Then
                                Mensaje("Limite de credito excedido", Me.WinPopup1)
                            Else
                                EliminarDetalleLimite()
                                Exit Sub
                            End If
                        Else
                            ' With only the Critical style set, the dialog has just an OK button,
                            ' so this branch removes the line.
                            result = MsgBox("El Cliente ha superado el Límite de Crédito establecido" & vbNewLine & "La linea se eliminara del detalle...", MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "Venta")
                            If result = vbOK Then

                                EliminarDetalleLimite()


                                Exit Sub
                            End If
                        End If
                    Catch ex As Exception

                    End Try
                Else
                    ' The panels are re-enabled only when the balance is not negative.
                    HabilitarPaneles()
                End If

            End If

        End If

        'SI EL CURSOR HA LLEGADO A LA ULTIMA CELDA
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            ' This is reached when the command text is still "agregarNuevoDetalle()", either from
            ' this handler's own assignment or from an earlier one.
            agregarNuevoDetalle()
            TextBox9.Focus()

        End If

        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If

    End Sub

    Private Sub MonedaPredeterminada()
        Dim dtsMoneda As New DataSet
        Try

            ' The currency number is bound to Text and its code to Tag, and both take the first
            ' row. codmoneda then copies the code.
            dtsMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            TextBox6.DataBindings.Add(New Binding("Text", dtsMoneda, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", dtsMoneda, "Table.CODMONEDA"))
            codmoneda = TextBox6.Tag

            ' These calls must follow the bindings: DecimalMoneda reads TextBox6.Text and
            ' MonedaCotizacion reads TextBox6.Tag.
            DecimalMoneda()
            DecimalCotizacion()
            MonedaCotizacion()
        Catch
        Finally
            ' Finally runs even when the Catch has swallowed an error. An empty number therefore
            ' means no default currency was found.
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una", Me.WinPopup1)
            End If
        End Try

    End Sub

    Private Sub MonedaCotizacion()

        Dim dts As New DataSet

        Try

            dts = funcion.Moneda_Cotizacion(EmpCodigo, Me.TextBox6.Tag, Fecha1.FechaCadena)
            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda2.DataBindings.Clear()
            ' Binding and then clearing straight away copies the first row's rates into Text
            ' without leaving the boxes tied to the dataset.
            Me.TxtMoneda1.DataBindings.Add(New Binding("Text", dts, "Table.Cotizacion1Venta"))
            Me.TxtMoneda2.DataBindings.Add(New Binding("Text", dts, "Table.Cotizacion2Venta"))
            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda2.DataBindings.Clear()

            Me.TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            Me.TxtMoneda2.TextoSQL(TxtMoneda2.Text)


            Me.TextBox15.DataBindings.Clear()
            Me.TextBox16.DataBindings.Clear()
            ' Unlike the rate boxes, these Tags stay bound to the two currency codes.
            Me.TextBox15.DataBindings.Add(New Binding("Tag", dts, "Table.MONEDA1"))
            Me.TextBox16.DataBindings.Add(New Binding("Tag", dts, "Table.MONEDA2"))

        Catch
        Finally

            ' The message appears if either rate is empty, for example when no quote exists for
            ' the selected date.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", Me.WinPopup1)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' This fills TxtMoneda24 with the rate for the given currency code. It has no Try, so lookup
    ''' errors reach the caller.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)

        Dim dts As New DataSet

        dts = funcion.Moneda_Cotizacion(EmpCodigo, moneda, Fecha1.FechaCadena)

        Me.TxtMoneda24.DataBindings.Clear()

        Me.TxtMoneda24.DataBindings.Add(New Binding("Text", dts, "Table.Cotizacion1Venta"))

        Me.TxtMoneda24.DataBindings.Clear()

        Me.TxtMoneda24.TextoSQL(TxtMoneda24.Text)

    End Sub

    ''' <summary>
    ''' This uses the product's currency code held in TextBox10.Tag and writes the rate into
    ''' TxtMoneda15.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()

        Dim dts As New DataSet

        dts = funcion.Moneda_Cotizacion(EmpCodigo, Me.TextBox10.Tag, Fecha1.FechaCadena)

        Me.TxtMoneda15.DataBindings.Clear()

        Me.TxtMoneda15.DataBindings.Add(New Binding("Text", dts, "Table.Cotizacion1Venta"))

        Me.TxtMoneda15.DataBindings.Clear()

        Me.TxtMoneda15.TextoSQL(TxtMoneda15.Text)

    End Sub

    Public Sub DecimalMoneda()
        ' The DECIMALES column is looked up by currency number. A value of 0 gives whole amounts,
        ' and any other value gives CANDECIMALESIMPORTE. The shared canDecimales is then applied
        ' to all fourteen amount boxes below.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Me.TextBox6.Text, EmpCodigo) = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If

        Me.TxtMoneda4.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda5.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda6.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda7.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda8.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda9.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda10.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda11.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda12.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda13.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda14.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda25.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda27.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda32.TxtMonedaDecimales = canDecimales

    End Sub

    Public Sub DecimalCotizacion()
        ' Only the three exchange-rate boxes follow the company-wide decimal setting.
        If funcion.DecimalPrincipal(EmpCodigo) Then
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
        ' Product values always show five decimals, whatever the currency.
        Me.TxtMoneda18.TxtMonedaDecimales = 5
        Me.TxtMoneda31.TxtMonedaDecimales = 5
    End Sub

    Public Sub DecimalPrecio(ByVal moneda As Long)
        ' This looks the currency up by code, while DecimalMoneda looks it up by number. txtPrecio
        ' is fixed at five decimals either way.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) = 0 Then
            Me.TxtMoneda24.TxtMonedaDecimales = 0
        Else
            Me.TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        Me.txtPrecio.TxtMonedaDecimales = 5

    End Sub

    Private Sub IvaPredeterminado()
        Dim dtSet As New DataSet
        Dim dtTable As New DataSet

        Try

            ' Clearing first lets the method run again, because adding a second binding for the
            ' same property throws.
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()

            dtSet = funcion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")

            TextBox12.DataBindings.Add(New Binding("Text", dtSet, "Table.CODIVA"))

            ' Val turns non-numeric text into 0, so a missing default VAT code leads to a lookup
            ' of code 0.
            dtTable = sentIva.DsRecorrerDescripcion2(CType(Val(TextBox12.Text), Long), EmpCodigo)

            TxtMoneda22.DataBindings.Add(New Binding("Text", dtTable, "Table.PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New Binding("Text", dtTable, "Table.COHEFICIENTE"))

            ' As with the rates, this keeps the percentage and coefficient as copied text, not
            ' live bindings.
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()

            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)
        Catch ex As Exception
            ' This loader alone shows the full exception text instead of staying silent.
            MsgBox(ex.ToString)
        Finally
            If TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno", Me.WinPopup1)
            End If
        End Try

    End Sub

    Private Sub OrdenPrioridad()

        Dim dt As DataTable

        Try

            dt = New DataTable
            dt = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo).Tables(0)

            ' Only the first row of the priority order is used. If the result has no rows, this
            ' line throws and the Tag keeps its previous value.
            TextBox14.Tag = dt.Rows(0).Item("CODPRIORIDAD")

        Catch

        Finally
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique", Me.WinPopup1)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' The due period is split into monthly steps only when it is an exact multiple of 30. For
    ''' example, 90 days gives frequency 30 with 3 instalments, 45 days gives frequency 45 with 0,
    ''' and 30 days or fewer give frequency equal to the days with 0.
    ''' </summary>
    Private Sub PrimerVencimiento()
        frecuencia = 0
        cantidadcuotas = 0

        If (diasVencimiento <= 30) Then

            frecuencia = Convert.ToDecimal(diasVencimiento)
            cantidadcuotas = 0
        Else
            cantidadcuotas = Convert.ToDecimal(diasVencimiento / 30)
            If (Int(cantidadcuotas) = cantidadcuotas) Then
                frecuencia = Convert.ToDecimal(30)
                cantidadcuotas = Int(cantidadcuotas)
            Else
                frecuencia = Convert.ToDecimal(diasVencimiento)
                cantidadcuotas = 0
            End If
        End If

    End Sub

    Private Sub Nuevo()

        ConfiguracionVenta()

        btn_ReenvioVenta.Enabled = False

        ' Machines "014" and "015" always get price editing forced on. On other machines,
        ' TextBox17 is locked only for level 3 users.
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

        ' The four credit-limit labels and their amount boxes show only when limit control is on.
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

        ' These command strings prime the focus handlers, so the first detail and instalment
        ' entries each start a new line.
        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"
        DeshabilitarBotones()
        HabilitarPaneles()
        cmdGrabar.Text = "&Grabar"

        TextBox17.Text = IpMaquina2
        ' Validation handlers are called directly with Nothing arguments to run their logic on the
        ' default values.
        TextBox17_Validated(Nothing, Nothing)

        TextBox3.Tag = funcion.Validar_Tabla("RANGOCOMPROBANTE", "VENTASCONFIG", "CODCONFIG", "1", EmpCodigo)
        TextBox3.Text = funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", compmayorista, EmpCodigo)
        Label20.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", compmayorista, EmpCodigo)

        ' The column argument carries extra conditions on voucher and branch and ends in IP, so
        ' the value compared is IpMaquina. The timbrado is therefore chosen per voucher, branch
        ' and machine.
        TextBox21.Text = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODSUCURSAL= " & codSucursalPertenece & " AND IP", IpMaquina, EmpCodigo)

        Fecha1.Text = Now.ToShortDateString

        MonedaPredeterminada()
        ' This must follow MonedaPredeterminada so that validation sees the default currency just
        ' bound.
        TextBox6_Validated(Nothing, Nothing)

        ' The unit price is editable only when MODIFICAPRECIO is nonzero, which machines "014" and
        ' "015" always have.
        If MODIFICAPRECIO = 0 Then
            Me.TxtMoneda4.ReadOnly = True
        Else
            Me.TxtMoneda4.ReadOnly = False
        End If

        ' The default VAT is loaded only when VAT calculation is switched on.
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

        ' The gift-card table is emptied so a new sale starts with no carried-over rows.
        dtTDJRegalo.Rows.Clear()

        TextBox3.Focus()
    End Sub

End Class
End Namespace
