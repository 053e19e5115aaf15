' Handles the field-level events of the part input form: moving between boxes by key, hotkeys that
' change a price in place, help text on hover or focus, and checking part and linked-part numbers
' against the part0 list held in memory. The cost and sell handlers keep the buy price, cost, four
' sell prices, their markup percentages and their tax amounts consistent with each other. Enter
' handlers save OLDBUY, OLDCOST and OLDTAX, and the matching Leave handlers compare against those
' saved values to decide what to recompute. CALCbox_Leave is the shared last step: it rebuilds
' markups and tax amounts from the current cost and sell prices and reformats the numbers.
Imports EaseWinControl
Imports RareFind.DigitalDocumentCreation
Imports System.Drawing.Printing
Imports System.IO
Imports System.Data.OleDb

Namespace pricebook
Partial Public Class partInputForm
#Region ""

#Region "partUp"

#Region "keyup"
    ''' <summary>
    ''' X, minus or keypad subtract replaces the value with value minus value/110*10, which is
    ''' value*10/11. For example, 110.00 becomes 100.00. Focus then moves to the next control.
    ''' </summary>
    Private Sub buyBox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyData = Keys.X Or e.KeyData = Keys.OemMinus Or e.KeyData = Keys.Subtract Then
            ' Suppressing the key here keeps the typed character out of the box.
            e.SuppressKeyPress = True
            If sender.name = "Pricebox" Then
                Pricebox.Text = Format(Val(Pricebox.Text) - CDec(Val(Pricebox.Text) / 110) * 10, "0.00##")
                Me.SelectNextControl(sender, True, True, True, True)
                e.SuppressKeyPress = True
            End If
            If sender.name = "buyBox" Then
                e.SuppressKeyPress = True
                buyBox.Text = Format(Val(buyBox.Text) - CDec(Val(buyBox.Text) / 110) * 10, "0.00##")
                Me.SelectNextControl(sender, True, True, True, True)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter and Down move focus forward and Up moves it back. Any other key counts as an edit.
    ''' </summary>
    Private Sub buyBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyData = Keys.Enter Or e.KeyData = Keys.Down Then
            Me.SelectNextControl(sender, True, True, True, True)
            e.SuppressKeyPress = True
        ElseIf e.KeyData = Keys.Up Then
            Me.SelectNextControl(sender, False, True, True, True)
            e.SuppressKeyPress = True
        Else
            ' When the chDatePrice0 setup value is zero, any edit stamps dateBox with a two-digit
            ' month, a dash and the last two digits of the year. Str puts a leading space before a
            ' positive year, so Trim is needed before Mid takes characters 3 and 4.
            If Val(AllSetup0.chDatePrice0) = 0 Then dateBox.Text = Format(DateAndTime.Month(Now), "00") & "-" & Mid(Trim(Str(DateAndTime.Year(Now))), 3, 2)
        End If
    End Sub
    Private Sub AmountBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' C or keypad Add raises whichever sell box sent the key by the Taxbox percentage. For
        ' example, 100 with Taxbox at 10 becomes 110.00. The format keeps two to four decimals.
        If e.KeyData = Keys.C Or e.KeyData = Keys.Add Then

            If sender.name = "WSalebox" Then WSalebox.Text = Format(Val(WSalebox.Text) + Val(WSalebox.Text) * (Val(Taxbox.Text) / 100.0#), "0.00##")
            If sender.name = "bulkBox" Then bulkBox.Text = Format(Val(bulkBox.Text) + Val(bulkBox.Text) * (Val(Taxbox.Text) / 100.0#), "0.00##")
            If sender.name = "Tradebox" Then Tradebox.Text = Format(Val(Tradebox.Text) + Val(Tradebox.Text) * (Val(Taxbox.Text) / 100.0#), "0.00##")
            If sender.name = "Retailbox" Then Retailbox.Text = Format(Val(Retailbox.Text) + Val(Retailbox.Text) * (Val(Taxbox.Text) / 100.0#), "0.00##")
            Me.SelectNextControl(sender, True, True, True, True)
            e.SuppressKeyPress = True
        ElseIf e.KeyData = Keys.Enter Or e.KeyData = Keys.Down Then
            Me.SelectNextControl(sender, True, True, True, True)
            e.SuppressKeyPress = True
        ElseIf e.KeyData = Keys.Up Then
            Me.SelectNextControl(sender, False, True, True, True)
            e.SuppressKeyPress = True
        Else
            If Val(AllSetup0.chDatePrice0) = 0 Then dateBox.Text = Format(DateAndTime.Month(Now), "00") & "-" & Mid(Trim(Str(DateAndTime.Year(Now))), 3, 2)
        End If
    End Sub

#End Region
    Private Sub Tminbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.WindowState = FormWindowState.Minimized
    End Sub

    ''' <summary>
    ''' Puts the form back to a fixed 768 by 700 size and returns focus to the part number.
    ''' </summary>
    Private Sub tmaxbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PartBox.Focus()
        Me.Height = 700
        Me.Width = 768


    End Sub

    Private Sub exitbut_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The sender's Tag holds the help text shown in helpbox.
        helpbox.Text = sender.tag

    End Sub

    Private Sub helpBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PartBox.Focus()
        loadhelp("stadd.htm")

    End Sub

    Private Sub desbox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles groupComboBox.Leave
        Dim Lenn As String
        ' Padding to 45 characters means Mid always has 45 characters to work on, even when the
        ' text is empty. The result is the first letter in upper case plus the next 44 characters.
        ' Longer text is cut to 45, and shorter text ends up with trailing spaces.
        Lenn = CStr(sender.Text).PadRight(45) ' make string 45 long for pad mid left
        sender.Text = UCase(Mid(Lenn, 1, 1)) & Mid(Lenn, 2, 44)

    End Sub

    Private Sub memoBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Enter suppresses the key, so no newline goes into the memo. Down also moves focus to OK
        ' but lets the key through.
        If e.KeyData = Keys.Enter Then
            okbut.Focus()
            e.SuppressKeyPress = True
        End If
        If e.KeyData = Keys.Down Then
            okbut.Focus()
        End If
        If e.KeyData = Keys.Up Then
            Me.SelectNextControl(sender, False, True, True, True)
        End If

    End Sub

