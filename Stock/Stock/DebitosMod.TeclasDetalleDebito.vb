' Drives keyboard entry for the debit detail panel of DebitosMod and builds the product lines of
' the detVentas table shown in dgDetalle. Arrow-key and Enter handlers chain focus through fixed
' field sequences, with the TxtMoneda Enter handlers calling Cargar_DetVentas before each move.
' Radio buttons store their choice as numbers in GroupBox10.Tag and GroupBox14.Tag.
' agregarDetalle_Debito is the entry point for a line: it normalises the price, lets
' MakeDataSet_Debitos compute the amounts and insert or update the row, then rebinds the grid and
' places the cursor. The two methods pass the touched row through the shared field ultimaLinea.
Namespace Stock
Partial Public Class DebitosMod
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Up and Down jump to TxtMoneda66 and Fecha2; every other key is left to the control.
    ''' </summary>
    Private Sub TxtMoneda51_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtMoneda51.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda66.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' Runs once the field has passed validation and derives TxtMoneda52 from it.
    ''' </summary>
    Private Sub TxtMoneda51_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda51.Validated
        ' Thousands dots are stripped and the decimal comma becomes a dot so Val can read the
        ' text, e.g. "1.210,00" reads as 1210; that is divided by Val(_iva) and rounded to a whole
        ' number, so with _iva reading as 1.1 the result is 1100. Math.Round on a Double uses
        ' banker's rounding, so an exact half goes to the even neighbour.
        TxtMoneda52.Text = Math.Round(Val(TxtMoneda51.Text.Replace(".", "").Replace(",", ".")) / Val(_iva))
        TxtMoneda52.TextoText(TxtMoneda52.Text)
    End Sub

    ''' <summary>
    ''' Arrow keys walk the chain RadioButton7, TextBox35, TxtWhatsapp, TextBox36, TextBox37,
    ''' TextBox38, TextBox39; each handler below links one field to its neighbours in that order.
    ''' </summary>
    Private Sub TextBox35_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox35.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                RadioButton7.Focus()
            Case Keys.Down
                TxtWhatsapp.Focus()
        End Select
    End Sub

    Private Sub TextBox36_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox36.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtWhatsapp.Focus()
            Case Keys.Down
                TextBox37.Focus()
        End Select
    End Sub

    Private Sub TextBox37_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox37.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox36.Focus()
            Case Keys.Down
                TextBox38.Focus()
        End Select
    End Sub

    Private Sub TextBox38_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox38.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox37.Focus()
            Case Keys.Down
                TextBox39.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down on the last field of the chain is matched but moves nothing, so focus stays here.
    ''' </summary>
    Private Sub TextBox39_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox39.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox38.Focus()
            Case Keys.Down

        End Select
    End Sub

    ''' <summary>
    ''' TextBox35 accepts a single character, and Enter then picks the next field from that
    ''' character.
    ''' </summary>
    Private Sub TextBox35_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox35.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        ' KeyPress fires before the character is inserted, so a length of 1 means the field is
        ' already full: further keys are swallowed, except backspace (code 8), which can still
        ' clear it. Enter is swallowed as well, but the focus move below still runs.
        If tecla <> 8 And TextBox35.Text.Length = 1 Then e.Handled = True
        ' In this single-line form the Else belongs to the inner If: on Enter (code 13) an exact
        ' uppercase "S" goes to TextBox36, while anything else, including an empty field, goes to
        ' TxtWhatsapp.
        If tecla = 13 Then If TextBox35.Text = "S" Then TextBox36.Focus() Else TxtWhatsapp.Focus()
        ' Code 0 is the NUL character, which is discarded.
        If tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TxtWhatsapp_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtWhatsapp.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        ' Same one-character limit as TextBox35.
        If tecla <> 8 And TxtWhatsapp.Text.Length = 1 Then e.Handled = True
        ' Enter leads to the TextBox36 and TextBox37 pair when this field is "W" or TextBox35 is
        ' "S"; otherwise it skips straight to the TextBox38 and TextBox39 pair.
        If tecla = 13 Then If TxtWhatsapp.Text = "W" Or TextBox35.Text = "S" Then TextBox36.Focus() Else TextBox38.Focus()
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox36_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox36.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        ' Inserts a colon separator: when two characters are already present and the key is not
        ' backspace, ":" is appended before the key's own character lands, so typing 0, 9, 3, 0
        ' gives "09:30". Enter at exactly two characters also appends the colon before focus
        ' moves.
        If tecla <> 8 And TextBox36.Text.Length = 2 Then
            TextBox36.AppendText(":")
        End If
        ' Enter moves on to TextBox37, whose own Enter goes to cmdGrabar; TextBox38 and TextBox39
        ' repeat the same pattern below.
        If tecla = 13 Then TextBox37.Focus()
        If tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox37_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox37.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla <> 8 And TextBox37.Text.Length = 2 Then TextBox37.AppendText(":")
        If tecla = 13 Then cmdGrabar.Focus()
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox38_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox38.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla <> 8 And TextBox38.Text.Length = 2 Then
            TextBox38.AppendText(":")
        End If
        If tecla = 13 Then TextBox39.Focus()
        If tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox39_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox39.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla <> 8 And TextBox39.Text.Length = 2 Then TextBox39.AppendText(":")
        If tecla = 13 Then cmdGrabar.Focus()
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' GroupBox10.Tag encodes the chosen option: 1 for RadioButton5, 2 for RadioButton6, 3 for
    ''' rbDeposito. Each handler also writes a value when its button is cleared, so after a switch
    ''' the Tag holds whatever the last handler to run wrote.
    ''' </summary>
    Private Sub RadioButton5_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged
        If RadioButton5.Checked = True Then
            GroupBox10.Tag = 1
        Else
            GroupBox10.Tag = 2
        End If
    End Sub

    Private Sub RadioButton6_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged
        If RadioButton6.Checked = True Then
            GroupBox10.Tag = 2
        Else
            GroupBox10.Tag = 1
        End If
    End Sub

    ''' <summary>
    ''' When rbDeposito is cleared, the Tag is rebuilt from whichever of the other two buttons is
    ''' checked; if neither is checked, the previous value is left in place.
    ''' </summary>
    Private Sub rbDeposito_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbDeposito.CheckedChanged
        If rbDeposito.Checked = True Then
            GroupBox10.Tag = 3
        Else
            If RadioButton6.Checked Then
                GroupBox10.Tag = 2
            Else
                If RadioButton5.Checked Then
                    GroupBox10.Tag = 1
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' GroupBox14.Tag is 1 while RadioButton10 is checked and 0 for RadioButton9;
    ''' agregarDetalle_Debito also reads RadioButton10 directly.
    ''' </summary>
    Private Sub RadioButton10_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton10.CheckedChanged
        If RadioButton10.Checked = True Then
            GroupBox14.Tag = 1
        Else
            GroupBox14.Tag = 0
        End If
    End Sub

    Private Sub RadioButton9_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton9.CheckedChanged
        If RadioButton9.Checked = True Then
            GroupBox14.Tag = 0
        Else
            GroupBox14.Tag = 1
        End If
    End Sub

    ''' <summary>
    ''' Adds or updates one detail line for product Cod. cantidad is the quantity, _Ultimo and
    ''' _Promedio end up in the UltimoCosto and Costopromedio columns, and Precio is the unit price
    ''' text in local format. MakeDataSet_Debitos writes the row; this method then refreshes the
    ''' grid and moves the cursor to the touched row.
    ''' </summary>
    Public Sub agregarDetalle_Debito(ByVal Cod As String, _
                                ByVal cantidad As Decimal, _
                                ByVal _Ultimo As String, _
                                ByVal _Promedio As String, _
                                Optional ByVal Precio As String = "0")
        Dim Porcencomi As Decimal
        ' Empty totals fields are set to 0 before anything else, even when the call then exits
        ' because the quantity is zero.
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0
        If RadioButton10.Checked Then
            Porcencomi = 0
        Else
            Porcencomi = 1.1
        End If

        ' A zero quantity changes no row and leaves the grid as it was.
        If cantidad = 0 Then Exit Sub
        ' The price arrives in local format and leaves with the thousands dots removed and the
        ' decimal comma turned into the current culture's decimal separator.
        Precio = Precio.Replace(".", "")
        Precio = Precio.Replace(",", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
        ' lineaPedido is passed as 0, so every line added through here carries LINEAPEDIDO 0.
        MakeDataSet_Debitos(Cod, cantidad, _Ultimo, _Promedio, Precio, Porcencomi, 0)

        ' After the row is written, the grid is rebound. While the table has rows, GroupBox2 and
        ' GroupBox7 stay disabled, so their settings cannot change once detail lines exist.
        MakeDataStyle()
        dgDetalle.DataSource = myDataSet.tables("detVentas")
        If detVentas.Rows.Count > 0 Then
            GroupBox2.Enabled = False
            GroupBox7.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If

        limpiarDetalle()
        If ultimaLinea = 0 Then ultimaLinea = detVentas.Rows.Count
        Dim xx As New DataGridCell(ultimaLinea - 1, 0)
        dgDetalle.CurrentCell = xx


    End Sub

    ''' <summary>
    ''' Computes one line's exempt, taxed and IVA amounts from the unit price and writes them to
    ''' detVentas. It updates the row that already holds CodProducto or appends a new one. PrecUnit
    ''' must already be readable by CDbl in the current culture, which agregarDetalle_Debito
    ''' arranges, and ultimaLinea is left for the caller to position the grid.
    ''' </summary>
    Private Sub MakeDataSet_Debitos(ByVal CodProducto As String,
                                ByVal cantidad As Decimal,
                                ByVal _UltimoC As String,
                                ByVal _PromedioC As String,
                                Optional ByVal PrecUnit As String = "0",
                                Optional ByVal coeficiva As Decimal = 0,
                                Optional ByVal lineaPedido As Integer = 0)

        Dim exenta, gravada, iva, precounit, preciomerc, porciva, codigo, PorcenDesc As Decimal
        Dim preciounitCIVA As Decimal
        Dim priva, Coeficiva1, coeficiva2, coeficiva3, desc, desclinea As Decimal
        codigo = 0
        preciounitCIVA = 0
        PorcenDesc = 0
        desc = 0
        desclinea = 0
        ' Dot decimals become commas before the cost strings are stored and converted, e.g. "12.5"
        ' becomes "12,5"; precounit takes its Decimal value from that text through the current
        ' culture.
        _UltimoC = _UltimoC.Replace(".", ",")
        _PromedioC = _PromedioC.Replace(".", ",")
        ultimocosto = _UltimoC
        precounit = _PromedioC
        Coeficiva1 = 10
        coeficiva2 = 1.1
        coeficiva3 = 1.1
        ' Every branch sets coeficiva to 1.1 and porciva to 10. TxtMoneda6 is read here before it
        ' is overwritten further down with this line's taxed amount, so it still shows the
        ' previous line's value.
        If Principal.CALCIVA = 1 Then
            If TxtMoneda6.Text = 0 Then
                coeficiva = coeficiva3
                porciva = Coeficiva1
            Else
                coeficiva = coeficiva2
                porciva = 10
            End If
        Else
            coeficiva = coeficiva3
            porciva = Coeficiva1
        End If
        ' priva is 0, so preciomerc and the first iva are 0, and the subtraction inside the exenta
        ' and gravada formulas removes nothing: the line amount is just cantidad times the unit
        ' price, rounded to canDecimales places.
        priva = 0
        If priva > 100 Then
            priva = 100
        End If
        preciomerc = CDbl(PrecUnit) * priva / 100
        iva = cantidad * CDbl(PrecUnit) * priva / 100

        ' A zero coefficient books the whole amount as exempt with no IVA; otherwise the line is
        ' taxed, and the unit price is divided by the coefficient to get the price before IVA.
        If coeficiva = 0 Then
            exenta = Math.Round(CDbl(cantidad * (CDbl(PrecUnit) - (Math.Round((CDbl(PrecUnit) * (priva / 100)), canDecimales)))), canDecimales)
            gravada = 0
            iva = 0
            If preciounitCIVA = 0 Then
                preciounitCIVA = CDbl(PrecUnit) - preciomerc
            End If
        Else
            exenta = 0
            ' Example: cantidad 2 and PrecUnit "1100" give gravada 2200; the unit price then
            ' becomes 1100 / 1.1 = 1000.00, and iva = 2 × 1000 × 10 / 100 = 200.00.
            gravada = Math.Round(CDbl(cantidad * (CDbl(PrecUnit) - (Math.Round((CDbl(PrecUnit) * (priva / 100)), canDecimales)))), canDecimales)
            If preciounitCIVA = 0 Then
                preciounitCIVA = CDbl(PrecUnit) - preciomerc
            End If
            ' The net unit price is rounded to two decimals before IVA is taken from it, so IVA
            ' follows the rounded value. A price of 100 gives 90.91, and with quantity 3 iva is 3
            ' × 90.91 × 10 / 100 = 27.273, stored as 27.27.
            preciounitCIVA = Math.Round(CDec(preciounitCIVA) / coeficiva, 2)
            iva = Math.Round(CDec((cantidad * preciounitCIVA * porciva) / 100), 2)
        End If

        ' The table joins the data set on the first line only; later calls find it by name.
        If myDataSet.Tables.Contains("detVentas") = False Then
            myDataSet.Tables.Add(detVentas)
        End If
        ' TxtMoneda5 and TxtMoneda6 take this line's exempt and taxed amounts through TextoSQL.
        ' The row's Exenta and Gravada columns store their Text, not the Decimal values.
        TxtMoneda18.Text = ultimocosto
        TxtMoneda5.TextoSQL(exenta)
        TxtMoneda6.TextoSQL(gravada)
        Dim i As Integer
        ' Finds the row already holding this product code, with Linea counted from 1. A later
        ' entry for the same code overwrites that row's quantity and amounts instead of adding to
        ' them. With no rows the loop does not run and EstadoDetalle keeps its earlier value,
        ' which the update branch resets to 0 after use.
        For i = 0 To detVentas.Rows.Count - 1
            If detVentas.Rows(i).Item("Codigo") = CodProducto Then
                EstadoDetalle = 2
                Linea = i + 1
                Exit For
            Else
                EstadoDetalle = 0
            End If
        Next
        If EstadoDetalle = 2 Then
            detVentas.Rows(Linea - 1).Item("Codigo") = CodProducto
            detVentas.Rows(Linea - 1).Item("Descripcion") = sentFuncion.Descripcion_Tabla("DESPRODUCTO", _
                                                                    "PRODUCTOS", _
                                                                    "CODPRODUCTO", _
                                                                    CodProducto, _
                                                                    Principal.EmpCodigo)
            detVentas.Rows(Linea - 1).Item("Cantidad") = cantidad
            detVentas.Rows(Linea - 1).Item("precioventabruto") = PrecUnit
            detVentas.Rows(Linea - 1).Item("precioventaneto") = preciounitCIVA
            detVentas.Rows(Linea - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(Linea - 1).Item("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Linea - 1).Item("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Linea - 1).Item("Iva") = iva
            detVentas.Rows(Linea - 1).Item("DescuentoLinea") = 0
            detVentas.Rows(Linea - 1).Item("PorIva") = porciva
            detVentas.Rows(Linea - 1).Item("PorDesc") = 0
            detVentas.Rows(Linea - 1).Item("Descuento") = 0
            detVentas.Rows(Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Linea - 1).Item("Costopromedio") = precounit
            detVentas.Rows(Linea - 1).Item("Eliminado") = 0
            detVentas.Rows(Linea - 1).Item("Porcencomi") = 0
            detVentas.Rows(Linea - 1).Item("CodProducto") = CodProducto
            detVentas.Rows(Linea - 1).Item("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", _
                                                                    "PRODUCTOS", _
                                                                    "CODPRODUCTO", _
                                                                    CodProducto, _
                                                                    Principal.EmpCodigo)
            detVentas.Rows(Linea - 1).Item("LINEAPEDIDO") = lineaPedido
            ' ultimaLinea keeps the 1-based line of the updated row. The new-row branch sets it
            ' to 0, which agregarDetalle_Debito reads as "use the last row".
            ultimaLinea = Linea
            Linea = 0
            EstadoDetalle = 0
        Else
            ' Lin numbers the new row one past the current count. Since Rows.Add appends at the
            ' end, Rows(lin - 1) is that same row: with 2 rows, lin is 3 and the row sits at index
            ' 2.
            Dim lin As Integer = detVentas.Rows.Count + 1
            Dim fila As DataRow
            fila = detVentas.NewRow
            fila("Lin") = lin
            detVentas.Rows.Add(fila)
            detVentas.Rows(lin - 1).Item("Codigo") = CodProducto
            detVentas.Rows(lin - 1).Item("Descripcion") = sentFuncion.Validar_Tabla("DESPRODUCTO", _
                                                                    "PRODUCTOS", _
                                                                    "CODPRODUCTO", _
                                                                    CodProducto, _
                                                                    Principal.EmpCodigo)
            detVentas.Rows(lin - 1).Item("Cantidad") = cantidad
            detVentas.Rows(lin - 1).Item("precioventabruto") = PrecUnit
            detVentas.Rows(lin - 1).Item("precioventaneto") = preciounitCIVA
            detVentas.Rows(lin - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(lin - 1).Item("Exenta") = TxtMoneda5.Text
            detVentas.Rows(lin - 1).Item("Gravada") = TxtMoneda6.Text
            detVentas.Rows(lin - 1).Item("Iva") = iva
            detVentas.Rows(lin - 1).Item("PorIva") = porciva
            detVentas.Rows(lin - 1).Item("PorDesc") = 0
            detVentas.Rows(lin - 1).Item("Descuento") = 0
            detVentas.Rows(lin - 1).Item("DescuentoLinea") = 0
            detVentas.Rows(lin - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(lin - 1).Item("Costopromedio") = precounit
            detVentas.Rows(lin - 1).Item("Eliminado") = 0
            detVentas.Rows(lin - 1).Item("Porcencomi") = 0
            detVentas.Rows(lin - 1).Item("CodProducto") = CodProducto
            detVentas.Rows(lin - 1).Item("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", _
                                                                    "PRODUCTOS", _
                                                                    "CODPRODUCTO", _
                                                                    CodProducto, _
                                                                    Principal.EmpCodigo)
            detVentas.Rows(lin - 1).Item("LINEAPEDIDO") = lineaPedido
            ultimaLinea = 0
        End If
    End Sub

    ''' <summary>
    ''' Enter runs Cargar_DetVentas and then moves to the next field of a fixed chain; NUL is
    ''' discarded, and other keys, Enter included, are not marked handled. This first chain runs
    ''' TxtMoneda32, 33, 34, 36, 37, 38, 39, 40 and on to 41.
    ''' </summary>
    Private Sub TxtMoneda32_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda32.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Cargar_DetVentas()
            TxtMoneda33.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda33_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda33.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Cargar_DetVentas()
            TxtMoneda34.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda34_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda34.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Cargar_DetVentas()
            TxtMoneda36.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda36_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda36.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Cargar_DetVentas()
            TxtMoneda37.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda37_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda37.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Cargar_DetVentas()
            TxtMoneda38.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda38_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda38.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Cargar_DetVentas()
            TxtMoneda39.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda39_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda39.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Cargar_DetVentas()
            TxtMoneda40.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda40_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda40.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Cargar_DetVentas()
            TxtMoneda41.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' A second chain, built the same way, runs from TxtMoneda42 through 50.
    ''' </summary>
    Private Sub TxtMoneda42_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda42.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Cargar_DetVentas()
            TxtMoneda43.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda43_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda43.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Cargar_DetVentas()
            TxtMoneda44.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda44_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda44.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Cargar_DetVentas()
            TxtMoneda45.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda45_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda45.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Cargar_DetVentas()
            TxtMoneda46.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda46_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda46.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Cargar_DetVentas()
            TxtMoneda47.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda47_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda47.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Cargar_DetVentas()
            TxtMoneda48.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda48_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda48.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Cargar_DetVentas()
            TxtMoneda49.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda49_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda49.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Cargar_DetVentas()
            TxtMoneda50.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' A third chain runs from TxtMoneda53 through 60 and ends at TxtMoneda154.
    ''' </summary>
    Private Sub TxtMoneda53_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda53.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Cargar_DetVentas()
            TxtMoneda54.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda54_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda54.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Cargar_DetVentas()
            TxtMoneda55.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda55_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda55.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Cargar_DetVentas()
            TxtMoneda56.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda56_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda56.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Cargar_DetVentas()
            TxtMoneda57.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda57_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda57.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Cargar_DetVentas()
            TxtMoneda58.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda58_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda58.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Cargar_DetVentas()
            TxtMoneda59.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda59_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda59.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Cargar_DetVentas()
            TxtMoneda60.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda60_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda60.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Cargar_DetVentas()
            TxtMoneda154.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' TxtMoneda62 is reached from TxtMoneda68 and leads on to 67, then 69, then 51, whose
    ''' Validated handler derives TxtMoneda52 when focus later leaves it.
    ''' </summary>
    Private Sub TxtMoneda62_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda62.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Cargar_DetVentas()
            TxtMoneda67.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The Enter order in this last chain is TxtMoneda66, 151, 68, 62, 67, 69, 51; the Up arrow on
    ''' TxtMoneda51 returns to 66.
    ''' </summary>
    Private Sub TxtMoneda66_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda66.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Cargar_DetVentas()
            TxtMoneda151.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda67_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda67.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Cargar_DetVentas()
            TxtMoneda69.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' TxtMoneda68 hands over to TxtMoneda62, joining the tail of the chain.
    ''' </summary>
    Private Sub TxtMoneda68_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda68.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Cargar_DetVentas()
            TxtMoneda62.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Ends the chain at TxtMoneda51, from which the Down arrow leads to Fecha2.
    ''' </summary>
    Private Sub TxtMoneda69_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda69.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Cargar_DetVentas()
            TxtMoneda51.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' TxtMoneda151 links TxtMoneda66 to TxtMoneda68 in the chain.
    ''' </summary>
    Private Sub TxtMoneda151_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda151.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Cargar_DetVentas()
            TxtMoneda68.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub
End Class
End Namespace
