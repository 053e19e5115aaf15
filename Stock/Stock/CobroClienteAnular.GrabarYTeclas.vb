' Drives the debt-entry and payment-form sections of a customer receipt form. A number typed in
' TextBox18 is resolved either to a sale with an open balance in FACTURACOBRAR or to a PAGARE row,
' and the shared flag EsUnPagare records which one was found. TextBox19_Validated reads that flag
' to load the chosen cuota's balance into TxtMoneda9, TxtMoneda13 and TxtMoneda14. Pressing Enter
' in TxtMoneda9 checks the amount, then adds the line through CalcularImporteFactura,
' AgregarFactura, limpiarFactura and TotalFacturas. cmdGrabar2 validates a payment form before
' AceptaFP, while the CheckedListBox1 handlers keep one item checked and set TextBox12 to "1" or
' "0".
Namespace Stock
Partial Public Class CobroClienteAnular
    Inherits Form

    ''' <summary>
    ''' Resolves the number in TextBox18 against the comprobante type held in TextBox17.Tag. It
    ''' tries sales first and falls back to pagares. Each path binds the first row of the returned
    ''' DataSet to the balance, currency, cuota and cotizacion controls. On any rejection it shows a
    ''' message, clears the entry and returns focus to TextBox18.
    ''' </summary>
    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox18.Validated
        Dim CodVenta, cantaux As Int32
        Dim CodComprobante As Long
        Dim codigo As Int64
        ' Starts at 0 so every early exit leaves the sale path selected for TextBox19_Validated;
        ' only a fully accepted pagare sets it to 1.
        EsUnPagare = 0
        If TextBox18.Text.Length > 0 Then
            If cmdGrabar.Enabled = True Then
                ' Lookups run only while saving is enabled and EstadoFactura is not 2.
                If EstadoFactura <> 2 Then
                    CodComprobante = TextBox17.Tag
                    cantaux = 0
                    ' With an associated client, the match also accepts sales of that associated
                    ' client and of any client linked to it. Without one, it accepts the form's
                    ' own client (TextBox3.Tag) and clients linked to it. Single quotes in the
                    ' typed number are doubled so they stay inside the quoted value.
                    If codAsociado > 0 Then
                        TextBox18.Tag = sentFuncion.Validar_Tabla_Sin_Empresa("CODVENTA", "VENTAS V INNER JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE", "NUMVENTA", TextBox18.Text.Replace("'", "''") + "' AND CODCOMPROBANTE = " & CodComprobante & " AND (V.CODCLIENTE = " & TextBox3.Tag & " OR C.CODCLIENTEASOCIADO= " & codAsociado & " OR V.CODCLIENTE= " & codAsociado & ")--")
                    Else
                        TextBox18.Tag = sentFuncion.Validar_Tabla_Sin_Empresa("CODVENTA", "VENTAS V INNER JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE", "NUMVENTA", TextBox18.Text.Replace("'", "''") + "' AND CODCOMPROBANTE = " & CodComprobante & " AND (V.CODCLIENTE = " & TextBox3.Tag & " OR C.CODCLIENTEASOCIADO= " & TextBox3.Tag & ")--")
                    End If
                    ' A value above 0 means the resolved CODVENTA has rows in FACTURACOBRAR for
                    ' the current company. Otherwise the number is retried as a pagare.
                    codigo = sentFuncion.Validar_Tabla("CODVENTA", "FACTURACOBRAR", "CODVENTA", TextBox18.Tag, Principal.EmpCodigo)
                    If codigo > 0 Then
                        EsUnPagare = 0
                        Dim tTable As DataSet = New DataSet
                        tTable.Dispose()
                        tTable.Clear()
                        ' A control property can carry only one binding, and adding a second
                        ' throws. So every binding the method may add is removed before rebinding
                        ' to the new DataSet.
                        TxtMoneda14.DataBindings.Clear()
                        TxtMoneda11.DataBindings.Clear()
                        TextBox17.DataBindings.Clear()
                        TextBox18.DataBindings.Clear()
                        TextBox23.DataBindings.Clear()
                        TextBox20.DataBindings.Clear()
                        TextBox21.DataBindings.Clear()
                        TextBox19.DataBindings.Clear()
                        tTable = ZalroRex.Ventas_Debitos(TextBox18.Tag, Principal.EmpCodigo)
                        ' Bindings read the current row of the DataSet table named "Table", which
                        ' is the first row right after loading.
                        TextBox23.DataBindings.Add(New Binding("Tag", tTable, "Table.CODCLIENTE"))
                        TxtMoneda14.DataBindings.Add(New Binding("Text", tTable, "Table.SALDO"))
                        TextBox20.DataBindings.Add(New Binding("Tag", tTable, "Table.CODMONEDA"))
                        TextBox20.DataBindings.Add(New Binding("Text", tTable, "Table.NUMMONEDA"))
                        TextBox19.DataBindings.Add(New Binding("Text", tTable, "Table.CUOTACONSALDO"))
                        TxtMoneda11.DataBindings.Add(New Binding("Text", tTable, "Table.COTIZACION1"))
                        ' A sale whose total balance is zero cannot be collected.
                        If CDbl(TxtMoneda14.Text) = 0 Then
                            Mensaje("Comprobante no posee saldo pendiente")
                            TextBox18.Text = ""
                            TextBox18.Tag = 0
                            TextBox23.Tag = ""
                            TxtMoneda14.Text = ""
                            TextBox18.Focus()
                            Exit Sub
                        End If
                        ' The sale's currency (TextBox20.Tag) must equal the receipt's currency
                        ' (TextBox6.Tag).
                        If TextBox20.Tag <> TextBox6.Tag Then
                            Mensaje("Comprobante Debe ser de la misma moneda al Comprobante de Cobro")
                            TextBox18.Text = ""
                            TextBox18.Tag = 0
                            TxtMoneda14.Text = ""
                            TextBox18.Focus()
                            Exit Sub
                        End If
                        If TextBox12.Text.Length > 0 Then
                            Dim Imp1 As Decimal = TxtMoneda11.Text
                        End If
                        ' Removing the binding keeps the value already shown but detaches it from
                        ' the DataSet. The value is then passed through TextoSQL and afterwards
                        ' TextoText.
                        TxtMoneda14.DataBindings.Clear()
                        TxtMoneda14.TextoSQL(TxtMoneda14.Text)

                        TxtMoneda11.DataBindings.Clear()
                        TxtMoneda11.TextoSQL(TxtMoneda11.Text)

                        TxtMoneda14.TextoText(TxtMoneda14.Text)

                        TxtMoneda11.TextoText(TxtMoneda11.Text)
                    Else
                        ' The company code argument carries the comprobante filter too, so a
                        ' pagare number matches only within the selected comprobante type.
                        TextBox18.Tag = sentFuncion.Validar_Tabla("CODPAGARE", "PAGARE", "NUMPAGARE", TextBox18.Text.Replace("'", "''"), Principal.EmpCodigo & " AND CODCOMPROBANTE = " & CodComprobante & " ")
                        codigo = TextBox18.Tag
                        If codigo = 0 Then
                            Mensaje("Comprobante no Existe en Cta.Cte.")
                            TextBox18.Text = ""
                            TextBox18.Tag = 0
                            TextBox23.Text = ""
                            TxtMoneda14.Text = ""
                            TextBox18.Focus()
                            Exit Sub
                        End If
                        Dim tTable As DataSet = New DataSet
                        tTable.Dispose()
                        tTable.Clear()
                        TxtMoneda14.DataBindings.Clear()
                        TxtMoneda11.DataBindings.Clear()
                        TextBox17.DataBindings.Clear()
                        TextBox18.DataBindings.Clear()
                        TextBox23.DataBindings.Clear()
                        TextBox20.DataBindings.Clear()
                        TextBox21.DataBindings.Clear()
                        TextBox19.DataBindings.Clear()
                        tTable = ZalroRex.Pagares(TextBox18.Tag, Principal.EmpCodigo)
                        TextBox23.DataBindings.Add(New Binding("Tag", tTable, "Table.CODCLIENTE"))
                        TxtMoneda14.DataBindings.Add(New Binding("Text", tTable, "Table.SALDOPAGARE"))
                        TextBox20.DataBindings.Add(New Binding("Tag", tTable, "Table.CODMONEDA"))
                        TextBox20.DataBindings.Add(New Binding("Text", tTable, "Table.NUMMONEDA"))
                        TextBox19.DataBindings.Add(New Binding("Text", tTable, "Table.CUOTACONSALDO"))
                        TxtMoneda11.DataBindings.Add(New Binding("Text", tTable, "Table.COTIZACION1"))
                        ' The sale path filters by client inside its query. The pagare path
                        ' instead compares the loaded CODCLIENTE with the form's client.
                        If TextBox3.Tag <> TextBox23.Tag Then
                            Mensaje("Comprobante no corresponde al Cliente")
                            TextBox18.Text = ""
                            TextBox18.Tag = 0
                            TxtMoneda14.Text = ""
                            TextBox18.Focus()
                            Exit Sub
                        End If
                        If CDbl(TxtMoneda14.Text) = 0 Then
                            Mensaje("Comprobante no posee saldo pendiente")
                            TextBox18.Text = ""
                            TextBox18.Tag = 0
                            TextBox23.Tag = ""
                            TxtMoneda14.Text = ""
                            TextBox18.Focus()
                            Exit Sub
                        End If
                        If TextBox12.Text.Length > 0 Then
                            Dim Imp1 As Decimal = TxtMoneda11.Text
                        End If
                        If TextBox20.Tag <> TextBox6.Tag Then
                            Mensaje("Comprobante Debe ser de la misma moneda al Comprobante de Cobro")
                            TextBox18.Text = ""
                            TextBox18.Tag = 0
                            TxtMoneda14.Text = ""
                            TextBox18.Focus()
                            Exit Sub
                        End If
                        TxtMoneda14.DataBindings.Clear()
                        TxtMoneda14.TextoSQL(TxtMoneda14.Text)

                        TxtMoneda11.DataBindings.Clear()
                        TxtMoneda11.TextoSQL(TxtMoneda11.Text)

                        TxtMoneda14.TextoText(TxtMoneda14.Text)

                        TxtMoneda11.TextoText(TxtMoneda11.Text)
                        ' Set only after the client, balance and currency checks all pass.
                        EsUnPagare = 1
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to the amount field TxtMoneda9, and a null character is swallowed.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda9.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Loads the balance of the cuota typed in TextBox19 for the comprobante resolved earlier. It
    ''' first rejects a cuota that detFactura already holds for the same number. EsUnPagare chooses
    ''' the sale or the pagare query.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox19.Validated
        Dim NumVenta, NumCuota, aux, cantaux As Integer
        Dim Codigo As Long
        Dim CodComprobante As Long
        Dim CodigoComp As Long
        Dim SQLcuota As String
        If TextBox19.Text.Length > 0 Then
            If cmdGrabar.Enabled = True Then
                If EstadoFactura <> 2 Then
                    aux = 0
                    If detFactura.Rows.Count > 0 Then
                        ' The match needs both Numventa and Cuota, so other cuotas of the same
                        ' comprobante may still be added.
                        For i As Integer = 0 To detFactura.Rows.Count - 1
                            If detFactura.Rows(i).Item("Numventa") = Me.TextBox18.Text Then
                                If detFactura.Rows(i).Item("Cuota") = Me.TextBox19.Text Then
                                    aux = 1
                                    Exit For
                                End If
                            End If
                        Next
                        If EstadoFactura = 2 Then aux = 0
                        If aux > 0 Then
                            Mensaje("Esta cuota ya existe en el Detalle")
                            TextBox17.Focus()
                            Exit Sub
                        End If
                    End If
                    If EsUnPagare = 0 Then
                        ' Str pads positive numbers with a leading space and Val turns non-numeric
                        ' text into 0. For example, Tag 1500 and text "3" give " FC.codventa =
                        ' 1500 AND FC.CODNUMEROCUOTA =  3".
                        SQLcuota = " FC.codventa = " + Str(TextBox18.Tag) + " AND FC.CODNUMEROCUOTA = " + Str(Val(TextBox19.Text))
                        CodigoComp = TextBox17.Tag
                        Dim tTable As DataSet = New DataSet
                        tTable.Dispose()
                        tTable.Clear()
                        TextBox19.DataBindings.Clear()
                        TxtMoneda9.DataBindings.Clear()
                        TextBox21.DataBindings.Clear()
                        TxtMoneda14.DataBindings.Clear()

                        tTable = ZalroRex.Ventas_Debitos_Cuotas(SQLcuota, Principal.EmpCodigo)

                        ' TxtMoneda9 holds the editable amount and TxtMoneda14 the cuota balance.
                        ' TxtMoneda9_KeyPress later uses TxtMoneda14 as the upper limit for the
                        ' amount.
                        TxtMoneda9.DataBindings.Add(New Binding("Text", tTable, "Table.SALDOCUOTA"))
                        TextBox19.DataBindings.Add(New Binding("text", tTable, "Table.CODNUMEROCUOTA"))
                        TextBox21.DataBindings.Add(New Binding("text", tTable, "Table.FECHAVCTO"))
                        TxtMoneda14.DataBindings.Add(New Binding("Text", tTable, "Table.SALDOCUOTA"))
                        ' Sale cuotas keep Tag 0; the pagare path instead binds Tag to CODPAGARE.
                        TextBox19.Tag = 0
                        If CDbl(TxtMoneda9.Text) = 0 Then
                            Mensaje("Cuota no posee saldo pendiente")
                            TextBox19.Text = ""
                            TextBox19.Tag = 0
                            TxtMoneda9.Text = ""
                            TextBox19.Focus()
                            Exit Sub
                        End If

                        ' Only the amount field is detached, so the user can edit it while
                        ' TxtMoneda14 stays bound to the cuota balance.
                        TxtMoneda9.DataBindings.Clear()

                        TxtMoneda13.Tag = 0
                        ' TxtMoneda13 keeps the balance in the cuota's own currency before any
                        ' conversion.
                        TxtMoneda13.Text = TxtMoneda9.Text
                        ' When the currencies differ, the balance is converted using the cuota's
                        ' cotizacion (TxtMoneda11) and the receipt's (TxtMoneda25), rounded to
                        ' cantdecimalRecibo. For example, 100 × 2 ÷ 4 = 50.
                        If TextBox20.Tag <> TextBox6.Tag Then TxtMoneda9.Text = Math.Round(CDbl(TxtMoneda9.Text) * CDbl(TxtMoneda11.Text) / CDbl(TxtMoneda25.Text), cantdecimalRecibo)
                        TxtMoneda9.TextoText(TxtMoneda9.Text)
                        TxtMoneda13.TextoText(TxtMoneda13.Text)
                        TxtMoneda14.TextoText(TxtMoneda14.Text)
                    Else
                        Dim tTable As DataSet = New DataSet
                        tTable.Dispose()
                        tTable.Clear()
                        TextBox19.DataBindings.Clear()
                        TxtMoneda9.DataBindings.Clear()
                        TextBox21.DataBindings.Clear()
                        TxtMoneda14.DataBindings.Clear()

                        ' CStr(Val(...)) normalises the cuota text, so "03" is sent as "3".
                        tTable = ZalroRex.PAGARE_CUOTAS(TextBox18.Tag, CStr(Val(TextBox19.Text)), Principal.EmpCodigo)

                        TxtMoneda9.DataBindings.Add(New Binding("Text", tTable, "Table.SALDO"))
                        TextBox19.DataBindings.Add(New Binding("Text", tTable, "Table.NUMEROCUOTA"))

                        TextBox21.DataBindings.Add(New Binding("Text", tTable, "Table.FECHAVCTO"))
                        TxtMoneda14.DataBindings.Add(New Binding("Text", tTable, "Table.SALDO"))
                        If CDbl(TxtMoneda9.Text) = 0 Then
                            Mensaje("Cuota no posee saldo pendiente")
                            TextBox19.Text = ""
                            TextBox19.Tag = 0
                            TxtMoneda9.Text = ""
                            ' In the pagare path a zero-balance cuota sends focus back to the
                            ' comprobante type field rather than to the cuota field.
                            TextBox17.Focus()
                            Exit Sub
                        End If
                        TextBox19.DataBindings.Add(New Binding("Tag", tTable, "Table.CODPAGARE"))
                        TxtMoneda9.DataBindings.Clear()

                        TxtMoneda13.Tag = 0
                        TxtMoneda13.Text = TxtMoneda9.Text
                        ' Same conversion as the sale path: balance × cuota cotizacion ÷ receipt
                        ' cotizacion, rounded to cantdecimalRecibo.
                        If TextBox20.Tag <> TextBox6.Tag Then TxtMoneda9.Text = Math.Round(TxtMoneda9.Text * TxtMoneda11.Text / TxtMoneda25.Text, cantdecimalRecibo)
                        TxtMoneda9.TextoText(TxtMoneda9.Text)
                        TxtMoneda13.TextoText(TxtMoneda13.Text)
                        TxtMoneda14.TextoText(TxtMoneda14.Text)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' On Enter with saving enabled, the amount is checked against two limits: the cuota balance,
    ''' converted when currencies differ (Imp3), and the receipt total in TxtMoneda15 (Imp1). Empty
    ''' fields count as 0.
    ''' </summary>
    Private Sub TxtMoneda9_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            If cmdGrabar.Enabled = True Then
                If TxtMoneda9.TextLength = 0 Then TxtMoneda9.Text = 0
                If TxtMoneda15.TextLength = 0 Then TxtMoneda15.Text = 0
                Dim Imp1 As Decimal = TxtMoneda15.Text
                Dim Imp2 As Decimal = TxtMoneda9.Text
                If TxtMoneda14.Text.Length = 0 Then TxtMoneda14.Text = 0
                Dim Imp3 As Decimal = TxtMoneda14.Text
                If TextBox20.Tag <> TextBox6.Tag Then Imp3 = Math.Round(CDbl(TxtMoneda14.Text) * CDbl(TxtMoneda11.Text) / CDbl(TxtMoneda25.Text), cantdecimalRecibo)
                ' With a cuota balance of 80 and a receipt total of 100, an amount of 90 fails
                ' here, while 70 passes both checks.
                If Imp2 > Imp3 Then
                    Mensaje("Importe Supera al Saldo de la Cuota")
                    TxtMoneda9.Focus()
                    Exit Sub
                End If
                If Imp2 > Imp1 Then
                    Mensaje("Importe Supera al Total del Recibo")
                    TxtMoneda9.Focus()
                    Exit Sub
                End If
            End If
            ' These calls sit outside the saving check, so with saving disabled Enter still adds
            ' the line, without the amount limits. CalcularImporteFactura runs before
            ' AgregarFactura, and the inputs are cleared before the totals are recalculated.
            Call CalcularImporteFactura()
            Call AgregarFactura()
            Call limpiarFactura()
            Call TotalFacturas()
            TextBox17.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Adds the current line without the amount limits and without CalcularImporteFactura, and
    ''' recalculates totals before clearing the inputs.
    ''' </summary>
    Private Sub CmdGrabar1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdGrabar1.Click
        Call AgregarFactura()
        Call TotalFacturas()
        Call limpiarFactura()
    End Sub

    ''' <summary>
    ''' Checks that a payment form is complete before AceptaFP adds it. Each failed check shows a
    ''' message, focuses the missing field and stops.
    ''' </summary>
    Private Sub cmdGrabar2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGrabar2.Click
        Dim importeCheque As Decimal
        ' Once a bank is entered, a cheque number is required whatever the payment code is.
        If TextBox7.Text <> "" Then
            If TextBox11.Text = "" Then
                Mensaje("El Nro de cheque no puede quedar vacio!")
                TextBox11.Focus()
                Exit Sub
            End If
        End If
        ' The amount comes from TxtMonedaBase, and zero is rejected just like empty text.
        importeCheque = TxtMoneda4.TxtMonedaBase

        If TextBox51.Text.Length = 0 Then
            Mensaje("Ingrese Forma de Cobro")
            TextBox51.Focus()
            Exit Sub
        End If
        If TextBox50.Text.Length = 0 Then
            Mensaje("Ingrese la Moneda")
            TextBox50.Focus()
            Exit Sub
        End If
        If TxtMoneda4.Text.Length = 0 Then
            Mensaje("Ingrese Importe de Forma de Cobro")
            TxtMoneda4.Focus()
            Exit Sub
        End If
        If importeCheque = 0 Then
            Mensaje("Ingrese Importe de Forma de Cobro")
            TxtMoneda4.Focus()
            Exit Sub
        End If

        If TxtMoneda5.Text.Length = 0 Then
            Mensaje("Ingrese Cotizacion")
            TxtMoneda5.Focus()
            Exit Sub
        End If
        ' Letter codes and their numeric counterparts require the same extra field: "CHE" and "2"
        ' need the bank, "TAR" and "4" the card type, "NC" and "3" the comprobante type. "DEP"
        ' needs the deposit, and any other code needs nothing extra.
        Select Case TextBox51.Text
            Case Is = "CHE"
                If TextBox7.Text.Length = 0 Then
                    Mensaje("Ingrese el Banco")
                    TextBox7.Focus()
                    Exit Sub
                End If
            Case Is = "TAR"
                If TextBox15.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de Tarjeta")
                    TextBox15.Focus()
                    Exit Sub
                End If
            Case Is = "NC"
                If TextBox26.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de Comprobante")
                    TextBox26.Focus()
                    Exit Sub
                End If
            Case Is = "DEP"
                If TextBox7.Text.Length = 0 Then
                    Mensaje("Ingrese el Deposito")
                    TextBox7.Focus()
                    Exit Sub
                End If
            Case Is = "2"
                If TextBox7.Text.Length = 0 Then
                    Mensaje("Ingrese el Banco")
                    TextBox7.Focus()
                    Exit Sub
                End If
            Case Is = "4"
                If TextBox15.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de Tarjeta")
                    TextBox15.Focus()
                    Exit Sub
                End If
            Case Is = "3"
                If TextBox26.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de Comprobante")
                    TextBox26.Focus()
                    Exit Sub
                End If
        End Select
        ' TotalFP runs after the form is added and again after the inputs are cleared, so the
        ' totals reflect the state after clearing.
        Call AceptaFP()
        Call TotalFP()
        Call limpiarFP()
        Call TotalFP()
        TextBox51.Focus()
    End Sub

    Private Sub Borrar1_Click(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    ''' <summary>
    ''' TextBox12 ends as "1" only when the selected item's text is "Afecta Comprobantes", because
    ''' the text comparison runs after the index check and overwrites it.
    ''' </summary>
    Private Sub CheckedListBox1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles CheckedListBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            If CheckedListBox1.SelectedIndex = 0 Then TextBox12.Text = "1" Else TextBox12.Text = "0"
            If CheckedListBox1.SelectedItem = "Afecta Comprobantes" Then TextBox12.Text = "1" Else TextBox12.Text = "0"
            TextBox51.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Makes the list behave as a single choice: all items are unchecked, then only the selected
    ''' one is checked.
    ''' </summary>
    Private Sub CheckedListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckedListBox1.SelectedIndexChanged
        Dim I As Integer
        Dim Cant As Int32
        Cant = CheckedListBox1.SelectedIndex
        For I = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemChecked(I, False)
        Next
        CheckedListBox1.SetItemChecked(Cant, True)
        If CheckedListBox1.SelectedIndex = 0 Then TextBox12.Text = "1" Else TextBox12.Text = "0"
        If CheckedListBox1.SelectedItem = "Afecta Comprobantes" Then TextBox12.Text = "1" Else TextBox12.Text = "0"
        ' Selecting the second item clears the debt inputs and shows only the payment-form panel.
        If CheckedListBox1.SelectedIndex = 1 Then
            limpiarFactura()
            PanelFP.Visible = True
            Panelcheque.Visible = False
            PanelDebitos.Visible = False
        End If
    End Sub

    Private Sub CheckedListBox1_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles CheckedListBox1.Validated
        If CheckedListBox1.SelectedItem = "Afecta Comprobantes" Then TextBox12.Text = "1" Else TextBox12.Text = "0"
    End Sub

    ''' <summary>
    ''' Up and Down arrows move focus between fixed neighbours; the handlers below do the same for
    ''' their own fields.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox30.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda25_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtMoneda25.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda26_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtMoneda26.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda25.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda25.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up from TxtMoneda2 goes to TextBox2, not back to TextBox10, which is the field that Down
    ''' from TextBox10 leads to.
    ''' </summary>
    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox51_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox51.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                TextBox50.Focus()
        End Select
    End Sub
End Class
End Namespace