#Region "add printing"

    Private Sub Printbut1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Puts the main panel and print panel back to their normal state before okbut_Click runs
        ' on the current entries.
        mainpanel.Enabled = True
        PrintPanel.Visible = False
        okbut_Click(sender, e)
        PartBox.Focus()

        Me.Hide()

        ' The shared landPort and doctype values are set before listForm.printtype is called. The
        ' form stays hidden during that call and is brought back to the front afterwards.
        landPort = 0
        doctype = 25

        Call listForm.printtype()
        Me.Activate()
        Me.BringToFront()

    End Sub
#End Region


    Private Sub Docbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PartBox.Focus()
        ' nopartnum is cleared before okbut_Click runs. If it comes back as 1, the document
        ' manager is not opened and the flag is reset for the next call.
        nopartnum = 0
        Call okbut_Click(sender, e)
        If nopartnum = 1 Then
            nopartnum = 0
            Exit Sub
        End If
        okbut.Focus()

        ' The form is hidden while docmanform is shown as a modal dialog. The button colour is
        ' then refreshed from partrec0.Documents0, and any nonzero value turns it blue.
        Me.Visible = False
        Call docmanform.ShowDialog()


        Me.Visible = True
        Me.Activate()
        Me.BringToFront()
        If Val(partrec0.Documents0) <> 0 Then
            Docbut.BackColor = Color.DeepSkyBlue
        Else
            Docbut.BackColor = Color.Transparent
        End If

    End Sub

    Private Sub namebox_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles bOrdBox.MouseEnter, groupComboBox.MouseEnter

        helpbox.Text = sender.tag


    End Sub

