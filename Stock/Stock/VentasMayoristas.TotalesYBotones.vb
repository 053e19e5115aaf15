' Builds the totals and buttons of a wholesale sale form: MakeTotales sums the DetVentas detail
' rows into the footer boxes, and TxtMoneda12 ends up holding the net invoice total. The
' installment routines, the Aceptar check and CalcularSaldo all read that total back, so
' MakeTotales must run before them. SugerirPrecio picks one row from DetPrecio through a
' seven-level fallback and leaves the price in txtPrecio and the row's priority in
' RetornarPrioridad. Most other handlers pass a button click to a class routine, load the clicked
' grid row by hit test, or swap a pair of images on hover to show a hover state.
Imports Funcion.Funciones
Imports Funcion.Multiempresa
Imports BD
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class VentasMayoristas
    Inherits System.Windows.Forms.Form

    
    ''' <summary>
    ''' Recomputes every footer total from scratch on each call, walking DetVentas once and then
    ''' dtEnvase once; an empty DetVentas leaves all sums at zero.
    ''' </summary>
    Private Sub MakeTotales()
    ' C2 is fixed at 1 here, so the tests below always take the C2 = 1 path: the gravada tag is
    ' gamount minus the tax.
    Dim C2 As Integer = 1 'I.V.A INCLUIDO = si(0) O = no(1)
    'totales del encabezado

    descuentogra = 0
    descuentoexe = 0

    Dim namount As Decimal, gamount As Decimal, tax1amount As Decimal
    Dim Round1 As Decimal
    Dim Sign As Decimal, i As Integer
    Dim Text2 As String, Tag As String
    ' The row count is read once, and rows are read with i - 1 because the loop counts from 1.
    Dim encant As Integer = DetVentas.Rows.Count
    Dim totdescuento As Decimal, TotPesado As Decimal
    Dim CantidadAdicional As Decimal
    For i = 1 To encant
      
        CantidadAdicional = DetVentas.Rows(i - 1)("Exenta")
      
        namount = namount + CantidadAdicional
      
        ' matriz dos)
        CantidadAdicional = DetVentas.Rows(i - 1)("Gravada")
      
        gamount = gamount + CantidadAdicional
      
        '  matriz tres)
      
        CantidadAdicional = DetVentas.Rows(i - 1)("Iva")
      
        tax1amount = tax1amount + CantidadAdicional
        ' A row with tax above zero counts as taxed, and its discount plus the absolute value of
        ' SEDECO goes to descuentogra. Other rows add only Descuento to descuentoexe, so SEDECO on
        ' them is left out of that field. Example: Descuento 5 and SEDECO -3 on a taxed row add 8.
        If DetVentas.Rows(i - 1)("Iva") > 0 Then
            descuentogra = descuentogra + (CDec(DetVentas.Rows(i - 1)("Descuento")) + Math.Abs(CDec(DetVentas.Rows(i - 1)("SEDECO"))))
        Else
            descuentoexe = descuentoexe + CDec(DetVentas.Rows(i - 1)("Descuento"))
        End If

        '  descuento
        CantidadAdicional = CDec(DetVentas.Rows(i - 1)("Descuento")) + Math.Abs(CDec(DetVentas.Rows(i - 1)("SEDECO")))
      
        totdescuento = totdescuento + CantidadAdicional
      
        '  Pesado
        CantidadAdicional = DetVentas.Rows(i - 1)("cantidadBruta")
      
        TotPesado = TotPesado + CantidadAdicional
        CantidadAdicional = 0
    Next i
    Dim h As Integer
    ' Only containers with ControlarPeso = 0 have their weight taken off the gross weight.
    ' Example: 3 containers of 1.5 each reduce TotPesado by 4.5.
    For h = 0 To dtEnvase.Rows.Count - 1
        If CInt(dtEnvase.Rows(h)("ControlarPeso")) = 0 Then
            TotPesado = TotPesado - (CDec(dtEnvase.Rows(h)("Cantidad")) * CDec(dtEnvase.Rows(h)("Peso")))
        End If

    Next
    'totales de pie
    TxtMoneda10.TextoSQL(totdescuento)
    ' Subtotal before discount is exempt plus taxed, e.g. 100 + 200 = 300.
    TxtMoneda9.TextoSQL(namount + gamount)
    TxtMoneda7.TextoSQL(namount)
    TxtMoneda8.TextoSQL(gamount)
    ' Tax is rounded to canDecimales before it is shown and before it is taken off gamount below.
    tax1amount = Math.Round(tax1amount, canDecimales)
    If C2 = 0 Then
        TxtMoneda11.Text = tax1amount
      
        Round1 = tax1amount
    Else
        TxtMoneda11.Text = tax1amount
      
        Round1 = tax1amount
        
    End If
    TxtMoneda11.TextoSQL(Round1)
    ' Converting the decimal to text follows the current culture. Removing dots and turning commas
    ' into dots gives a dot-decimal string for the Tag, e.g. "1234,56" becomes "1234.56".
    Tag = tax1amount
    Tag = Tag.Replace(".", "")
    Tag = Tag.Replace(",", ".")
    TxtMoneda11.Tag = Tag
    If C2 = 1 Then
      
        ' Net taxed base, e.g. gamount 121 and tax 21 give 100, rounded and then given the same
        ' dot-decimal conversion for TxtMoneda8's Tag.
        Sign = gamount - tax1amount
      
    Else
      
        Sign = gamount
      
    End If
    Sign = Math.Round(Sign, canDecimales)
    Text2 = Sign
    Text2 = Text2.Replace(".", "")
    Text2 = Text2.Replace(",", ".")
    TxtMoneda8.Tag = Text2
    ' Gross weight minus the weight of the uncontrolled containers.
    TxtMoneda34.TextoSQL(TotPesado)
    ' Net invoice total, e.g. 300 - 8 = 292. The installment checks and CalcularSaldo read this
    ' box later.
    TxtMoneda12.TextoSQL(namount + gamount - totdescuento)
    ' The credit panel is refreshed only while the sale is editable or estadolimite is 1.
    If cmdGrabar.Enabled = True Or estadolimite = 1 Then
        CalcularSaldo()
    End If

