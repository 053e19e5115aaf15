' Backs a sales-quote form priced in a chosen currency: it validates the seller, keeps option
' flags in sync, checks stock and prompts for printing. It also opens product pickers whose SQL
' converts prices into the quote's currency. Two radio pairs are mirrored by TextBox11 and
' TextBox13, which hold the flag as 0 or 1, and each side's handler rewrites the other. Many
' handlers act only while cmdGrabar is enabled, and some only while it reads "&Grabar" or
' "&GrabarMod.". StockNegativo, loaded by CargarPresupuestoConfig, decides which stock rule
' TxtMoneda3_Validated applies. Several methods reuse the shared reader dr and close it when done.
Option Compare Text
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data
Imports System.Data.SqlClient
Imports System.Globalization
Namespace stock
Partial Public Class PresupuestoVentaDolarNeto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Acts only while saving is possible with a new-or-modify caption. The seller box and its
    ''' label go to validacion_codigo_tabla_dependiente, and its returned text is shown through
    ''' Mensaje. The status lookup then keys on TextBox7.Tag, not on the typed text, with NULL
    ''' status read as 0. A status of 1 is treated as inactive and resets the whole form through
    ''' Nuevo.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox7.Validated
        If Me.cmdGrabar.Enabled Then
            If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then
                TextBox7.Text = UCase(TextBox7.Text)
                Label29.Text = ""
                Call Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", Principal.EmpCodigo))
                Dim valor As Integer = 0
                valor = sentFuncion.Validar_Tabla("ISNULL(ESTADOVENDEDOR,0)", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, Principal.EmpCodigo, True)
                If valor = 1 Then
                    Call Mensaje("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                    MsgBox("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                    Nuevo()
                Else

                End If
            Else
                Exit Sub
            End If
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Enter moves focus straight to the save button, and a key whose character code is 0 is marked
    ''' handled so it goes no further.
    ''' </summary>
    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.cmdGrabar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter jumps to txtFocus instead of advancing through the usual tab order.
    ''' </summary>
    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The arrow keys step to the neighbouring fields, with Up going to the seller code and Down
    ''' going to the product code.
    ''' </summary>
    Private Sub TxtMoneda17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda17.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The flag can change only while the detail grid is empty: checked gives 1, unchecked gives 0.
    ''' If detail rows exist and the form is in a new-or-modify state, only a warning appears and
    ''' TextBox11 keeps its value.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton3.CheckedChanged
        If Me.cmdGrabar.Enabled And detPresupuestoVentas.Rows.Count = 0 Then
            If RadioButton3.Checked = True Then
                TextBox11.Text = 1
            Else
                TextBox11.Text = 0
            End If
        Else
            If Me.cmdGrabar.Enabled And (Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod.") Then
                If detPresupuestoVentas.Rows.Count > 0 Then
                    Call Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of RadioButton3 with the values reversed, so either radio of the pair writes the same
    ''' digit into TextBox11.
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton4.CheckedChanged
        If Me.cmdGrabar.Enabled And detPresupuestoVentas.Rows.Count = 0 Then
            If RadioButton4.Checked = True Then
                TextBox11.Text = 0
            Else
                TextBox11.Text = 1
            End If
        Else
            If Me.cmdGrabar.Enabled And (Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod.") Then
                If detPresupuestoVentas.Rows.Count > 0 Then
                    Call Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the TextBox11 pair, there is no detail-row restriction here: RadioButton1 checked
    ''' stores 0, and unchecked stores 1.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton1.CheckedChanged
        If Me.cmdGrabar.Enabled Then
            If RadioButton1.Checked = False Then
                TextBox13.Text = 1
            Else
                TextBox13.Text = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Agrees with RadioButton1, since RadioButton2 checked means 1; this handler stores strings
    ''' where the RadioButton1 handler stores integers.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton2.CheckedChanged
        If Me.cmdGrabar.Enabled Then
            If RadioButton2.Checked = False Then
                TextBox13.Text = "0"
            Else
                TextBox13.Text = "1"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Val turns empty or non-numeric text into 0, which selects RadioButton4. Setting Checked to
    ''' its current value raises no CheckedChanged, and the radio handlers write back the same
    ''' digit, so one round trip ends the chain. Example: the user checks RadioButton3, TextBox11
    ''' becomes "1", RadioButton4 is cleared and writes "1" again, and no further TextChanged fires.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox11.TextChanged
        If Val(TextBox11.Text.Trim) = 1 Then
            RadioButton3.Checked = True
            RadioButton4.Checked = False
        Else
            RadioButton3.Checked = False
            RadioButton4.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Any value other than 1 selects RadioButton1, which the radio handlers store as 0.
    ''' </summary>
    Private Sub TextBox13_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox13.TextChanged
        If Val(TextBox13.Text) = 1 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Copies the company's quote settings into form fields that later checks read. If several rows
    ''' come back, the last one wins. Any exception is swallowed, which leaves fields from before
    ''' the failing row unchanged.
    ''' </summary>
    Public Sub CargarPresupuestoConfig()
        Try
            dr = sentPresupuestoVenta.BuscarConfiguracion(Principal.EmpCodigo)
            Try
                While dr.Read
                    PorcientoDescuento = dr.Item("PorcientoDescuento")
                    ControlLimite = dr.Item("ControlLimite")
                    ModificaPrecio = dr.Item("ModificaPrecio")
                    StockNegativo = dr.Item("StockNegativo")
                    VencimientoFactura = dr.Item("VencimientoFactura")
                End While
            Catch ex As Exception
            Finally
                ' The reader is closed only when BuscarConfiguracion returned it; an exception
                ' from that call skips this Finally.
                dr.Close()
            End Try
        Catch ex As Exception
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Up and Down arrows move between the adjacent amount boxes.
    ''' </summary>
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up and Down arrows move between the adjacent header boxes.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' An empty quantity becomes 0 before the checks. Stock per branch comes from the product in
    ''' TextBox9.Tag, and total stock from the company. The comparisons convert the quantity text
    ''' implicitly to a number. If the branch has no row, the loop body never runs, so no check or
    ''' message happens.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If
        dr = sentPresupuestoVenta.Producto_Sucursal(CLng(Val(TextBox9.Tag)), Principal.SucCodigo)
        Dim existencia As Decimal
        Dim cantidad As Decimal
        Dim existenciaTotal As Decimal
        cantidad = TxtMoneda3.Text
        existenciaTotal = SentVentas.ExistenciaTotalProducto(TextBox9.Tag, Principal.EmpCodigo)
        While dr.Read
            existencia = dr.Item("cantidad")
            If StockNegativo = 0 Then 'CONTROL LIMITES DE STOCK
                ' With stock limits on, zero or negative branch stock, or a quantity above it,
                ' sends focus back to the product. The quantity is left unchanged.
                If existencia <= 0 Then
                    Call Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                    TextBox9.Focus()
                Else
                    If TxtMoneda3.Text > existencia Then
                        Call Mensaje("Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!")
                        TextBox9.Focus()
                    End If
                End If
            Else
                ' Negative stock is allowed here, so a shortage only asks for confirmation.
                ' Example: branch 5, total 12. A quantity of 15 meets only this test, while a
                ' quantity of 8 meets only the partial test below.
                If TxtMoneda3.Text > existenciaTotal Then
                    confirmarVentaMercaderiaSinStock2(existenciaTotal)
                    ' A "SI" or empty answer counts as accepted. Stock details are shown only for
                    ' a real product while EstadoDetalle is 0.
                    If sino = "SI" Or sino = "" Then
                        If TextBox9.Tag > 0 And EstadoDetalle = 0 Then
                            verexistencias(TextBox9.Tag)
                        End If
                    End If
                End If
                If TxtMoneda3.Text > existencia And TxtMoneda3.Text <= existenciaTotal Then
                    ' The request fits company-wide but not in this branch. Refusing clears the
                    ' detail entry, unlike the total-shortage case above.
                    confirmarVentaMercaderiaSinStockParcial(existencia, existenciaTotal)
                    If sino = "SI" Or sino = "" Then
                        If TextBox9.Tag > 0 And EstadoDetalle = 0 Then
                            verexistencias(TextBox9.Tag)
                        End If
                    Else
                        limpiarDetalle()
                        TextBox9.Focus()
                    End If
                End If
            End If
        End While
        dr.Close()
    End Sub

    ''' <summary>
    ''' Printing needs a confirmation. Both flags are reset first, so earlier answers do not carry
    ''' into ImpPresupuesto.
    ''' </summary>
    Private Sub ImprimirPresupuesto()
        Dim mens As New frmMensaje
        mens.lblMensaje.Text = "Desea imprimir este Presupuesto ??"
        mens.ShowDialog()
        If mens.DialogResult = Windows.Forms.DialogResult.Yes Then
            sino = ""
            implx = ""

            ' The printer names are cached on Principal. They are looked up only once, by
            ' TextBox3.Tag, machine IP, company and branch, and lookup errors are swallowed.
            If Principal.nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
                    Try
                        While dr.Read
                            Principal.nomImpresora = dr.Item("impresora")
                            Principal.nomImpresora2 = dr.Item("impresora2")
                        End While
                    Catch ex As Exception
                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception
                Finally

                End Try
            End If
            ' An empty name here means the lookup found no printer, so printing stops with a
            ' message.
            If Principal.nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                ImpPresupuesto(Principal.nomImpresora, Principal.nomImpresora2)
            End If
        End If
        mens.Dispose()
    End Sub

    ''' <summary>
    ''' Asks which layout to use. Yes, shown as "Sin Membrete", stores "SI". Any other result,
    ''' including closing the dialog, stores "NO".
    ''' </summary>
    Private Sub impresionlx()
        Dim mens As New frmMensaje
        mens.lblMensaje.Text = "Desea imprimir este Presupuesto en formato"
        mens.cmdSi.Text = "Sin Membrete"
        mens.cmdNo.Text = "Con Membrete"
        implx = ""
        ' Focus goes to the label so that Enter does not press either button by default.
        mens.lblMensaje.Focus()
        mens.ActiveControl = mens.lblMensaje
        mens.lblMensaje.Select()
        mens.ShowDialog()
        If mens.DialogResult = Windows.Forms.DialogResult.Yes Then
            implx = "SI"
        Else
            implx = "NO"
        End If
        mens.Dispose()
    End Sub

#Region "BUSCAR"

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarPresupuestoXNumero()
    End Sub

    ''' <summary>
    ''' After the picker closes, TextBox9 is rebound to the barcode table for the chosen key. The
    ''' old bindings must be cleared, because a second Text binding on the same control throws.
    ''' </summary>
    Sub buscar()
        Dim RsTablas As DataSet = New DataSet()
        buscar_producto()
        TextBox9.DataBindings.Clear()
        RsTablas.Dispose()
        RsTablas.Clear()
        RsTablas = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, Principal.EmpCodigo)
        TextBox9.DataBindings.Add(New Binding("Text", RsTablas, "Table.NUMCODIGO"))

    End Sub

    ''' <summary>
    ''' The exchange rate and markup are turned from display format into invariant SQL literals.
    ''' Example: "6.850,50" becomes "6850,50", then "6850.50", and NumeroInvariante keeps "6850.50".
    ''' A zero or unparseable rate becomes "1", which keeps the SQL divisions defined.
    ''' </summary>
    Private Sub BuscarProductos(ByVal presupuestoBoutique As Boolean, ByVal sucursal91 As Boolean)

        Dim cotizacion As String = TxtMoneda1.Text
        cotizacion = cotizacion.Replace(".", "")
        cotizacion = cotizacion.Replace(",", ".")
        cotizacion = NumeroInvariante(cotizacion)
        If Decimal.Parse(cotizacion, CultureInfo.InvariantCulture) = 0 Then
            cotizacion = "1"
        End If

        Dim vframediv As String
        ' CALCIVA picks which box supplies the markup percentage. The value passes through the
        ' same dot and comma normalization as the rate.
        If CALCIVA = 0 Then
            vframediv = TxtMoneda19.Text
        Else
            vframediv = CStr(CDec(TxtMoneda22.Text))
        End If
        vframediv = vframediv.Replace(".", "")
        vframediv = vframediv.Replace(",", ".")
        vframediv = NumeroInvariante(vframediv)

        ' Single quotes are doubled so that the date can sit inside the SQL string literal passed
        ' to CAST.
        Dim fechaCotizacion As String = TextBox5.Text.Trim.Replace("'", "''")

        ' All three searches share the same price and stock columns. For a price in a currency
        ' other than TextBox6.Tag, the price is multiplied by fnUltimaCotizacion, divided by the
        ' quote rate, raised by the markup percentage and rounded. Example: price 50, with both
        ' rates at 7000 and a markup of 10, gives 50 + 5 = 55. Stock is SUM(PS.CANTIDAD) over
        ' every joined branch row.
        If presupuestoBoutique Then
            Call Buscar_Tabla_Ultimo("PRODUCTOS P LEFT OUTER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO LEFT OUTER JOIN PRECIO PR ON P.CODPRODUCTO = PR.CODPRODUCTO LEFT OUTER JOIN TIPOCLIENTE TC ON PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE", "MAX(P.DESPRODUCTO)", "MAX(P.CODPRODUCTO)", "MAX(P.CODIGOBARRA)", "Buscar Productos", " TC.NUMTIPOCLIENTE = '" & tipoPrecio & "' AND P.SUCURSALPERTENECE IS NOT NULL AND P.CODEMPRESA = ", "P.CODPRODUCTO", "", "ISNULL(LTRIM(STR(SUM(PS.CANTIDAD),18," & CANDECIMALESCANTIDAD & ")),'0')", "Cantidad", "CASE WHEN MAX(PR.CODMONEDA) <> " & TextBox6.Tag & " " & "THEN LTRIM(STR(ROUND((MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & fechaCotizacion & "' AS DATETIME))/" & cotizacion & ") + " & "(MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & fechaCotizacion & "' AS DATETIME))/" & cotizacion & " * " & vframediv & " /100)," & canDecimales & "),18," & canDecimales & ")) " & "ELSE LTRIM(STR(MAX(PR.PRECIOVENTA) + (MAX(PR.PRECIOVENTA) * " & vframediv & "/100),18," & canDecimales & ")) END ", "Precio " + StrConv(Me.Label21.Text.Trim, vbProperCase) + "", "", "", "", "", "", "")

        Else


            ' The branches differ only in the filter: the boutique search needs SUCURSALPERTENECE
            ' set, sucursal91 skips it, and the default accepts NULL or TextBox17.Tag.
            If sucursal91 Then
                Call Buscar_Tabla_Ultimo("PRODUCTOS P LEFT OUTER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO LEFT OUTER JOIN PRECIO PR ON P.CODPRODUCTO = PR.CODPRODUCTO LEFT OUTER JOIN TIPOCLIENTE TC ON PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE", "MAX(P.DESPRODUCTO)", "MAX(P.CODPRODUCTO)", "MAX(P.CODIGOBARRA)", "Buscar Productos", " TC.NUMTIPOCLIENTE = '" & tipoPrecio & "' AND P.CODEMPRESA =", "P.CODPRODUCTO", "", "ISNULL(LTRIM(STR(SUM(PS.CANTIDAD),18," & CANDECIMALESCANTIDAD & ")),'0')", "Cantidad", "CASE WHEN MAX(PR.CODMONEDA) <> " & TextBox6.Tag & " " & "THEN LTRIM(STR(ROUND((MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & fechaCotizacion & "' AS DATETIME))/" & cotizacion & ") + " & "(MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & fechaCotizacion & "' AS DATETIME))/" & cotizacion & " * " & vframediv & " /100)," & canDecimales & "),18," & canDecimales & ")) " & "ELSE LTRIM(STR(MAX(PR.PRECIOVENTA) + (MAX(PR.PRECIOVENTA) * " & vframediv & "/100),18," & canDecimales & ")) END ", "Precio " + StrConv(Me.Label21.Text.Trim, vbProperCase) + "", "", "", "", "", "", "")

            Else
                Call Buscar_Tabla_Ultimo("PRODUCTOS P LEFT OUTER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO LEFT OUTER JOIN PRECIO PR ON P.CODPRODUCTO = PR.CODPRODUCTO LEFT OUTER JOIN TIPOCLIENTE TC ON PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE", "MAX(P.DESPRODUCTO)", "MAX(P.CODPRODUCTO)", "MAX(P.CODIGOBARRA)", "Buscar Productos", " TC.NUMTIPOCLIENTE = '" & tipoPrecio & "' AND ISNULL(P.SUCURSALPERTENECE, '" & TextBox17.Tag & "') = " & TextBox17.Tag & "  AND P.CODEMPRESA =", "P.CODPRODUCTO", "", "ISNULL(LTRIM(STR(SUM(PS.CANTIDAD),18," & CANDECIMALESCANTIDAD & ")),'0')", "Cantidad", "CASE WHEN MAX(PR.CODMONEDA) <> " & TextBox6.Tag & " " & "THEN LTRIM(STR(ROUND((MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & fechaCotizacion & "' AS DATETIME))/" & cotizacion & ") + " & "(MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & fechaCotizacion & "' AS DATETIME))/" & cotizacion & " * " & vframediv & " /100)," & canDecimales & "),18," & canDecimales & ")) " & "ELSE LTRIM(STR(MAX(PR.PRECIOVENTA) + (MAX(PR.PRECIOVENTA) * " & vframediv & "/100),18," & canDecimales & ")) END ", "Precio " + StrConv(Me.Label21.Text.Trim, vbProperCase) + "", "", "", "", "", "", "")
            End If

        End If
        ' Only a nonzero chosen key copies the code and description into TextBox9 and TextBox10.
        If Not Campo_clave_tablas = 0 Then
            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas
        End If
    End Sub

    ''' <summary>
    ''' TryParse leaves numero at 0 when parsing fails, so invalid text comes back as "0" rather
    ''' than throwing.
    ''' </summary>
    Private Function NumeroInvariante(ByVal texto As String) As String
        Dim numero As Decimal
        Decimal.TryParse(texto, NumberStyles.Number, CultureInfo.InvariantCulture, numero)
        Return numero.ToString(CultureInfo.InvariantCulture)
    End Function
    ''' <summary>
    ''' The shared Bus fields set the picker's key, description, code and table. The inner join with
    ''' LINEA leaves out products without a line. Cancel leaves Campo_clave_tablas at 0, and buscar
    ''' still passes that 0 to DsRecorrerTabla.
    ''' </summary>
    Sub buscar_producto()
        Dim buscar As New BuscarCodigo, CBBusqueda As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        buscar.sentencia_where = "P.CODEMPRESA = "
        buscar.Text = "Producto"
        buscar.ShowDialog()

        If buscar.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim parametros = buscar.ResultadoBusqueda
            Campo_clave_tablas = parametros.CodBuscar
        End If
        buscar.Dispose()
    End Sub

#End Region

End Class
End Namespace
