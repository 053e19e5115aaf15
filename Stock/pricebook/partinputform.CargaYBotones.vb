' Handles loading, saving and keyboard navigation for the part entry form, copying its controls
' into the shared partrec0 record and writing it to the ".Pbr" file. The form-wide flags partnew
' and nopartnum drive the flow: partnew chooses between rewriting an existing record and appending
' a new one, and nopartnum tells callers that a save was refused. OkNext and OkCopy both run
' okbut_Click first, and then prepare the form for another part only when that save succeeded.
Imports EaseWinControl
Namespace pricebook
Partial Public Class partInputForm
    Inherits System.Windows.Forms.Form

    Private Sub partinputform_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The title is built from the process's current working directory, so it changes if
        ' another part of the program changes that directory.
        Me.Text = CurDir() & "\ Stock"
        mainpanel.Dock = DockStyle.Fill
        mainpanel.Enabled = True
        PrintPanel.Left = 175
        PrintPanel.Top = 175
        savenote.Top = 139
        savenote.Left = 191
    End Sub
    Private Sub okbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' For an existing part the record is read from disk again, and the key stock and price
        ' fields of CHECKPart0 and partrec0 are compared as one joined string. Any difference
        ' means someone else changed the part, so the edit is dropped.
        If partnew = 0 Then
            loadone(FILENAME + ".Pbr", partarayENDI, partrecnum, 9, 448)
            If CHECKPart0.partnum0 & CHECKPart0.cost0 & CHECKPart0.buy0 & CHECKPart0.Retail0 & CHECKPart0.Stock0 & CHECKPart0.OnOrder0 <> partrec0.partnum0 & partrec0.cost0 & partrec0.buy0 & partrec0.Retail0 & partrec0.Stock0 & partrec0.OnOrder0 Then
                MsgBox("Part has been changed by someone else selling or changing the item" & vbCr & "Please Redo the changes you have made!", 16)
                exitbut_Click(0, e)
                ' nopartnum = 1 tells OkNext and OkCopy that nothing was saved, so they stop
                ' before clearing or copying.
                nopartnum = 1
                Exit Sub
            End If
        End If
        If Trim(PartBox.Text) = "" Then
            MsgBox("No Part Number has been entered", 16)
            PartBox.Focus()
            nopartnum = 1
        Else


            If Trim(LinkPartnumBox.Text) <> "" Then
                ' Runs the link box's leave handler now, so its work on the link number happens
                ' before the record is built, even if focus never left that box.
                LinkPartnumBox_Leave(Nothing, Nothing)
            End If

            ' setToQut picks how the extra quantity is used: 2 adds it to stock and 3 replaces
            ' stock with it. For example, stock 10 with 5 entered gives 15 under mode 2 and 5
            ' under mode 3.
            If Trim(addQutBox.Text) <> "" And addQutBox.Enabled = True Then
                If setToQut = 2 Then
                    Stockbox.Text = Trim(Str(Val(Stockbox.Text) + Val(addQutBox.Text)))
                End If
                If setToQut = 3 Then
                    Stockbox.Text = Trim(Str(Val(addQutBox.Text)))
                End If
                addQutBox.Text = ""
            End If
            If Val(partrec0.Documents0) <> 0 Then
                Docbut.BackColor = Color.DeepSkyBlue
            Else
                Docbut.BackColor = Color.Transparent
            End If
            ' The part date is restamped only when cost or stock really changed and the matching
            ' setup flag is zero. The stamp is the two-digit month, a dash, then the last two
            ' digits of the year.
            If Val(Pricebox.Text) <> Val(partrec0.cost0) And Val(AllSetup0.chDatePrice0) = 0 Then
                dateBox.Text = Format(Month(Now), "00") & "-" & Mid(Trim(Str(Year(Now))), 3, 2)
            End If
            If Val(Stockbox.Text) <> Val(partrec0.Stock0) And Val(AllSetup0.chDateQTY0) = 0 Then
                dateBox.Text = Format(Month(Now), "00") & "-" & Mid(Trim(Str(Year(Now))), 3, 2)
            End If
            ' Text fields are padded to fixed widths so they fit the fixed 448-byte record, and
            ' most other fields get a trailing space.
            partrec0.partnum0 = UCase(Trim(PartBox.Text)).PadRight(15)
            partrec0.catalogNum0 = UCase(Trim(Catologbox.Text)).PadRight(20)
            partrec0.groupNam0 = BCaseF(Trim(groupComboBox.Text), 0, 0).PadRight(15)
            partrec0.partname0 = BCaseF(Trim(Desbox.Text), 0, 1).PadRight(45)
            partrec0.LinkPartNum0 = UCase(Trim(LinkPartnumBox.Text)) & " "
            ' With no linked part, the link record number and quantity are blanked, so a stale
            ' link is not saved.
            If Trim(partrec0.LinkPartNum0) = "" Then
                LinkrecnumBox.Text = " "
                LinkQtyBox.Text = " "
            End If
            partrec0.LinkPartrecnum0 = Trim(LinkrecnumBox.Text) & " "
            partrec0.LinkPartQut0 = Trim(LinkQtyBox.Text) & " "
            partrec0.buy0 = Trim(Str(Val(buyBox.Text))) & " "
            partrec0.cost0 = Trim(Str(Val(Pricebox.Text))) & " "
            partrec0.tax0 = Trim(Str(Val(Taxbox.Text))) & " "
            If GSTCk.Checked = True Then partrec0.TaxBeforMarkup0 = "0" Else partrec0.TaxBeforMarkup0 = "1"
            partrec0.Points0 = Trim(Str(Val(pointsBox.Text))) & " "
            partrec0.wholeSale0 = Trim(WSalebox.Text) & " "
            partrec0.Bulk0 = Trim(bulkBox.Text) & " "
            partrec0.Trade0 = Trim(Tradebox.Text) & " "
            partrec0.Retail0 = Trim(Retailbox.Text) & " "
            partrec0.buy20 = Trim(Str(Buy2)) & " "
            partrec0.cost20 = Trim(Str(Price2)) & " "
            partrec0.RBPoints0 = Trim(Str(Points2)) & " "
            partrec0.wholeSale20 = Trim(Str(wSale2)) & " "
            partrec0.bulk20 = Trim(Str(bulk2)) & " "
            partrec0.Trade20 = Trim(Str(Trade2)) & " "
            partrec0.Retail20 = Format(Retail2, "00000.00##")

            partrec0.Height0 = Trim(HeightBox.Text) & " "
            partrec0.Width0 = Trim(WidthBox.Text) & " "
            partrec0.Thick0 = Trim(DepthBox.Text) & " "
            partrec0.Weight0 = Trim(WeightBox.Text) & " "

            partrec0.RollBackCode0 = Trim(RBackNum.Text) & " "
            partrec0.PartDate0 = Trim(dateBox.Text) & " "
            If Trim(dateBox.Text) = "" Then partrec0.PartDate0 = Format(Month(Now), "00") & "-" & Mid(Trim(Str(Year(Now))), 3, 2)
            If MustHaveCk.Checked = True Then
                partrec0.Musthave0 = "1"
            Else
                partrec0.Musthave0 = "0"
            End If
            If AskQutCk.Checked = True Then
                partrec0.AskQut0 = "1"
            Else
                partrec0.AskQut0 = "0"
            End If
            If AskPriceCk.Checked = True Then
                partrec0.AskPrice0 = "1"
            Else
                partrec0.AskPrice0 = "0"
            End If
            If AskDisCk.Checked = True Then
                partrec0.AskDiscount0 = "1"
            Else
                partrec0.AskDiscount0 = "0"
            End If
            If AskCostCk.Checked = True Then
                partrec0.AskCostAt0 = "1"
            Else
                partrec0.AskCostAt0 = "0"
            End If
            If Trim(Stockbox.Text) = "" Then
                Stockbox.Text = InputBox("No stock Amount has been entered ", "", "0")
            End If
            ' Stock is cut or padded to exactly 8 characters. A non-numeric entry becomes 0
            ' through Val, and a number longer than 8 digits is cut short.
            partrec0.Stock0 = Mid(Val(Stockbox.Text).ToString & "        ", 1, 8)
            partrec0.NormHeld0 = Trim(Normbox.Text) & " "
            partrec0.ReOrderAt0 = Trim(ReOrderBox.Text) & " "
            partrec0.PerPack0 = Trim(PackBox.Text) & " "
            partrec0.backord0 = Trim(bOrdBox.Text) & " " ' backorder is the amount of orders waiting 
            partrec0.OnOrder0 = Trim(OnOrderBox.Text) & " "  ' on order is the amount of orders of the part
            partrec0.bin0 = Trim(BinBox.Text) & " "
            partrec0.AddValInStock0 = UCase(Trim(addvaluebox.Text))
            ' Every value other than "N", including a blank, is stored as "Y".
            If Trim(partrec0.AddValInStock0) <> "N" Then partrec0.AddValInStock0 = "Y"
            If minStkCk.Checked = True Then
                partrec0.minstk0 = "1"
            Else
                partrec0.minstk0 = "0"
            End If
            If BuildCk.Checked = True Then
                partrec0.Build0 = "1"
            Else
                partrec0.Build0 = "0"
            End If
            If DontPrnRetailCk.Checked = True Then
                partrec0.NoPrint0 = "1"
            Else
                partrec0.NoPrint0 = "0"
            End If
            If HireCk.Checked = True Then
                partrec0.Hire0 = "1"
            Else
                partrec0.Hire0 = "0"
            End If
            ' OnHireCk is checked after HireCk, so "2" overrides the "1" or "0" set just above.
            If OnHireCk.Checked = True Then
                partrec0.Hire0 = "2"
            End If
            If TempTagCk.Checked = True Then
                partrec0.TempTag0 = "1"
            Else
                partrec0.TempTag0 = "0"
            End If
            partrec0.SuppAct0 = Trim(supplierbox.Text) & " "

            ' A category outside 101 to 150 is forced to 101. For example, 99, 151 and a blank box
            ' (Val gives 0) all become "101".
            If Val(Catbox.Text) < 101 Or Val(Catbox.Text) > 150 Then
                Catbox.Text = "101"
            End If
            partrec0.categoryNum0 = Trim(Catbox.Text) & " "

            ' The first character of the note records the checkbox state ("*" when checked, "-"
            ' when not), and the note text follows it.
            If noteCk.Checked = True Then
                partrec0.partnote0 = "*" & Trim(NoteBox.Text) & " "
            Else
                partrec0.partnote0 = "-" & Trim(NoteBox.Text) & " "
            End If
            partrec0.partnote0 = Trim(partrec0.partnote0).PadRight(50)
            partrec0.partpict0 = Trim(PictureBox.Text).PadRight(35)
            If partnew = 0 Then
                ' Writes the single record at partrecnum in place, and also updates the in-memory
                ' arrays so lists show the edit without rereading the file.
                partrec0.recordNum0 = Format(partrecnum, "####0")
                part0(partrecnum) = partrec0 'damn copy line to line read
                ' nov02 to add part to parttemp added here seems to be a better place
                parttemp0(listnum) = partrec0
                saveone(FILENAME + ".Pbr", 0, partrecnum, 1, 448)
            Else
                ' SaveNewRec is expected to set partrecnum and partarayENDI. A partarayENDI of 0
                ' afterwards is treated as a failed append.
                SaveNewRec(FILENAME + ".Pbr", partarayENDI, partrecnum, 448)
                If partarayENDI = 0 Then
                    MsgBox("There was an error saving reccord file full or bad file")
                    nopartnum = 1
                    Exit Sub
                End If
                partrec0.recordNum0 = Format(partrecnum, "####0")
                part0(partrecnum) = partrec0
                temparayENDI += 1
                ' temparayENDI is incremented before use, so the new part takes the next slot
                ' after the last entry in parttemp0.
                parttemp0(temparayENDI) = part0(partrecnum) ' have to add new part to partarray
                ' Thirteen monthly sales entries (0 to 12) are reset to "0" padded to 12
                ' characters, so the new part starts with empty sales history.
                For I = 0 To 12
                    salefileRec0.salesmonth0(I).partcost0 = "0" & Space(11)
                    salefileRec0.salesmonth0(I).partSoldEx0 = "0" & Space(11)
                    salefileRec0.salesmonth0(I).partsold0 = "0" & Space(11)
                    salefileRec0.salesmonth0(I).partsoldQut0 = "0" & Space(11)
                Next
                ' The blank sales record is written at the same record number in the files for the
                ' current tax year and the two before it, keeping those files in line with the
                ' part file.
                saveone(FILENAME & taxyear & ".Pbs", 0, partrecnum, 8, saleLn)
                saveone(FILENAME & Trim(Str(Val(taxyear) - 1)) & ".Pbs", 0, partrecnum, 8, saleLn)
                saveone(FILENAME & Trim(Str(Val(taxyear) - 2)) & ".Pbs", 0, partrecnum, 8, saleLn)
                ' Clearing partnew makes the next OK rewrite this record instead of appending
                ' another.
                partnew = 0
            End If
            PartBox.Focus()
            ' Only the plain OK button hides the form. OkNext and OkCopy pass their own sender, so
            ' the form stays open.
            If sender.NAME = "okbut" Then Me.Hide()
        End If
    End Sub
    Private Sub OkNextBut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        PartBox.Focus()
        ' nopartnum is reset before the save, so a failure left over from an earlier attempt is
        ' not misread.
        nopartnum = 0
        okbut_Click(sender, e)
        If nopartnum = 1 Then
            nopartnum = 0
            Exit Sub
        End If
        savenote.Visible = True
        setToQut = 0
        ' Shows the saved note and starts Timer1 at 1700 ms.
        Timer1.Interval = 1700
        Timer1.Enabled = True
        ' Keeps only the supplier and switches to new-part mode, so the next OK appends a fresh
        ' record.
        clearpart(partrec0)  ' dont want to add copy to new part so make it blank
        partrec0.SuppAct0 = Val(supplierbox.Text).ToString
        partnew = 1
        ' Calls the visibility handler directly to refresh the controls from the cleared record.
        partinputform_VisibleChanged(sender, e)
    End Sub
    Private Sub OkCOPYBut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        PartBox.Focus()
        ' Unlike OkNext, partrec0 keeps all its values, so the next save appends a copy of the
        ' part just saved, under whatever part number is entered.
        PartBox.BackColor = Color.LimeGreen
        nopartnum = 0
        okbut_Click(sender, e)
        If nopartnum = 1 Then
            nopartnum = 0
            Exit Sub
        End If
        savenote.Visible = True
        addQutBox.BackColor = RGB(220, 240, 190)
        ' Disables the extra quantity box, so the copied stock figure cannot be added to or
        ' replaced.
        addQutBox.Enabled = False
        instocklabel.Enabled = False
        setToQut = 0
        Timer1.Interval = 1700
        Timer1.Enabled = True
        partnew = 1
        ' The documents flag is cleared, so the copy does not show the original part's documents.
        partrec0.Documents0 = "0"
        Docbut.BackColor = Color.Transparent
        partinputform_VisibleChanged(Nothing, Nothing)
    End Sub
    Private Sub exitbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PartBox.Focus()
        Me.Hide()
    End Sub
    Private Sub texitbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Passes 0 as the sender, which exitbut_Click never reads.
        exitbut_Click(0, e)
    End Sub

    Private Sub PartBox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles bOrdBox.KeyDown, groupComboBox.KeyDown _
    , WeightBox.KeyDown, DepthBox.KeyDown, WidthBox.KeyDown, HeightBox.KeyDown

        ' Enter and Down move to the next tab-stop control, and Up moves to the previous one,
        ' wrapping at the ends. The integer arguments become the Boolean flags of
        ' SelectNextControl.
        If e.KeyData = Keys.Enter Or e.KeyData = Keys.Down Then
            Me.SelectNextControl(sender, 1, 1, 1, 1) ' on forms with menu strip first must be checked
            ' Suppressing the key stops the Enter or arrow key from also reaching the control, for
            ' example changing a combo box selection.
            e.SuppressKeyPress = True
            Exit Sub
        End If
        If e.KeyData = Keys.Up Then

            Me.SelectNextControl(sender, 0, 1, 1, 1)
            e.SuppressKeyPress = True
            Exit Sub
        End If
    End Sub

End Class
End Namespace