End Sub


    ''' <summary>
    ''' Sums Importe over DetCobranza, shows it in TxtMoneda14 and compares it with the invoice
    ''' total in TxtMoneda12. A mismatch only warns and moves focus; nothing is blocked here.
    ''' </summary>
    Private Sub MakeTotalesCobranza()
    Dim iii As Integer
    Dim namount As Decimal, Accumulated As Decimal
    Dim a2 As Integer = DetCobranza.Rows.Count
    For iii = 1 To a2
        namount = DetCobranza.Rows(iii - 1)("Importe")
        Accumulated = Accumulated + namount
    Next iii
    TxtMoneda14.Text = Accumulated
    TxtMoneda14.TextoSQL(TxtMoneda14.Text)
    Dim TOTALCOBRANZA As Decimal
    ' Both totals are read back from their formatted text, so the check compares the displayed
    ' values and needs numeric text in both boxes.
    TOTALCOBRANZA = TxtMoneda14.Text
    Dim TOTALFACTURA As Decimal
    TOTALFACTURA = TxtMoneda12.Text
    ' The comparison is exact, so a difference of one unit in the last decimal still warns.
    If TOTALCOBRANZA <> TOTALFACTURA Then
        Principal.Mensaje("la suma de los importes no coinciden con el total de la factura", WinPopup1)
        NumericUpDown1.Focus()
    End If
End Sub

