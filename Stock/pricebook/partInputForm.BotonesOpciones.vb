' Event handlers for the part entry form. Leaving a retail or trade percentage box recomputes that
' sell price and its tax figure from the cost, percentage and tax boxes. A rollback checkbox
' copies the price fields into shared variables and later restores them. The category and supplier
' buttons open one picker dialog, catsuppform, and read the choice back through shared variables.
' The print checkboxes are copied to listForm. A group rename is written to several combo lists
' and saved. Leaving the catalog box scans the part array for duplicate catalog numbers.
Namespace pricebook
Partial Public Class partInputForm
    Inherits System.Windows.Forms.Form

    Private Sub RetailPerBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim gstInc As Decimal
        ' gstInc is 0 when GSTCk is checked and 1 otherwise, and it is passed as the last argument
        ' to both GetSellF and GetTaxF.
        If GSTCk.Checked Then gstInc = 0 Else gstInc = 1
        Retailbox.Text = Format(GetSellF(Val(Pricebox.Text), Val(RetailPerBox.Text), Val(Taxbox.Text), gstInc), "0.00##")
        ' The tax is worked out from Retailbox, which the line above has just filled, so these two
        ' lines must stay in this order.
        TaxRBox.Text = Format(GetTaxF(Val(Pricebox.Text), Val(Retailbox.Text), Val(Taxbox.Text), gstInc), "0.00")
    End Sub

    Private Sub TradePerBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim gstInc As Decimal
        If GSTCk.Checked Then gstInc = 0 Else gstInc = 1
        Tradebox.Text = Format(GetSellF(Val(Pricebox.Text), Val(TradePerBox.Text), Val(Taxbox.Text), gstInc), "0.00##")
        TaxTBox.Text = Format(GetTaxF(Val(Pricebox.Text), Val(Tradebox.Text), Val(Taxbox.Text), gstInc), "0.00")
    End Sub

    Private Sub GSTCk_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' While stopCk is 1 this handler does nothing, so CALCbox_Leave runs only when stopCk is
        ' not 1.
        If stopCk = 1 Then Exit Sub
        CALCbox_Leave(sender, e)
    End Sub

    Private Sub RollbackCk_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If stopCk = 1 Then Exit Sub
        If RollbackCk.CheckState = CheckState.Checked Then
            ' Builds a day code of month*31 + day, unique for each day within a year; for example,
            ' month 3, day 15 gives 3*31+15 = 108.
            Dim d As Integer = Month(Now) * 31 + Microsoft.VisualBasic.DateAndTime.Day(Now)
            RBackNum.Text = Trim(Str(d))
            Beep()
            ' Checking the box snapshots the seven price fields as numbers, and unchecking it
            ' writes them back. A box that held non-numeric text comes back as "0", because Val
            ' returns 0 for it.
            Buy2 = Val(buyBox.Text)
            Price2 = Val(Pricebox.Text)
            Points2 = Val(pointsBox.Text)
            wSale2 = Val(WSalebox.Text)
            bulk2 = Val(bulkBox.Text)
            Trade2 = Val(Tradebox.Text)
            Retail2 = Val(Retailbox.Text)
        Else
            ' On uncheck the snapshot from the last check is written back, through Str and Trim,
            ' so any edits made in between are lost.
            RBackNum.Text = "  "
            buyBox.Text = Trim(Str(Buy2))
            Pricebox.Text = Trim(Str(Price2))
            pointsBox.Text = Trim(Str(Points2))
            WSalebox.Text = Trim(Str(wSale2))
            bulkBox.Text = Trim(Str(bulk2))
            Tradebox.Text = Trim(Str(Trade2))
            Retailbox.Text = Trim(Str(Retail2))
        End If
    End Sub

    Private Sub listCatBut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' catlistType 1 puts the shared picker in category mode. catnum is preset from Catbox, and
        ' after the modal dialog closes it holds the chosen number.
        catlistType = 1 : catnum = Val(Catbox.Text) : catsuppform.ShowDialog()
        Activate() : BringToFront()
        ' A catnum of zero or less leaves the box and label unchanged. Otherwise catnum indexes
        ' cat0 directly.
        If catnum <= 0 Then Exit Sub
        Catbox.Text = Trim(Str(catnum)) : catLabel.Text = cat0(catnum).catnam0
    End Sub

    Private Sub listsuppBut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' catlistType 0 puts the same picker in supplier mode, and custnum is passed both ways in
        ' the same manner as catnum.
        catlistType = 0 : custnum = Val(supplierbox.Text) : catsuppform.ShowDialog()
        Activate() : BringToFront()
        If custnum <= 0 Then Exit Sub
        supplierbox.Text = Trim(Str(custnum))
        Dim tfnam As String = "Snamedata.bw3" : Dim fr1 As Integer = 0
        ' loadone is given the supplier file, a zero, the record number, 10 and custln. The next
        ' line then reads the name from custrec0.
        loadone(tfnam, fr1, custnum, 10, custln)
        supLabel.Text = custrec0.name0
        ' Supplier number 1 is always shown as "Cash", whatever name the loaded record holds.
        If custnum = 1 Then supLabel.Text = "Cash"
    End Sub

    Private Sub Pictureview_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        PictBut_Click(0, e)
    End Sub

    Private Sub addvaluebox_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Any entry other than "N" (trimmed, any case) becomes "Y", including an empty box.
        If Trim(UCase(addvaluebox.Text)) <> "N" Then addvaluebox.Text = "Y"
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' One-shot timer: it hides the save note, moves focus to the quantity box when setToQut is
        ' above 1, and then disables itself.
        savenote.Visible = False
        If setToQut > 1 Then addQutBox.Focus()
        Timer1.Enabled = False
    End Sub

    Private Sub addQutBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyData = Keys.Enter Then
            e.SuppressKeyPress = True
            ' Quantities of 1,000,000 or more are rejected with a sound, and the box is cleared
            ' without saving.
            If Val(addQutBox.Text) >= 1000000 Then
                Dim y As New System.Media.SoundPlayer("posqterrr.wav") : y.Play() : addQutBox.Text = "" : Exit Sub
            End If
            okbut_Click(sender, e) : Me.Hide()
            Exit Sub
        End If
    End Sub

    Private Sub BuildBut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' nopartnum is cleared before okbut_Click runs. If okbut_Click leaves it at 1, the form
        ' stays open and the flag is reset. Otherwise buildtag is set to 2 and the form hides.
        PartBox.Focus() : nopartnum = 0 : okbut_Click(sender, e)
        If nopartnum <> 1 Then buildtag = 2 : Me.Hide() Else nopartnum = 0
    End Sub

    Private Sub minStkCk_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        sender.ForeColor = Color.Blue : helpbox.Text = sender.tag()
    End Sub
    Private Sub minStkCk_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        sender.ForeColor = RGB(0, 64, 0)
    End Sub

    Private Sub exitPrnBut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Closing the print panel turns the main panel back on, the reverse of Printbut_Click.
        mainpanel.Enabled = True : PrintPanel.Visible = False
    End Sub

    Private Sub Printbut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The main panel is disabled while the print panel is shown, so only the print options can
        ' be used.
        mainpanel.Enabled = False : PrintPanel.Visible = True
    End Sub

    Private Sub letterheadCk_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Each print checkbox sets the matching checkbox on listForm to the same state.
        If letterheadCk.Checked Then listForm.letterheadCk.Checked = True Else listForm.letterheadCk.Checked = False
    End Sub

    Private Sub bulkCk_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If bulkCk.Checked Then listForm.bulkCk.Checked = True Else listForm.bulkCk.Checked = False
    End Sub

    Private Sub TradeCk_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If TradeCk.Checked Then listForm.TradeCk.Checked = True Else listForm.TradeCk.Checked = False
    End Sub

    Private Sub wholesaleCk_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If wholesaleCk.Checked Then listForm.wholesaleCk.Checked = True Else listForm.wholesaleCk.Checked = False
    End Sub

    Private Sub exitPrnBut_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        helpbox.Text = sender.tag()
    End Sub

    Private Sub groupComboBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles groupComboBox.Enter
        groupComboBox.Text = Trim(groupComboBox.Text) : helpbox.Text = sender.tag() : priceform.C1Spell1.CheckTyping(groupComboBox)
    End Sub

    Private Sub desboxhelp_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles bOrdBox.Enter
        helpbox.Text = sender.tag()
    End Sub

    Private Sub Desbox_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        Desbox.Text = Trim(Desbox.Text) : helpbox.Text = sender.tag() : priceform.C1Spell1.CheckTyping(Desbox)
    End Sub
    Private Sub NoteBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        helpbox.Text = sender.tag() : priceform.C1Spell1.CheckTyping(NoteBox)
    End Sub

    Private Sub partInputForm_KeyDown_1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Escape runs the exit button and F1 runs help. In both cases the key press is suppressed.
        If e.KeyData = Keys.Escape Then texitbut_Click(0, e) : e.SuppressKeyPress = True
        If e.KeyData = Keys.F1 Then helpBut_Click(0, e) : e.SuppressKeyPress = True
    End Sub

    Private Sub RetailCk_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If RetailCk.Checked Then listForm.RetailCk.Checked = True Else listForm.RetailCk.Checked = False
    End Sub

    Private Sub Catologbox_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        Catologbox.Text = Trim(Catologbox.Text)
        helpbox.Text = sender.tag()
        Catologbox.BackColor = Color.White
        catlogREPLabel.Visible = False
        priceform.C1Spell1.CheckTyping(Catologbox)
    End Sub

    Private Sub LinkPartnumBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        LinkPartnumBox.Text = Trim(LinkPartnumBox.Text) : helpbox.Text = sender.tag() : priceform.C1Spell1.CheckTyping(LinkPartnumBox)
    End Sub
    Private Sub LinkQtyBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        LinkQtyBox.Text = Trim(LinkQtyBox.Text) : helpbox.Text = sender.tag() : priceform.C1Spell1.CheckTyping(LinkQtyBox)
    End Sub

    Private Sub groupChangeBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles groupChangeBut.Click
        H = groupComboBox.SelectedIndex
        ' With no list item selected, Rub takes the typed text so that it can be the default in a
        ' later rename.
        If H = -1 Then Beep() : MsgBox("Select a place in the list to change First.") : Rub = Trim(groupComboBox.Text) : Exit Sub
        Dim q As String = UCase(Trim(groupComboBox.Items(H).ToString))
        J = 1
        ' Finds the group record whose name matches the selected item, ignoring case and padding,
        ' in slots 1 to 100. J ends above 100 if none matches.
        Do
            If UCase(Trim(pgroup0(J).groupname0)) = q Then Exit Do
            J = J + 1
        Loop While J <= 100
        If J > 100 Then Beep() : MsgBox("Select a place in the list to change First.") : Exit Sub
        ' The text "XXX" is not used as the default name, so Rub keeps its earlier value.
        If UCase(Trim(groupComboBox.Text)) <> "XXX" Then Rub = Trim(groupComboBox.Text)
        Rub = BCaseF(InputBox(" Type in Group Name in 20 characters ", "Change Group Name", Rub), 0, 0)
        If Rub <> "" Then
            ' Names are padded or cut to exactly 20 characters; "Bolts" becomes "Bolts" followed
            ' by 15 spaces.
            pgroup0(J).groupname0 = Mid(Trim(Rub) + Space(20), 1, 20)
            ' The same index H is written in every group combo on priceform and groupForm, so all
            ' of these lists must hold the groups in the same order.
            groupComboBox.Items(H) = Mid(Trim(Rub) + Space(20), 1, 20) : priceform.groupComboBox.Items(H) = Mid(Trim(Rub) + Space(20), 1, 20)
            priceform.optGrpCombo.Items(H) = Mid(Trim(Rub) + Space(20), 1, 20) : priceform.GroupTOCombo.Items(H) = Mid(Trim(Rub) + Space(20), 1, 20)
            groupForm.GroupTOCombo2.Items(H) = Mid(Trim(Rub) + Space(20), 1, 20)
        End If
        Dim tfi As String = "partgroup.fil" : Dim fri As Integer = 0
        ' Record J is saved whether or not a new name was entered.
        saveone(tfi, fri, J, 17, pgroupln)
    End Sub

    Private Sub groupComboBox_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles groupComboBox.DropDownClosed
        ' Closing the dropdown moves focus to the next control in tab order, wrapping around at
        ' the end.
        Me.SelectNextControl(CType(sender, Control), True, True, True, True)
    End Sub

    Private Sub Pictureview_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' A click toggles the picture between filling the form and its normal size.
        If Pictureview.Dock = DockStyle.Fill Then Pictureview.Dock = DockStyle.None Else Pictureview.Dock = DockStyle.Fill
    End Sub

    Private Sub Catologbox_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Catologbox.Text = UCase(Trim(Catologbox.Text))
        ' On an existing part, an unchanged catalog number skips the scan.
        If partnew = 0 And Catologbox.Text = Trim(partrec0.catalogNum0) Then Exit Sub
        Cursor = Cursors.WaitCursor
        Dim I1 As Int32 = partarayENDI
        I = 1
        ' Linear scan of part0 from 1 to partarayENDI. The first match on another record turns the
        ' box lime, shows the duplicate label and stops.
        Do While I <= I1
            If Trim(part0(I).catalogNum0) = Catologbox.Text Then
                ' For an existing part, the match with its own record number is skipped. For a new
                ' part, any match counts as a duplicate.
                If partnew = 0 And Val(partrec0.recordNum0) = Val(part0(I).recordNum0) Then
                Else
                    Catologbox.BackColor = Color.Lime : catlogREPLabel.Visible = True : Beep() : Cursor = Cursors.Default : Exit Sub
                End If
            End If
            I = I + 1
        Loop
        Catologbox.BackColor = Color.White : catlogREPLabel.Visible = False : Cursor = Cursors.Default
    End Sub

    Private Sub dateBox_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Writes the month as two digits, a dash and the last two digits of the year; for example,
        ' month 7 gives "07-" followed by those two digits. Trim strips the leading space that Str
        ' adds, so Mid takes the last two digits of a four-digit year.
        dateBox.Text = Format(Month(Now), "00") + "-" + Mid(Trim(Str(Year(Now))), 3, 2)
    End Sub

    Private Sub WeightBox_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles WeightBox.MouseEnter, DepthBox.MouseEnter, WidthBox.MouseEnter, HeightBox.MouseEnter
        ' Hovering over any of the four size boxes shows that box's Tag text in helpbox.
        helpbox.Text = sender.tag()
    End Sub

End Class
End Namespace
