' Handles keyboard entry and line-item bookkeeping for the Debitos2 form. Key handlers pass focus
' between fields on Up, Down and Enter, and the TxtMoneda boxes here rerun Cargar_DetVentasCopia
' each time Enter is pressed in them. Radio-button handlers store the selected option as a number
' in GroupBox10.Tag and GroupBox14.Tag. agregarDetalle_Debito is the entry point for a product
' line: it removes the line on a zero quantity, and otherwise normalizes the price and hands it to
' MakeDataSet_Debitos. That method works out the exempt, taxed and tax amounts, writes them into
' the shared detVentas table and leaves ultimaLinea so the caller can place the grid cursor.
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports sentFuncion.Funciones
Imports Funcion.Varios
Imports System.Drawing.Text
Namespace Stock
Partial Public Class Debitos2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Up goes back to TxtMoneda66 and Down goes on to Fecha2; any other key is left to the box's
    ''' normal handling.
    ''' </summary>
    Private Sub TxtMoneda51_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda51.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TxtMoneda66.Focus()
            Case Keys.Down : Me.Fecha2.Focus() : Exit Sub

        End Select
    End Sub
    Private Sub TxtMoneda51_Validated(sender As Object, e As System.EventArgs) Handles TxtMoneda51.Validated
        ' Val reads only a dot as the decimal point, so the thousands dots are stripped and the
        ' comma is made a dot first: "1.210,50" becomes "1210.50" and Val gives 1210.5. The
        ' quotient by _iva is rounded to a whole number, and Math.Round sends halves to the even
        ' neighbor. If _iva held "1.1", 1210.5 / 1.1 = 1100.45 would give 1100.
        TxtMoneda52.Text = Math.Round(Val(TxtMoneda51.Text.Replace(".", "").Replace(",", ".")) / Val(_iva))
        TxtMoneda52.TextoText(TxtMoneda52.Text)
    End Sub
    ''' <summary>
    ''' Up returns to RadioButton7, and Down always goes to TxtWhatsapp, whatever the box holds.
    ''' </summary>
    Private Sub TextBox35_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox35.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.RadioButton7.Focus() : Exit Sub
            Case Keys.Down : TxtWhatsapp.Focus() : Exit Sub
        End Select
    End Sub
    ''' <summary>
    ''' TextBox36 to TextBox39 form an arrow-key chain whose top leads back up to TxtWhatsapp, so
    ''' TxtWhatsapp sits between TextBox35 and this group.
    ''' </summary>
    Private Sub TextBox36_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox36.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TxtWhatsapp.Focus() : Exit Sub
            Case Keys.Down : Me.TextBox37.Focus() : Exit Sub
        End Select
    End Sub
    Private Sub TextBox37_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox37.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.TextBox36.Focus() : Exit Sub
            Case Keys.Down : Me.TextBox38.Focus() : Exit Sub
        End Select
    End Sub
    Private Sub TextBox38_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox38.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.TextBox37.Focus() : Exit Sub
            Case Keys.Down : Me.TextBox39.Focus() : Exit Sub
        End Select
    End Sub
    ''' <summary>
    ''' Down at the end of the chain does nothing; only Up moves focus.
    ''' </summary>
    Private Sub TextBox39_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox39.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.TextBox38.Focus() : Exit Sub
            Case Keys.Down : Exit Sub
        End Select
    End Sub
    Private Sub TextBox35_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox35.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        ' Keeps the box to one character: once it holds one, every key except Backspace (8) is
        ' swallowed, Enter included, although the Enter test below still runs.
        If tecla <> 8 And (Me.TextBox35.Text.Length) = 1 Then e.Handled = True Else
        ' Enter branches on the stored answer: exactly "S" (case-sensitive) goes to TextBox36, and
        ' anything else, including empty, jumps to TxtWhatsapp.
        If tecla = 13 Then
            If Me.TextBox35.Text = "S" Then
                Me.TextBox36.Focus()
            Else
                Me.TxtWhatsapp.Focus()
            End If
        End If
        ' A NUL character (code 0) is discarded; the trailing Else is empty, so other keys pass
        ' through unchanged.
        If tecla = 0 Then e.Handled = True Else
    End Sub

    Private Sub TextBox36_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox36.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        ' The colon is appended before the key's own character is inserted, so typing 1, 2, 3, 0
        ' gives "12:30". The test is for a length of exactly 2, so it fires once per entry. Enter
        ' also counts as a key here, so pressing it after two characters leaves "12:".
        If tecla <> 8 And (Me.TextBox36.Text.Length) = 2 Then Me.TextBox36.AppendText(":") Else
        ' Enter moves on to TextBox37, the same step the Down arrow takes.
        If tecla = 13 Then Me.TextBox37.Focus()
        If tecla = 0 Then e.Handled = True Else
    End Sub

    Private Sub TextBox37_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox37.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla <> 8 And (Me.TextBox37.Text.Length) = 2 Then Me.TextBox37.AppendText(":") Else
        ' Enter jumps straight to cmdGrabar and skips TextBox38 and TextBox39, which only the Down
        ' arrow reaches.
        If tecla = 13 Then Me.cmdGrabar.Focus()
        If tecla = 0 Then e.Handled = True Else
    End Sub

    Private Sub TextBox38_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox38.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla <> 8 And (Me.TextBox38.Text.Length) = 2 Then Me.TextBox38.AppendText(":") Else
        ' Enter passes from TextBox38 to TextBox39, and TextBox39's Enter in turn ends at
        ' cmdGrabar.
        If tecla = 13 Then Me.TextBox39.Focus()
        If tecla = 0 Then e.Handled = True Else
    End Sub

    Private Sub TextBox39_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox39.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla <> 8 And (Me.TextBox39.Text.Length) = 2 Then Me.TextBox39.AppendText(":") Else
        If tecla = 13 Then Me.cmdGrabar.Focus()
        If tecla = 0 Then e.Handled = True Else
    End Sub

    ''' <summary>
    ''' GroupBox10.Tag keeps the choice as a number: 1 for RadioButton5, 2 for RadioButton6 and 3
    ''' for rbDeposito. CheckedChanged also fires on unchecking, so when this button clears, the Tag
    ''' falls back to 3 if rbDeposito is checked and to 2 otherwise.
    ''' </summary>
    Private Sub RadioButton5_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton5.CheckedChanged
        If RadioButton5.Checked Then
            GroupBox10.Tag = 1
        ElseIf rbDeposito.Checked Then
            GroupBox10.Tag = 3
        Else
            GroupBox10.Tag = 2
        End If
    End Sub

    ''' <summary>
    ''' Uses the same coding as the RadioButton5 handler; when neither this button nor rbDeposito is
    ''' checked, it takes RadioButton5's value, 1.
    ''' </summary>
    Private Sub RadioButton6_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton6.CheckedChanged
        If RadioButton6.Checked Then
            GroupBox10.Tag = 2
        ElseIf rbDeposito.Checked Then
            GroupBox10.Tag = 3
        Else
            GroupBox10.Tag = 1
        End If
    End Sub

    Private Sub rbDeposito_CheckedChanged(sender As Object, e As EventArgs) Handles rbDeposito.CheckedChanged
        If rbDeposito.Checked Then
            GroupBox10.Tag = 3
        ElseIf RadioButton6.Checked Then
            GroupBox10.Tag = 2
        Else
            GroupBox10.Tag = 1
        End If
    End Sub

    ''' <summary>
    ''' GroupBox14.Tag is 1 while RadioButton10 is checked and 0 otherwise. agregarDetalle_Debito
    ''' reads the same button to decide whether a line is exempt.
    ''' </summary>
    Private Sub RadioButton10_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton10.CheckedChanged
        If RadioButton10.Checked Then
            GroupBox14.Tag = 1
        Else
            GroupBox14.Tag = 0
        End If
    End Sub

    ''' <summary>
    ''' Mirrors RadioButton10's handler, so whichever of the two events fires last leaves the same
    ''' Tag.
    ''' </summary>
    Private Sub RadioButton9_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton9.CheckedChanged
        If RadioButton9.Checked Then
            GroupBox14.Tag = 0
        Else
            GroupBox14.Tag = 1
        End If
    End Sub
    ''' <summary>
    ''' Adds, updates or removes the detVentas line for product Cod and refreshes dgDetalle. A
    ''' negative quantity is ignored and zero deletes the line. A positive quantity goes through
    ''' MakeDataSet_Debitos, which replaces an existing line for the same code rather than adding to
    ''' its quantity.
    ''' </summary>
    Public Sub agregarDetalle_Debito(ByVal Cod As String, ByVal cantidad As Decimal, ByVal _Ultimo As String, ByVal _Promedio As String, Optional ByVal Precio As String = "0", Optional ByVal cantNormal As Long = 0)
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0
        Dim rw As Object
        Dim iva As Decimal
        Dim i As Object
        ' Only zero versus non-zero matters here: MakeDataSet_Debitos keeps 0 as an exempt line
        ' and replaces any other value, so 1.1 just marks the line as taxed.
        If RadioButton10.Checked Then
            iva = 0
        Else
            iva = 1.1D
        End If
        If cantidad < 0 Then
            Exit Sub
        ElseIf cantidad = 0 Then
            ' rw and i are declared As Object, so indexing and arithmetic on them are late-bound.
            ' Rows are matched on column index 10 against Cod, and only the first match is
            ' removed.
            For rw = 0 To detVentas.Rows.Count - 1
                If detVentas.Rows(rw)(10) = Cod Then
                    detVentas.Rows.RemoveAt(rw)
                    ' Y is a class-level counter reused to rewrite column 0 as 1, 2, 3 and so on
                    ' after the removal.
                    Y = 0
                    For i = 0 To detVentas.Rows.Count - 1 'CORRIGE EL NUMERO DE LINEA UNA VEZ QUE BORRO UNA ABAJO
                        Y = Y + 1
                        detVentas.Rows(i)(0) = Y
                    Next
                    ' Leaving the loop at once is required: its upper bound was fixed before
                    ' RemoveAt, so continuing would index past the end of the shortened table.
                    Exit For
                End If
            Next
            ' A zero quantity returns here without rebinding the grid or moving its cursor.
            Exit Sub
        End If

        ' The price arrives in local format and leaves with the thousands dots removed and the
        ' decimal comma turned into the current culture's decimal separator.
        Precio = Precio.Replace(".", "")
        Precio = Precio.Replace(",", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
        ' Precio goes on as text; MakeDataSet_Debitos converts it with CDbl and implicit Decimal
        ' conversion, both of which follow the current culture.
        MakeDataSet_Debitos(Cod, cantidad, _Ultimo, _Promedio, Precio, iva)
        MakeDataStyle()
        ' Binding must come after MakeDataSet_Debitos, since that call adds detVentas to myDataSet
        ' on first use.
        dgDetalle.DataSource = myDataSet.tables("detVentas")
        If detVentas.Rows.Count > 0 Then
            ' While the table has lines, GroupBox2 and GroupBox7 stay disabled; this method never
            ' enables them again.
            Me.GroupBox2.Enabled = False
            Me.GroupBox7.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        limpiarDetalle()
        ' MakeDataSet_Debitos sets zero when it appends a row, so zero is read as the last row.
        If ultimaLinea = 0 Then ultimaLinea = detVentas.Rows.Count
        ' ultimaLinea is 1-based while DataGridCell takes a 0-based row. Appending a third line
        ' sets ultimaLinea to 0, which becomes 3 above, so row 2, column 0 is selected.
        Dim c As New DataGridCell(ultimaLinea - 1, 0)
        dgDetalle.CurrentCell = c

    End Sub
    ''' <summary>
    ''' Computes one line's amounts from the quantity and unit price and writes them into detVentas.
    ''' It updates the row whose Codigo equals CodProducto, or appends a new row if none matches. It
    ''' also overwrites TxtMoneda5, TxtMoneda6 and TxtMoneda18 and sets the class-level ultimocosto,
    ''' EstadoDetalle, Linea and ultimaLinea.
    ''' </summary>
    Private Sub MakeDataSet_Debitos(ByVal CodProducto As String, ByVal cantidad As Decimal, ByVal _UltimoC As String,
                               ByVal _PromedioC As String, Optional ByVal PrecUnit As String = "0", Optional ByVal coeficiva As Decimal = 0,
                               Optional ByVal lineaPedido As Integer = 0)
        Dim Desc As Decimal = 0
        Dim DescuentoLinea As Decimal = 0
        Dim Precio, Exenta, Gravada, Iva, IvaUnit, CostoUnit, Costopromedio, DescUnit, Bruto, PorDescuentoLinea As Decimal
        PorDescuentoLinea = 0
        Iva = 0
        Dim comis As Decimal
        ' Dots in the cost strings become commas before they are stored; Costopromedio then
        ' converts the text to Decimal under the current culture.
        _UltimoC = _UltimoC.Replace(".", ",")
        _PromedioC = _PromedioC.Replace(".", ",")
        ultimocosto = _UltimoC
        Costopromedio = _PromedioC
        Dim Iva_10 As Decimal = 10
        Dim Coeficiente_iva_10 As Decimal = 1.1
        Dim iva_5 As Decimal = 5

        Dim Coeficiente_iva_5 As Decimal = 1.05
        Dim porcspiva As Decimal
        Dim porciva As Decimal
        Dim coefspiva As Decimal

        Dim totoper As Decimal = 0
        Dim cantDeci As Decimal = 0
        Dim porDesc As Decimal = 0
        ' A zero coeficiva argument marks an exempt line and is kept; any other value is
        ' overwritten here. With Principal.CALCIVA = 1 the choice rests on TxtMoneda6, which this
        ' method rewrites below with the line's Gravada, so the test sees whatever that box held
        ' before this call.
        If coeficiva = 0 Then
            porciva = 0
        ElseIf Principal.CALCIVA = 1 Then

            If TxtMoneda6.Text = 0 Then
                coeficiva = Coeficiente_iva_10
                porciva = Iva_10
            Else
                coeficiva = Coeficiente_iva_5
                porciva = iva_5
            End If

        Else
            coeficiva = Coeficiente_iva_10
            porciva = Iva_10
        End If

        porDesc = PorDescuentoLinea
        ' The percentage is capped at 100, where the net price reaches zero. It comes from
        ' PorDescuentoLinea, which is set to 0 above, so no discount is applied unless that
        ' changes.
        If porDesc > 100 Then
            porDesc = 100
        End If
        ' DescUnit is the discount per unit and DescuentoLinea the discount for the whole line:
        ' with PrecUnit 200, cantidad 3 and porDesc 10, they are 20 and 60.
        DescUnit = CDbl(PrecUnit) * porDesc / 100
        DescuentoLinea = CDbl(cantidad) * CDbl(PrecUnit) * porDesc / 100
        If coeficiva = 0 Then

            ' For an exempt line, the whole net amount goes to Exenta with no tax, and the line
            ' discount is stored as 0.
            Exenta = (cantidad * (PrecUnit - (PrecUnit * porDesc / 100)))
            Gravada = 0
            Iva = 0

            ' CostoUnit is a fresh local, so it is always 0 here and takes the discounted unit
            ' price.
            If CostoUnit = 0 Then CostoUnit = PrecUnit - DescUnit
            DescuentoLinea = 0
        Else
            'Si es gravada
            Exenta = 0

            ' The unit price includes tax: Gravada is the gross amount, and the tax is backed out
            ' of the unit price below.
            Gravada = (cantidad * (PrecUnit - (PrecUnit * porDesc / 100)))

            If CostoUnit = 0 Then CostoUnit = PrecUnit - DescUnit
            ' Worked case: PrecUnit 110, cantidad 2, coeficiva 1.1 and porciva 10 give Gravada 220
            ' and CostoUnit 110 / 1.1 = 100. If TruncaRedondea leaves 100 as is, Iva is 2 × 100 ×
            ' 10 / 100 = 20, and net plus tax equals Gravada. At the 5 rate, PrecUnit 105 gives
            ' 100 net and 5 tax per unit.
            CostoUnit = CostoUnit / coeficiva

            CostoUnit = TruncaRedondea(CostoUnit, 2)
            Iva = (cantidad * CostoUnit * porciva) / 100
            Iva = TruncaRedondea(Iva, 2)
        End If

        ' The table is attached to myDataSet only once; later calls find it already there.
        If myDataSet.Tables.Contains("detVentas") = False Then
            myDataSet.Tables.Add(detVentas)
        End If

        TxtMoneda18.Text = ultimocosto
        ' Exenta and Gravada pass through TxtMoneda5 and TxtMoneda6, and the rows below store
        ' those boxes' Text, so the stored value is whatever text TextoSQL leaves there.
        TxtMoneda5.TextoSQL(Exenta)
        TxtMoneda6.TextoSQL(Gravada)

        ' Looks up the product by its Codigo column and stores Linea 1-based, hence the Linea - 1
        ' indexing below.
        For rw As Integer = 0 To detVentas.Rows.Count - 1
            If detVentas.Rows(rw)("Codigo") = CodProducto Then
                EstadoDetalle = 2
                Linea = rw + 1
                Exit For
            Else
                EstadoDetalle = 0
            End If
        Next
        ' A product already on the list is rewritten in place: quantity and price are replaced,
        ' not added, so entering 5 after 3 leaves 5.
        If EstadoDetalle = 2 Then
            detVentas.Rows(Linea - 1)("Codigo") = CodProducto
            detVentas.Rows(Linea - 1)("Descripcion") = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", CodProducto, Principal.EmpCodigo)
            detVentas.Rows(Linea - 1)("Cantidad") = cantidad
            detVentas.Rows(Linea - 1)("precioventabruto") = PrecUnit
            detVentas.Rows(Linea - 1)("precioventaneto") = CostoUnit
            detVentas.Rows(Linea - 1)("precioventalista") = precioventalista
            detVentas.Rows(Linea - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Linea - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Linea - 1)("Iva") = Iva
            detVentas.Rows(Linea - 1)("DescuentoLinea") = DescuentoLinea
            detVentas.Rows(Linea - 1)("PorIva") = porciva

            detVentas.Rows(Linea - 1)("PorDesc") = porDesc
            detVentas.Rows(Linea - 1)("Descuento") = DescUnit
            detVentas.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text

            detVentas.Rows(Linea - 1)("Costopromedio") = Costopromedio
            detVentas.Rows(Linea - 1)("Eliminado") = 0
            detVentas.Rows(Linea - 1)("Porcencomi") = 0
            detVentas.Rows(Linea - 1)("CodProducto") = CodProducto
            detVentas.Rows(Linea - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODPRODUCTO", CodProducto, Principal.EmpCodigo)
            detVentas.Rows(Linea - 1)("LINEAPEDIDO") = lineaPedido

            ' ultimaLinea holds the 1-based line of the updated row. Linea and EstadoDetalle are
            ' cleared so the next search starts fresh.
            ultimaLinea = Linea
            Linea = 0
            EstadoDetalle = 0
        Else
            ' Zero tells agregarDetalle_Debito that a row was appended, so it selects the last
            ' row.
            ultimaLinea = 0
            Dim Row As DataRow
            ' Rows.Add appends, so the new row sits at index LineaN - 1 and is filled through that
            ' index. Lin gets the next number after the current count, for example 4 when three
            ' lines already exist.
            Dim LineaN As Integer = detVentas.Rows.Count + 1
            Row = detVentas.NewRow
            Row("Lin") = LineaN
            detVentas.Rows.Add(Row)
            detVentas.Rows(LineaN - 1)("Codigo") = CodProducto
            detVentas.Rows(LineaN - 1)("Descripcion") = sentFuncion.Validar_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", CodProducto, Principal.EmpCodigo)
            detVentas.Rows(LineaN - 1)("Cantidad") = cantidad
            detVentas.Rows(LineaN - 1)("precioventabruto") = PrecUnit
            detVentas.Rows(LineaN - 1)("precioventaneto") = CostoUnit
            detVentas.Rows(LineaN - 1)("precioventalista") = precioventalista
            detVentas.Rows(LineaN - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(LineaN - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(LineaN - 1)("Iva") = Iva
            detVentas.Rows(LineaN - 1)("PorIva") = porciva

            detVentas.Rows(LineaN - 1)("PorDesc") = porDesc
            detVentas.Rows(LineaN - 1)("Descuento") = 0
            detVentas.Rows(LineaN - 1)("DescuentoLinea") = DescuentoLinea
            detVentas.Rows(LineaN - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(LineaN - 1)("Costopromedio") = Costopromedio
            detVentas.Rows(LineaN - 1)("Eliminado") = 0
            detVentas.Rows(LineaN - 1)("Porcencomi") = 0
            detVentas.Rows(LineaN - 1)("CodProducto") = CodProducto
            detVentas.Rows(LineaN - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODPRODUCTO", CodProducto, Principal.EmpCodigo)
            detVentas.Rows(LineaN - 1)("LINEAPEDIDO") = lineaPedido

        End If


    End Sub

    ''' <summary>
    ''' Enter reruns Cargar_DetVentasCopia and then passes focus to the next box. Leaving the box
    ''' with Tab or the mouse does not call it from this handler.
    ''' </summary>
    Private Sub TxtMoneda32_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda32.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then Cargar_DetVentasCopia() : Me.TxtMoneda33.Focus()
        If tecla = 0 Then e.Handled = True Else
    End Sub

    Private Sub TxtMoneda33_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda33.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then Cargar_DetVentasCopia() : Me.TxtMoneda34.Focus()
        If tecla = 0 Then e.Handled = True Else
    End Sub

    ''' <summary>
    ''' The Enter chain skips TxtMoneda35, going from TxtMoneda34 straight to TxtMoneda36.
    ''' </summary>
    Private Sub TxtMoneda34_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda34.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then Cargar_DetVentasCopia() : Me.TxtMoneda36.Focus()
        If tecla = 0 Then e.Handled = True Else
    End Sub

    Private Sub TxtMoneda36_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda36.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then Cargar_DetVentasCopia() : Me.TxtMoneda37.Focus()
        If tecla = 0 Then e.Handled = True Else
    End Sub

    Private Sub TxtMoneda37_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda37.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then Cargar_DetVentasCopia() : Me.TxtMoneda38.Focus()
        If tecla = 0 Then e.Handled = True Else
    End Sub

    Private Sub TxtMoneda38_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda38.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then Cargar_DetVentasCopia() : Me.TxtMoneda39.Focus()
        If tecla = 0 Then e.Handled = True Else
    End Sub

    Private Sub TxtMoneda39_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda39.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then Cargar_DetVentasCopia() : Me.TxtMoneda40.Focus()
        If tecla = 0 Then e.Handled = True Else
    End Sub

    ''' <summary>
    ''' TxtMoneda40 hands Enter on to TxtMoneda41. The next chain in this file starts at TxtMoneda42
    ''' and runs to TxtMoneda50.
    ''' </summary>
    Private Sub TxtMoneda40_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda40.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then Cargar_DetVentasCopia() : Me.TxtMoneda41.Focus()
        If tecla = 0 Then e.Handled = True Else
    End Sub

    Private Sub TxtMoneda42_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda42.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then Cargar_DetVentasCopia() : Me.TxtMoneda43.Focus()
        If tecla = 0 Then e.Handled = True Else
    End Sub

    Private Sub TxtMoneda43_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda43.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then Cargar_DetVentasCopia() : Me.TxtMoneda44.Focus()
        If tecla = 0 Then e.Handled = True Else
    End Sub

    Private Sub TxtMoneda44_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda44.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then Cargar_DetVentasCopia() : Me.TxtMoneda45.Focus()
        If tecla = 0 Then e.Handled = True Else
    End Sub

    Private Sub TxtMoneda45_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda45.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then Cargar_DetVentasCopia() : Me.TxtMoneda46.Focus()
        If tecla = 0 Then e.Handled = True Else
    End Sub

    Private Sub TxtMoneda46_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda46.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then Cargar_DetVentasCopia() : Me.TxtMoneda47.Focus()
        If tecla = 0 Then e.Handled = True Else
    End Sub

    Private Sub TxtMoneda47_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda47.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then Cargar_DetVentasCopia() : Me.TxtMoneda48.Focus()
        If tecla = 0 Then e.Handled = True Else
    End Sub

    Private Sub TxtMoneda48_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda48.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then Cargar_DetVentasCopia() : Me.TxtMoneda49.Focus()
        If tecla = 0 Then e.Handled = True Else
    End Sub

    Private Sub TxtMoneda49_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda49.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then Cargar_DetVentasCopia() : Me.TxtMoneda50.Focus()
        If tecla = 0 Then e.Handled = True Else
    End Sub

    ''' <summary>
    ''' Another chain runs from TxtMoneda53 through TxtMoneda60 and ends by moving to TxtMoneda154.
    ''' </summary>
    Private Sub TxtMoneda53_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda53.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then Cargar_DetVentasCopia() : Me.TxtMoneda54.Focus()
        If tecla = 0 Then e.Handled = True Else
    End Sub

    Private Sub TxtMoneda54_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda54.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then Cargar_DetVentasCopia() : Me.TxtMoneda55.Focus()
        If tecla = 0 Then e.Handled = True Else
    End Sub

    Private Sub TxtMoneda55_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda55.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then Cargar_DetVentasCopia() : Me.TxtMoneda56.Focus()
        If tecla = 0 Then e.Handled = True Else
    End Sub

    Private Sub TxtMoneda56_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda56.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then Cargar_DetVentasCopia() : Me.TxtMoneda57.Focus()
        If tecla = 0 Then e.Handled = True Else
    End Sub

    Private Sub TxtMoneda57_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda57.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then Cargar_DetVentasCopia() : Me.TxtMoneda58.Focus()
        If tecla = 0 Then e.Handled = True Else
    End Sub

    Private Sub TxtMoneda58_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda58.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then Cargar_DetVentasCopia() : Me.TxtMoneda59.Focus()
        If tecla = 0 Then e.Handled = True Else
    End Sub

    Private Sub TxtMoneda59_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda59.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then Cargar_DetVentasCopia() : Me.TxtMoneda60.Focus()
        If tecla = 0 Then e.Handled = True Else
    End Sub

    Private Sub TxtMoneda60_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda60.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then Cargar_DetVentasCopia() : Me.TxtMoneda154.Focus()
        If tecla = 0 Then e.Handled = True Else

    End Sub

    ''' <summary>
    ''' TxtMoneda62 moves to TxtMoneda67, which in turn moves to TxtMoneda69.
    ''' </summary>
    Private Sub TxtMoneda62_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda62.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then Cargar_DetVentasCopia() : Me.TxtMoneda67.Focus()
        If tecla = 0 Then e.Handled = True Else
    End Sub

    ''' <summary>
    ''' TxtMoneda66 passes Enter to TxtMoneda151, and the Up arrow in TxtMoneda51 leads back here.
    ''' </summary>
    Private Sub TxtMoneda66_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda66.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then Cargar_DetVentasCopia() : Me.TxtMoneda151.Focus()
        If tecla = 0 Then e.Handled = True Else
    End Sub

    Private Sub TxtMoneda67_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda67.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then Cargar_DetVentasCopia() : Me.TxtMoneda69.Focus()
        If tecla = 0 Then e.Handled = True Else
    End Sub

End Class
End Namespace