''' <summary>
''' Same installment sum as MakeTotalesCobranza, without the check against the invoice, and
''' formatted through TextoText instead of TextoSQL.
''' </summary>
Private Sub MakeTotalesCobranza2()
    Dim iii As Integer
    Dim namount As Decimal
    Dim a2 As Integer = DetCobranza.Rows.Count
    For iii = 1 To a2
        namount += DetCobranza.Rows(iii - 1)("Importe")
    Next iii
    TxtMoneda14.Text = namount
    TxtMoneda14.TextoText(TxtMoneda14.Text)
End Sub

''' <summary>
''' Finds a sale price by trying seven match levels from most to least specific; the first matching
''' row wins. The price is written to txtPrecio, and that box's text is returned. RetornarPrioridad
''' ends as the winning row's CODPRIORIDAD, or 0 when DetPrecio is empty.
''' </summary>
Public Function SugerirPrecio(ByVal CodProducto As Long, ByVal CodSucursal As Long, ByVal CodPrioridad As Long) As Decimal
    Dim contador As Integer, i As Integer
    Dim CodSucursalPrecio As Long
    ' Prices come from the branch the sucursal belongs to; "0" in CODSUCURSALPERTENECE means it
    ' has no parent and its own code is used.
    Dim SucursalPertenece As String = Principal.funcion.Descripcion_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", CodSucursal, Principal.EmpCodigo)
    If SucursalPertenece = "0" Then
        CodSucursalPrecio = CodSucursal
    Else
        CodSucursalPrecio = SucursalPertenece
    End If
    DetPrecio = sentVentas.ProductoPrecio(CodProducto, Principal.EmpCodigo, CodSucursalPrecio)
    RetornarPrioridad = 0
    ' With no price rows every level's loop is skipped, so this zero is what gets returned.
    If DetPrecio.Rows.Count = 0 Then
        txtPrecio.TextoSQL(0)
    End If
    ' A match sets i to 7 and leaves the inner loop, so Next moves i to 8 and the outer loop ends;
    ' without this, later levels would overwrite the price.
    For i = 1 To 7
        Select Case i
            Case 1
                ' DecimalPrecio and CotizacionMonedaPrecio run on each row's currency before the
                ' test, so after a match they were last called with the winning row's currency.
                For contador = 0 To DetPrecio.Rows.Count - 1
                    DecimalPrecio(DetPrecio.Rows(contador)("CODMONEDA"))
                    CotizacionMonedaPrecio(DetPrecio.Rows(contador)("CODMONEDA"))
                    RetornarPrioridad = 0

                    ' Level 1 matches client type (Val gives 0 for non-numeric TextBox11),
                    ' currency TextBox6.Tag and the requested priority, and uses the stored price
                    ' unconverted.
                    If DetPrecio.Rows(contador)("CODTIPOCLIENTE") = Val(TextBox11.Text) And DetPrecio.Rows(contador)("CODMONEDA") = TextBox6.Tag And DetPrecio.Rows(contador)("CODPRIORIDAD") = CodPrioridad Then
                        txtPrecio.TextoSQL(DetPrecio.Rows(contador)("PRECIOVENTA"))
                        RetornarPrioridad = DetPrecio.Rows(contador)("CODPRIORIDAD")
                        i = 7
                        Exit For
                    End If
                Next
            Case 2
                For contador = 0 To DetPrecio.Rows.Count - 1
                    DecimalPrecio(DetPrecio.Rows(contador)("CODMONEDA"))
                    CotizacionMonedaPrecio(DetPrecio.Rows(contador)("CODMONEDA"))
                    RetornarPrioridad = 0
                    ' Level 2 drops the currency check but keeps client type and priority, so the
                    ' price is converted.
                    If DetPrecio.Rows(contador)("CODTIPOCLIENTE") = Val(TextBox11.Text) And DetPrecio.Rows(contador)("CODPRIORIDAD") = CodPrioridad Then
                        ' Converted price is PRECIOVENTA * TxtMoneda24 / TxtMoneda1, e.g. 10 *
                        ' 7000 / 1 = 70000; a zero in TxtMoneda1 raises a division-by-zero error.
                        txtPrecio.TextoSQL(CDec(DetPrecio.Rows(contador)("PRECIOVENTA")) * CDec(TxtMoneda24.Text) / CDec(TxtMoneda1.Text))
                        RetornarPrioridad = DetPrecio.Rows(contador)("CODPRIORIDAD")
                        i = 7
                        Exit For
                    End If
                Next
            Case 3
                For contador = 0 To DetPrecio.Rows.Count - 1
                    DecimalPrecio(DetPrecio.Rows(contador)("CODMONEDA"))
                    CotizacionMonedaPrecio(DetPrecio.Rows(contador)("CODMONEDA"))
                    RetornarPrioridad = 0
                    ' Level 3 ignores priority: client type plus currency TextBox6.Tag, price
                    ' unconverted.
                    If DetPrecio.Rows(contador)("CODTIPOCLIENTE") = Val(TextBox11.Text) And DetPrecio.Rows(contador)("CODMONEDA") = TextBox6.Tag Then
                        txtPrecio.TextoSQL(CDec(DetPrecio.Rows(contador)("PRECIOVENTA")))
                        RetornarPrioridad = DetPrecio.Rows(contador)("CODPRIORIDAD")
                        i = 7
                        Exit For
                    End If
                Next
            Case 4
                For contador = 0 To DetPrecio.Rows.Count - 1
                    DecimalPrecio(DetPrecio.Rows(contador)("CODMONEDA"))
                    CotizacionMonedaPrecio(DetPrecio.Rows(contador)("CODMONEDA"))
                    RetornarPrioridad = 0
                    ' Levels 4 and 5 look for the client type in currencies TextBox15.Tag and then
                    ' TextBox16.Tag, converting the price.
                    If DetPrecio.Rows(contador)("CODTIPOCLIENTE") = Val(TextBox11.Text) And DetPrecio.Rows(contador)("CODMONEDA") = TextBox15.Tag Then
                        txtPrecio.TextoSQL(CDec(DetPrecio.Rows(contador)("PRECIOVENTA")) * CDec(TxtMoneda24.Text) / CDec(TxtMoneda1.Text))
                        RetornarPrioridad = DetPrecio.Rows(contador)("CODPRIORIDAD")
                        i = 7
                        Exit For
                    End If
                Next
            Case 5
                For contador = 0 To DetPrecio.Rows.Count - 1
                    DecimalPrecio(DetPrecio.Rows(contador)("CODMONEDA"))
                    CotizacionMonedaPrecio(DetPrecio.Rows(contador)("CODMONEDA"))
                    RetornarPrioridad = 0
                    If DetPrecio.Rows(contador)("CODTIPOCLIENTE") = Val(TextBox11.Text) And DetPrecio.Rows(contador)("CODMONEDA") = TextBox16.Tag Then
                        txtPrecio.TextoSQL(CDec(DetPrecio.Rows(contador)("PRECIOVENTA")) * CDec(TxtMoneda24.Text) / CDec(TxtMoneda1.Text))
                        RetornarPrioridad = DetPrecio.Rows(contador)("CODPRIORIDAD")
                        i = 7
                        Exit For
                    End If
                Next
            Case 6
                For contador = 0 To DetPrecio.Rows.Count - 1
                    DecimalPrecio(DetPrecio.Rows(contador)("CODMONEDA"))
                    CotizacionMonedaPrecio(DetPrecio.Rows(contador)("CODMONEDA"))
                    RetornarPrioridad = 0
                    ' Level 6 matches client type alone, in any currency.
                    If DetPrecio.Rows(contador)("CODTIPOCLIENTE") = Val(TextBox11.Text) Then

                        txtPrecio.TextoSQL(CDec(DetPrecio.Rows(contador)("PRECIOVENTA")) * CDec(TxtMoneda24.Text) / CDec(TxtMoneda1.Text))
                        RetornarPrioridad = DetPrecio.Rows(contador)("CODPRIORIDAD")
                        i = 7
                        Exit For
                    End If
                Next
            Case Else
                ' The last level matches every row without stopping, so the price and priority
                ' left are those of the final row in DetPrecio.
                For contador = 0 To DetPrecio.Rows.Count - 1
                    DecimalPrecio(DetPrecio.Rows(contador)("CODMONEDA"))
                    CotizacionMonedaPrecio(DetPrecio.Rows(contador)("CODMONEDA"))
                    RetornarPrioridad = 0

                    txtPrecio.TextoSQL(CDec(DetPrecio.Rows(contador)("PRECIOVENTA")) * CDec(TxtMoneda24.Text) / CDec(TxtMoneda1.Text))
                    RetornarPrioridad = DetPrecio.Rows(contador)("CODPRIORIDAD")
      
                Next
        End Select
    Next
        Return txtPrecio.Text
End Function
    ''' <summary>
    ''' For the general customer all four credit boxes are zero. Otherwise it shows limit, balance,
    ''' this invoice converted by TxtMoneda1, and credit left. Example: limit 1000, saldo 300, total
    ''' 50 at rate 2 give 100 new and 600 left.
    ''' </summary>
    Private Sub CalcularSaldo()
        If TextBox2.Tag = Principal.CLIENTESGENERALES Then

            TxtMoneda36.TextoSQL(0)
            TxtMoneda37.TextoSQL(0)
            TxtMoneda38.TextoSQL(0)
            TxtMoneda39.TextoSQL(0)

        Else
            TxtMoneda36.TextoSQL(LimiteCredito)
            TxtMoneda37.TextoSQL(saldo)
            If IsNumeric(TxtMoneda12.Text) = True Then
                TxtMoneda38.TextoSQL((CDec(TxtMoneda12.Text) * CDec(TxtMoneda1.Text))) 'Montro Nuevos factura
                TxtMoneda39.TextoSQL((LimiteCredito - (saldo + (CDec(TxtMoneda12.Text) * CDec(TxtMoneda1.Text)))))
            Else
                ' Without a numeric total the new amount is 0 and credit left is limit minus
                ' balance only.
                TxtMoneda38.TextoSQL(0)
                TxtMoneda39.TextoSQL((LimiteCredito - saldo))
            End If

        End If
    End Sub


    ''' <summary>
    ''' Each toolbar click handler below only calls the matching form routine.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click

        Call Nuevo()

    End Sub

    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click

        Call Imprimir(False)

    End Sub


    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click

        Call Grabar()

    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click

        Call Cancelar()

    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click

        Call Eliminar()

    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click

        Call Primero()

    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click

        Call Anterior()

    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click

        Call Siguiente()

    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click

        Call Ultimo()

    End Sub

    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click

        ' The marker text is set before Focus because focus handling in this form, as in
        ' textfocus2_GotFocus, branches on the box's text.
        txtFocus.Text = "linea"
        txtFocus.Focus()

    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click

        Call EliminarDetalle()

    End Sub

    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptar.Click

        ' When TextBox1 has any text, the payment panel closes without the installment check.
        If TextBox1.Text <> "" Then
            Panel1.Visible = False
            HabilitarPaneles()
            Exit Sub
        End If

        ' Installments must add up exactly to the invoice total before the panel closes. With no
        ' installments RadioButton1 is checked instead.
        If DetCobranza.Rows.Count > 0 Then
            If CDec(TxtMoneda14.Text) <> CDec(TxtMoneda12.Text) Then
                Principal.Mensaje("El Total de Cuota debe ser igual al Total de Factura", WinPopup1)
                TextBox22.Focus()
                Exit Sub
            End If
        Else
            RadioButton1.Checked = True
        End If


        Panel1.Visible = False
        HabilitarPaneles()
        cmdGrabar.Focus()
    End Sub

    ''' <summary>
    ''' With installments present, cancelling asks before clearing them; answering no keeps the
    ''' panel open with focus on TextBox22.
    ''' </summary>
    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click
        If DetCobranza.Rows.Count > 0 Then
            If MsgBox("¿Desea eliminar las cuotas que fueron generadas?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Venta") = MsgBoxResult.Yes Then
                TextBox22.Text = ""
                Panel1.Visible = False
                HabilitarPaneles()
                LimpiaFormaPago()
                Limpiardetallepago()
                RadioButton1.Checked = True
                ' EstadoDetalle2 is reset together with the cleared payment detail.
                EstadoDetalle2 = 0

            Else
                TextBox22.Focus()
                Exit Sub
            End If
        Else
            RadioButton1.Checked = True
            Panel1.Visible = False
            HabilitarPaneles()

        End If
        TextBox9.Focus()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click

        Call Buscar()

    End Sub

    ''' <summary>
    ''' Runs in two stages on the marker text. "linea" adds a new installment and switches the
    ''' marker, and the second test then sees the new text in the same call, so agregarcuotas
    ''' follows right away.
    ''' </summary>
    Private Sub textfocus2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles textfocus2.GotFocus
        If textfocus2.Text = "linea" Then
            Call agregarNuevaCuota()
            textfocus2.Text = "agregarcuotas()"
            textfocus2.Focus()
        End If

        If textfocus2.Text = "agregarcuotas()" Then
            Call agregarcuotas()
            TxtMoneda16.Focus()
        End If


    End Sub

    ''' <summary>
    ''' Scrolling the detail grid moves focus off it, to the entry box while editing or to the Nuevo
    ''' button otherwise.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll

        If cmdGrabar.Enabled = True Then
            TextBox9.Focus()
        Else
            Call cmdNuevo.Focus()
        End If

    End Sub

    Private Sub GroupBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox4.Click

    End Sub

    ''' <summary>
    ''' Opens the budget panel over the disabled panels and starts a new budget line.
    ''' </summary>
    Private Sub CargarPresupuestoVenta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        DeshabilitarPaneles()
        Panel4.Visible = True
        Call AgregarNuevoPresupuesto()
    End Sub


    Private Sub cmdAceptarPresupuestoVenta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarPresupuesto.Click

        Call HabilitarPaneles()
        Panel4.Visible = False
        ' After the budget panel closes, focus goes to line entry only while TextBox1 is empty.
        If TextBox1.Text = "" Then
            Call TextBox9.Focus()
        Else
            Call cmdNuevo.Focus()
        End If
    End Sub

    Private Sub cmdCancelarPresupuestoVenta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelarPresupuesto.Click

        ' Budget lines are cleared only after a yes; a no keeps the panel open on TextBox8.
        If dtPresupuestoVenta.Rows.Count > 0 Then
            If MsgBox("¿Desea eliminar el detalle de Presupuesto de Venta?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Venta") = MsgBoxResult.Yes Then
                Call LimpiarPresupuestoVenta()

                HabilitarPaneles()
                Panel4.Visible = False
            Else
                TextBox8.Focus()
                Exit Sub
            End If
        Else
            HabilitarPaneles()
            Panel4.Visible = False

        End If
        TextBox9.Focus()


    End Sub


    Private Sub pbActualizarPresupuestoVenta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbActualizarPresupuestoVenta.Click
        ' Budget lines are added or removed only while TextBox1 is empty.
        If TextBox1.Text = "" Then
            Call AgregarPresupuestoVenta()
        End If

    End Sub

    Private Sub pbEliminarpresupuestoventa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarPresupuestoVenta.Click

        If TextBox1.Text = "" Then
            Call EliminarPresupuestoVenta()
        End If

    End Sub

    

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        ' Clicks are ignored unless the sale is editable or EstadoLimite is not 0.
        If cmdGrabar.Enabled = False And EstadoLimite = 0 Then
            Call cmdNuevo.Focus()
            Exit Sub
        End If

        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim hit As DataGrid.HitTestInfo
            ' Clicking outside any row gives a row of -1, so reading the cell fails. The empty
            ' Catch swallows that and any error in CargarLinea or CompararEnvases, and Finally
            ' still returns focus to TextBox9.
            hit = dg.HitTest(e.X, e.Y)
            ' Column 0 of the clicked row becomes Linea, and CargarLinea and then CompararEnvases
            ' run with it.
            Linea = dgDetalle.Item(hit.Row, 0)
            dgDetalle.Select(hit.Row)
            Call CargarLinea()
            Call CompararEnvases()

        Catch
        Finally
            Call TextBox9.Focus()
        End Try

    End Sub

    ''' <summary>
    ''' Same hit-test selection for installments into Linea_2, but focus is left where it is and
    ''' errors are swallowed silently.
    ''' </summary>
    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp
        If cmdGrabar.Enabled = False Then
            Call cmdNuevo.Focus()
            Exit Sub
        End If

        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim hit As DataGrid.HitTestInfo
            hit = dg.HitTest(e.X, e.Y)
            Linea_2 = DgCuotas.Item(hit.Row, 0)
            DgCuotas.Select(hit.Row)
            Call CargarLinea2()

        Catch
        Finally
        End Try

    End Sub


    ''' <summary>
    ''' Budget rows are selectable in any state, and a failed selection shows the exception message
    ''' instead of being swallowed.
    ''' </summary>
    Private Sub dgPresupuestoVenta_MouseUp(sender As Object, e As MouseEventArgs) Handles dgPresupuestoVenta.MouseUp

        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim hit As DataGrid.HitTestInfo
            hit = dg.HitTest(e.X, e.Y)
            Linea_8 = dgPresupuestoVenta.Item(hit.Row, 0)
            dgPresupuestoVenta.Select(hit.Row)
            Call CargarLineaPresupuestoVenta()

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Hover swap pairs: moving over the idle image hides it and shows its hover twin, and leaving
    ''' the twin restores the idle one, so only one of each pair is visible.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    Private Sub VolcarEnvase1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles VolcarEnvase1.MouseMove
        VolcarEnvase1.Visible = False
        VolcarEnvase2.Visible = True
    End Sub

    Private Sub VolcarEnvase2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles VolcarEnvase2.MouseLeave
        VolcarEnvase1.Visible = True
        VolcarEnvase2.Visible = False
    End Sub

    Private Sub BorrarEnvase1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BorrarEnvase1.MouseMove
        BorrarEnvase1.Visible = False
        BorrarEnvase2.Visible = True
    End Sub

    Private Sub BorrarEnvase2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BorrarEnvase2.MouseLeave
        BorrarEnvase1.Visible = True
        BorrarEnvase2.Visible = False
    End Sub

    Private Sub PbActualizarPresupuestoVenta1_MouseMove(sender As Object, e As MouseEventArgs) Handles PbActualizarPresupuestoVenta1.MouseMove
        PbActualizarPresupuestoVenta1.Visible = False
        pbActualizarPresupuestoVenta.Visible = True
    End Sub

    Private Sub PbActualizarPresupuestoVenta_MouseLeave(sender As Object, e As EventArgs) Handles pbActualizarPresupuestoVenta.MouseLeave
        PbActualizarPresupuestoVenta1.Visible = True
        pbActualizarPresupuestoVenta.Visible = False
    End Sub

    Private Sub PbEliminarPresupuestoVenta1_MouseMove(sender As Object, e As MouseEventArgs) Handles PbEliminarPresupuestoVenta1.MouseMove
        PbEliminarPresupuestoVenta1.Visible = False
        pbEliminarPresupuestoVenta.Visible = True
    End Sub

    Private Sub PbEliminarPresupuestoVenta_MouseLeave(sender As Object, e As EventArgs) Handles pbEliminarPresupuestoVenta.MouseLeave
        PbEliminarPresupuestoVenta1.Visible = True
        pbEliminarPresupuestoVenta.Visible = False
    End Sub


End Class
End Namespace
