' Builds the detail lines of a debit document in the detVentas DataTable and wires keyboard
' navigation for the form's input fields. agregarDetalle_Debito is the entry point for a line: a
' zero quantity removes the product's row and renumbers the rest, and a positive quantity
' normalizes the price text and calls MakeDataSet_Debitos. MakeDataSet_Debitos computes the
' amounts and either overwrites the row already holding that product code or appends a new one.
' These methods share state through detVentas, myDataSet, ultimaLinea, Me.Linea, EstadoDetalle and
' ultimocosto, and they use the TxtMoneda5, TxtMoneda6 and TxtMoneda18 controls to carry computed
' amounts into the row. The radio-button handlers store the chosen option as a number in a
' GroupBox Tag, and the TxtMonedaNN KeyPress handlers call Cargar_DetVentasCopia on Enter before
' moving focus along a fixed chain.
Imports Funcion.sentFuncion
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports TxtMoneda.TextBoxMoneda
Imports LaMarvin.Windows.Forms
Imports System.Data
Imports System.Data.OleDb
Imports System.Drawing.Text
Imports System.Xml.Serialization
Imports System.Drawing.Font
Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Arrow-key navigation only: Down moves to Fecha2 and Up moves back to TxtMoneda66, and every
    ''' other key passes through unchanged.
    ''' </summary>
    Private Sub TxtMoneda51_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda51.KeyDown

        Select Case e.KeyCode
            Case Keys.Down
                Fecha2.Focus()
            Case Keys.Up
                TxtMoneda66.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda51_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda51.Validated

        ' Strips "." thousands separators and turns "," into "." so that Val, which always reads
        ' "." as the decimal point, can parse the text. The value is divided by Val(_iva) and
        ' rounded to a whole number. For example, "1.100,00" becomes 1100, and with _iva holding
        ' "11" the result is 100. A non-numeric or zero _iva makes Val return 0, so the Double
        ' division yields Infinity or NaN instead of throwing.
        TxtMoneda52.Text = Math.Round(Val(TxtMoneda51.Text.Replace(".", "").Replace(",", ".")) / (Val(_iva)))
        TxtMoneda52.TextoText(TxtMoneda52.Text)
    End Sub
    ''' <summary>
    ''' Up and Down together form a two-way chain: RadioButton7, txtTipoComprobante5, TxtWhatsapp,
    ''' txtTipoComprobante6, 7, 8 and 9, each control pointing to its neighbours.
    ''' </summary>
    Private Sub txtTipoComprobante5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTipoComprobante5.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                RadioButton7.Focus()
            Case Keys.Down
                TxtWhatsapp.Focus()
        End Select
    End Sub
    Private Sub txtTipoComprobante6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTipoComprobante6.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TxtWhatsapp.Focus()
            Case Keys.Down
                txtTipoComprobante7.Focus()
        End Select
    End Sub
    Private Sub txtTipoComprobante7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTipoComprobante7.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                txtTipoComprobante6.Focus()
            Case Keys.Down
                txtTipoComprobante8.Focus()
        End Select
    End Sub
    Private Sub txtTipoComprobante8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTipoComprobante8.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                txtTipoComprobante7.Focus()
            Case Keys.Down
                txtTipoComprobante9.Focus()
        End Select
    End Sub
    Private Sub txtTipoComprobante9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTipoComprobante9.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                txtTipoComprobante8.Focus()
            ' Down on txtTipoComprobante9 has no action, so focus stays put at the end of the
            ' arrow chain.
            Case Keys.Down
        End Select
    End Sub
    Private Sub txtTipoComprobante5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipoComprobante5.KeyPress

        ' Once the box holds one character, every key except backspace (8) is swallowed, which
        ' limits the field to a single character.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii <> 8 And Me.txtTipoComprobante5.Text.Length = 1 Then e.Handled = True
        ' This Enter check runs separately from the length check above, so Enter still moves focus
        ' even when its own keystroke was swallowed. "S" continues to txtTipoComprobante6, and any
        ' other value skips straight to TxtWhatsapp.
        If KeyAscii = 13 Then
            If Me.txtTipoComprobante5.Text = "S" Then txtTipoComprobante6.Focus() Else Me.TxtWhatsapp.Focus()
        End If
        ' A key whose character code is 0 is swallowed.
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txtTipoComprobante6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipoComprobante6.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Inserts a colon automatically: when two characters are already present, ":" is appended
        ' before the pressed character is inserted. Typing 1, 2, 3, 0 therefore gives "12:30".
        ' Backspace is excluded so that deleting text never adds a colon.
        If KeyAscii <> 8 And Me.txtTipoComprobante6.Text.Length = 2 Then txtTipoComprobante6.AppendText(":")
        If KeyAscii = 13 Then txtTipoComprobante7.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txtTipoComprobante7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipoComprobante7.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii <> 8 And Me.txtTipoComprobante7.Text.Length = 2 Then txtTipoComprobante7.AppendText(":")
        ' Enter here jumps straight to cmdGrabar and skips txtTipoComprobante8 and 9. Those two
        ' are reached with the Down arrow.
        If KeyAscii = 13 Then cmdGrabar.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txtTipoComprobante8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipoComprobante8.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii <> 8 And Me.txtTipoComprobante8.Text.Length = 2 Then txtTipoComprobante8.AppendText(":")
        ' Enter on txtTipoComprobante8 continues to 9, and Enter on 9 goes to cmdGrabar.
        If KeyAscii = 13 Then txtTipoComprobante9.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txtTipoComprobante9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipoComprobante9.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii <> 8 And Me.txtTipoComprobante9.Text.Length = 2 Then txtTipoComprobante9.AppendText(":")
        If KeyAscii = 13 Then cmdGrabar.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The three radio handlers together keep GroupBox10.Tag at 1 for RadioButton5, 2 for
    ''' RadioButton6 and 3 for rbDeposito. Each handler runs both on check and on uncheck. When its
    ''' own button is unchecked, it falls back to the state of the other buttons. Whichever of the
    ''' two events fires last therefore sees either the final state or sets its own button's value,
    ''' and the Tag ends matching the checked button.
    ''' </summary>
    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged

        If RadioButton5.Checked Then
            GroupBox10.Tag = 1
        ElseIf rbDeposito.Checked Then
            GroupBox10.Tag = 3
        Else
            GroupBox10.Tag = 2
        End If
    End Sub
    Private Sub RadioButton6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged

        If RadioButton6.Checked Then
            GroupBox10.Tag = 2
        ElseIf rbDeposito.Checked Then
            GroupBox10.Tag = 3
        Else
            GroupBox10.Tag = 1
        End If
    End Sub
    Private Sub rbDeposito_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbDeposito.CheckedChanged

        If rbDeposito.Checked Then
            GroupBox10.Tag = 3
        ElseIf RadioButton6.Checked Then
            GroupBox10.Tag = 2
        Else
            GroupBox10.Tag = 1
        End If
    End Sub
    Private Sub RadioButton10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton10.CheckedChanged

        ' GroupBox14.Tag is 1 while RadioButton10 is checked and 0 otherwise. RadioButton9's
        ' handler mirrors this, so both events agree.
        If RadioButton10.Checked Then GroupBox14.Tag = 1 Else GroupBox14.Tag = 0
    End Sub

    Private Sub RadioButton9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton9.CheckedChanged

        If RadioButton9.Checked Then GroupBox14.Tag = 0 Else GroupBox14.Tag = 1
    End Sub
    ''' <summary>
    ''' Cod identifies the row to add, update or remove. _Ultimo and _Promedio are cost texts passed
    ''' through to MakeDataSet_Debitos. Precio is the unit price text in "1.234,50" form.
    ''' </summary>
    Public Sub agregarDetalle_Debito(ByVal Cod As String, ByVal cantidad As Decimal, ByVal _Ultimo As String, ByVal _Promedio As String, Optional ByVal Precio As String = "0", Optional ByVal cantNormal As Int64 = 0)

        ' Empty TxtMoneda3 and TxtMoneda4 are set to "0" before any other work.
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0
        Dim i, z As Object
        Dim coeficiente As Decimal
        ' RadioButton10 selects the no-IVA path: coefficient 0 makes MakeDataSet_Debitos use a
        ' zero rate. Any other choice passes 1.1, which selects the 10% path.
        If RadioButton10.Checked Then coeficiente = 0 Else coeficiente = 1.1D


        ' Negative quantities are ignored without any change to the table or grid.
        If cantidad < 0 Then Exit Sub

        If cantidad = 0 Then

            ' The loop matches the product code in column position 10, while MakeDataSet_Debitos
            ' matches the "Codigo" column by name. Only the first match is removed. Removing
            ' during the loop is harmless because Exit For follows at once. If no row matches,
            ' nothing changes and the grid is not refreshed.
            For i = 0 To detVentas.Rows.Count - 1
                If detVentas.Rows(i).Item(10) = Cod Then
                    detVentas.Rows.RemoveAt(i)
                    ' Column 0 is renumbered for every remaining row, starting from 1.
                    Me.Y = 0
                    For z = 0 To detVentas.Rows.Count - 1
                        Me.Y = Me.Y + 1
                        detVentas.Rows(z).Item(0) = Me.Y
                    Next
                    Exit For
                End If
            Next
        Else
            ' Precio arrives with "." as thousands separator and "," as decimal separator;
            ' "1.234,50" leaves here as 1234.5 written in the current culture's format.
            Precio = Precio.Replace(".", "")
            Precio = Decimal.Parse(Precio.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture).ToString()
            ' Passes 0 as lineaPedido. The price goes on as a string and is converted implicitly
            ' inside MakeDataSet_Debitos under the current culture, the same culture used by the
            ' ToString call above.
            MakeDataSet_Debitos(Cod, cantidad, _Ultimo, _Promedio, Precio, coeficiente, 0)
            ' Grid styles are rebuilt and the grid is rebound to the table after each change, so
            ' it shows the recalculated row.
            MakeDataStyle()
            dgDetalle.DataSource = myDataSet.tables("detVentas")
            ' While the table has lines, GroupBox2 and GroupBox7 stay disabled. If the table is
            ' empty, the grid is unbound and its styles are cleared.
            If detVentas.Rows.Count > 0 Then
                GroupBox2.Enabled = False
                GroupBox7.Enabled = False
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
            limpiarDetalle()
            ' After an update, ultimaLinea holds the edited row's 1-based line. The add path leaves
            ' 0, so it is replaced here with the last line.
            If ultimaLinea = 0 Then ultimaLinea = detVentas.Rows.Count
            ' Selects column 0 of the added or updated line. The grid's row index is 0-based,
            ' hence ultimaLinea - 1.
            Dim _CurCell = New DataGridCell(ultimaLinea - 1, 0)
            dgDetalle.CurrentCell = _CurCell
        End If
    End Sub
    Private Sub MakeDataSet_Debitos(ByVal CodProducto As String, ByVal cantidad As Decimal, ByVal _UltimoC As String, ByVal _PromedioC As String, Optional ByVal PrecUnit As String = "0", Optional ByVal coeficiva As Decimal = 0, Optional ByVal lineaPedido As Integer = 0)


        Dim Exenta As Decimal = 0
        Dim subTotal As Decimal
        Dim Iva As Decimal
        Dim ivaEx As Decimal = 0
        Dim ivaGr As Decimal
        Dim PrecUnitNeto As Decimal
        Dim valordesc, porcdesc, PrecioUnitario, ImporteBruto, Porcen As Decimal
        Dim PorcentajeIVA, ValorDesc1, ValorDesc2 As Decimal
        Dim totalGeneral, ImporteDescuento, valorBruto, NuevoPrecioConI, Descuento As Decimal
        PrecUnitNeto = 0
        valordesc = 0
        Iva = 0
        ImporteDescuento = 0
        ImporteBruto = 0
        valorBruto = 0
        NuevoPrecioConI = 0
        Descuento = 0

        ' Costs arrive with "." as the decimal point, and CDec parses by the current culture.
        ' Swapping in "," makes "12.5" read as 12.5 in a culture whose decimal separator is a
        ' comma.
        _UltimoC = _UltimoC.Replace(".", ",")
        _PromedioC = _PromedioC.Replace(".", ",")

        ultimocosto = CDec(_UltimoC)
        Dim cpp As Decimal = CDec(_PromedioC)
        Dim ivani As Decimal = 10
        Dim coef As Decimal = 1.1D
        Dim Porciva As Decimal = 0
        ' A zero coefficient gives a 0% rate. Every non-zero coefficient ends with coefficient 1.1
        ' and rate 10, because both remaining branches assign the same values.
        If coeficiva = 0 Then
            Porciva = 0
        ElseIf If(CALCIVA = 1, If(TxtMoneda6.Text = 0, True, False), True) = True Then
            coeficiva = coef
            Porciva = ivani
        Else
            coeficiva = 1.1D
            Porciva = 10

        End If
        ' With _PorcDesc fixed at 0, the capped discount, ValorDesc1 and ValorDesc2 all evaluate
        ' to 0, so prices pass through without a discount.
        Dim _PorcDesc As Decimal = 0
        Dim _PorcDescG As Decimal = _PorcDesc
        If _PorcDescG > 100 Then
            _PorcDescG = 100
        End If
        ValorDesc1 = PrecUnit * _PorcDescG / 100
        ValorDesc2 = CDec(cantidad * PrecUnit * _PorcDescG / 100)
        If coeficiva = 0 Then

            ' No-IVA path: the line total is quantity × unit price, rounded to canDecimales
            ' places, and it later lands in "Exenta". For example, 3 × 1100 with canDecimales 0
            ' gives 3300.
            ImporteBruto = CDec(Math.Round(cantidad * (PrecUnit - Math.Round(PrecUnit * _PorcDesc / 100, canDecimales)), canDecimales))
            ImporteDescuento = 0
            valordesc = 0
            Porcen = 0
            porcdesc = 0
            ' PrecioUnitario is still 0 here because it is a fresh local, so the net unit price is
            ' always the given price minus ValorDesc1.
            If PrecioUnitario = 0 Then PrecioUnitario = PrecUnit - ValorDesc1

        Else
            'SI ES CON IVA
            porcdesc = 0
            ImporteBruto = 0
            ' IVA path: the line total, which includes tax, goes to ImporteDescuento and later to
            ' "Gravada". The unit price is divided by 1.1 to get the net price, and the tax is 10%
            ' of quantity × net price. Trace: price 1100 and quantity 2 give a total of 2200, a
            ' net price of 1000, and IVA of 2 × 1000 × 10 / 100 = 200.
            ImporteDescuento = CDec(Math.Round(cantidad * (PrecUnit - Math.Round(PrecUnit * _PorcDesc / 100, canDecimales)), canDecimales))
            If PrecioUnitario = 0 Then PrecioUnitario = PrecUnit - ValorDesc1
            PrecioUnitario = Math.Round(PrecioUnitario / coeficiva, 2)
            valordesc = Math.Round(((cantidad * PrecioUnitario * Porciva) / 100), 2)
        End If
        ' detVentas is attached to myDataSet only once, on the first line, so later calls reuse
        ' the same table.
        If myDataSet.Tables.Contains("detVentas") = False Then
            myDataSet.Tables.Add(detVentas)
        End If
        ' These three controls act as carriers. The row's UltimoCosto, Exenta and Gravada columns
        ' are later filled from their Text, so the stored values are whatever text the controls
        ' hold after these calls.
        TxtMoneda18.Text = ultimocosto
        TxtMoneda5.TextoSQL(ImporteBruto)
        TxtMoneda6.TextoSQL(ImporteDescuento)
        ' Searches the "Codigo" column. The first match sets EstadoDetalle to 2 and stores its
        ' 1-based position in Me.Linea. With an empty table the loop does not run and
        ' EstadoDetalle keeps its previous value.
        For i As Integer = 0 To detVentas.Rows.Count - 1
            If detVentas.Rows(i).Item("Codigo") = CodProducto Then
                EstadoDetalle = 2
                Me.Linea = i + 1
                Exit For
            Else
                EstadoDetalle = 0
            End If
        Next i

        ' Update path: every column of the matched row is overwritten, so the new quantity
        ' replaces the old one rather than adding to it. ultimaLinea records the row for
        ' reselection, and Linea and EstadoDetalle are reset for the next call.
        If EstadoDetalle = 2 Then
            detVentas.Rows(Me.Linea - 1).Item("Codigo") = CodProducto
            detVentas.Rows(Me.Linea - 1).Item("Descripcion") = Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", CodProducto, EmpCodigo)
            detVentas.Rows(Me.Linea - 1).Item("Cantidad") = cantidad
            detVentas.Rows(Me.Linea - 1).Item("precioventabruto") = PrecUnit
            detVentas.Rows(Me.Linea - 1).Item("precioventaneto") = PrecioUnitario
            detVentas.Rows(Me.Linea - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(Me.Linea - 1).Item("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Me.Linea - 1).Item("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Me.Linea - 1).Item("Iva") = valordesc
            detVentas.Rows(Me.Linea - 1).Item("DescuentoLinea") = 0
            detVentas.Rows(Me.Linea - 1).Item("PorIva") = Porciva
            detVentas.Rows(Me.Linea - 1).Item("PorDesc") = 0
            detVentas.Rows(Me.Linea - 1).Item("Descuento") = 0
            detVentas.Rows(Me.Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Me.Linea - 1).Item("Costopromedio") = cpp
            detVentas.Rows(Me.Linea - 1).Item("Eliminado") = 0
            detVentas.Rows(Me.Linea - 1).Item("Porcencomi") = 0
            detVentas.Rows(Me.Linea - 1).Item("CodProducto") = CodProducto
            detVentas.Rows(Me.Linea - 1).Item("CodMoneda") = Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODPRODUCTO", CodProducto, EmpCodigo)
            detVentas.Rows(Me.Linea - 1).Item("LINEAPEDIDO") = lineaPedido
            ultimaLinea = Me.Linea
            Me.Linea = 0
            EstadoDetalle = 0
        Else
            Dim Filarow As DataRow
            Dim lineanew As Integer
            ' Add path: "Lin" gets the next 1-based number. Rows.Add appends at the end, so the
            ' new row sits at index lineanew - 1, where the following assignments write.
            lineanew = detVentas.Rows.Count + 1
            Filarow = detVentas.NewRow()
            Filarow("Lin") = lineanew
            detVentas.Rows.Add(Filarow)
            detVentas.Rows(lineanew - 1).Item("Codigo") = CodProducto
            detVentas.Rows(lineanew - 1).Item("Descripcion") = Validar_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", CodProducto, EmpCodigo)
            detVentas.Rows(lineanew - 1).Item("Cantidad") = cantidad
            detVentas.Rows(lineanew - 1).Item("precioventabruto") = PrecUnit
            detVentas.Rows(lineanew - 1).Item("precioventaneto") = PrecioUnitario
            detVentas.Rows(lineanew - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(lineanew - 1).Item("Exenta") = TxtMoneda5.Text
            detVentas.Rows(lineanew - 1).Item("Gravada") = TxtMoneda6.Text
            detVentas.Rows(lineanew - 1).Item("Iva") = valordesc
            detVentas.Rows(lineanew - 1).Item("PorIva") = Porciva
            detVentas.Rows(lineanew - 1).Item("PorDesc") = 0
            detVentas.Rows(lineanew - 1).Item("Descuento") = 0
            detVentas.Rows(lineanew - 1).Item("DescuentoLinea") = 0
            detVentas.Rows(lineanew - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(lineanew - 1).Item("Costopromedio") = cpp
            detVentas.Rows(lineanew - 1).Item("Eliminado") = 0
            detVentas.Rows(lineanew - 1).Item("Porcencomi") = 0
            detVentas.Rows(lineanew - 1).Item("CodProducto") = CodProducto
            detVentas.Rows(lineanew - 1).Item("CodMoneda") = Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODPRODUCTO", CodProducto, EmpCodigo)
            detVentas.Rows(lineanew - 1).Item("LINEAPEDIDO") = lineaPedido
            ' Zero tells agregarDetalle_Debito that a row was appended, so it selects the last
            ' line instead.
            ultimaLinea = 0
        End If

    End Sub
    ''' <summary>
    ''' Every TxtMonedaNN handler from here on follows the same pattern. Enter first calls
    ''' Cargar_DetVentasCopia and then moves focus to the next field, so each confirmed value is
    ''' processed before the user moves on. A character code of 0 is swallowed.
    ''' </summary>
    Private Sub TxtMoneda32_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda32.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda33.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda33.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda34.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda34_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda34.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda36.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda36_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda36.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda37.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda37_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda37.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda38.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda38_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda38.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda39.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda39_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda39.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda40.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda40_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda40.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            ' The Enter chain runs from TxtMoneda32 to TxtMoneda41 in steps, skipping 35.
            ' TxtMoneda42 starts a separate chain.
            TxtMoneda41.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda42_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda42.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda43.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda43_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda43.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda44.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda44_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda44.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda45.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda45_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda45.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda46.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda46_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda46.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda47.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda47_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda47.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda48.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda48_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda48.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda49.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda49_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda49.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            ' The chain continues from TxtMoneda42 to TxtMoneda50, which is the last field reached
            ' by Enter in this run.
            TxtMoneda50.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' A third chain runs from TxtMoneda53 to TxtMoneda60.
    ''' </summary>
    Private Sub TxtMoneda53_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda53.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda54.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda54_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda54.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda55.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda55_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda55.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda56.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda56_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda56.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda57.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda57_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda57.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda58.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda58_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda58.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda59.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda59_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda59.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda60.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda60_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda60.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            ' After TxtMoneda60, Enter leaves the numbered run and jumps to TxtMoneda154.
            TxtMoneda154.Focus()

        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda62_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda62.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            ' TxtMoneda62 passes focus to TxtMoneda67 rather than to its numeric neighbour.
            TxtMoneda67.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda66_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda66.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            ' Enter on TxtMoneda66 moves to TxtMoneda151, while the Up arrow on TxtMoneda51
            ' returns to TxtMoneda66.
            TxtMoneda151.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
End Class
End Namespace
