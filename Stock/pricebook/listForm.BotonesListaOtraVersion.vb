' Handles the list form's buttons and drives its printing. Delete clears a part record and its
' sales rows for the tax year and the two years before it. Before doing so it saves one undo copy
' in delnum, UNDELETE0 and salefileDEL0, which undelete writes back only while the slot is still
' empty. PrintDocument1_PrintPage picks a page routine by doctype and keeps asking for pages while
' that routine leaves pageNum nonzero. Buildlist follows that contract: it keeps its row position
' in J between calls and sets pageNum to 0 when the list is finished.
Namespace pricebook
Partial Public Class listForm
    Inherits System.Windows.Forms.Form

    Private Sub deletebut_Click(sender As Object, e As System.EventArgs)
        ' When a stock change pin is set, the pin dialog must be passed first; the handler stops
        ' if password is 0 after the dialog closes.
        If Val(pinSetup0.pinChangeSk0) <> 0 Then
            PasswordForm.Label2.Text = "Stock Change Pin"
            password = 16
            PasswordForm.ShowDialog()
            ' Brings this form back to the front after the modal dialog closes.
            Activate()
            BringToFront()
            If password = 0 Then Exit Sub
        End If
        Listall.Focus()
        If Listall.Items.Count = 0 Then
            MsgBox("No Items In List ")
            Exit Sub
        End If
        If Listall.SelectedIndices.Count = 0 Then
            MsgBox("A Record Was Not Selected")
            Exit Sub
        End If
        listindex = Listall.FocusedItem.Index
        ' Goes on only when the focused row is also the one selected and exactly one row is
        ' selected, so listindex is the row the user meant.
        If Listall.Items(listindex).Selected = False Or Listall.SelectedIndices.Count > 1 Then
            MsgBox("Record is not selected with Focus or More than one was selected.  Please Re-Select!", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' parttemp0 is indexed from 1 while list rows start at 0, so row 0 maps to parttemp0(1).
        listnum = listindex + 1
        partrecnum = Val(parttemp0(listnum).recordNum0)
        ' Loads the chosen part record so partrec0 holds the number and name shown in the prompt
        ' and kept for undo.
        loadone(FILENAME & ".Pbr", partarayENDI, partrecnum, 1, 448)
        H = 0
        ' MsgBox returns 2 for Cancel. When delpartwarn is 6 no prompt is shown, H stays 0 and the
        ' delete goes ahead.
        If delpartwarn <> 6 Then
            H = (MsgBox _
            ("Do you wish to delete " & Trim(partrec0.partnum0) & Chr(13) & partrec0.partname0 _
           & Chr(13) & "PLEASE NOTE all sales amounts for this part will also be deleted!", _
           MsgBoxStyle.Question Or MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, " DELETE TRANSACTION "))
        End If
        If H = 2 Then Exit Sub
        ' Attached documents are handled in the document manager and are not part of the undo
        ' copy.
        If Val(partrec0.Documents0) = 1 Then
            If MsgBox("This Part Has Document attached!            " & Chr(13) _
            & " Do you wish to delete them ?" & Chr(13) _
            & "NOTE : You can not Undelete Documents ", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = vbYes Then
                docmanform.listNameLabel.Text = "For " & partrec0.partnum0
                docmanform.ShowDialog()
                Activate()
                BringToFront()
            End If
        End If
        ' Only one delete can be undone: a later delete overwrites UNDELETE0, delnum and
        ' salefileDEL0.
        UNDELETE0 = partrec0
        delnum = partrecnum
        ' Keeps the sales months for the current year and the two years before it. Trim strips the
        ' leading space Str puts before a positive number, so the year part of each file name has
        ' no space. Clone gives each saved copy its own array rather than the one salefileRec0
        ' reuses.
        loadone(FILENAME & taxyear & ".Pbs", 0, partrecnum, 8, saleLn)
        salefileDEL0(0).salesmonth0 = salefileRec0.salesmonth0.Clone()
        loadone(FILENAME & Trim(Str(Val(taxyear) - 1)) & ".Pbs", 0, partrecnum, 8, saleLn)
        salefileDEL0(1).salesmonth0 = salefileRec0.salesmonth0.Clone()
        loadone(FILENAME & Trim(Str(Val(taxyear) - 2)) & ".Pbs", 0, partrecnum, 8, saleLn)
        salefileDEL0(2).salesmonth0 = salefileRec0.salesmonth0.Clone()
        ' The record is blanked in place, in memory and on disk, so other parts keep their record
        ' numbers.
        clearpart(partrec0)
        part0(partrecnum) = partrec0
        saveone(FILENAME & ".Pbr", partarayENDI, partrecnum, 1, 448)
        ' Sets the four amounts in months 0 through 12 to a "0" padded to 12 characters, then
        ' writes the same record to all three yearly sales files.
        For I = 0 To 12
            salefileRec0.salesmonth0(I).partcost0 = "0" & Space(11)
            salefileRec0.salesmonth0(I).partSoldEx0 = "0" & Space(11)
            salefileRec0.salesmonth0(I).partsold0 = "0" & Space(11)
            salefileRec0.salesmonth0(I).partsoldQut0 = "0" & Space(11)
        Next
        saveone(FILENAME & taxyear & ".Pbs", 0, partrecnum, 8, saleLn)
        saveone(FILENAME & Trim(Str(Val(taxyear) - 1)) & ".Pbs", 0, partrecnum, 8, saleLn)
        saveone(FILENAME & Trim(Str(Val(taxyear) - 2)) & ".Pbs", 0, partrecnum, 8, saleLn)
        ' Marks the slot in the in-memory array only, after the disk record has been saved.
        part0(partrecnum).partnum0 = "["
        ' If the deleted row was the last one in the list, partrecnum moves to the record of the
        ' row above.
        If listindex + 1 = Listall.Items.Count Then _
           partrecnum = Val(parttemp0(listnum - 1).recordNum0)
        ' Calls the visibility handler directly to reload the list.
        listForm_VisibleChanged(0, e)
    End Sub

    Private Sub undeletebut_Click(sender As Object, e As System.EventArgs)
        Listall.Focus()
        ' delnum is 0 when there is nothing to undo.
        If delnum = 0 Then
            Beep()
            Exit Sub
        End If
        partrecnum = delnum
        loadone(FILENAME & ".Pbr", partarayENDI, partrecnum, 1, 448)
        ' A part saved into the cleared slot since the delete blocks the undo, and delnum is reset
        ' so the copy is dropped.
        If Trim(partrec0.partnum0) <> "" Then
            MsgBox("CAN NOT UNDELETE AS RECORD PLACE HAS BEEN RE-FILLED", MsgBoxStyle.Critical)
            delnum = 0
            Exit Sub
        End If
        part0(partrecnum) = UNDELETE0
        ' partrec0 is set before saveone, just as delete puts the record in partrec0 before saving
        ' it.
        partrec0 = UNDELETE0
        saveone(FILENAME & ".Pbr", partarayENDI, partrecnum, 1, 448)
        ' Restores the record number on the array copy only, after the disk write.
        part0(partrecnum).recordNum0 = Format(partrecnum, "####0")
        ' Writes the sales copies back in the order they were taken: index 0 to the current year,
        ' 1 to the year before, 2 to the year before that. delnum is not cleared, so a second undo
        ' hits the re-filled check above.
        salefileRec0.salesmonth0 = salefileDEL0(0).salesmonth0
        saveone(FILENAME & taxyear & ".Pbs", 0, partrecnum, 8, saleLn)
        salefileRec0.salesmonth0 = salefileDEL0(1).salesmonth0
        saveone(FILENAME & Trim(Str(Val(taxyear) - 1)) & ".Pbs", 0, partrecnum, 8, saleLn)
        salefileRec0.salesmonth0 = salefileDEL0(2).salesmonth0
        saveone(FILENAME & Trim(Str(Val(taxyear) - 2)) & ".Pbs", 0, partrecnum, 8, saleLn)
        listForm_VisibleChanged(0, e)
    End Sub


    Private Sub findBut_Click(sender As Object, e As System.EventArgs)
        ' Shows the names for the current supplier and category find filters, looked up by
        ' findSuppNum and findcatnum.
        suppLabel.Text = custaray0(findSuppNum).name0
        catLabel.Text = cat0(findcatnum).catnam0
        findPanel.Visible = True
        ' The list and top panels stay disabled while the find panel is open, until something
        ' enables them again.
        listPanel.Enabled = False
        toppanel.Enabled = False
        findBox.Focus()
    End Sub

    Private Sub printBut_Click(sender As Object, e As System.EventArgs)
        PrintPanel.Visible = True
        listPanel.Enabled = False
        toppanel.Enabled = False
        printlistbut.Focus()
    End Sub

    Private Sub barcodebut_Click(sender As Object, e As System.EventArgs)
        'CALL BARCODE FORM
        Listall.Focus()
        If Listall.Items.Count = 0 Then
            MsgBox("No Items In List ")
            Exit Sub
        End If
        If Listall.SelectedIndices.Count = 0 Then
            MsgBox("A Record Was Not Selected")
            Exit Sub
        End If
        ' Sets partrecnum from the focused row before opening barcodeForm. Unlike delete, there is
        ' no single-selection check.
        listindex = Listall.FocusedItem.Index
        listnum = listindex + 1
        partrecnum = Val(parttemp0(listnum).recordNum0)
        barcodeForm.ShowDialog()
        Activate()
        BringToFront()
    End Sub


    Private Sub Tminbut_Click(sender As Object, e As System.EventArgs)
        WindowState = FormWindowState.Minimized
    End Sub

    ''' <summary>
    ''' Shows the hovered button's Tag text in helpbox for the three buttons it handles.
    ''' </summary>
    Private Sub exitbut_MouseEnter(sender As Object, e As System.EventArgs) Handles ChCatBut.MouseEnter, ChGroupBut.MouseEnter, ChSuppBut.MouseEnter
        helpbox.Text = sender.tag
    End Sub

    ''' <summary>
    ''' doctype values 20 and 22 call the same graph routine, and so do 21 and 23. Values with no
    ''' branch print nothing, and HasMorePages then depends only on the pageNum left from earlier.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        If doctype = 2 Then printlist(e)
        If doctype = 3 Then printStkValList(e)
        If doctype = 4 Then printNoteList(e)
        If doctype = 5 Then printmarkuplist(e)
        If doctype = 6 Then printorderList(e)
        If doctype = 7 Then printTotValuelist(e)
        If doctype = 8 Then printTotValueAll(e)
        If doctype = 9 Then printFileYearSales(e)
        If doctype = 10 Then PrintSalesParts(e)
        If doctype = 11 Then PrintSalesCatGpParts(e)
        If doctype = 12 Then PrintSalesSpread(e)
        If doctype = 13 Then printretaillist(e)
        If doctype = 14 Then PrintStkDiffList(e)
        If doctype = 15 Then barcodeprint(e)
        If doctype = 16 Then deadSalesParts(e)
        If doctype = 20 Then viewform.YYgraphTot(e)
        If doctype = 21 Then viewform.YYgraphCatTot(e)
        If doctype = 22 Then viewform.YYgraphTot(e)
        If doctype = 23 Then viewform.YYgraphCatTot(e)
        If doctype = 24 Then viewform.partgraph(e)
        If doctype = 25 Then partprint(e)
        If doctype = 26 Then Buildlist(e)
        If doctype = 27 Then PrintSalessuppliers(e)
        If doctype = 28 Then PrintSalesSuppParts(e)
        If pageNum = 0 Then e.HasMorePages = False Else e.HasMorePages = True
        Focus()
    End Sub

    ''' <summary>
    ''' Draws the page header box starting at x offset w. The title is centered on w+365 by taking
    ''' half its width off; for a 200-unit title it starts at w+265. HEAD0(1) text goes at the lower
    ''' left, the long date at w+735, and the page number at the top left.
    ''' </summary>
    Sub PrintTopBox(e As Object, captions As String, ByVal w As Integer)
        PDrawWidth = 0.5
        PForeColor = Color.Black
        PFillColor = Color.DarkGray
        PrintRectangle(e, w + 15, 10, 745, 48, 0, 5)
        PFontName = "times new roman"
        PFontUnderline = False
        PForeColor = Color.Black
        PFontItalic = False
        PFontSize = 14
        PFontBold = True
        Dim A As Integer = TextWidth(e, captions)
        PrintText(e, captions, w + 365 - (A / 2), 20)
        PFontSize = 8
        PFontBold = False
        Dim RUB As String = Trim(HEAD0(1).textdata0)
        PrintText(e, RUB, w + 35, 42)
        RUB = Format(Now, "Long Date")
        PrintText(e, RUB, w + 735, 42, False)
        RUB = "PAGE" & Str(pageNum)
        PrintText(e, RUB, w + 35, 11)
    End Sub

    ''' <summary>
    ''' Prints one page of the build list each time it is called. J holds the next PartBuild0 row
    ''' between pages, and J = 0 starts a new run from row 1 with CNT at 0. At the end J is left
    ''' past buildendi, so a new print needs J set back to 0 first.
    ''' </summary>
    Sub Buildlist(e As Object)
        Dim VL As Integer, b As Integer
        If J = 0 Then
            J = 1
            CNT = 0
        End If
        On Error GoTo Err_derr:
        ' Raises BUILDamt to at least 1, so the totals and the header count are never for zero
        ' items.
        If BUILDamt < 1 Then BUILDamt = 1
        Rub = "Build list for" & Str(BUILDamt) & " Items * Part Number = " & Trim(BldPartRec0.partnum0)
        PrintTopBox(e, Rub, 0)
        PFontSize = 9
        PFontBold = True
        PFontBold = True
        VL = 72
        b = 10
        RUB = "Part Build List for" & Str(BUILDamt) & " * Part Number = " & Trim(BldPartRec0.partnum0) & " - Catalogue No = " & Trim(BldPartRec0.catalogNum0) & " - " & Trim(BldPartRec0.partname0)
        PrintText(e, RUB, 12, VL, True)
        PFontSize = 10
        PFontItalic = True
        VL = 92
        b = 10
        RUB = "Part/Barcode"
        PrintText(e, RUB, 20, VL, True)
        RUB = "Catalogue"
        PrintText(e, RUB, 170, VL, True)
        RUB = "Description"
        PrintText(e, RUB, 360, VL, True)
        If buildform.xQtyCk.Checked Then
            RUB = "Cost*Qut "
            PrintText(e, RUB, 545, VL, True)
        Else
            RUB = "Cost*1"
            PrintText(e, RUB, 555, VL, True)
        End If
        RUB = "Bin"
        PrintText(e, RUB, 510, VL, True)
        RUB = "Per 1"
        PrintText(e, RUB, 607, VL, True)
        RUB = "Total"
        PrintText(e, RUB, 647, VL, True)
        RUB = "Stock"
        PrintText(e, RUB, 687, VL, True)
        RUB = "Order"
        PrintText(e, RUB, 727, VL, True)
        ' Rows start at 110, the same y where the column lines are drawn from.
        VL = VL + 18
        PDrawWidth = 1.5
        PrintLine(e, 10, VL, 765, VL)
        PDrawWidth = 1
        PFontName = "Arial"
        PFontSize = 8
        PFontBold = False
        PFontItalic = False
        ' With the quantity box checked, the cost column is cost times BUILDamt; otherwise it is
        ' cost for one item.
        If buildform.xQtyCk.Checked Then temp = BUILDamt Else temp = 1
        ' Walks PartBuild0 from J to buildendi and skips rows with a blank part number.
        ' Partfilenum0 gives the part0 index that supplies bin, cost and stock.
        Do While Not J > buildendi
            If Trim(PartBuild0(J).partnum0) <> "" Then
                CNT = CNT + 1
                VL = VL + 5
                RUB = Trim(PartBuild0(J).partnum0)
                PrintText(e, RUB, 12, VL, True)
                RUB = Trim(PartBuild0(J).catalogNum0)
                PrintText(e, RUB, 139, VL, True)
                I = Val(PartBuild0(J).Partfilenum0)
                RUB = LCase(Trim(part0(I).bin0))
                PrintText(e, RUB, 545, VL, False)
                RUB = Trim(PartBuild0(J).PartQty0)
                PrintText(e, RUB, 642, VL, False)
                RUB = cy & Format(Val(part0(I).cost0) * temp, "0.##")
                PrintText(e, RUB, 604, VL, False)
                ' Total is quantity per item times BUILDamt, and Order is total minus stock. For
                ' example, quantity 2, BUILDamt 5 and stock 4 give total 10 and order 6; order
                ' goes negative when stock covers more than the total.
                tot = CDec(Val(PartBuild0(J).PartQty0)) * BUILDamt
                RUB = Format(tot, "0.##")
                PrintText(e, RUB, 684, VL, False)
                RUB = Format(Val(part0(I).Stock0), "0.##")
                PrintText(e, RUB, 724, VL, False) 'stock
                RUB = Format(tot - Val(part0(I).Stock0), "0.##")
                PrintText(e, RUB, 764, VL, False) 'order
                TextLongprint(e, BCaseF(Trim(PartBuild0(J).partname0), 1, 0), 225, 277, VL, 2, 12, 0)
                VL = VL + 5
                PDrawWidth = 0.5
                PrintLine(e, 10, VL, 765, VL)
                PDrawWidth = 0.5
                ' Past y 1050 the page is full: column lines are drawn down to VL, and J moves
                ' past the row just printed so the next page starts with the following row. The
                ' higher pageNum makes PrintPage ask for another page.
                If VL > 1050 Then
                    PrintLine(e, 10, 110, 10, VL)
                    PDrawWidth = 0.5
                    PrintLine(e, 137, 110, 137, VL)
                    PrintLine(e, 275, 110, 275, VL)
                    PrintLine(e, 505, 110, 505, VL)
                    PrintLine(e, 545, 110, 545, VL)
                    PrintLine(e, 605, 110, 605, VL)
                    PrintLine(e, 645, 110, 645, VL)
                    PrintLine(e, 685, 110, 685, VL)
                    PrintLine(e, 725, 110, 725, VL)
                    PDrawWidth = 1
                    PrintLine(e, 765, 110, 765, VL)
                    pageNum = pageNum + 1 : newpage = newpage + 1 : J = J + 1
                    Exit Sub
                End If
            End If
            J = J + 1
        Loop
        ' Runs only once every row has been printed. It closes the grid, prints unit prices and,
        ' when BUILDamt is not 1, prices times BUILDamt, then sets pageNum to 0 to end the job.
        PDrawWidth = 1
        PrintLine(e, 10, VL, 765, VL)
        PDrawWidth = 1
        PrintLine(e, 10, 110, 10, VL)
        PDrawWidth = 0.5
        PrintLine(e, 137, 110, 137, VL)
        PrintLine(e, 275, 110, 275, VL)
        PrintLine(e, 505, 110, 505, VL)
        PrintLine(e, 545, 110, 545, VL)
        PrintLine(e, 605, 110, 605, VL)
        PrintLine(e, 645, 110, 645, VL)
        PrintLine(e, 685, 110, 685, VL)
        PrintLine(e, 725, 110, 725, VL)
        PDrawWidth = 1
        PrintLine(e, 765, 110, 765, VL)
        PFontBold = True
        VL = VL + 15
        RUB = "Unit-> Cost = " & cy & Format(Val(BldPartRec0.cost0), "0.00##")
        PrintText(e, RUB, 12, VL, True)
        RUB = "Wholesale = " & cy & Format(Val(BldPartRec0.wholeSale0), "0.00##")
        PrintText(e, RUB, 192, VL, True)
        RUB = "Bulk = " & cy & Format(Val(BldPartRec0.Bulk0), "0.00##")
        PrintText(e, RUB, 362, VL, True)
        RUB = "Trade = " & cy & Format(Val(BldPartRec0.Trade0), "0.00##")
        PrintText(e, RUB, 502, VL, True)
        RUB = "Retail = " & cy & Format(Val(BldPartRec0.Retail0), "0.00##")
        PrintText(e, RUB, 642, VL, True)
        If BUILDamt <> 1 Then
            VL = VL + 15
            RUB = BUILDamt.ToString & " * Cost = " & cy & Format(Val(BldPartRec0.cost0) * BUILDamt, "0.00##")
            PrintText(e, RUB, 12, VL, True)
            RUB = "Wholesale = " & cy & Format(Val(BldPartRec0.wholeSale0) * BUILDamt, "0.00##")
            PrintText(e, RUB, 192, VL, True)
            RUB = "Bulk = " & cy & Format(Val(BldPartRec0.Bulk0) * BUILDamt, "0.00##")
            PrintText(e, RUB, 362, VL, True)
            RUB = "Trade = " & cy & Format(Val(BldPartRec0.Trade0) * BUILDamt, "0.00##")
            PrintText(e, RUB, 502, VL, True)
            RUB = "Retail = " & cy & Format(Val(BldPartRec0.Retail0) * BUILDamt, "0.00##")
            PrintText(e, RUB, 642, VL, True)
        End If
        PFontBold = False
        pageNum = 0
        Exit Sub
' Any error shows the current row J and sets pageNum to 0, so printing stops after this page.
Err_derr:      ' Set up Errors
        MsgBox("line" & Str(J) & " Error in document " & Str(Err.Number) & Err.Description)
        pageNum = 0
        Exit Sub
    End Sub

End Class
End Namespace
