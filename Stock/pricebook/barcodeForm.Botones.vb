' Handlers behind a barcode sticker form that keep the sticker layout settings, a preview, and a
' pending print list. Edits to layout controls call setsetings to refresh the preview, and
' SaveBut_Click copies every control into CompSetup0 and writes it to a per-computer setup file.
' Stickers are queued into the shared barcode0 array, with stickercount holding how many slots
' from index 1 are filled. Both add paths size the array to 1001 slots when the list is empty and
' refuse any add that would pass 1000 stickers. Printing hands off to listForm, and clearing or
' exiting with nothing queued shrinks the array back to one slot.
Imports RareFind.DigitalDocumentCreation
Imports EaseSoftBarcode
Namespace pricebook
Partial Public Class barcodeForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents ComboBox_Symbology As System.Windows.Forms.ComboBox
    Friend WithEvents helpbox As System.Windows.Forms.Label
    Friend WithEvents seqPartNumBox As System.Windows.Forms.TextBox
    Friend WithEvents SeqDescripBox As System.Windows.Forms.TextBox
    Friend WithEvents SeqPriceBox As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Count of sequential stickers to add; it turns yellow after a successful add and back to
    ''' white on entry, clear or print.
    ''' </summary>
    Friend WithEvents seqcountbox As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Copies each layout control into CompSetup0 as strings and then writes the whole record with
    ''' saveone. PadRight only sets a minimum width, so longer entries are stored at full length.
    ''' </summary>
    Private Sub SaveBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        amountBox.Focus()
        CompSetup0.Vgap0 = Trim(VgapBox.Text).PadRight(5)
        CompSetup0.stkWidth0 = Trim(WidthBox.Text).PadRight(5)
        CompSetup0.colAcross0 = Trim(NumColumnsBox.Text)
        CompSetup0.pagetop0 = Trim(pagealineBox.Text).PadRight(3)
        CompSetup0.pageleft0 = Trim(LeftpageBox.Text).PadRight(3)
        ' Stores the symbology as its list index, for example index 5 becomes "5 ", which
        ' ComboBox_Symbology_SelectedIndexChanged maps back to a symbology.
        CompSetup0.barcodeType0 = (ComboBox_Symbology.SelectedIndex).ToString.PadRight(2)
        CompSetup0.BarWidth0 = Trim(BarWidthBox.Text).PadRight(2)
        CompSetup0.Barcodeheight0 = Trim(barHeightBox.Text).PadRight(2)
        CompSetup0.NoteOnBarcode0 = Trim(noteBox.Text)
        ' Each check box is stored as the flag "1" when checked or "0" when not.
        If binCk.Checked = True Then CompSetup0.AddBin0 = "1" Else CompSetup0.AddBin0 = "0" 'bin
        If catlogCk.Checked = True Then CompSetup0.catOnBarcode0 = "1" Else CompSetup0.catOnBarcode0 = "0"
        If bnoteCk.Checked = True Then CompSetup0.hidenote0 = "1" Else CompSetup0.hidenote0 = "0"
        If bNameCk.Checked = True Then CompSetup0.ShowBusName0 = "1" Else CompSetup0.ShowBusName0 = "0" ' business name
        If PriceCk.Checked = True Then CompSetup0.showPrice0 = "1" Else CompSetup0.showPrice0 = "0"
        If DescripCk.Checked = True Then CompSetup0.showDescription0 = "1" Else CompSetup0.showDescription0 = "0"
        If priceRightJustCk.Checked = True Then CompSetup0.priceRightJust0 = "1" Else CompSetup0.priceRightJust0 = "0"
        If addchecksumCk.Checked = True Then CompSetup0.Addchecksum0 = "1" Else CompSetup0.Addchecksum0 = "0"
        If extaxCk.Checked = True Then CompSetup0.priceextax0 = "1" Else CompSetup0.priceextax0 = "0"
        CompSetup0.LeftMargin0 = Trim(leftMarginBox.Text).PadRight(3)
        CompSetup0.RightMargin0 = Trim(RightMarginBox.Text).PadRight(3)
        ' Up-down values are padded to four characters, so a value of 12 is stored as "12  ".
        CompSetup0.TopBNote0 = NoteUpDown.Value.ToString.PadRight(4)
        CompSetup0.TopBusName0 = BNameUpDown.Value.ToString.PadRight(4)
        CompSetup0.TopBarcode0 = barcodeUpDown.Value.ToString.PadRight(4)
        CompSetup0.TopPrice0 = PriceUpDown.Value.ToString.PadRight(4)
        CompSetup0.TopDescription0 = DescriptionUpDown.Value.ToString.PadRight(4)
        CompSetup0.fontBNote0 = Trim(noteFontcombo.Text).PadRight(2)
        CompSetup0.fontBusName0 = Trim(bNameCombo.Text).PadRight(2)
        CompSetup0.fontPrice0 = Trim(PriceCombo.Text).PadRight(2)
        CompSetup0.fontDescription0 = Trim(DescriptionCombo.Text).PadRight(2)
        CompSetup0.PageLenAdj0 = Trim(pagelenBox.Text).PadRight(3)
        ' Val keeps only the leading number, so "3abc" is stored as "3" and an empty box as "0".
        CompSetup0.lcfmod0 = Val(lcfBox.Text).ToString()
        ' The setup file name includes the computer value, so each machine keeps its own settings.
        Call saveone("StkSetup" & computer & ".fil", 0, 1, 7, compsetupln) ' save it

    End Sub

    ''' <summary>
    ''' Maps the list index to a barcode symbology, so the item order in the combo must match these
    ''' cases and the saved index.
    ''' </summary>
    Private Sub ComboBox_Symbology_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim mySymbology As EaseSoftBarcode.Symbology

        Select Case ComboBox_Symbology.SelectedIndex
            Case 0
                mySymbology = EaseSoftBarcode.Symbology.Code128
            Case 1
                mySymbology = EaseSoftBarcode.Symbology.Codabar
            Case 2
                mySymbology = EaseSoftBarcode.Symbology.Code39
            Case 3
                mySymbology = EaseSoftBarcode.Symbology.Code93
            Case 4
                mySymbology = EaseSoftBarcode.Symbology.Ean8
            Case 5
                mySymbology = EaseSoftBarcode.Symbology.Ean13
            Case 6
                mySymbology = EaseSoftBarcode.Symbology.EanSupp5
            Case 7
                mySymbology = EaseSoftBarcode.Symbology.Code11
            Case 8
                mySymbology = EaseSoftBarcode.Symbology.MSI
            Case 9
                mySymbology = EaseSoftBarcode.Symbology.QRCode
            Case 10
                mySymbology = EaseSoftBarcode.Symbology.DataMatrix
            Case 11
                mySymbology = EaseSoftBarcode.Symbology.CIPCode39Check
            Case 12
                mySymbology = EaseSoftBarcode.Symbology.GS1128
            ' Any other index, including -1 when nothing is selected, falls back to Code128.
            Case Else
                mySymbology = EaseSoftBarcode.Symbology.Code128
        End Select

        ' Applies the symbology to the preview control, then refreshes the other preview settings.
        bcodeBox.SymbologyID = mySymbology
        Call setsetings()
    End Sub

    ''' <summary>
    ''' Shared handler that refreshes the preview whenever one of the listed controls changes or
    ''' loses focus.
    ''' </summary>
    Private Sub BarWidthBox_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles pagelenBox.Leave, extaxCk.CheckedChanged, NoteUpDown.ValueChanged, noteFontcombo.SelectedIndexChanged, noteFontcombo.Leave, bnoteCk.CheckedChanged, catlogCk.CheckedChanged

        Call setsetings()

    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)

        ' Draws the preview picture scaled into a 232 by 128 area, offset one pixel from the
        ' corner.
        e.Graphics.DrawImage(bcodeBox.Picture, 1, 1, 232, 128)

    End Sub

    ''' <summary>
    ''' Sets the shared print globals, takes the start row from its box and resets the box to 1, so
    ''' only this print starts at the chosen row.
    ''' </summary>
    Private Sub PrintBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        landPort = 0
        doctype = 15
        startrow = Val(StartRowBox.Text)
        StartRowBox.Text = "1"
        Dim setdocketname As String = listForm.PrintDocument1.PrinterSettings.PrinterName
        ' A docket name holding a null character is treated as unset and blanked, so the current
        ' printer is used.
        If InStr(Trim(CompSetup0.docketName0), Chr(0)) > 0 Then CompSetup0.docketName0 = " "
        ' The saved docket printer is used only when its trimmed name is longer than two
        ' characters, otherwise the current printer name is kept.
        If Len(Trim(CompSetup0.docketName0)) > 2 Then listForm.PrintDocument1.PrinterSettings.PrinterName = Trim(CompSetup0.docketName0) Else listForm.PrintDocument1.PrinterSettings.PrinterName = Trim(setdocketname)
        Call listForm.printtype()

        amountBox.Focus()
        amountBox.BackColor = Color.White
        seqcountbox.BackColor = Color.White
        ' Restores the printer name captured before printing, so the docket printer choice applies
        ' only to this print job.
        listForm.PrintDocument1.PrinterSettings.PrinterName = Trim(setdocketname)
        Me.Show()
        Activate()
        BringToFront()

    End Sub

    ''' <summary>
    ''' Hides the form rather than closing it, so a pending list stays queued; with nothing queued
    ''' the array shrinks to one slot.
    ''' </summary>
    Private Sub texitbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        amountBox.Focus()
        If stickercount = 0 Then ReDim barcode0(0)
        Me.Hide()

    End Sub

    Private Sub newexitbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        texitbut_Click(sender, e)
    End Sub

    Private Sub helpBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        loadhelp("stbarcod.htm")
    End Sub

    Private Sub Tminbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub tmaxbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Sets a fixed 934 by 600 size instead of maximizing the window.
        Me.Height = 600
        Me.Width = 934
    End Sub

    ''' <summary>
    ''' Reloads the saved settings, dropping any unsaved edits.
    ''' </summary>
    Private Sub loadlastsaveBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) ' cancel any changes
        loadfile()
    End Sub

    ''' <summary>
    ''' Shows the sender's Tag text in the help label when the pointer or focus reaches one of the
    ''' listed controls.
    ''' </summary>
    Private Sub newexitbut_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pagelenBox.MouseEnter, pagelenBox.Enter, extaxCk.MouseEnter, noteBox.MouseEnter, noteBox.Enter, NoteUpDown.Move, noteFontcombo.MouseEnter, noteFontcombo.Enter, bnoteCk.MouseEnter, lcfBox.MouseEnter, lcfBox.Enter, catlogCk.MouseEnter
        helpbox.Text = sender.tag
    End Sub

    ''' <summary>
    ''' Queues count stickers whose part numbers rise by one from the start number, for example
    ''' start 100 and count 3 give 100, 101 and 102. Each sticker shares the same description and
    ''' price.
    ''' </summary>
    Private Sub addseqBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) ' sequencial lables
        amountBox.Focus()
        ' Val gives 0 for text that is not a number, so a blank or non-numeric count fails the
        ' range check below.
        If stickercount + Val(seqcountbox.Text) > 1000 Then
            MsgBox("Number of stickers is over 1000 Do a print to clear print list", vbCritical)
        ElseIf Val(seqcountbox.Text) < 1 Or Val(seqcountbox.Text) > 1000 Then
            MsgBox("Number of stickers to print is 0 OR > 1000", vbCritical)
        Else
            ' Val keeps decimals, so a start of 12.5 gives 12.5, 13.5 and so on.
            Dim wholenum As Decimal = Val(seqPartNumBox.Text)
            If wholenum < 1 Then
                MsgBox("Sequential Barcode Number not valid.", vbCritical)
            Else
                ' ReDim without Preserve clears the array, so it is resized only when nothing is
                ' queued. Upper bound 1000 plus the 1000 limit keeps indices 1 to 1000 in range,
                ' and slot 0 stays unused.
                If stickercount = 0 Then ReDim barcode0(1000)
                ' The confirmation sound plays unless the sound-off flag is "1".
                If CompSetup0.soundoff0 <> "1" Then
                    Dim mysound2 As New System.Media.SoundPlayer("posdone.wav")
                    mysound2.Play()
                End If
                Dim count As Integer = Val(seqcountbox.Text)
                For I = 1 To count
                    stickercount = stickercount + 1
                    barcode0(stickercount).Bpartnum0 = wholenum.ToString
                    barcode0(stickercount).Bpartname0 = BCaseF(Trim(SeqDescripBox.Text), 0, 1)
                    barcode0(stickercount).BRetail0 = Trim(SeqPriceBox.Text)
                    ' Sequential stickers carry no wholesale price, only a blank.
                    barcode0(stickercount).Bwhole0 = " "
                    wholenum = wholenum + 1
                Next
                pendingLabel.Text = (stickercount).ToString
                seqcountbox.BackColor = Color.Yellow
            End If
        End If
    End Sub

    Private Sub clearBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        amountBox.Focus()
        stickercount = 0 : ReDim barcode0(0)
        pendingLabel.Text = stickercount.ToString
        amountBox.BackColor = Color.White
        seqcountbox.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Queues amountBox copies of every selected list row. The limit check multiplies both, so 3
    ''' selected rows at 5 each add 15 stickers.
    ''' </summary>
    Private Sub AddToPrintBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        amountBox.Focus()
        If stickercount + Val(amountBox.Text) * listForm.Listall.SelectedIndices.Count > 1000 Then
            MsgBox("Number of stickers is over 1000 Do a print to clear print list", vbCritical)
        ElseIf Val(amountBox.Text) < 1 Or Val(amountBox.Text) > 1000 Then
            MsgBox("Number of stickers to print is 0 OR > 1000", vbCritical)
        Else
            If CompSetup0.soundoff0 <> "1" Then
                Dim mysound2 As New System.Media.SoundPlayer("posdone.wav")
                mysound2.Play()
            End If

            If stickercount = 0 Then ReDim barcode0(1000)
            For Each J In listForm.Listall.SelectedIndices
                Dim count As Integer = Val(amountBox.Text)
                For I = 1 To count
                    stickercount = stickercount + 1
                    ' List row J corresponds to parttemp0(J + 1), so the part data is one index
                    ' ahead of the list.
                    barcode0(stickercount).Bpartnum0 = Trim(parttemp0(J + 1).partnum0)
                    If binCk.Checked = True Then
                        ' When the bin option is on, the bin follows the name after " # ".
                        barcode0(stickercount).Bpartname0 = Trim(parttemp0(J + 1).partname0) & " # " & Trim(parttemp0(J + 1).bin0)
                    Else
                        barcode0(stickercount).Bpartname0 = Trim(parttemp0(J + 1).partname0)
                    End If
                    If extaxCk.Checked = True Then
                        ' The ex-tax price is the retail price minus the tax from GetTaxF. Format
                        ' "0.00##" keeps two to four decimals, so 10 gives "10.00" and 9.0909
                        ' gives "9.0909".
                        Dim bcoderet As Decimal = Val(parttemp0(J + 1).Retail0)
                        bcoderet = bcoderet - GetTaxF(Val(parttemp0(J + 1).cost0), Val(parttemp0(J + 1).Retail0), Val(parttemp0(J + 1).tax0), Val(parttemp0(J + 1).TaxBeforMarkup0))
                        barcode0(stickercount).BRetail0 = Format(bcoderet, "0.00##")
                    Else
                        barcode0(stickercount).BRetail0 = parttemp0(J + 1).Retail0

                    End If
                    ' When bnoteCk is checked the typed note is left off and only the catalog
                    ' number, if chosen, is kept. Otherwise the note is used, followed by " / "
                    ' and the catalog number when that option is on.
                    If bnoteCk.Checked = True Then
                        barcode0(stickercount).Bnote0 = "" ' clear note
                        If catlogCk.Checked = True Then barcode0(stickercount).Bnote0 = Trim(parttemp0(J + 1).catalogNum0)
                    Else
                        If catlogCk.Checked = True Then
                            barcode0(stickercount).Bnote0 = BCaseF(Trim(noteBox.Text), 0, 0) & " / " & Trim(parttemp0(J + 1).catalogNum0)
                        Else
                            barcode0(stickercount).Bnote0 = BCaseF(Trim(noteBox.Text), 0, 0)
                        End If
                    End If
                    ' The other price tiers are fixed to two decimals, and a non-numeric value
                    ' becomes "0.00".
                    barcode0(stickercount).Bwhole0 = Format(Val(parttemp0(J + 1).wholeSale0), "0.00")
                    barcode0(stickercount).Bbulk0 = Format(Val(parttemp0(J + 1).Bulk0), "0.00")
                    barcode0(stickercount).Btrade0 = Format(Val(parttemp0(J + 1).Trade0), "0.00")
                Next
            Next
            pendingLabel.Text = stickercount.ToString
            amountBox.BackColor = Color.Yellow
        End If

    End Sub

    ''' <summary>
    ''' Entering the box clears the yellow marker set after an add.
    ''' </summary>
    Private Sub amountBox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        amountBox.BackColor = Color.White
    End Sub

    Private Sub seqcountbox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        seqcountbox.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Enter or Down moves focus forward through the tab order and Up moves it back, with wrapping.
    ''' The key press is suppressed so the control does not also handle it.
    ''' </summary>
    Private Sub amountBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles pagelenBox.KeyDown, extaxCk.KeyDown, noteBox.KeyDown, NoteUpDown.KeyDown, noteFontcombo.KeyDown, bnoteCk.KeyDown, catlogCk.KeyDown
        If e.KeyData = Keys.Enter Or e.KeyData = Keys.Down Then
            Me.SelectNextControl(DirectCast(sender, System.Windows.Forms.Control), True, True, True, True)
            e.SuppressKeyPress = True
        End If
        If e.KeyData = Keys.Up Then
            Me.SelectNextControl(DirectCast(sender, System.Windows.Forms.Control), False, True, True, True)
            e.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' Highlights the up-down while it has focus; the Leave handler below restores its colour.
    ''' </summary>
    Private Sub barcodeUpDown_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles NoteUpDown.Enter
        helpbox.Text = sender.tag
        sender.BackColor = Color.DodgerBlue

    End Sub

    Private Sub barcodeUpDown_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles NoteUpDown.Leave
        sender.BackColor = Color.PaleGoldenrod
    End Sub

    ''' <summary>
    ''' Colours the check box text blue while focused and shows its help text.
    ''' </summary>
    Private Sub bNameCk_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles extaxCk.Enter, bnoteCk.Enter, catlogCk.Enter
        sender.ForeColor = Color.Blue
        helpbox.Text = sender.tag
    End Sub

    Private Sub bNameCk_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles extaxCk.Leave, bnoteCk.Leave, catlogCk.Leave
        sender.ForeColor = RGB(64, 0, 0)
    End Sub

    Private Sub Label9_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        helpbox.Text = sender.tag
    End Sub

    Private Sub SeqDescripBox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Turns on spell checking as the user types, using the spell component on priceform.
        priceform.C1Spell1.CheckTyping(SeqDescripBox)
    End Sub

    ''' <summary>
    ''' Escape hides the form through the exit handler and F1 opens help, each passing 0 as the
    ''' sender.
    ''' </summary>
    Private Sub barcodeForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyData = Keys.Escape Then
            texitbut_Click(0, e) : e.SuppressKeyPress = True
        End If
        If e.KeyData = Keys.F1 Then
            helpBut_Click(0, e) : e.SuppressKeyPress = True
        Else

        End If

    End Sub

    ''' <summary>
    ''' Reloads the setup record from file, lets the user choose the docket printer into
    ''' docketName0, and saves the record again.
    ''' </summary>
    Private Sub barPrinterset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Call loadone("StkSetup" & computer & ".fil", 0, 1, 7, compsetupln)
        GetDocketPrinter(CompSetup0.docketName0)
        Call saveone("StkSetup" & computer & ".fil", 0, 1, 7, compsetupln) ' save it

    End Sub

    Private Sub Button1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.MouseEnter
        ' The help text also shows the docket printer name currently stored.
        helpbox.Text = CStr(sender.tag) + " " + Trim(CompSetup0.docketName0)
    End Sub

    ''' <summary>
    ''' Refreshes the preview on every keystroke in the note.
    ''' </summary>
    Private Sub noteBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles noteBox.TextChanged
        Call setsetings()
    End Sub

    Private Sub noteBox_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles noteBox.Leave
        ' On leaving, the note is recased through BCaseF and a trailing space is appended before
        ' the preview is refreshed.
        noteBox.Text = BCaseF(Trim(noteBox.Text), 0, 0) & " "
        Call setsetings()
    End Sub


    ''' <summary>
    ''' Refreshes the preview when the bin option changes.
    ''' </summary>
    Private Sub binCk_CheckedChanged(sender As Object, e As EventArgs) Handles binCk.CheckedChanged
        Call setsetings()
    End Sub
End Class
End Namespace
