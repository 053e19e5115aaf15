' Supports the debit-note form's voucher numbering, option toggles, keyboard navigation, stock
' checks, printing and lookup dialogs. The voucher number is checked against the stamp range and
' expiry date, and on failure the branch prefix in TextBox4 is restored. Paired radio buttons
' mirror their state into TextBox11 and TextBox13, and those text boxes set the radio buttons back
' when loaded. Lookups go through Buscar_Tabla_Ultimo or BuscarCodigo, which return their pick in
' Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas; a value of 0 means nothing
' was chosen. Shared fields such as dr, nomImpresora, StockNegativo and porcen carry state between
' these methods.
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class Debitos2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Esta funcion controla si la numeración ingresada corresponde al rango de timbrado digitado
    ''' </summary>     
    Private Function ValidarNumComprobanteFechaRango() As Boolean
        ' An empty numero first re-runs TextBox4's Validated handler, so whatever that handler
        ' derives is in place before the range and date checks below.
        If numero Is Nothing OrElse (numero.Trim = "") Then
            Call TextBox4_Validated(Nothing, Nothing)
        End If
        ' Both bounds are inclusive and the bounds go through Val, so non-numeric bound text
        ' counts as 0; with DesdeRango "1" and HastaRango "500", 500 passes and 501 fails the next
        ' check.
        If Not (numero >= Val(DesdeRango)) Then
            MsgBox("La numeración cargada es menor al especificado en el rango del comprobante, Favor verificar...", MsgBoxStyle.Critical, "Débitos")
            ' Every failure path resets TextBox4 to the branch prefix, so the user retypes the
            ' number from that prefix.
            colocarNumventaEndurecidoSegunSucursal()
            Return False
        End If
        If Not (numero <= Val(HastaRango)) Then
            MsgBox("La numeración cargada es mayor al especificado en el rango del comprobante, Favor verificar...", MsgBoxStyle.Critical, "Débitos")
            colocarNumventaEndurecidoSegunSucursal()
            Return False
        End If

        ' The stamp is still valid on its last day: only a form date strictly after
        ' FechitaHastaValidezTimbrado is rejected.
        If CDate(Fecha1.FechaCadena) > CDate(FechitaHastaValidezTimbrado) Then
            MsgBox("La validez de este timbrado ha caducado, Favor verificar...", MsgBoxStyle.Critical, "Débitos")
            colocarNumventaEndurecidoSegunSucursal()
            Return False
        End If
        Return True
    End Function
    Private Sub TextBox31_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox31.Validated
        ' Lookups only run while the form is editable, i.e. while cmdGrabar is enabled.
        If cmdGrabar.Enabled = False Then
            Exit Sub
        End If
        Me.TextBox31.Text = Me.TextBox31.Text.ToUpper
        Label90.Text = ""
        ' Tag holds the collector code found by NUMCOBRADOR for this company; 0 means no match,
        ' and Label90 then stays blank.
        TextBox31.Tag = sentFuncion.Validar_Tabla("CODCOBRADOR", "COBRADOR", "NUMCOBRADOR", TextBox31.Text, Principal.EmpCodigo)
        If TextBox31.Tag = 0 Then
            Exit Sub
        Else
            Label90.Text = sentFuncion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", TextBox31.Text, Principal.EmpCodigo)
        End If
    End Sub


    Sub colocarNumventaEndurecidoSegunSucursal()
        ' Maps the branch number in TextBox44 to a fixed establishment-point prefix; any value not
        ' listed, such as "6" or "8", leaves TextBox4 unchanged.
        Select Case TextBox44.Text
            Case "1"
                TextBox4.Text = "001-001"
            Case "2"
                TextBox4.Text = "001-002"
            Case "3"
                TextBox4.Text = "001-003"
            Case "4"
                TextBox4.Text = "001-004"
            Case "5"
                TextBox4.Text = "001-005"
            Case "7"
                TextBox4.Text = "001-007"
            Case "11"
                TextBox4.Text = "003-001"
            Case "12"
                TextBox4.Text = "003-002"
        End Select
    End Sub

    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Const pres_enter As Int16 = 13 'valor del keypress cuando presiono la tecla ENTER
        Const pres_intro As Int16 = 0 'Valor del keypress cuando presiono la tecla intro
        Dim key As Int16

        ' Enter (13) moves focus to the save button, and a key char of 0 is marked handled so the
        ' control ignores it.
        key = Asc(e.KeyChar)
        If key = pres_enter Then  'si presiono la tecla ENTER
            'INSERTAR LO QUE VA A PASAR CUANDO SE PRESIONE ENTER
            cmdGrabar.Focus()
        End If

        If key = pres_intro Then  'si presiono la tecla intro    
            'INSERTAR LO QUE VA A PASAR CUANDO SE PRESIONE INTRO 

            'Con el signo igual hago que el valor del key no me lo tome el componente de la forma 
            e.Handled = True

        End If
    End Sub
    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        If Val(TextBox8.Text.Trim) = 1 Then  'DOLAR/EUROS=2/REAL/PESO=3/GUARANI/
        Else
        End If
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        ' TextBox11 is only rewritten while editing with an empty detail grid; once rows exist in
        ' save or save-modify mode, the user is warned instead.
        If Me.cmdGrabar.Enabled = True And detVentas.Rows.Count = 0 Then
            If Me.RadioButton3.Checked = False Then
                ' TextBox11_TextChanged then sets both radio buttons from this value, and the
                ' round trip stops once both sides agree.
                TextBox11.Text = 0
            Else
                TextBox11.Text = 1
            End If
        Else
            If cmdGrabar.Enabled And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")

                End If
            End If
        End If
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        ' Mirror of RadioButton3: here unchecked writes 1 and checked writes 0, so both buttons
        ' agree on the same TextBox11 value.
        If Me.cmdGrabar.Enabled = True And detVentas.Rows.Count = 0 Then
            If Me.RadioButton4.Checked = False Then
                TextBox11.Text = 1
            Else
                TextBox11.Text = 0
            End If
        Else
            If cmdGrabar.Enabled And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")

                End If
            End If
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        ' TextBox13 holds 0 for RadioButton1, which shows Button2 and enables GroupBox10, and 1
        ' for RadioButton2.
        If cmdGrabar.Enabled = True Then
            If Me.RadioButton1.Checked = False Then
                TextBox13.Text = 1
                Button2.Visible = False
            Else
                TextBox13.Text = 0
                Button2.Visible = True
                GroupBox10.Enabled = True
            End If

        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If cmdGrabar.Enabled = True Then
            If Me.RadioButton2.Checked = False Then
                TextBox13.Text = "0"
                ' Leaving this option clears the payment-form data through LimpiaFormaPago.
                LimpiaFormaPago()
            Else
                TextBox13.Text = "1"
                TextBox4.Focus()
                ' Choosing this option loads the first due date and locks GroupBox10 until the
                ' other option is picked again.
                CargarPrimerVencimiento()
                GroupBox10.Enabled = False
            End If
        End If
    End Sub
    Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        ' Only the value 1 selects RadioButton3; empty or any other text selects RadioButton4.
        If Val(TextBox11.Text.Trim) = 1 Then
            RadioButton3.Checked = True
            RadioButton4.Checked = False
        Else
            RadioButton3.Checked = False
            RadioButton4.Checked = True
        End If
    End Sub
    Private Sub TextBox13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        ' Only 1 selects RadioButton2; empty text or 0 falls to RadioButton1, matching the default
        ' in RadioButton1_CheckedChanged.
        If (Val(TextBox13.Text) = 1) Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True

        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False

        End If
    End Sub

    Private Sub GroupBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GroupBox7.KeyPress
        Const pres_enter As Int16 = 13 'valor del keypress cuando presiono la tecla ENTER
        Const pres_intro As Int16 = 0 'Valor del keypress cuando presiono la tecla intro
        Dim key As Int16

        key = Asc(e.KeyChar)
        ' Enter in this group box jumps to TxtMoneda14, and key char 0 is swallowed as in
        ' CheckBox1_KeyPress.
        If key = pres_enter Then  'si presiono la tecla ENTER
            'INSERTAR LO QUE VA A PASAR CUANDO SE PRESIONE ENTER
            TxtMoneda14.Focus()
        End If

        If key = pres_intro Then  'si presiono la tecla intro    
            'INSERTAR LO QUE VA A PASAR CUANDO SE PRESIONE INTRO 

            'Con el signo igual hago que el valor del key no me lo tome el componente de la forma 
            e.Handled = True

        End If
    End Sub
    Sub CargarVentasConfig()
        Try
            ' Loads the company's sales settings into fields used elsewhere, such as StockNegativo
            ' in TxtMoneda3_Validated; if several rows come back, the last one wins.
            dr = sentVentas.BuscarConfiguracion(Principal.EmpCodigo)
            Try
                While dr.Read()
                    VencimientoFactura = dr("VencimientoFactura")
                    PorcientoDescuento = dr("PorcientoDescuento")
                    ControlLimite = dr("ControlLimite")
                    ModificaPrecio = dr("ModificaPrecio")
                    StockNegativo = dr("StockNegativo")
                End While
            Catch ex As Exception
            Finally
                dr.Close()
            End Try
        Catch ex As Exception
        End Try
    End Sub
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        ' Arrow keys move focus between neighbouring fields instead of acting inside the control.
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox45.Focus()
            Case Keys.Down
                TextBox24.Focus()
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox45.Focus()
            Case Keys.Down
                TextBox24.Focus()
        End Select
    End Sub
    Private Sub NumericUpDown1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown1.KeyDown
        ' Both arrows go to TextBox26, so this control's own up/down stepping is not reached
        ' through these keys.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox26.Focus()
            Case Keys.Down
                TextBox26.Focus()
        End Select
    End Sub

    Private Sub TextBox22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                NumericUpDown1.Focus()
            Case Keys.Down
                NumericUpDown1.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda3_Validated(sender As Object, e As EventArgs) Handles TxtMoneda3.Validated
        'ESTA RUTINA PERMITE EMITIR UN SEGUNDO MENSAJE, CUANDO EL PRODUCTO TIENE UNA CANTIDAD POR ENCIMA DE LA CUAL SE LE APLICA UN PORCENTAJE DE MAYOR PRECIO
        If TxtMoneda3.Text = "" Then
            ' An empty quantity becomes 0 so the decimal conversion below does not fail.
            TxtMoneda3.Text = 0
        End If
        Dim cantidadporexistencia As Decimal
        Dim cantidadpedida, cantidadparaotpmensaje As Decimal


        ' Reads this product's stock row for the branch in txtNumSucursal.Tag, keyed by the
        ' product code held in TextBox9.Tag.
        dr = sentVentas.Producto_Sucursal(Val(TextBox9.Tag), CLng(txtNumSucursal.Tag))

        cantidadpedida = TxtMoneda3.Text

        While dr.Read
            cantidadporexistencia = dr("cantidad")
            ' With StockNegativo = 0, zero stock or an order above stock shows a message and sends
            ' focus back to the product; the typed quantity itself is not cleared.
            If StockNegativo = 0 Then
                If Not (cantidadporexistencia > 0) Then
                    Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                    TextBox9.Focus()
                Else
                    If TxtMoneda3.Text > CDbl(cantidadporexistencia) Then
                        Mensaje("Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!")
                        TextBox9.Focus()
                    End If
                End If
            Else
                If TxtMoneda3.Text > CDbl(cantidadporexistencia) Then
                    'EXISTENCIA NEGATIVA
                End If
            End If
        End While
        dr.Close()
        'AQUI CARGAREMOS EL SEGUNDO MENSAJE 
        cantidadparaotpmensaje = sentFuncion.TraeImporte("CANTIDAD", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
        ' Comparisons chain left to right, so this is true when the ordered quantity is at least
        ' the product's CANTIDAD threshold; with threshold 10 and an order of 12, 12 < 10 is False
        ' and False = False is True.
        If cantidadpedida < cantidadparaotpmensaje = False Then
            Dim preciofinal As Decimal = sentFuncion.TraeImporte("porcencantidad", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            ' Above the threshold the product's porcencantidad is added to the base percentage
            ' porcen; with porcen 5 and porcencantidad 3, TxtMoneda29 shows 8.
            TxtMoneda29.Text = porcen + preciofinal
            TxtMoneda29.TextoSQL(TxtMoneda29.Text)
        Else
            TxtMoneda29.Text = porcen
            TxtMoneda29.TextoSQL(TxtMoneda29.Text)
        End If
    End Sub
    Private Sub ImprimirComprobante()

        Dim imp As New frmMensaje
        ' Printing only happens when the user answers Yes in frmMensaje; the dialog is disposed on
        ' every exit path.
        imp.lblMensaje.Text = "Desea imprimir este Comprobante"
        imp.ShowDialog()
        If imp.DialogResult = Windows.Forms.DialogResult.Yes Then
            sino = ""
            ' The printer name is cached in nomImpresora, so the database lookup only runs while
            ' it is still empty; if several rows come back, the last one wins.
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
                    Try
                        While dr.Read
                            nomImpresora = dr("impresora")
                        End While
                    Catch ex As Exception
                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception
                End Try
            End If
            ' Without a printer the user is told and nothing is printed.
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
                imp.Dispose()
                Exit Sub
            Else
                Impfactura(nomImpresora)
            End If
        End If
        imp.Dispose()

    End Sub

    Sub Impfactura_NUEVO(nomImpresora As String)
        Dim objFun As New Funcion.Sistema
        Dim infor As New SentInformes.Informes
        Dim ruta As String
        Dim rutarpt As String
        Dim muestraTicket As Boolean
        Dim resultadoValidacionMuestraSorteo As Integer = 0
        muestraTicket = False
        ruta = objFun.AppPath(False)


        Try
            Dim foldername As String
            ' When the application path ends in "bin", the last four characters are cut, so
            ' "C:\App\bin" becomes "C:\App" and the report files are looked for one level up.
            foldername = ruta.Substring(ruta.Length - 3, 3)
            If foldername = "bin" Then
                ruta = ruta.Substring(0, ruta.Length - 4)
            End If
        Finally

        End Try
        rutarpt = ruta
        ' The report file name is only appended when TextBox3.Tag is positive; otherwise Repo.Load
        ' gets the folder path alone.
        If TextBox3.Tag > 0 Then
            rutarpt = rutarpt & "\" & nombrereport & ".rpt"
        End If

        Dim Repo As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Repo.Load(rutarpt)
        ' From here ruta points at the dataset schema file that the informe printing routines
        ' receive.
        ruta = ruta & "\DsInforme.xsd"
        Dim contado As String
        contado = Me.TextBox18.Text
        Dim nombrecobrador As String = ""

        '--------------NO BORRAR-------- VENTA ES AL CONTADO O AL CREDITO?

        If Not (TextBox3.Tag = 1) Then
            nombrecobrador = Principal.funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", Principal.NumCobrador, Principal.EmpCodigo)
            puerto = Principal.puertoTicket
            'imprimir en ticket
            Call Principal.informe.ImprimirTicket_NUEVO(ruta, TextBox1.Text, Principal.SucCodigo, nombrecobrador, Me.canDecimales, Principal.EmpCodigo, Me.vuelto, Me.totalcobrado2, Me.puerto, Principal.NroTimbrado, Principal.FechaValidez, "")

        Else
            nombrecobrador = Principal.funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", Principal.NumCobrador, Principal.EmpCodigo)
            puerto = Principal.puertoTicket

            Call Principal.informe.impFacturaNuevoFormatoContinuo_NUEVO(ruta, Principal.EmpCodigo, Principal.SucCodigo, TextBox1.Text, Me.canDecimales, Me.cantidadLineas)


        End If

        Repo.PrintOptions.PrinterName = nomImpresora
        ' One copy, not collated; in Crystal Reports a start and end page of 0 prints all pages.
        Repo.PrintToPrinter(1, False, 0, 0)
        Repo.Close()
        Repo.Dispose()


    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub
    Sub buscar()
        Dim dsProducto As New DataSet

        buscar_producto()
        ' A control property can hold only one binding, so the old Text binding is cleared before
        ' the new one is added.
        TextBox9.DataBindings.Clear()

        dsProducto.Dispose()
        dsProducto.Clear()
        ' Uses the product key chosen in buscar_producto; if the picker was cancelled that key is
        ' 0.
        dsProducto = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, Principal.EmpCodigo)
        TextBox9.DataBindings.Add(New Binding("Text", dsProducto, "Table.NUMCODIGO"))

    End Sub
    Sub buscar_producto()

        Dim buscar As New BuscarCodigo
        Dim sent As New Funcion.Funcion
        ' Reset first so a cancelled dialog leaves 0, which callers treat as no selection.
        Campo_clave_tablas = 0
        ' These Principal fields configure the shared BuscarCodigo dialog: key column, shown
        ' description, visible code and source tables.
        Principal.CodigoBus = "P.CODPRODUCTO"
        Principal.DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        Principal.NumCodigoBus = "P.CODIGOBARRA"
        Principal.NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        buscar.sentencia_where = "P.CODEMPRESA = "
        buscar.Text = "Producto"
        buscar.ShowDialog()
        If buscar.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim result As parametros
            result = buscar.ResultadoBusqueda
            Campo_clave_tablas = result.CodBuscar
        End If
        buscar.Dispose()
    End Sub
    Private Sub BuscarProductos()
        Dim montoDivision As String
        montoDivision = TxtMoneda1.Text
        montoDivision = montoDivision.Replace(".", "")
        montoDivision = montoDivision.Replace(",", ".")
        If Val(montoDivision) = 0 Then
            montoDivision = "1"
        End If
        Dim ivaparaPrecioConIVA As String
        If CALCIVA = 0 Then
            ivaparaPrecioConIVA = TxtMoneda19.Text
        Else
            ivaparaPrecioConIVA = CDec(TxtMoneda22.Text)
        End If
        ivaparaPrecioConIVA = ivaparaPrecioConIVA.Replace(".", "")
        ivaparaPrecioConIVA = ivaparaPrecioConIVA.Replace(",", ".")

        ' The quantity column sums PRODUCTOSUCURSAL stock over all branches of the product, and
        ' ISNULL shows 0 for products with no branch rows.
        Buscar_Tabla_Ultimo("PRODUCTOS PRO",
                            "MAX(PRO.DESPRODUCTO)",
                            "MAX(PRO.CODPRODUCTO)",
                            "MAX(PRO.CODIGOBARRA)",
                            "Buscar Producto",
                           "PRO.CODEMPRESA = ",
                            "PRO.CODPRODUCTO",
                            "",
                            "ISNULL((SELECT STR(SUM(PS.CANTIDAD),18,0) FROM PRODUCTOSUCURSAL PS WHERE PRO.CODPRODUCTO = PS.CODPRODUCTO),0)",
                            "Cantidad",
                            "",
                            "",
                            "",
                            "",
                            "",
                            "")
        ' A nonzero key means a product was picked; its barcode and description then fill TextBox9
        ' and TextBox10.
        If Not Campo_clave_tablas = 0 Then
            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas
        End If
    End Sub
    Private Sub BuscarProductosUltimo()
        Dim montoDivision As String
        montoDivision = TxtMoneda1.Text
        ' Turns local-format text into SQL-style numbers: "1.234,56" loses the thousands dot and
        ' becomes "1234.56".
        montoDivision = montoDivision.Replace(".", "")
        montoDivision = montoDivision.Replace(",", ".")
        ' A zero divisor is replaced by 1 so the price expression below never divides by zero.
        If Val(montoDivision) = 0 Then
            montoDivision = "1"
        End If
        Dim ivaparaPrecioConIVA As String
        ' The VAT rate comes from TxtMoneda19 when CALCIVA is 0, otherwise from TxtMoneda22.
        If CALCIVA = 0 Then
            ivaparaPrecioConIVA = TxtMoneda19.Text
        Else
            ivaparaPrecioConIVA = CDec(TxtMoneda22.Text)
        End If
        ivaparaPrecioConIVA = ivaparaPrecioConIVA.Replace(".", "")
        ivaparaPrecioConIVA = ivaparaPrecioConIVA.Replace(",", ".")
        ' Normalised through NumeroSQL so the numbers pasted into the SQL text always use a dot as
        ' decimal separator.
        montoDivision = NumeroSQL(montoDivision)
        ivaparaPrecioConIVA = NumeroSQL(ivaparaPrecioConIVA)

        ' Only prices of the customer type in tipoprecio are listed, one row per product grouped
        ' by code.
        Buscar_Tabla_Ultimo("PRODUCTOS P, PRODUCTOSUCURSAL PS, PRECIO PR, TIPOCLIENTE TC",
                            "MAX(P.DESPRODUCTO)",
                            "MAX(P.CODPRODUCTO)",
                            "MAX(P.CODIGOBARRA)",
                            "Buscar Productos",
                            "P.CODPRODUCTO = PS.CODPRODUCTO AND P.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE AND TC.NUMTIPOCLIENTE = '" & tipoprecio & "' AND P.CODEMPRESA =",
                            "P.CODPRODUCTO",
                            "",
                            "LTRIM(STR(SUM(PS.CANTIDAD),18," & Principal.CANDECIMALESCANTIDAD & "))",
                            "Cantidad",
                            "CASE WHEN MAX(PR.CODMONEDA) <> " & TextBox6.Tag & " " &
                            "THEN LTRIM(STR(ROUND((MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & Principal.EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & TextBox5.Text.Trim.Replace("'", "''") & "' AS DATETIME))/" & montoDivision & ") + " &
                            "(MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & Principal.EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & TextBox5.Text.Trim.Replace("'", "''") & "' AS DATETIME))/" & montoDivision & " * " & ivaparaPrecioConIVA & " /100)," & canDecimales &
                            "),18," & canDecimales & ")) " &
                            "ELSE LTRIM(STR(MAX(PR.PRECIOVENTA) + (MAX(PR.PRECIOVENTA) * " & ivaparaPrecioConIVA & "/100),18," & canDecimales & ")) END ",
                            "Precio " & StrConv(Label21.Text.Trim, vbProperCase) & "",
                            "",
                            "",
                            "",
                            "")

        If Not Campo_clave_tablas = 0 Then
            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas
        End If
    End Sub
    Private Function NumeroSQL(ByVal valor As String) As String
        ' Parsing is culture-independent, with '.' as decimal and ',' as group separator; empty or
        ' non-numeric text throws a FormatException to the caller.
        Dim numeroDecimal As Decimal = Decimal.Parse(valor.Trim, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture)
        ' Decimal keeps its scale, so "1234.50" is returned as "1234.50".
        Return numeroDecimal.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function
    Sub BuscarXNumero()

        Buscar_Tabla_Ultimo("VENTAS V INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE",
                            "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)",
                            "V.CODVENTA",
                            "V.NUMVENTA",
                            "Buscar Venta",
                            "V.ESTADO <> 5 AND V.CODEMPRESA = ",
                            "",
                            "",
                            "TC.NUMTIPOCOMPRO",
                            "Tipo Comprobante",
                            "RTRIM(C.APELLIDO)",
                            "Cliente",
                            "ISNULL(C.RUC,'')",
                            "RUC",
                            "ISNULL(C.NUMCEDULA,'')",
                            "Cédula")
        If Not Campo_clave_tablas = 0 Then
            TextBox1.Text = Campo_clave_tablas
            ' Loads the chosen sale's header bindings first; CargarDatos is set before the detail
            ' loads that follow.
            AsignarDataBindsBuscar_Debitos(CLng(TextBox1.Text))
            CargarDatos = True
            CargarDetalle_Debitos()
            ' The second detail load only runs when TextBox4 holds exactly 15 characters, such as
            ' "001-001-0000123", i.e. a full voucher number.
            If (TextBox4.TextLength = 15) Then Cargar_DetVentas()
            saldocliente()
        End If
    End Sub
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String,
                     ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)

        Dim buscar As New BuscarCodigo
        Dim sent As New Funcion.Funcion
        Principal.CodigoBus = nombre_campo_codigo
        Principal.DescripcionBus = campo_para_busqueda
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.NombretablaBus = nombre_tabla
        ' Reset before the dialog opens, so a cancelled search leaves "0" for the caller's zero
        ' check.
        Campo_clave_tablas = "0"
        ' The dialog title is the table expression itself, and the chosen key comes back through
        ' ResultadoBusqueda.CodBuscar.
        buscar.Text = nombre_tabla
        buscar.ShowDialog()
        If buscar.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim result As parametros
            result = buscar.ResultadoBusqueda
            Campo_clave_tablas = result.CodBuscar
        End If
        buscar.Dispose()
    End Sub

End Class
End Namespace
