' Drives the keyboard flow, field checks and lookup dialogs of a sales order (pedido) form.
' Up/Down arrows and Enter move focus along a fixed chain of fields. Radio buttons write their
' choice into hidden text boxes whose TextChanged handlers set the radios back, so the two stay in
' step. Most edit handlers act only while cmdGrabar is enabled, and some also check its caption
' for insert or modify mode. Each lookup fills the shared search variables (CodigoBus,
' DescripcionBus, NumCodigoBus, NombretablaBus), opens a search dialog and leaves the chosen key
' in campo_clave_tablas; callers then load the record from that key.
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class PresupuestoVenta2
    Inherits MetroFramework.Forms.MetroForm

    ''' <summary>
    ''' A blank date shows its own message and returns focus, then also fails IsDate, so the
    ''' invalid-date message follows it. Valid text is parsed with CDate and written back, which
    ''' re-renders it in the current culture's date format.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If Me.cmdGrabar.Enabled Then
            If TextBox5.Text = "" Then
                Mensaje("La fecha del comprobante no puede quedar en blanco")
                TextBox5.Focus()
            End If
            If IsDate(TextBox5.Text) Then
                TextBox5.Text = CDate(TextBox5.Text)
            Else
                Mensaje("La fecha introducida no es válida")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Up returns to the date field and Down goes on to TextBox2; any other key passes through
    ''' untouched.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' Although named for a cotizacion box, this handler is wired to TxtMoneda1 and links it
    ''' between TextBox4 and TextBox5.
    ''' </summary>
    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up skips TxtMoneda17 while it is read-only and lands on the date field instead.
    ''' </summary>
    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                If TxtMoneda17.ReadOnly = False Then
                    TxtMoneda17.Focus()
                Else
                    TextBox5.Focus()
                End If
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The radio's Tag holds the exchange rate to use. The handler also runs on uncheck and writes
    ''' its own Tag either way; TextoText then refreshes the control from the new text.
    ''' </summary>
    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If Me.cmdGrabar.Enabled Then
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If Me.cmdGrabar.Enabled Then
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If Me.cmdGrabar.Enabled Then
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If Me.cmdGrabar.Enabled Then
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    ''' <summary>
    ''' Turns off the same four containers that HabilitarPaneles turns back on, so the two calls
    ''' must stay paired.
    ''' </summary>
    Private Sub DehabilitarPaneles()
        GroupBox1.Enabled = False
        GroupBox3.Enabled = False
        GroupBox4.Enabled = False
        Panel2.Enabled = False
    End Sub

    Private Sub HabilitarPaneles()
        GroupBox1.Enabled = True
        GroupBox3.Enabled = True
        GroupBox4.Enabled = True
        Panel2.Enabled = True
    End Sub

    ''' <summary>
    ''' Enter moves on to TxtMoneda17. Typing '*' (code 42) opens the VENDEDOR lookup and then looks
    ''' up the chosen key to fill TextBox7 with NUMVENDEDOR and Label29 with DESVENDEDOR. Resetting
    ''' KeyAscii to 0 sets e.Handled, so the asterisk itself is never typed into the box.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda17.Focus()
        End If
        If KeyAscii = 42 Then
            KeyAscii = 0
            buscar_tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR")
            TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", MdBuscador.Campo_clave_tablas, EmpCodigo)
            Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", MdBuscador.Campo_clave_tablas, EmpCodigo)
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TxtMoneda17.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' The caption of cmdGrabar acts as the mode flag: only "&amp;Grabar" (new) or
    ''' "&amp;GrabarMod." (modify) triggers validation. The code is upper-cased and Label29 is
    ''' cleared so that the validation call can refill it. Its returned text is passed to Mensaje.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If Me.cmdGrabar.Enabled Then
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                TextBox7.Text = TextBox7.Text.ToUpper
                Label29.Text = ""
                Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter jumps straight to cmdGrabar. KeyAscii is 0 only for a NUL character, so that is the
    ''' only case marked handled.
    ''' </summary>
    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            cmdGrabar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to TxtMoneda13, matching the Down-arrow target in the KeyDown handler below.
    ''' </summary>
    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda13.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TxtMoneda13.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The choice can change only while the detail grid is empty: RadioButton3 gives 1 and
    ''' RadioButton4 gives 0 in TextBox11. Checking RadioButton3 sets "1", and TextBox11_TextChanged
    ''' then unchecks RadioButton4, whose handler writes "1" again; the text is unchanged, so the
    ''' cycle stops. Once lines exist, only insert or modify mode shows the warning.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If Me.cmdGrabar.Enabled And detPresupuestoVentas.Rows.Count = 0 Then
            If RadioButton3.Checked = True Then
                TextBox11.Text = 1
            Else
                TextBox11.Text = 0
            End If
        Else
            If Me.cmdGrabar.Enabled And (Me.cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detPresupuestoVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of RadioButton3's handler with the values reversed, so both write the same TextBox11
    ''' value for the same selection.
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If Me.cmdGrabar.Enabled And detPresupuestoVentas.Rows.Count = 0 Then
            If RadioButton4.Checked = True Then
                TextBox11.Text = 0
            Else
                TextBox11.Text = 1
            End If
        Else
            If Me.cmdGrabar.Enabled And (Me.cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detPresupuestoVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' RadioButton1 checked means "0" in TextBox13 and forces TxtMoneda13 back to 0 through
    ''' TextoSQL. Unchecking it means "1", which TextBox13_TextChanged maps to RadioButton2.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If Me.cmdGrabar.Enabled Then
            If RadioButton1.Checked = False Then
                TextBox13.Text = 1
            Else
                TextBox13.Text = 0
                TxtMoneda13.Text = 0
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rule seen from RadioButton2: checked gives "1", and unchecked gives "0" and zeroes
    ''' TxtMoneda13.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If Me.cmdGrabar.Enabled Then
            If RadioButton2.Checked = False Then
                TextBox13.Text = "0"
                TxtMoneda13.Text = 0
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
            Else
                TextBox13.Text = "1"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Val of the trimmed text must be exactly 1 to select RadioButton3. Empty or any other text,
    ''' such as "2" or "abc", selects RadioButton4.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        If Val(TextBox11.Text.Trim) = 1 Then
            RadioButton3.Checked = True
            RadioButton4.Checked = False
        Else
            RadioButton3.Checked = False
            RadioButton4.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' 1 selects RadioButton2 and anything else selects RadioButton1, the inverse of what the radio
    ''' handlers write.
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

    ''' <summary>
    ''' Loads the company's order settings into form fields. If several rows come back, the last one
    ''' wins. If none come back, or an exception occurs, the previous values stay and no error is
    ''' shown. If BuscarConfiguracion itself throws, the inner Try is never entered, so Close is not
    ''' reached.
    ''' </summary>
    Public Sub CargarPresupuestoConfig()
        Try
            dr = sentPresupuestoVenta.BuscarConfiguracion(EmpCodigo)
            Try
                While dr.Read
                    ' Each assignment converts the column value implicitly, so a NULL column
                    ' throws, and the catch leaves the rest of the fields unset.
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
                TextBox4.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' An empty quantity becomes 0 so that the conversion to Decimal below can succeed. If the
    ''' product has no PRODUCTOSUCURSAL row for this branch, the loop never runs and no stock check
    ''' happens.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If
        dr = sentPresupuestoVenta.Producto_Sucursal(Val(TextBox9.Tag), SucCodigo)
        Try
        Dim cantidad As Decimal
        Dim cantpresupuesto As Decimal = TxtMoneda3.Text
        While dr.Read
            cantidad = dr("cantidad")
            ' With StockNegativo 0, overselling is refused: if stock is 5 and 8 is entered, the
            ' shortage message appears and focus goes back to the product. Stock of 0 or less
            ' gives the no-stock message whatever the quantity. The comparison relies on implicit
            ' conversion of the text to a number.
            If StockNegativo = 0 Then
                If cantidad > 0 Then
                    If TxtMoneda3.Text > cantidad Then
                        Mensaje("Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!")
                        TextBox9.Focus()
                    End If
                Else
                    Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                    TextBox9.Focus()
                End If
            Else
                ' With negative stock allowed, the user is asked to confirm. A sino of "NO" or
                ' empty afterwards sends focus back to the product field.
                If TxtMoneda3.Text > cantidad Then
                    confirmarVentaMercaderiaSinStock()
                    If sino = "NO" Or sino = "" Then
                        TextBox9.Focus()
                    End If
                End If
            End If
        End While
        Finally
            dr.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Asks whether to print and clears sino before the optional discount confirmation, which runs
    ''' only when porcen &gt; 0. The printer is looked up only while nomImpresora is still empty.
    ''' The lookup uses TextBox3.Tag, the machine IP, the company and the branch, and the name is
    ''' kept, so later prints skip the query.
    ''' </summary>
    Private Sub ImprimirPresupuesto()
        Dim select_impresora As New frmMensaje
        select_impresora.lblMensaje.Text = "Desea imprimir este Pedido ??"
        select_impresora.ShowDialog()
        If select_impresora.DialogResult = DialogResult.Yes Then

            sino = ""
            If porcen > 0 Then
                confirmarImpresiondescuento()
            End If
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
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
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                ImpPresupuesto(nomImpresora)
            End If
        End If
        select_impresora.Dispose()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub
    ''' <summary>
    ''' _BusquedaEspecial is true only for the length of the search call. The arguments are SQL
    ''' fragments: the join, the displayed columns, a title, a filter that hides ESTADO 5 plus an
    ''' ORDER BY, and caption pairs for extra columns. A nonzero key loads the header and then the
    ''' detail.
    ''' </summary>
    Public Sub BuscarXNumero()
        _BusquedaEspecial = True
        Buscar_Tabla_Ultimo("PRESUPUESTOVENTAS V INNER JOIN VENDEDOR VD ON V.CODVENDEDOR = VD.CODVENDEDOR INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE", "CONVERT(VARCHAR(10), V.FECHAPRESUPUESTO, 103)", "V.CODPRESUPUESTO", "ISNULL(RTRIM(V.NUMPRESUPUESTO),0)", "Buscar Pedido", "V.ESTADO <> 5 ORDER BY V.CODVENDEDOR, V.NUMPRESUPUESTO", "", "", " CASE V.MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END ", "Modalidad Pago", "CONVERT(VARCHAR(10), FECHAPRESUPUESTO, 103)", "Fecha del pedido", "RTRIM(VD.DESVENDEDOR)", "Vendedor", "RTRIM(C.APELLIDO)", "Cliente")
        _BusquedaEspecial = False
        If campo_clave_tablas <> 0 Then
            TextBox1.Text = campo_clave_tablas
            AsignarDataBindsBuscar(TextBox1.Text)
            CargarDatos = True
            CargarDetalle()
        End If
    End Sub

    ''' <summary>
    ''' Existing bindings on TextBox9 are cleared first because binding Text a second time raises an
    ''' error. The new binding shows NUMCODIGO from the dataset fetched by the chosen product key.
    ''' </summary>
    Public Sub buscar()
        Dim ds As New DataSet
        buscar_producto()
        TextBox9.DataBindings.Clear()
        ds.Dispose()
        ds.Clear()
        ds = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", MdBuscador.Campo_clave_tablas, EmpCodigo)
        TextBox9.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
    End Sub

    ''' <summary>
    ''' Turns "1.250,50"-style text into "1250.50" by dropping the thousands dots and changing the
    ''' decimal comma to a point. A rate of exactly "0" becomes "1".
    ''' </summary>
    Private Sub BuscarProductos()
        Dim Cotizacion1 As String = TxtMoneda1.Text
        Cotizacion1 = Cotizacion1.Replace(".", "")
        Cotizacion1 = Cotizacion1.Replace(",", ".")
        If Cotizacion1 = "0" Then
            Cotizacion1 = "1"
        End If
        Dim Cotizacion2 As String
        ' The second rate comes from TxtMoneda19 when CALCIVA is 0, otherwise from TxtMoneda22
        ' passed through CDec, and then gets the same dot and comma clean-up.
        If CALCIVA = 0 Then
            Cotizacion2 = TxtMoneda19.Text
        Else
            Cotizacion2 = CDec(TxtMoneda22.Text)
        End If
        Cotizacion2 = Cotizacion2.Replace(".", "")
        Cotizacion2 = Cotizacion2.Replace(",", ".")
        ' The Cantidad column sums PRODUCTOSUCURSAL quantities across all branches, with no
        ' decimals, or 0 when the product has none. The MAX wrappers let the columns aggregate
        ' when the PRECIO join gives several rows per product.
        Buscar_Tabla_Ultimo("PRODUCTOS PRO INNER JOIN PRECIO PRE ON PRE.CODPRODUCTO = PRO.CODPRODUCTO", "MAX(PRO.DESPRODUCTO)", "MAX(PRO.CODPRODUCTO)", "MAX(PRO.CODIGOBARRA)", "Buscar Producto", "PRO.CODEMPRESA = ", "PRO.CODPRODUCTO", "", "ISNULL((SELECT STR(SUM(PS.CANTIDAD),18,0) FROM PRODUCTOSUCURSAL PS WHERE PRO.CODPRODUCTO = PS.CODPRODUCTO),0)", "Cantidad", "", "", "", "", "", "")
        If campo_clave_tablas <> 0 Then

            TextBox9.Text = MdBuscador.Campo_numero_tablas
            TextBox10.Text = MdBuscador.Campo_descripcion_tablas

        End If

    End Sub
    ''' <summary>
    ''' Resets the key to 0 so that a cancelled dialog reads as "nothing chosen". The shared search
    ''' variables set here describe the product and line join that the dialog displays. The where
    ''' clause is left open at "P.CODEMPRESA = ".
    ''' </summary>
    Public Sub buscar_producto()
        Dim oBus As New BuscarCodigo
        Dim func As New Funcion.Funcion
        campo_clave_tablas = 0

        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        oBus.sentencia_where = "P.CODEMPRESA = "
        oBus.Text = "Producto"
        oBus.ShowDialog()
        If oBus.DialogResult = DialogResult.OK Then
            Dim f = oBus.ResultadoBusqueda
            campo_clave_tablas = f.CodBuscar
        End If
        oBus.Dispose()
    End Sub

    ''' <summary>
    ''' After loading the chosen order, the loop finds its row in dtCodigo so that the navigation
    ''' position matches. With 3 rows and the match at index 1, J stops at 2 and Position becomes 1.
    ''' Without a match, J ends at Count + 1, so Position is set to Count.
    ''' </summary>
    Public Sub BuscarPresupuestoXNumero()
        Dim oBus As New BuscarCodigo
        Dim func As New Funcion.Funcion
        campo_clave_tablas = 0
        CodigoBus = "CODPRESUPUESTO"
        DescripcionBus = "(RTRIM(NUMPRESUPUESTO) + ' - ' + CASE MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)"
        NumCodigoBus = "CONVERT(VARCHAR(10), FECHAPRESUPUESTO, 103)"
        NombretablaBus = "PRESUPUESTOVENTAS"
        oBus.sentencia_where = "ESTADO <>  5 AND CODEMPRESA = "
        oBus.Text = "Pedido"
        oBus.ordenCodigo.Text = "Fecha"
        oBus.ShowDialog()
        If oBus.DialogResult = DialogResult.OK Then
            Dim f = oBus.ResultadoBusqueda
            TextBox1.Text = f.CodBuscar
            AsignarDataBindsBuscar(f.CodBuscar)
            CargarDatos = True
            CargarDetalle()
            Dim J As Int64
            For J = 1 To dtCodigo.Rows.Count
                If dtCodigo.Rows(J - 1)("codpresupuesto") = f.CodBuscar Then
                    Exit For
                End If
            Next
            Me.BindingContext(dsRecorrer, "Table").Position = J - 1
        End If
        oBus.Dispose()
    End Sub
    ''' <summary>
    ''' Generic version of the lookup above for any code, description and number columns. The key is
    ''' reset to 0 before the dialog, so callers read 0 when it is cancelled; TextBox7_KeyPress
    ''' passes that value straight on to its lookups.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)

        Dim oBus As New BuscarCodigo
        Dim func As New Funcion.Funcion
        campo_clave_tablas = 0

        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla

        campo_clave_tablas = "0"
        oBus.Text = nombre_tabla
        oBus.ShowDialog()
        If oBus.DialogResult = DialogResult.OK Then
            Dim f = oBus.ResultadoBusqueda
            campo_clave_tablas = f.CodBuscar
        End If
        oBus.Dispose()
    End Sub


End Class
End Namespace
