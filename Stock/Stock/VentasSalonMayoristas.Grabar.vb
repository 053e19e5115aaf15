' Sets up, validates, saves and cancels a wholesale counter sale on this form. Nuevo resets the
' form and loads defaults from the sales configuration: receipt type, customer, today's date,
' currency, default VAT when CALCIVA is 1, and the price priority. It then calls the validated
' handlers so the dependent fields refresh. Grabar checks the header fields, the detail line
' limits and the credit limit, then hands detVentas, detCobranza, dtPresupuestoVenta and dtEnvase
' to sentVentas.Insertar. On success it prints and calls Nuevo again. The caption of cmdGrabar
' doubles as the mode flag: "&Grabar" means insert and "&Grabar Mod." means modify.
Imports System.Data.SqlClient
Imports System.Math
Imports System.Drawing.Printing
Namespace Stock
Partial Public Class VentasSalonMayoristas
    Inherits System.Windows.Forms.Form
#Region "Funciones"
    ''' <summary>
    ''' Loads the two selling exchange rates for the currency in TextBox6.Tag on the chosen date.
    ''' Each rate is bound and then unbound at once, so the textbox keeps the first row's value but
    ''' no longer tracks the DataSet. The empty Catch swallows query failures, so the Finally check
    ''' catches both a missing row and a failed lookup.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim ds As New DataSet()
            ds = funcion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            ' "Table" is the default name a data adapter gives the first table it fills, so these
            ' paths read the first row of the result.
            TxtMoneda1.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion2Venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            ' The currency codes stay bound to Tag, unlike the rate texts, which are unbound
            ' above.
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
    ''' Uses the same bind-then-unbind copy for any currency code, writing its first selling rate
    ''' into TxtMoneda24. There is no Try, so a failing query reaches the caller.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim ds As New DataSet()
        ds = funcion.Moneda_Cotizacion(EmpCodigo, moneda, Fecha1.FechaCadena)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub
    ''' <summary>
    ''' Same copy pattern, keyed by the currency code held in TextBox10.Tag, filling TxtMoneda15.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim ds As New DataSet()
        ds = funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
    ''' <summary>
    ''' Looks up the DECIMALES column by the currency number typed in TextBox6, not by its internal
    ''' code. A value of 0 makes every amount box whole-number; anything else uses
    ''' CANDECIMALESIMPORTE.
    ''' </summary>
    Public Sub DecimalMoneda()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo) = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If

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
    ''' <summary>
    ''' The decimals of the rate boxes depend only on the company-wide DecimalPrincipal flag, not on
    ''' the selected currency.
    ''' </summary>
    Public Sub DecimalCotizacion()
        If funcion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
            TxtMoneda15.TxtMonedaDecimales = 0
        End If
    End Sub
    ''' <summary>
    ''' These two boxes always show five decimals, whatever the currency.
    ''' </summary>
    Public Sub DecimalProducto()
        TxtMoneda18.TxtMonedaDecimales = 5
        TxtMoneda31.TxtMonedaDecimales = 5
    End Sub
    ''' <summary>
    ''' Unlike DecimalMoneda, this searches MONEDA by CODMONEDA, so callers must pass the internal
    ''' code rather than the displayed number.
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
    ''' Works in two steps. Predeterminado picks the default VAT code using the PRIORIDAD column and
    ''' binds it into TextBox12. That code then fetches the VAT percentage and coefficient, which
    ''' are copied into TxtMoneda22/23 and unbound.
    ''' </summary>
    Private Sub IvaPredeterminado()
        Try
            Dim ds As New DataSet()
            Dim dt As New DataSet()
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            ds = funcion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")
            TextBox12.DataBindings.Add(New Binding("Text", ds, "Table.CODIVA"))
            ' Val returns 0 for empty or non-numeric text, so a missing default code still runs
            ' the second query, with code 0.
            dt = sentIva.DsRecorrerDescripcion2(Val(TextBox12.Text), EmpCodigo)
            TxtMoneda22.DataBindings.Add(New Binding("Text", dt, "Table.PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New Binding("Text", dt, "Table.COHEFICIENTE"))
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)
        Catch ex As Exception
            ' The exception is shown, but the Finally block still warns when no percentage was
            ' loaded.
            MsgBox(ex.ToString)
        Finally
            If TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno", WinPopup1)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Takes CODPRIORIDAD from the first row returned. If there are no rows, Rows(0) throws, the
    ''' empty Catch skips the assignment, and the Finally test on Tag decides whether to warn.
    ''' </summary>
    Private Sub OrdenPrioridad()
        Try
            Dim dt As DataTable = New DataTable
            dt = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo).Tables(0)
            TextBox14.Tag = dt.Rows(0).Item("CODPRIORIDAD")
        Catch
        Finally
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique", WinPopup1)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Splits diasVencimiento into a period length (frecuencia) and a number of periods
    ''' (cantidadcuotas). Up to 30 days is a single period of that length with cuotas 0; for
    ''' example, 20 gives frecuencia 20. For 90 days, 90 / 30 = 3 is whole, so frecuencia is 30 and
    ''' cuotas is 3. When the quotient is not whole, the whole term becomes one period with cuotas
    ''' 0.
    ''' </summary>
    Private Sub PrimerVencimiento()
        frecuencia = 0
        cantidadcuotas = 0

        If (diasVencimiento <= 30) Then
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
    ''' <summary>
    ''' Resets the form for a new sale. The flags tested below (MODIFICAPRECIO, CONTROLLIMITE,
    ''' CALCIVA, CALCDESC) are read only after ConfiguracionVenta has run.
    ''' </summary>
    Private Sub Nuevo()
        ConfiguracionVenta()

        ' Machines "014" and "015" always get MODIFICAPRECIO = 1 and an editable TextBox17. This
        ' also unlocks TxtMoneda4 further down. On other machines, level-3 users cannot edit
        ' TextBox17.
        If _
            IpMaquina.Equals("014") Or _
            IpMaquina.Equals("015") Then
            MODIFICAPRECIO = 1
            TextBox17.ReadOnly = False
        Else
            If UsuNivel = 3 Then
                TextBox17.ReadOnly = True
            Else
                TextBox17.ReadOnly = False
            End If
        End If

        ' The four credit-limit labels and boxes are shown only when limit control is on; Grabar
        ' reads TxtMoneda39 only in that case.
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
        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"
        DeshabilitarBotones()
        HabilitarPaneles()
        cmdGrabar.Text = "&Grabar"
        ' A fixed default is written and its validated handler is called directly with Nothing for
        ' sender and e, so that handler must not rely on its arguments.
        TextBox17.Text = "0602"
        TextBox17_Validated(Nothing, Nothing)
        ' The receipt type comes from VENTASCONFIG row 1. Tag holds the internal code, Text the
        ' visible number and Label20 the description, all found through that code.
        TextBox3.Tag = funcion.Validar_Tabla("RANGOTICKET", "VENTASCONFIG", "CODCONFIG", "1", EmpCodigo)
        TextBox3.Text = funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo)
        Label20.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo)
        ' The default customer is resolved the same way: code in Tag, number in Text, and the
        ' trimmed surname plus first name in Label19.
        TextBox2.Tag = funcion.Validar_Tabla("CLIENTE", "VENTASCONFIG", "CODCONFIG", "1", EmpCodigo)
        TextBox2.Text = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
        Label19.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
        Fecha1.Text = Now.ToShortDateString
        MonedaPredeterminada()

        ' TxtMoneda4 is editable only when MODIFICAPRECIO is non-zero.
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
        ' Calling the validated handlers here refreshes the fields that depend on the default
        ' receipt type and customer loaded above.
        TextBox3_Validated(Nothing, Nothing)
        TextBox2_Validated(Nothing, Nothing)
        TextBox7.Focus()
    End Sub
    ''' <summary>
    ''' Runs the checks in order. The first one that fails shows a message, focuses the offending
    ''' field and leaves without saving anything.
    ''' </summary>
    Private Sub Grabar()
        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante", WinPopup1)
            TextBox3.Focus()
            Exit Sub
        End If

        If TextBox4.Text = "" Then
            Mensaje("Ingrese un Número", WinPopup1)
            TextBox4.Focus()
            Exit Sub
        End If

        If Not IsDate(Fecha1.FechaCadena) Then
            Mensaje("Ingrese una fecha", WinPopup1)
            Fecha1.Focus()
            Exit Sub
        End If

        ' A date on or before the current closing date is cleared so it must be typed again.
        If ControlFechaCierre(Fecha1.FechaCadena) = False Then
            Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual", WinPopup1)
            Fecha1.Text = ""
            Fecha1.Focus()
            Exit Sub
        End If

        If TextBox2.Text = "" Then
            Mensaje("Ingrese un Cliente", Nothing)
            TextBox2.Focus()
            Exit Sub
        End If

        If TextBox6.Text = "" Then
            Mensaje("Ingrese una Moneda", WinPopup1)
            TextBox6.Focus()
            Exit Sub
        End If

        ' Val turns non-numeric text into 0, so an unparsable rate is rejected as zero.
        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        End If

        If TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        End If

        If TextBox7.Text.Length = 0 Then
            Mensaje("Ingrese un Vendedor", WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If

        If detVentas.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If

        ' Keeps the detail within what the printed form holds. A ticket allows 5 lines, and only
        ' when a printer name is set; exceeding it also clears the detail entry. An invoice allows
        ' 11 lines, or 10 when Label42 shows text. For example, a ticket with 6 lines and a
        ' printer set stops here. None of these limits apply when budget rows exist or
        ' EstadoDetalle is non-zero.
        If TextBox3.Tag = RANGOTICKET Then
            If detVentas.Rows.Count > 5 And dtPresupuestoVenta.Rows.Count = 0 And EstadoDetalle = 0 And nomImpresora.Equals("") = False Then
                MsgBox("Ha llegado al Límite de Productos en el Detalle", vbInformation, "Venta")
                limpiarDetalle()
                TextBox9.Focus()
                Exit Sub
            End If
        Else
            If Label42.Text = "" Then
                If detVentas.Rows.Count > 11 And dtPresupuestoVenta.Rows.Count = 0 And EstadoDetalle = 0 Then
                    MsgBox("La cantidad de Productos en el detalle supera el limite de impresión de la Factura", vbInformation, "Venta")
                    TextBox9.Focus()
                    Exit Sub
                End If
            Else
                If detVentas.Rows.Count > 10 And dtPresupuestoVenta.Rows.Count = 0 And EstadoDetalle = 0 Then
                    MsgBox("La cantidad de Productos en el detalle supera el limite de impresión de la Factura", vbInformation, "Venta")
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If
        End If

        ' Only credit sales under limit control are checked. A negative value in TxtMoneda39 means
        ' the customer is over the limit; the question defaults to No, and only Yes lets the save
        ' continue.
        If CONTROLLIMITE = 1 And RadioButton2.Checked = True Then
            If CType(TxtMoneda39.Text, Decimal) < 0 Then
                If MsgBox("El Cliente ha superado el Límite de Crédito establecido" + vbNewLine + "¿Desea continuar?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Venta") = MsgBoxResult.No Then
                    cmdGrabar.Focus()
                    Exit Sub
                End If
            End If
        End If

        ' A cash sale throws away any instalment rows, so Insertar receives an empty detCobranza.
        If RadioButton1.Checked = True Then
            detCobranza.Rows.Clear()
            DgCuotas.TableStyles.Clear()
            DgCuotas.DataSource = Nothing
        End If

        ' tipoCompra is 0 for cash and 1 for credit. Credit is refused for the general counter
        ' customer, and the customer fields are cleared so another must be chosen.
        Dim tipoCompra As Integer
        If RadioButton1.Checked = True Then
            tipoCompra = 0
        Else
            tipoCompra = 1

            If TextBox2.Tag = CLIENTESGENERALES Then
                Mensaje("No puede hacer una venta crédito al Cliente Salón", WinPopup1)
                TextBox2.Tag = 0
                TextBox2.Text = ""
                Label19.Text = ""
                TextBox2.Focus()
                Exit Sub
            End If
        End If

        ' Runs before the insert, whose call passes the accounting values IVA_VENTAS, IRE_VENTAS,
        ' IRP_RSP_VENTAS and NOIMPUTA_VENTAS.
        ParametrosContables()

        Dim msgError As String = ""
        ' The insert happens only in "&Grabar" mode. In "&Grabar Mod." mode nothing is written
        ' here, yet the form still re-enables, prints and resets below.
        If cmdGrabar.Text = "&Grabar" Then
            ' Insertar returns the new sale key as text, with "0" meaning failure; msgError is
            ' filled by reference with the reason.
            TextBox1.Text = sentVentas.Insertar(codSucursalPertenece, TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox17.Tag, Me.Sucursal, TextBox2.Tag, TextBox3.Tag, TextBox4.Tag, TextBox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, _
                        TxtMoneda7.TxtMonedaBase, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, TxtMoneda17.TxtMonedaBase, TextBox7.Tag, 0, TextBox11.Text, detVentas, detCobranza, tipoCompra, TextBox18.Text, IpMaquina, dtPresupuestoVenta, dtEnvase, 1, PuntoExpedicion, CodSucursalTimbrado, IVA_VENTAS, IRE_VENTAS, IRP_RSP_VENTAS, NOIMPUTA_VENTAS, 0, msgError)
            ' On failure the method returns with the form untouched, so the user can try again
            ' with the same data.
            If TextBox1.Text = "0" Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                If msgError <> "" Then
                    MsgBox(msgError, MsgBoxStyle.Information)
                End If
                Exit Sub
            Else
                Mensaje("Registro grabado correctamente", WinPopup1)
            End If
        End If
        ' Success path. AsignarDataBindsBuscar reloads the saved sale by its new key before
        ' Imprimir runs. Nuevo comes last so that printing happens before the form is cleared.
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        CargarDatos = True
        TextBox6.ReadOnly = False
        TxtMoneda1.ReadOnly = False
        TextBox2.ReadOnly = False

        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            AsignarDataBindsBuscar(TextBox1.Text)
        End If

        Imprimir()
        Nuevo()
    End Sub
    ''' <summary>
    ''' On Yes, modify mode only leaves that mode, resetting Linea and EstadoDetalle and deselecting
    ''' the grid row. Insert mode clears the header and detail, then runs VerificarDatos. On No,
    ''' focus returns to detail entry.
    ''' </summary>
    Private Sub Cancelar()
        Dim respuesta As Integer
        respuesta = MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ventas")
        If respuesta = MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada", WinPopup1)
            HabilitarBotones()
            Me.cmdNuevo.Focus()
            CargarDatos = True
            TextBox6.ReadOnly = False
            TxtMoneda1.ReadOnly = False
            TextBox2.ReadOnly = False
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
                Linea = 0
                EstadoDetalle = 0
                ' Any error from deselecting the grid row is ignored, so the cancel still
                ' completes.
                Try
                    dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                Catch ex As Exception
                End Try
                Exit Sub
            End If

            limpiar()
            limpiarDetalle()

            VerificarDatos()

        Else
            TextBox9.Focus()
        End If
    End Sub
#End Region
End Class
End Namespace
