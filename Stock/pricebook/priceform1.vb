' Manages stock files on the price-book form: it creates, renames and annotates them, runs bulk
' changes over a file's part records, and saves display settings. Each action works on the file
' named by FILENAME or by the item selected in fileListBx1. A file has a .Pbr file that
' OptimisepartFile reworks, three .Pbs sales files keyed by taxyear, and a .Pbn note. Reads and
' writes go through loadone and saveone, which move shared records such as fileNote0, salefileRec0
' and CompSetup0 to and from disk, so callers fill or read those records around each call. The
' note label follows the list through Timer1, which runs once and is started when a mouse button
' or key is released.
Imports C1.Win.C1Spell
Imports RareFind.DigitalDocumentCreation

Namespace pricebook
Partial Public Class priceform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates the typed name, refuses duplicates, then writes an empty set of files for the new
    ''' stock file and reselects it in the list. The name is upper-cased before checking, so
    ''' "shop-1" is tested as "SHOP-1".
    ''' </summary>
    Private Sub newOkBut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Rub = UCase(Trim(NewfileBox.Text))
        If Rub = "" Then
            Beep()
            NewfileBox.Focus()
            Exit Sub
        End If
        ' Only A to Z, 0 to 9, "-" and "_" pass. "AB_2" is accepted. "AB 2" fails on the space and
        ' "AB.2" fails on the dot, and focus goes back to the box.
        For I = 1 To Len(Rub)
            If Mid(Rub, I, 1) < "A" Or Mid(Rub, I, 1) > "Z" Then
                If Mid(Rub, I, 1) < "0" Or Mid(Rub, I, 1) > "9" Then
                    If Mid(Rub, I, 1) <> "-" And Mid(Rub, I, 1) <> "_" Then
                        MsgBox("This File Name has Punchuation or Spaces in it, please remove in new file name!", MsgBoxStyle.Critical, "BAD FILE NAME")
                        Beep()
                        NewfileBox.Focus()
                        Exit Sub
                    End If
                End If
            End If
        Next I
        fileListBx1.SelectionMode = SelectionMode.One
        For I = 0 To fileListBx1.Items.Count - 1
            fileListBx1.SetSelected(I, True)
            If UCase(Trim(fileListBx1.Text)) = UCase(Rub & ".Pbr") Then
                fileListBx1.SelectionMode = SelectionMode.MultiExtended
                MsgBox("This File Name has already been used please rename new file!", MsgBoxStyle.Critical, "BAD FILE NAME")
                NewfileBox.Focus()
                Beep()
                Exit Sub
            End If
        Next I
        newfilepanel.Visible = False
        buttonPanel.Enabled = True
        amainpanel.Enabled = True
        ReDim part0(0 To 500)
        clearpart(partrec0)
        ' FILENAME must be set before the saves below, because every file name is built from it.
        FILENAME = BCaseF(Rub, 0, 0)
        partrecnum = 1
        saveone(FILENAME & ".Pbr", 0, partrecnum, 1, 448)
        For I = 0 To 12
            ' Each of the 13 month slots, 0 to 12, gets "0" followed by 11 spaces, a 12-character
            ' zero, before the same record is written to all three sales files.
            salefileRec0.salesmonth0(I).partcost0 = "0" & Space(11)
            salefileRec0.salesmonth0(I).partSoldEx0 = "0" & Space(11)
            salefileRec0.salesmonth0(I).partsold0 = "0" & Space(11)
            salefileRec0.salesmonth0(I).partsoldQut0 = "0" & Space(11)
        Next
        saveone(FILENAME & taxyear & ".Pbs", 0, partrecnum, 8, saleLn)
        ' Str puts a leading space before a positive number, so Trim is needed. With a taxyear of
        ' "25" the three files are FILENAME25.Pbs, FILENAME24.Pbs and FILENAME23.Pbs.
        saveone(FILENAME & Trim(Str(Val(taxyear) - 1)) & ".Pbs", 0, partrecnum, 8, saleLn)
        saveone(FILENAME & Trim(Str(Val(taxyear) - 2)) & ".Pbs", 0, partrecnum, 8, saleLn)
        ' The note starts as a single space and uses the same loadone and saveone arguments (0, 1,
        ' 11, 40) as noteBox2_Leave and Timer1_Tick.
        fileNote0.Note0 = " "
        saveone(FILENAME & ".Pbn", 0, 1, 11, 40)
        ' Both lists are refilled from NetPath, so the new .Pbr file appears in them before it is
        ' searched for.
        FillList(FiletoBox1, NetPath, "*.Pbr")
        FillList(fileListBx1, NetPath, "*.pbr")
        fileListBx1.Refresh()
        ' The list stays hidden while each item is selected in turn. The loop stops on the new
        ' file, which is left selected when the list is shown again.
        fileListBx1.Visible = False
        fileListBx1.SelectionMode = SelectionMode.One
        For I = 0 To fileListBx1.Items.Count - 1
            fileListBx1.SetSelected(I, True)
            If UCase(Trim(fileListBx1.Text)) = UCase(Rub & ".Pbr") Then
                Exit For
            End If
        Next I
        fileListBx1.SelectionMode = SelectionMode.MultiExtended
        fileListBx1.Visible = True
        ' FILENAME is emptied once the files exist. setupBut_Click then runs with the new file
        ' selected in fileListBx1.
        FILENAME = ""
        setupBut_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Enter is suppressed after moving focus to the OK button, so it types nothing into the box.
    ''' The Down arrow also goes to OK, and the Up arrow goes to the exit button.
    ''' </summary>
    Private Sub NewfileBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyData = Keys.Enter Then
            newOkBut.Focus()
            e.SuppressKeyPress = True
        End If
        If e.KeyData = Keys.Down Then
            newOkBut.Focus()
        End If
        If e.KeyData = Keys.Up Then
            newexitbut.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Reuses the new-file panel for renaming. It hides newOkBut, shows renameBut and fills the box
    ''' with the current FILENAME, while the button and setup panels stay disabled.
    ''' </summary>
    Private Sub chFileNameBut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        newfilepanel.Top = 130 : newfilepanel.Left = 210
        newfilepanel.Visible = True
        buttonPanel.Enabled = False
        asetupPanel.Enabled = False
        newfilepanel.BringToFront()
        newlabel.Text = "Rename " & FILENAME & " stock file"
        newOkBut.Visible = False
        renameBut.Visible = True
        NewfileBox.Text = FILENAME
        NewfileBox.Focus()
    End Sub

    ''' <summary>
    ''' Writes the note as soon as the box loses focus and copies it to the label. It saves into
    ''' FILENAME's .Pbn, so FILENAME must name the open file.
    ''' </summary>
    Private Sub noteBox2_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        fileNote0.Note0 = Trim(noteBox2.Text)
        filenoteLabel.Text = fileNote0.Note0
        saveone(FILENAME & ".Pbn", 0, 1, 11, 40)
    End Sub

    ''' <summary>
    ''' Turns itself off first, so each start gives exactly one tick. The list must hold at least
    ''' four characters of text so that ".Pbr" can be stripped: "SHOP.Pbr" loads SHOP.Pbn into
    ''' fileNote0 before the label is set.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Timer1.Enabled = False
        If fileListBx1.Items.Count > 0 And Len(Trim(fileListBx1.Text)) >= 4 Then
            Dim fileRub As String = Trim(fileListBx1.Text)
            fileRub = BCaseF(Mid(fileRub, 1, Len(fileRub) - 4), 0, 0)
            loadone(fileRub & ".Pbn", 0, 1, 11, 40)
            filenoteLabel.Text = BCaseF(Trim(fileNote0.Note0), 0, 0)
        End If
    End Sub

    Private Sub FileListBox_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles fileListBx1.MouseUp
        Timer1.Enabled = True
    End Sub

    Private Sub FileListBox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles fileListBx1.KeyUp
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Stops any pending tick while a key is down. Enter opens the selected file through
    ''' Selectbut_Click unless the copy panel is showing, and the key is suppressed so the list does
    ''' not act on it too.
    ''' </summary>
    Private Sub FileListBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles fileListBx1.KeyDown
        Timer1.Enabled = False
        If e.KeyData = Keys.Enter And acopypanel.Visible = False Then
            Selectbut_Click(sender, e)
            e.SuppressKeyPress = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Each checked option is tested in order and calls OptimisepartFile with its own mode number,
    ''' 0 to 9, plus the shared arguments. An Exit Sub in any block stops every later option. Grpnm
    ''' is " " when the group filter is off, otherwise the upper-cased group name.
    ''' </summary>
    Private Sub optimiseBut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If OPT0.Checked Then MsgBox(" No option has been selected. ", MsgBoxStyle.Information, " OPTIMISE ")
        Dim Taxfr As Decimal
        Dim taxto As Decimal
        Dim ADJ As Integer
        Dim ADJ2 As Integer
        Dim Grpnm As String
        If optGrpCk.Checked = False Then Grpnm = " " Else Grpnm = UCase(Trim(optGrpCombo.Text))
        Dim Nn As String = ""
        If optCHgroup.Checked Then
            If Trim(GroupTOCombo.Text) = "" Then
                MsgBox("The NEW Group Name to change too must have a name.", MsgBoxStyle.Critical, " DATA NOT ENTERED ")
                Exit Sub
            End If
            If MsgBox("You are about to change some Group Names in the " & FILENAME & " file! ", MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, " CHANGE GROUP NAME ") = MsgBoxResult.Cancel Then Exit Sub
            Nn = Trim(GroupTOCombo.Text)
            ' A group change passes -1 and 0 in the tax slots, and the new group name in Nn.
            Taxfr = -1
            taxto = 0
            OptimisepartFile(FILENAME & ".Pbr", partarayENDI, 0, 448, Taxfr, taxto, ADJ, ADJ2, Grpnm, Nn)
        End If
        If opt1.Checked Then
            ' FROM accepts any positive value, "0" or "#". A "#" becomes -1 below. TO accepts a
            ' positive value or "0".
            If Val(taxfromBox.Text) > 0 Or Trim(taxfromBox.Text) = "0" Or Trim(taxfromBox.Text) = "#" Then
            Else
                MsgBox("The FROM Tax box is not set right.", MsgBoxStyle.Critical, " DATA NOT ENTERED ")
                Exit Sub
            End If
            If Val(TaxToBox.Text) > 0 Or Trim(TaxToBox.Text) = "0" Then
            Else
                MsgBox("The TO Tax box is not set right.", MsgBoxStyle.Critical, " DATA NOT ENTERED ")
                Exit Sub
            End If
            ' MsgBox returns 6 for Yes. ADJ2 is only asked for after a Yes, and then holds 6 for
            ' two decimal places or 7 for four.
            ADJ = MsgBox("Do you wish to adjust the selling Prices to the new tax rate", MsgBoxStyle.Question + MsgBoxStyle.YesNo, " ADJUST PRICES ")
            If ADJ = 6 Then
                ADJ2 = MsgBox("Press Yes to adjust selling prices to two decimal places OR No for four decimal places", MsgBoxStyle.Question + MsgBoxStyle.YesNo, " ADJUST PRICES ")
            End If
            If MsgBox("You are about to change the Tax rates in the " & FILENAME & " file! ", MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, " CHANGE TAX RATE ") = MsgBoxResult.Cancel Then Exit Sub
            ' CInt rounds to the nearest whole number, with halves going to the even number. A
            ' rate of 12.6 becomes 13 and 12.5 becomes 12.
            If Trim(taxfromBox.Text) = "#" Then Taxfr = -1 Else Taxfr = CInt(Val(taxfromBox.Text))
            taxto = CInt(Val(TaxToBox.Text))
            OptimisepartFile(FILENAME & ".Pbr", partarayENDI, 1, 448, Taxfr, taxto, ADJ, ADJ2, Grpnm, Nn)
        End If
        If opt2.Checked Then
            ' Equal values are refused first. Because of this, "#" in both boxes fails here, since
            ' Val("#") is 0.
            If Val(catfromBox.Text) = Val(catToBox.Text) Then
                MsgBox("The category boxes are not set right.", MsgBoxStyle.Critical, " DATA NOT ENTERED ")
                Exit Sub
            End If
            ' And binds tighter than Or, so FROM must be 101 to 150, or "#". For example, "120"
            ' passes and "100" fails. TO has no "#" form, so it must be 101 to 150.
            If Val(catfromBox.Text) > 100 And Val(catfromBox.Text) < 151 Or Trim(catfromBox.Text) = "#" Then
            Else
                MsgBox("The FROM category box is not set right.", MsgBoxStyle.Critical, " DATA NOT ENTERED ")
                Exit Sub
            End If
            If Val(catToBox.Text) < 101 Or Val(catToBox.Text) > 150 Then
                MsgBox("The TO category box is not set right.", MsgBoxStyle.Critical, " DATA NOT ENTERED ")
                Exit Sub
            End If
            If MsgBox("You are about to change some categories in the " & FILENAME & " file! ", MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, " CHANGE CATEGORIES ") = MsgBoxResult.Cancel Then Exit Sub
            If Trim(catfromBox.Text) = "#" Then Taxfr = -1 Else Taxfr = CInt(Val(catfromBox.Text))
            taxto = CInt(Val(catToBox.Text))
            OptimisepartFile(FILENAME & ".Pbr", partarayENDI, 2, 448, Taxfr, taxto, ADJ, ADJ2, Grpnm, Nn)
        End If
        If opt3.Checked Then
            If Val(supFrombox.Text) = Val(supToBox.Text) Or Trim(supFrombox.Text) = "" Or Trim(supToBox.Text) = "" Then
                MsgBox("The Supplier boxes are not set right.", MsgBoxStyle.Critical, " DATA NOT ENTERED ")
                Exit Sub
            End If
            ' A FROM supplier outside 1 to custendi only raises a warning, and OK carries on. A TO
            ' supplier outside that range is refused.
            If Val(supFrombox.Text) > 0 And Val(supFrombox.Text) < custendi + 1 Or Trim(supFrombox.Text) = "#" Then
            Else
                If MsgBox("The FROM Supplier box may not be set right. Check", MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel + MsgBoxStyle.MsgBoxSetForeground, " Supplier Not Found ") = MsgBoxResult.Cancel Then Exit Sub
            End If
            If Val(supToBox.Text) < 1 Or Val(supToBox.Text) > custendi Then
                MsgBox("The TO supplier box is not set right.", MsgBoxStyle.Critical, " DATA NOT ENTERED ")
                Exit Sub
            End If
            If MsgBox("You are about to change some suppliers in the " & FILENAME & " file! ", MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, " CHANGE SUPPLIERS ") = MsgBoxResult.Cancel Then Exit Sub
            If Trim(supFrombox.Text) = "#" Then Taxfr = -1 Else Taxfr = CInt(Val(supFrombox.Text))
            taxto = CInt(Val(supToBox.Text))
            OptimisepartFile(FILENAME & ".Pbr", partarayENDI, 3, 448, Taxfr, taxto, ADJ, ADJ2, Grpnm, Nn)
        End If
        If Opt4.Checked Then
            If MsgBox("You are about to delete all temporary Parts with 0 stock in the " & FILENAME & " file! " & vbCr & _
                      " NOTE: Sales amounts will also be deleted for these parts! " & vbCr & " Print out sale if needed or only delete at end of year.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, " DELETE  temporary Parts with 0 stock ") = MsgBoxResult.Cancel Then Exit Sub
            OptimisepartFile(FILENAME & ".Pbr", partarayENDI, 4, 448, Taxfr, taxto, ADJ, ADJ2, Grpnm, Nn)
        End If
        If Opt5.Checked Then
            If MsgBox("You are about to delete all temporary Parts in the " & FILENAME & " file! " & vbCr & _
                      " NOTE: Sales amounts will also be deleted for these parts! " & vbCr & " Print out sale if needed or only delete at end of year.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, " DELETE temporary Parts ") = MsgBoxResult.Cancel Then Exit Sub
            OptimisepartFile(FILENAME & ".Pbr", partarayENDI, 5, 448, Taxfr, taxto, ADJ, ADJ2, Grpnm, Nn)
        End If
        If Opt6.Checked Then
            If MsgBox("You are about to delete all Parts with 0 stock in the " & FILENAME & " file! " & vbCr & _
                      " NOTE: Sales amounts will also be deleted for these parts! " & vbCr & " Print out sale if needed or only delete at end of year.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, " DELETE Parts with 0 stock") = MsgBoxResult.Cancel Then Exit Sub
            OptimisepartFile(FILENAME & ".Pbr", partarayENDI, 6, 448, Taxfr, taxto, ADJ, ADJ2, Grpnm, Nn)
        End If
        If Opt7.Checked Then
            If Val(rollbackBox.Text) < 1 Then
                MsgBox("The Roll back box is not set right.", MsgBoxStyle.Critical, " DATA NOT ENTERED ")
                Exit Sub
            End If
            If MsgBox("You are about to roll back sale Prices in the " & FILENAME & " file! " & vbCr & _
                      " NOTE: Sales number = " & rollbackBox.Text, MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, " ROLL BACK SALE PRICES ") = MsgBoxResult.Cancel Then Exit Sub
            Taxfr = CInt(Val(rollbackBox.Text))
            OptimisepartFile(FILENAME & ".Pbr", partarayENDI, 7, 448, Taxfr, taxto, ADJ, ADJ2, Grpnm, Nn)
        End If
        If Opt8.Checked Then
            ' Exactly one of the two tax boxes must be ticked, because equal states mean both or
            ' neither. ADJ then carries the choice: 1 for sale tax, 0 for GST.
            If saletaxck.Checked = gstck.Checked Then
                MsgBox("The tax rate check boxes are not set right.", MsgBoxStyle.Critical, " CHECK BOX NOT SELECTED ")
                Exit Sub
            End If
            If MsgBox("You are about to change all tax settings in the " & FILENAME & " file! " & vbCr & _
                      " NOTE: Selling prices will not be changed but markups will be adjusted. ", MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, " Change tax type ") = MsgBoxResult.Cancel Then Exit Sub
            If saletaxck.Checked = True Then ADJ = 1
            If gstck.Checked = True Then ADJ = 0
            OptimisepartFile(FILENAME & ".Pbr", partarayENDI, 8, 448, Taxfr, taxto, ADJ, ADJ2, Grpnm, Nn)
        End If
        If opt9.Checked Then
            ' ADJ takes the Yes/No answer (6 or 7) about keeping old stock values, and it is
            ' passed to mode 9.
            ADJ = MsgBox("Press YES to Keep a record of old stock values ", MsgBoxStyle.Question + MsgBoxStyle.YesNo, " STOCK RESET ")
            If MsgBox("You are about to make changers to the " & FILENAME & " file! " & vbCr & _
                      " NOTE:  If old stock amounts are needed Print them first OR only reset at the end of the year.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, " DELETE Stock Values ") = MsgBoxResult.Cancel Then Exit Sub
            ' CNT is set to 1 before the modal utilform dialog. The reset goes ahead only if CNT
            ' is still nonzero after the dialog closes, and the form is brought back to the front
            ' first.
            CNT = 1
            utilform.resetPanel.Visible = True
            utilform.ShowDialog()
            Activate()
            BringToFront()
            If CNT = 0 Then Exit Sub
            OptimisepartFile(FILENAME & ".Pbr", partarayENDI, 9, 448, Taxfr, taxto, ADJ, ADJ2, Grpnm, Nn)
        End If
        If opt10.Checked Then
            If optGrpCk.Checked Then
                MsgBox("NOTE: The reset sales option will not work with group names option! " & vbCr & " Please UnTick [Do only if the Group Name = ]", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            If MsgBox("You are about to reset all Parts to 0 sales in the " & FILENAME & " file! " & vbCr & _
                      " NOTE: All sales amounts will be reset to 0 for all parts in all years! " & vbCr & " Print out sales if amounts are needed OR only reset at the end of the year.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, " DELETE Sales Values ") = MsgBoxResult.Cancel Then Exit Sub
            ' Sales are reset in all three tax-year files, named the same way as when the file was
            ' created. The group filter is refused because this path does not pass Grpnm.
            resetsalesFile(FILENAME & ".Pbr", FILENAME & taxyear & ".Pbs", 0, 0, saleLn)
            resetsalesFile(FILENAME & ".Pbr", FILENAME & Trim(Str(Val(taxyear) - 1)) & ".Pbs", 0, 0, saleLn)
            resetsalesFile(FILENAME & ".Pbr", FILENAME & Trim(Str(Val(taxyear) - 2)) & ".Pbs", 0, 0, saleLn)
        End If
    End Sub

    ''' <summary>
    ''' AllSetup.fil is loaded first, so fields this form does not edit keep their stored values
    ''' when the record is saved back. Each tick box is stored as "1" or "0".
    ''' </summary>
    Private Sub savesetupBut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        loadone("AllSetup.fil", 0, 1, 6, SUln)
        If BarcodeCk.Checked = True Then
            CompSetup0.barcodechk0 = "1"
        Else
            CompSetup0.barcodechk0 = "0"
        End If
        If soundCk.Checked = True Then
            CompSetup0.soundoff0 = "1"
        Else
            CompSetup0.soundoff0 = "0"
        End If
        If quantityCk.Checked = True Then
            CompSetup0.NoAskQuantity0 = "1"
        Else
            CompSetup0.NoAskQuantity0 = "0"
        End If
        CompSetup0.TOPaline0 = Trim(alinetopbox.Text)
        CompSetup0.LEFTaline0 = Trim(alineleftbox.Text)
        If chDatePriceCk.Checked = True Then
            AllSetup0.chDatePrice0 = "1"
        Else
            AllSetup0.chDatePrice0 = "0"
        End If
        If chDateQTYCk.Checked = True Then
            AllSetup0.chDateQTY0 = "1"
        Else
            AllSetup0.chDateQTY0 = "0"
        End If
        If nonStockCk.Checked = True Then
            AllSetup0.nonStockList0 = "1"
        Else
            AllSetup0.nonStockList0 = "0"
        End If
        If notheldCk.Checked = True Then
            AllSetup0.notheldList0 = "1"
        Else
            AllSetup0.notheldList0 = "0"
        End If
        If hotkeyCk.Checked = True Then
            CompSetup0.showHkey0 = "1"
        Else
            CompSetup0.showHkey0 = "0"
        End If
        ' CompSetup0 fields go to a separate file per computer. AllSetup0 fields go to the shared
        ' AllSetup.fil.
        saveone("StkSetup" & computer & ".fil", 0, 1, 7, compsetupln)
        saveone("AllSetup.fil", 0, 1, 6, SUln)
    End Sub

    ''' <summary>
    ''' Sets MarkPanel up for updating buy prices across the file: it shows the buy-price buttons,
    ''' group filter and upBuyBut, and hides the per-part controls. The button and setup panels stay
    ''' disabled while the panel is open.
    ''' </summary>
    Private Sub updatefileBut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Label56.Text = "Update File Buy Prices"
        fileBuyButPanel.Visible = True
        markbutPanel.Visible = False
        buttonPanel.Enabled = False
        MarkPanel.Top = 150 : MarkPanel.Left = 60
        MarkPanel.Visible = True
        MarkPanel.BringToFront()
        groupCk.Enabled = True
        upBuyBut.Visible = True
        howtoLabel.Visible = False
        updatepartbut.Visible = False
        asetupPanel.Enabled = False
        upBuyBox.Focus()
    End Sub

End Class
End Namespace
