' Partial code of the Debitos form that totals the collection grid, validates seller codes, keeps
' option buttons in step with hidden flag text boxes, checks branch stock and volume discounts,
' prints the voucher and opens lookup dialogs. Most edit handlers act only while cmdGrabar is
' enabled, which serves as the form's editing-mode switch. Lookups run through MdBuscador or a
' BuscarCodigo dialog and hand back the chosen key in Campo_clave_tablas, which callers read right
' after the dialog closes. Settings read by CargarVentasConfig, such as StockNegativo, later steer
' the stock checks in TxtMoneda3_Validated. One form-level reader, dr, is reused and closed after
' each query.
Imports Funcion
Imports BD
Imports System.Data.SqlClient
Imports System.Globalization
Imports SentInformes
Imports sentFormula
Imports FacturacionElectronica

Namespace Stock
Partial Public Class Debitos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds up the Importe column of detCobranza and compares the sum with the invoice total in
    ''' TxtMoneda12. For example, rows of 100 and 50 give 150, and a TxtMoneda12 of 200 then shows
    ''' the warning. An empty grid gives 0.
    ''' </summary>
    Private Sub MakeTotalesCobranza()
        Dim dblTotal As Decimal
        Dim i As Integer
        For i = 1 To detCobranza.Rows.Count
            Dim dblImporte As Decimal = detCobranza.Rows(i - 1).Item("Importe")
            dblTotal += dblImporte
        Next
        ' The sum is written first and then read back after TextoSQL, so the comparison uses the
        ' value as it stands in the box after that call.
        TxtMoneda14.Text = dblTotal
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
        Dim f1 As Decimal = TxtMoneda14.Text
        Dim f2 As Decimal = TxtMoneda12.Text

        If f1 <> f2 Then
            Mensaje("la suma de los importes no coinciden con el total de la factura")
            ' Focus goes back to NumericUpDown1 so the user can correct the amounts.
            NumericUpDown1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Same sum as MakeTotalesCobranza, but it only shows the total through TextoText and never
    ''' checks it against the invoice total.
    ''' </summary>
    Private Sub MakeTotalesCobranza2()
        Dim dblTotal As Decimal
        Dim i As Integer

        For i = 1 To detCobranza.Rows.Count
            dblTotal += detCobranza.Rows(i - 1).Item("Importe")
        Next
        TxtMoneda14.Text = dblTotal
        TxtMoneda14.TextoText(TxtMoneda14.Text)
    End Sub

    Private Sub TxtMoneda13_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtMoneda13.TextChanged

    End Sub
    ''' <summary>
    ''' Locks the same seven containers that HabilitarPaneles unlocks, so these two must change
    ''' together when a panel is added or removed.
    ''' </summary>
    Private Sub DehabilitarPaneles()
        GroupBox1.Enabled = False
        GroupBox3.Enabled = False
        GroupBox4.Enabled = False
        GroupBox8.Enabled = False
        GroupBox9.Enabled = False
        Panel2.Enabled = False
        Panel3.Enabled = False

    End Sub
    Private Sub HabilitarPaneles()
        GroupBox1.Enabled = True
        GroupBox3.Enabled = True
        GroupBox4.Enabled = True
        GroupBox8.Enabled = True
        GroupBox9.Enabled = True
        Panel2.Enabled = True

        Panel3.Enabled = True

    End Sub
    ''' <summary>
    ''' Enter moves on, and an asterisk opens the seller lookup, but only while the box is editable.
    ''' The chosen key goes to Tag, the code to Text and the name to Label29.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim kcode As Short = CShort(Asc(e.KeyChar))
        If kcode = Keys.Enter Then
            ' Focus ends on txtNumSucursal, because the second Focus call overrides this one.
            TextBox21.Focus()

            txtNumSucursal.Focus()
        End If
        If kcode = 42 Then
            If TextBox7.ReadOnly = False Then
                MdBuscador.Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox7.Tag = MdBuscador.Campo_clave_tablas
                    TextBox7.Text = MdBuscador.Campo_numero_tablas
                    Label29.Text = MdBuscador.Campo_descripcion_tablas
                End If
                ' Handling the asterisk keeps it from being typed into the code box.
                e.Handled = True
            End If
        End If
        If kcode = 0 Then e.Handled = True
    End Sub


    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox21.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' The typed seller code is turned into its key, stored in Tag. A Tag of 0 means no match. A
    ''' match also loads the seller's name and its PORCENCOMI into comision, so a later edit of the
    ''' code refreshes the commission rate.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If cmdGrabar.Enabled = True Then
            TextBox7.Text = TextBox7.Text.ToUpper
            Label29.Text = ""
            TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
            If TextBox7.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
            Else

                Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                comision = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same seller check as TextBox7_Validated, for the second seller box. It loads only the name,
    ''' not a commission.
    ''' </summary>
    Private Sub TextBox31_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox31.Validated
        If cmdGrabar.Enabled = True Then
            TextBox31.Text = TextBox31.Text.ToUpper
            Label90.Text = ""

            TextBox31.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox31.Text, EmpCodigo)
            If TextBox31.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
            Else
                Label90.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox31.Text, EmpCodigo)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Enter jumps straight to cmdGrabar. A key code of 0 is swallowed.
    ''' </summary>
    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim kcode As Short = CShort(Asc(e.KeyChar))
        If kcode = Keys.Enter Then
            cmdGrabar.Focus()
        End If
        If kcode = 0 Then e.Handled = True


    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

        If Val(TextBox8.Text.Trim()) = 1 Then

        Else

        End If

    End Sub


    ''' <summary>
    ''' TextBox11 stores this option pair as 1 (RadioButton3) or 0 (RadioButton4). The flag changes
    ''' only while editing with an empty detVentas. Once detail lines exist, the flag stays as it
    ''' was, and a warning appears when the save button reads "&amp;Grabar" or "&amp;GrabarMod.".
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If cmdGrabar.Enabled = True And detVentas.Rows.Count = 0 Then
            If RadioButton3.Checked = False Then
                TextBox11.Text = 0
            Else
                TextBox11.Text = 1
            End If
        Else
            If cmdGrabar.Enabled = True And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of RadioButton3_CheckedChanged. Checking this button writes 0 to TextBox11 and
    ''' unchecking it writes 1, with the same rule about detail lines.
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If cmdGrabar.Enabled = True And detVentas.Rows.Count = 0 Then
            If RadioButton4.Checked = False Then
                TextBox11.Text = 1
            Else
                TextBox11.Text = 0
            End If
        Else

            If cmdGrabar.Enabled = True And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' TextBox13 holds 0 when RadioButton1 is checked, and Button2 is shown only in that case.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If cmdGrabar.Enabled = True Then
            If RadioButton1.Checked = False Then
                TextBox13.Text = 1
                Button2.Visible = False
            Else
                TextBox13.Text = 0
                Button2.Visible = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Checking RadioButton2 sets TextBox13 to 1, moves to TextBox26 and loads the first due date.
    ''' Unchecking it clears the payment terms through LimpiaFormaPago.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If cmdGrabar.Enabled = True Then
            If RadioButton2.Checked = False Then
                TextBox13.Text = "0"
                LimpiaFormaPago()
            Else
                TextBox13.Text = "1"
                TextBox26.Focus()
                CargarPrimerVencimiento()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reverse direction of the RadioButton3/4 handlers. Loading a value into TextBox11, for
    ''' example from a data binding, sets the option pair, and "1" selects RadioButton3.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        If Val(TextBox11.Text.Trim()) = 1 Then
            RadioButton3.Checked = True
            RadioButton4.Checked = False

        Else
            RadioButton3.Checked = False
            RadioButton4.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Reverse direction for TextBox13. Any value other than 1, including an empty box, selects
    ''' RadioButton1.
    ''' </summary>
    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        If Val(TextBox13.Text) = 1 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
    End Sub

    Private Sub GroupBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GroupBox7.KeyPress
        Dim kcode As Short = CShort(Asc(e.KeyChar))
        If kcode = Keys.Enter Then
            TxtMoneda14.Focus()
        End If
        If kcode = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Loads the sales settings for EmpCodigo into form-level fields. If several rows come back,
    ''' the last one wins. Read errors are swallowed, so the fields keep their earlier values, and
    ''' the Finally still closes the reader.
    ''' </summary>
    Public Sub CargarVentasConfig()
        Try
            dr = sentVentas.BuscarConfiguracion(EmpCodigo)

            Try
                Do While dr.Read()
                    PorcientoDescuento = CDec(dr("PorcientoDescuento"))
                    ControlLimite = dr("ControlLimite")
                    ModificaPrecio = dr("ModificaPrecio")
                    StockNegativo = dr("StockNegativo")
                    VencimientoFactura = dr("VencimientoFactura")
                Loop
            Catch ex As Exception
                Exit Try
            Finally
                dr.Close()
            End Try
        Catch excepcion As Exception

        End Try
    End Sub

    Private Sub TxtMoneda5_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub


    Private Sub TextBox5_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox24.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' Both arrow keys go to TextBox26, so arrows cannot change the NumericUpDown value from the
    ''' keyboard.
    ''' </summary>
    Private Sub NumericUpDown1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox26.Focus()
            Case Keys.Down
                TextBox26.Focus()
        End Select
    End Sub


    Private Sub TextBox22_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                NumericUpDown1.Focus()
            Case Keys.Down
                NumericUpDown1.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Checks the entered quantity against the stock of the product in TextBox9.Tag at the branch
    ''' in txtNumSucursal.Tag, then sets the discount percentage in TxtMoneda29.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated

        Dim cantidad As Decimal
        ' An empty box becomes 0 so the CDec conversions below do not fail.
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0

        dr = sentVentas.Producto_Sucursal(Val(TextBox9.Tag), txtNumSucursal.Tag)

        ' The entered quantity is captured before the stock loop and is used later for the
        ' volume-discount threshold.
        Dim impOriginal As Decimal = CDec(TxtMoneda3.Text)

        While dr.Read() = True
            cantidad = CDec(dr.Item("cantidad"))
            ' With StockNegativo at 0, no stock or too little stock sends the user back to the
            ' product. For example, a stock of 4 and an entry of 5 show the second message.
            If StockNegativo = 0 Then
                If cantidad <= 0 Then
                    Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                    TextBox9.Focus()
                Else
                    If CDbl(TxtMoneda3.Text) > Convert.ToDouble(cantidad) Then
                        Mensaje("Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!")
                        TextBox9.Focus()
                    End If
                End If
            Else
                If CDbl(TxtMoneda3.Text) > Convert.ToDouble(cantidad) Then

                End If
            End If
        End While
        dr.Close()
        ' CANTIDAD of the product, found by its barcode in TextBox9.Text, is the quantity that
        ' unlocks the extra discount.
        Dim cantidadBase = sentFuncion.TraeImporte("CANTIDAD", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)

        ' Once the quantity reaches the product's CANTIDAD, the product's porcencantidad is added
        ' to porcen. For example, porcen 5, porcencantidad 3 and CANTIDAD 10 with 12 entered give
        ' 8. Entering 9 gives porcen, 5.
        If impOriginal >= cantidadBase Then
            Dim porc As Decimal = sentFuncion.TraeImporte("porcencantidad", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            TxtMoneda29.Text = porcen + porc
            TxtMoneda29.TextoSQL(TxtMoneda29.Text)
        Else
            TxtMoneda29.Text = porcen
            TxtMoneda29.TextoSQL(TxtMoneda29.Text)
        End If

    End Sub


    ''' <summary>
    ''' Asks for confirmation, works out the printer and then calls Impfactura. The printer name is
    ''' kept in nomImpresora, so later prints skip the lookup.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim fr As New frmMensaje
        fr.lblMensaje.Text = "Desea imprimir este Comprobante"
        fr.ShowDialog()
        If fr.DialogResult = Windows.Forms.DialogResult.Yes Then
            sino = ""
            If nomImpresora = "" Then
                Try
                    ' Looks up the printer set for this voucher type (TextBox3.Tag), this
                    ' machine's IP, company and branch. If several rows come back, the last one
                    ' wins. Errors leave the name empty.
                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read()
                            nomImpresora = dr.Item("impresora")
                        End While
                    Catch ex As Exception
                        Exit Try
                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception
                End Try
            End If
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Impfactura(nomImpresora)
            End If


        End If

        ' The dialog is disposed whether or not the user chose to print.
        fr.Dispose()


    End Sub

    ''' <summary>
    ''' Loads the .rpt named by nombrereport from the application folder, prints the ticket or
    ''' continuous-form invoice through Principal.informe, then sends the loaded report once to the
    ''' given printer. The parameter shadows the form's nomImpresora.
    ''' </summary>
    Public Sub Impfactura_NUEVO(ByVal nomImpresora As String)
        Dim funcion As New Sistema
        Dim nombre2 As String

        Dim fl_libro As Boolean = False

        Dim path = funcion.AppPath(False)
        Dim RecordCount As Integer

        Dim informe As New SentInformes.Informes

        Try
            ' When running from a bin folder, the last four characters, the separator plus "bin",
            ' are cut off. For example, "C:\App\bin" becomes "C:\App".
            Dim pos As String = path.Substring(path.Length - 3, 3)

            If pos = "bin" Then
                path = path.Substring(0, path.Length - 4)
            End If
        Finally
        End Try

        nombre2 = path
        If TextBox3.Tag > 0 Then
            nombre2 = nombre2 + "\" + nombrereport + ".rpt"
        End If


        Dim NombreRepor As New CrystalDecisions.CrystalReports.Engine.ReportDocument

        NombreRepor.Load(nombre2)

        ' From here, path points to the DsInforme.xsd schema that both print routines receive.
        path = path + "\DsInforme.xsd"

        Dim ComprobanteVenta As String = TextBox18.Text

        ' A voucher type of 1 prints in the continuous invoice layout, and any other type goes to
        ' the ticket printer on puertoTicket.
        If Not TextBox3.Tag = 1 Then

            Dim nombreCobrador As String = Principal.funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", Principal.NumCobrador, Principal.EmpCodigo)
            puerto = puertoTicket


            'Imprimir el ticket

            Principal.informe.ImprimirTicket_NUEVO(path, TextBox1.Text, SucCodigo, nombreCobrador, canDecimales, EmpCodigo, vuelto, totalcobrado2, puerto, nroTimbrado, fechaValidez, "")
        Else
            Dim nombreCobrador As String = Principal.funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", Principal.NumCobrador, Principal.EmpCodigo)
            puerto = puertoTicket
            Principal.informe.impFacturaNuevoFormatoContinuo_NUEVO(path, Principal.EmpCodigo, Principal.SucCodigo, Me.TextBox1.Text, canDecimales, cantidadLineas)

        End If

        NombreRepor.PrintOptions.PrinterName = nomImpresora
        ' Prints one copy of every page, then closes and disposes the report engine document.
        NombreRepor.PrintToPrinter(1, False, 0, 0)
        NombreRepor.Close()
        NombreRepor.Dispose()


    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub
    ''' <summary>
    ''' Lets the user pick a product, then binds TextBox9 to that product's barcode row.
    ''' </summary>
    Public Sub buscar()
        Dim dss As New DataSet
        buscar_producto()
        ' Old bindings are cleared first, because WinForms refuses a second binding on the same
        ' Text property.
        TextBox9.DataBindings.Clear()
        dss.Dispose()
        dss.Clear()

        dss = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
        TextBox9.DataBindings.Add(New Binding("Text", dss, "Table.NUMCODIGO"))

    End Sub
    ''' <summary>
    ''' Sets the shared search fields on Principal for a product search that shows the product and
    ''' line names, then opens BuscarCodigo.
    ''' </summary>
    Public Sub buscar_producto()
        Dim buscador As New BuscarCodigo
        Dim funcion As New Funcion.Funcion

        ' Reset first so that a cancelled dialog leaves 0, which callers treat as "nothing
        ' chosen".
        Campo_clave_tablas = 0

        Principal.CodigoBus = "P.CODPRODUCTO"
        Principal.DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        Principal.NumCodigoBus = "P.CODIGOBARRA"

        Principal.NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        buscador.sentencia_where = "P.CODEMPRESA = "
        buscador.Text = "Producto"

        buscador.ShowDialog()

        If buscador.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim result As parametros
            result = buscador.ResultadoBusqueda
            Campo_clave_tablas = result.CodBuscar
        End If
        buscador.Dispose()
    End Sub
    ''' <summary>
    ''' Product lookup that adds a column with the stock summed over all branches. A pick fills the
    ''' barcode and description boxes.
    ''' </summary>
    Private Sub BuscarProductos()
        Dim cotizacion = TxtMoneda1.Text
        cotizacion = cotizacion.Replace(".", "")
        cotizacion = cotizacion.Replace(",", ".")
        If cotizacion = "0" Then
            cotizacion = "1"
        End If
        Dim iva As String
        If CDbl(CALCIVA) = 0 Then
            iva = Me.TxtMoneda19.Text
        Else
            iva = CStr(CDec(Me.TxtMoneda22.Text))
        End If
        iva = iva.Replace(".", "")
        iva = iva.Replace(",", ".")

        MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS PRO", "MAX(PRO.DESPRODUCTO)", "MAX(PRO.CODPRODUCTO)", "MAX(PRO.CODIGOBARRA)", "Buscar Producto", "PRO.CODEMPRESA = ", "PRO.CODPRODUCTO", "", "ISNULL((SELECT STR(SUM(PS.CANTIDAD),18,0) FROM PRODUCTOSUCURSAL PS WHERE PRO.CODPRODUCTO = PS.CODPRODUCTO),0)", "Cantidad", "", "", "", "", "", "")

        If MdBuscador.Campo_clave_tablas <> 0 Then
            Me.TextBox9.Text = MdBuscador.Campo_numero_tablas
            Me.TextBox10.Text = MdBuscador.Campo_descripcion_tablas

        End If

    End Sub


    ''' <summary>
    ''' Product lookup for the current price type that shows stock and a price with tax, converted
    ''' to the voucher currency.
    ''' </summary>
    Private Sub BuscarProductosUltimo()

        Dim cotizacion = TxtMoneda1.Text
        ' Turns text such as "1.234,5" into "1234.5": thousands dots go, then the decimal comma
        ' becomes a dot.
        cotizacion = cotizacion.Replace(".", "")
        cotizacion = cotizacion.Replace(",", ".")
        ' Any zero value becomes "1", so the SQL divides by 1 instead of 0.
        If Decimal.Parse(cotizacion, NumberStyles.Number, CultureInfo.InvariantCulture) = 0 Then
            cotizacion = "1"
        End If
        Dim iva As String
        ' When CALCIVA is 0 the tax rate comes from TxtMoneda19, otherwise from TxtMoneda22. It
        ' gets the same dot and comma conversion.
        If CDbl(CALCIVA) = 0 Then
            iva = Me.TxtMoneda19.Text
        Else
            iva = CStr(CDec(Me.TxtMoneda22.Text))
        End If
        iva = iva.Replace(".", "")
        iva = iva.Replace(",", ".")
        ' Parsing and re-printing in the invariant culture gives plain numeric text that can be
        ' placed in the SQL.
        cotizacion = Decimal.Parse(cotizacion, NumberStyles.Number, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
        iva = Decimal.Parse(iva, NumberStyles.Number, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
        ' Single quotes are doubled because the date and price type are placed inside quoted SQL
        ' literals.
        Dim fechaSql As String = Me.TextBox5.Text.Trim.Replace("'", "''")
        Dim tipoPrecioSql As String = CStr(tipoprecio).Replace("'", "''")
        ' When the price currency differs from TextBox6.Tag, the price is converted at the rate
        ' from fnUltimaCotizacion on the voucher date, divided by cotizacion, and tax is added.
        ' For example, 100 at 7000 over 7000 with 10% tax gives 110. A price already in the same
        ' currency goes straight to 100 + 10 = 110.
        MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS P, PRODUCTOSUCURSAL PS, PRECIO PR, TIPOCLIENTE TC", "MAX(P.DESPRODUCTO)", "MAX(P.CODPRODUCTO)", "MAX(P.CODIGOBARRA)", "Buscar Productos", "P.CODPRODUCTO = PS.CODPRODUCTO AND P.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE AND TC.NUMTIPOCLIENTE = '" & tipoPrecioSql & "' AND P.CODEMPRESA =", "P.CODPRODUCTO", "", "LTRIM(STR(SUM(PS.CANTIDAD),18," & Principal.CANDECIMALESCANTIDAD & "))", "Cantidad", "CASE WHEN MAX(PR.CODMONEDA) <> " & TextBox6.Tag & " " &
                                                  "THEN LTRIM(STR(ROUND((MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & fechaSql & "' AS DATETIME))/" & cotizacion & ") + " &
                                                          "(MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & fechaSql & "' AS DATETIME))/" & cotizacion & " * " & iva & " /100)," & canDecimales & "),18," & canDecimales & ")) " &
                                                  "ELSE LTRIM(STR(MAX(PR.PRECIOVENTA) + (MAX(PR.PRECIOVENTA) * " & iva & "/100),18," & canDecimales & ")) END ", "Precio " + StrConv(Me.Label21.Text.Trim(), VbStrConv.ProperCase), "", "", "", "")


        If MdBuscador.Campo_clave_tablas <> 0 Then
            Me.TextBox9.Text = MdBuscador.Campo_numero_tablas
            Me.TextBox10.Text = MdBuscador.Campo_descripcion_tablas

        End If

    End Sub

    ''' <summary>
    ''' Opens a sale search that leaves out sales with ESTADO 5 and shows the date as dd/mm/yyyy
    ''' along with voucher type, client, RUC and ID number.
    ''' </summary>
    Public Sub BuscarXNumero()

        MdBuscador.Buscar_Tabla_Ultimo("VENTAS V INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "V.CODVENTA", "V.NUMVENTA", "Buscar Venta", "V.ESTADO <> 5 AND V.CODEMPRESA = ", "", "", "TC.NUMTIPOCOMPRO", "Tipo Comprobante", "RTRIM(C.APELLIDO)", "Cliente", "ISNULL(C.RUC,'')", "RUC", "ISNULL(C.NUMCEDULA,'')", "Cédula")

        If MdBuscador.Campo_clave_tablas <> 0 Then
            ' The sale key goes into TextBox1 and drives the bindings. CargarDatos is set before
            ' the detail and client balance load.
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(TextBox1.Text)
            CargarDatos = True
            CargarDetalle()
            saldocliente()


        End If

    End Sub

    ''' <summary>
    ''' General lookup: the caller names the table and its description, key and number columns.
    ''' These go into the shared search fields before the dialog opens, and the chosen key is
    ''' returned in Campo_clave_tablas, which stays "0" if the dialog is cancelled.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim buscador As New BuscarCodigo
        Dim funcion As New Funcion.Funcion
        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        Campo_clave_tablas = "0"

        buscador.Text = nombre_tabla

        buscador.ShowDialog()
        If buscador.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim result As parametros
            result = buscador.ResultadoBusqueda
            Campo_clave_tablas = result.CodBuscar

        End If
        buscador.Dispose()

    End Sub

End Class
End Namespace