#End Region

    Private Sub LinkPartnumBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        ' With no link number or no part number, the link is cleared and the link quantity is set
        ' to zero.
        If Trim(LinkPartnumBox.Text) = "" Or Trim(PartBox.Text) = "" Then
            LinkPartnumBox.Text = ""
            LinkQtyBox.Text = "0"
            Exit Sub
        End If
        ' part0 is scanned from index 1 to partarayENDI. The entry is trimmed and uppercased, but
        ' the stored number is only trimmed.
        For I = 1 To partarayENDI
            If Trim(part0(I).partnum0) = UCase(Trim(LinkPartnumBox.Text)) Then
                ' When editing an existing part (partnew = 0), a match on this part's own record
                ' is skipped and the scan goes on. So a part cannot link to itself, and if only
                ' its own record matches, the result is "not found".
                If partnew = 0 And partrec0.recordNum0 = part0(I).recordNum0 Then
                Else
                    LinkrecnumBox.Text = part0(I).recordNum0
                    linknameLabel.Text = Trim(part0(I).partname0)
                    ' A linked part takes its values from the link, so its own reorder, stock and
                    ' norm quantities are set to zero.
                    addvaluebox.Text = "N"

                    ReOrderBox.Text = "0"
                    Stockbox.Text = "0"
                    Normbox.Text = "0"

                    Exit Sub
                End If
            End If
        Next
        ' Reached only when no usable match exists. Focus goes back to the link box so it can be
        ' corrected.
        MsgBox("Link not found in this File !", MsgBoxStyle.Critical, "Linked Part")
        LinkPartnumBox.Focus()

    End Sub

    Private Sub BuildCk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PartBox.Focus()
        If BuildCk.Checked Then
            BuildBut.BackColor = Color.LawnGreen
        Else
            BuildBut.BackColor = RGB(220, 240, 190)
        End If
    End Sub

    Private Sub PartBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Applies only to an existing record that already has a part number. If the user cancels,
        ' the original number comes back.
        If Len(Trim(partrec0.partnum0)) <> 0 And partnew = 0 Then
            If UCase(Trim(partrec0.partnum0)) <> UCase(Trim(PartBox.Text)) Then
                If MsgBox("Part Number was changed", MsgBoxStyle.Information + MsgBoxStyle.OkCancel, "THIS IS NOT A COPY") = MsgBoxResult.Cancel Then PartBox.Text = UCase(Trim(partrec0.partnum0))
            End If
        End If

        ' A blank part number is marked in red and left for the user to fill in. The duplicate
        ' scan is skipped.
        If Trim(PartBox.Text) = "" Then
            PartBox.BackColor = Color.Tomato
            Beep()
            Exit Sub
        End If
        PartBox.Text = UCase(Trim(PartBox.Text))
        ' An existing part whose number has not changed needs no duplicate check.
        If partnew = 0 And PartBox.Text = Trim(partrec0.partnum0) Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        For I = 1 To partarayENDI
            If Trim(part0(I).partnum0) = PartBox.Text Then
                ' Another record with the same number is a duplicate. The part's own record,
                ' compared by numeric recordNum0, is not.
                If partnew = 0 And Val(partrec0.recordNum0) = Val(part0(I).recordNum0) Then
                Else
                    ' When the catalogue number also matches, an extra message is shown. Either
                    ' way the box is marked and repLabel is shown, and the cursor is reset before
                    ' exiting.
                    If UCase(Trim(part0(I).catalogNum0)) = UCase(Trim(Catologbox.Text)) Then MsgBox("Part/Barcode number and Catalogue number are the same as another part in the list Please change one of these numbers so they not the same as the other part! It's best to change the Part/Barcode number.", MsgBoxStyle.Critical, " PART INPUT ERROR ")
                    PartBox.BackColor = Color.Tomato
                    repLabel.Visible = True
                    Beep()
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            End If
        Next

        PartBox.BackColor = Color.White
        repLabel.Visible = False
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Focusing the part box clears the duplicate marks set by PartBox_Leave.
    ''' </summary>
    Private Sub PartBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        PartBox.Text = Trim(PartBox.Text)
        helpbox.Text = sender.tag
        PartBox.BackColor = Color.White
        repLabel.Visible = False

    End Sub

#Region "calculations Cost"

    Private Sub buyBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        helpbox.Text = sender.tag
        ' OLDBUY saves the buy price on entry, so buyBox_Leave can measure how much it changed.
        OLDBUY = Val(buyBox.Text)
        CALCbox_Leave(0, e)
    End Sub

    Private Sub Pricebox_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        helpbox.Text = sender.tag
        ' OLDCOST saves the cost on entry, so Pricebox_Leave can tell whether it changed.
        OLDCOST = Val(Pricebox.Text)
        CALCbox_Leave(0, e)
    End Sub

    Private Sub buyBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A change in buy price shifts the cost by the same amount. For example, with OLDBUY 5, a
        ' new buy of 7 and a cost of 12, the cost becomes 14. OLDCOST is set to the cost before
        ' the shift, so Pricebox_Leave sees it as a change.
        If OLDBUY <> Val(buyBox.Text) Then
            OLDCOST = Val(Pricebox.Text)
            Pricebox.Text = Format(Val(Pricebox.Text) + (Val(buyBox.Text) - OLDBUY), "0.00##")
            Pricebox_Leave(0, e)
        End If
    End Sub

    Private Sub Pricebox_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Cost is never allowed below the buy price. A lower cost is raised to match the buy box.
        If Val(buyBox.Text) > Val(Pricebox.Text) Then Pricebox.Text = buyBox.Text
        If OLDCOST <> Val(Pricebox.Text) Then
            ' When every markup is zero, no question is asked and sell prices are always rebuilt.
            ' Answering Yes keeps the sell prices and only recomputes the markups from them.
            If Val(RetailPerBox.Text) <> 0 Or Val(TradePerBox.Text) <> 0 Or Val(BulkPerBox.Text) <> 0 Or Val(WSalePerBox.Text) <> 0 Then
                If MsgBox("Do you wish to keep sell prices?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Re-calc sell Prices") = MsgBoxResult.Yes Then
                    CALCbox_Leave(0, e)
                    Exit Sub
                End If
            End If
            ' Otherwise each sell price is rebuilt from its markup percentage at the new cost, and
            ' then CALCbox_Leave refreshes the totals.
            WSalePerBox_Leave(0, e)
            BulkPerBox_Leave(0, e)
            TradePerBox_Leave(0, e)
            RetailPerBox_Leave(0, e)
            CALCbox_Leave(0, e)
        End If
    End Sub

    Private Sub CALCbox_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Mval As Decimal
        ' The date stamp here depends on the cost differing from the saved record's cost0, not on
        ' the OLDCOST snapshot.
        If Val(Pricebox.Text) <> Val(partrec0.cost0) And Val(AllSetup0.chDatePrice0) = 0 Then dateBox.Text = Format(DateAndTime.Month(Now), "00") & "-" & Mid(Trim(Str(DateAndTime.Year(Now))), 3, 2)
        ' Mval is 0 when GSTCk is checked and 1 otherwise. It is passed through unchanged to
        ' GetMarkupF, GetTaxF and GetSellF.
        If GSTCk.Checked = True Then Mval = 0 Else Mval = 1
        WSalePerBox.Text = Format(GetMarkupF(Val(Pricebox.Text), Val(WSalebox.Text), Val(Taxbox.Text), Mval), "0.00####")
        BulkPerBox.Text = Format(GetMarkupF(Val(Pricebox.Text), Val(bulkBox.Text), Val(Taxbox.Text), Mval), "0.00####")
        TradePerBox.Text = Format(GetMarkupF(Val(Pricebox.Text), Val(Tradebox.Text), Val(Taxbox.Text), Mval), "0.00####")
        RetailPerBox.Text = Format(GetMarkupF(Val(Pricebox.Text), Val(Retailbox.Text), Val(Taxbox.Text), Mval), "0.00####")

        Taxwbox.Text = Format(GetTaxF(Val(Pricebox.Text), Val(WSalebox.Text), Val(Taxbox.Text), Mval), "0.00")
        TaxBBox.Text = Format(GetTaxF(Val(Pricebox.Text), Val(bulkBox.Text), Val(Taxbox.Text), Mval), "0.00")
        TaxTBox.Text = Format(GetTaxF(Val(Pricebox.Text), Val(Tradebox.Text), Val(Taxbox.Text), Mval), "0.00")
        TaxRBox.Text = Format(GetTaxF(Val(Pricebox.Text), Val(Retailbox.Text), Val(Taxbox.Text), Mval), "0.00")
        ' The markups and tax amounts are calculated first, and the price boxes are reformatted to
        ' two to four decimals last.
        WSalebox.Text = Format(Val(WSalebox.Text), "0.00##")
        bulkBox.Text = Format(Val(bulkBox.Text), "0.00##")
        Tradebox.Text = Format(Val(Tradebox.Text), "0.00##")
        Retailbox.Text = Format(Val(Retailbox.Text), "0.00##")
        Pricebox.Text = Format(Val(Pricebox.Text), "0.00##")
        buyBox.Text = Format(Val(buyBox.Text), "0.00##")
    End Sub

#Region "Taxes"

    Private Sub Taxbox_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' OLDTAX saves the rate on entry. Taxbox_Leave uses it to strip tax that was worked out at
        ' the old rate.
        OLDTAX = Val(Taxbox.Text)
        helpbox.Text = sender.tag
    End Sub

    Private Sub Taxbox_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Tax As Decimal
        Dim TaxOffset As Decimal
        Dim TaxV As Decimal
        If GSTCk.Checked = True Then TaxV = 0 Else TaxV = 1

        Dim sell As Decimal = Val(WSalebox.Text)
        ' Each sell price loses the tax that GetTaxF gives at the old rate and gains tax at the
        ' new rate. With GSTCk checked, the new tax is (sell - old tax) * rate / 100. Otherwise it
        ' is cost * rate / 100. For example, if GetTaxF gives 10 on a sell price of 110 and the
        ' rate becomes 15, the sell price becomes 110 - 10 + 15 = 115.
        Tax = GetTaxF(Val(Pricebox.Text), sell, OLDTAX, TaxV)
        If TaxV = 0 Then TaxOffset = (sell - Tax) * (Val(Taxbox.Text) / 100.0#) Else TaxOffset = Val(Pricebox.Text) * (Val(Taxbox.Text) / 100.0#)
        sell = sell - Tax + TaxOffset
        WSalebox.Text = Format(sell, "0.00##")

        Tax = GetTaxF(Val(Pricebox.Text), Val(bulkBox.Text), OLDTAX, TaxV)
        If TaxV = 0 Then TaxOffset = ((Val(bulkBox.Text) - Tax) * (Val(Taxbox.Text) / 100.0#)) Else TaxOffset = Val(Pricebox.Text) * (Val(Taxbox.Text) / 100.0#)
        bulkBox.Text = Format(Val(bulkBox.Text) - Tax + TaxOffset, "0.00##")

        Tax = GetTaxF(Val(Pricebox.Text), Val(Tradebox.Text), OLDTAX, TaxV)
        If TaxV = 0 Then TaxOffset = (Val(Tradebox.Text) - Tax) * (Val(Taxbox.Text) / 100.0#) Else TaxOffset = Val(Pricebox.Text) * (Val(Taxbox.Text) / 100.0#)
        Tradebox.Text = Format(Val(Tradebox.Text) - Tax + TaxOffset, "0.00##")

        Tax = GetTaxF(Val(Pricebox.Text), Val(Retailbox.Text), OLDTAX, TaxV)
        If TaxV = 0 Then TaxOffset = (Val(Retailbox.Text) - Tax) * (Val(Taxbox.Text) / 100.0#) Else TaxOffset = Val(Pricebox.Text) * (Val(Taxbox.Text) / 100.0#)
        Retailbox.Text = Format(Val(Retailbox.Text) - Tax + TaxOffset, "0.00##")
        ' After the sell prices have moved, the markups and tax boxes are recomputed from them.
        CALCbox_Leave(sender, e)
    End Sub

#End Region

#End Region

#Region "calculations sell extended"
    Private Sub WSalePerBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Mval As Decimal
        If GSTCk.Checked = True Then Mval = 0 Else Mval = 1

        ' Rebuilds the wholesale sell price from the cost and the markup percentage, then works
        ' out its tax amount from that new price.
        WSalebox.Text = Format(GetSellF(Val(Pricebox.Text), Val(WSalePerBox.Text), Val(Taxbox.Text), Mval), "0.00##")
        Taxwbox.Text = Format(GetTaxF(Val(Pricebox.Text), Val(WSalebox.Text), Val(Taxbox.Text), Mval), "0.00")
    End Sub

    Private Sub BulkPerBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Mval As Decimal
        If GSTCk.Checked = True Then Mval = 0 Else Mval = 1

        ' Bulk works the same way as wholesale: the sell price is taken from the cost and
        ' BulkPerBox, and TaxBBox is then taken from the new sell price.
        bulkBox.Text = Format(GetSellF(Val(Pricebox.Text), Val(BulkPerBox.Text), Val(Taxbox.Text), Mval), "0.00##")
        TaxBBox.Text = Format(GetTaxF(Val(Pricebox.Text), Val(bulkBox.Text), Val(Taxbox.Text), Mval), "0.00")
    End Sub


#End Region

#End Region

End Class
End Namespace
