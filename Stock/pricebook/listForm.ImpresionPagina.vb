' Prints or exports the form's reports, with one routine per report number held in doctype,
' sending each page either to the printer or to a document-export graphics object through a
' wrapper. The printtype method loops: it shows a dialog, reads the chosen action from K, acts on
' it and then returns to the dialog until a closing choice is made. Page routines such as
' Buildlist are called once per page and share state with their caller through form-level fields.
' J holds the row cursor, pageNum the page count, and setting pageNum to 0 tells the caller that
' the last page is done. The running totals and the alignment offsets alinex and aliney must be
' reset before each run, because every page routine reads and advances them.
Option Strict Off
Option Explicit On
Imports EaseWinControl
Imports RareFind.DigitalDocumentCreation

Namespace pricebook
Partial Public Class listForm
    Inherits System.Windows.Forms.Form


    Sub printtype()
        ' Errors are ignored for the whole method, so a failed step simply falls through; only the
        ' print and export calls check Err afterwards.
        On Error Resume Next
Lx3:
        ' For doctype 28 the dialog is skipped entirely, so K keeps whatever value it already had
        ' on entry and decides the action directly.
        If doctype <> 28 Then
            ' Report numbers above 19 are the graph reports, which go straight to the view form
            ' instead of the print dialog.
            If doctype > 19 Then
                K = 5
                GoTo L2
            End If
            ' K is cleared before the dialog so that if it is still 0 afterwards, the user is
            ' treated as having closed the dialog.
            K = 0
            P = 0
            utilform.PrintPanel.Visible = True
            utilform.ShowDialog()

            BringToFront()

        End If
        ' The page height is taken from the default page settings on every pass, so it reflects
        ' any paper change made through the printer setup choice.
        pagelenth = PrintDocument1.DefaultPageSettings.PaperSize.Height

        ' K = 0 is the exit path. If a print has happened since the last exit, the sticker count,
        ' barcode array and pending-label display are cleared.
        If K = 0 Then
            If bprint = 1 Then
                stickercount = 0

                ReDim barcode0(0)
                bprint = 0
                On Error Resume Next
                barcodeForm.pendingLabel.Text = "0"
            End If
            Exit Sub
        End If

        ' K = 1 prints to the printer. Print raises PrintPage once per page until HasMorePages is
        ' False, and each event runs one page routine.
        If K = 1 Then
            Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' The left and top alignment settings are scaled by 3.935; for example, a setting of
            ' 10 gives an offset of 39.35.
            alinex = (Val(CompSetup0.LEFTaline0) * 3.935)
            aliney = (Val(CompSetup0.TOPaline0) * 3.935)
            bprint = 1
            J = 0
            I = 0
            pageNum = 1
            stkShow = 0

            temptot = 0
            negtot = 0
            postot = 0
            tot = 0
            subtot = 0
            Gtot = 0

            Err.Clear()
            PrintDocument1.Print()
            If Err.Number <> 0 Then MsgBox("Error in print or export " & Str(Err.Number) & " " & Err.Description)
            start = 0
            Cursor = System.Windows.Forms.Cursors.Default
            ' After printing, control returns to the dialog so the user can print again or pick
            ' another action; doctype 28 runs once and leaves.
            If doctype <> 28 Then GoTo Lx3

        End If
L1:
        If K = 2 Then
            Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' K = 2 opens printer setup on A4 with the current orientation, then returns to the
            ' dialog.
            pag = PrinterSetup(PrintDocument1, True, PrintDocument1.DefaultPageSettings.Landscape, System.Drawing.Printing.PaperKind.A4, 1)
            Cursor = System.Windows.Forms.Cursors.Default
            GoTo Lx3

        Else

            ' K = 4 only resets the counters and alignment without printing, then shows the dialog
            ' again.
            If K = 4 Then
                Cursor = System.Windows.Forms.Cursors.WaitCursor
                J = 0
                I = 0
                pageNum = 1
                temptot = 0
                negtot = 0
                postot = 0
                tot = 0
                subtot = 0
                Gtot = 0

                alinex = (Val(CompSetup0.LEFTaline0) * 3.935)
                aliney = (Val(CompSetup0.TOPaline0) * 3.935)
                Cursor = System.Windows.Forms.Cursors.Default
                GoTo Lx3
            End If
        End If

L2:
        ' Graph reports run the view form modally; this form is then re-enabled and brought back
        ' to the front.
        If K = 5 Then
            Cursor = System.Windows.Forms.Cursors.WaitCursor
            viewform.ShowDialog()
            Enabled = True
            Activate()
            BringToFront()
        End If

        ' K = 3 exports to a file through the document-creation Graphics object instead of
        ' printing.
        If K = 3 Then
            bprint = 1
            ' For doctype 28 the format is fixed at 1 (DOC) with no format dialog; otherwise the
            ' format panel is expected to set I, and I = 0 means no format was chosen.
            If doctype = 28 Then
                I = 1
            Else

                I = 0
                utilform.formatPanel.Visible = True
                utilform.PrintPanel.Visible = False
                utilform.ShowDialog()
                Activate()
                BringToFront()
            End If
            If I = 0 Then

                Cursor = System.Windows.Forms.Cursors.Default
                Exit Sub
            End If
            ' The current directory is saved here and restored after the export, so the later
            ' ChDir puts it back to this value.
            Dim WhereToSave As String = CurDir() & "\"

            Cursor = System.Windows.Forms.Cursors.WaitCursor

            Dim rareGraph As New RareFind.DigitalDocumentCreation.Graphics 'define the object
            Dim D As New Printing.PrintGraphicsWrapper(rareGraph)

            rareGraph.LicenseKey = "YOUR-LICENSE-KEY" 'set the license key
            If I = 1 Then rareGraph.SelectedFormat = DocumentFormats.DOC

            If I = 2 Then rareGraph.SelectedFormat = DocumentFormats.JPG
            If I = 3 Then rareGraph.SelectedFormat = DocumentFormats.PDF
            If I = 4 Then rareGraph.SelectedFormat = DocumentFormats.HTML
            If I = 5 Then rareGraph.SelectedFormat = DocumentFormats.XLS
            rareGraph.SilentMode = False 'set it to get all the dialog boxes back from the control
            On Error Resume Next
            ' The clear-files prompt and the properties dialog are shown only for interactive
            ' exports; doctype 28 runs without them.
            If doctype <> 28 Then
                If MsgBox("It is recommended to clear all old export files before doing a new Export" & vbCr & vbCr & "Press Yes to Clear Files", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "Export") = MsgBoxResult.Yes Then Kill(NetPath & "documents\computer" & computer & "\*.*")
                rareGraph.ShowPropertiesDialog = True
            Else
                rareGraph.ShowPropertiesDialog = False
            End If
            rareGraph.DOCProperties.Save.FileName = NetPath & "documents\computer" & computer & "\page.DOC"
            rareGraph.DOCProperties.Save.ViewCreatedFile = False
            rareGraph.DOCProperties.Save.OpenFolder = True
            rareGraph.DOCProperties.Save.CreateNewFolder = False

            rareGraph.HTMLProperties.Save.FileName = NetPath & "documents\computer" & computer & "\page.HTM"
            rareGraph.HTMLProperties.Save.ViewCreatedFile = False
            rareGraph.HTMLProperties.Save.OpenFolder = True
            rareGraph.HTMLProperties.Save.CreateNewFolder = False
            rareGraph.HTMLProperties.ImageFolder = NetPath & "documents\computer" & computer & "\"

            rareGraph.HTMLProperties.Pages.AllPagesInSingleFile = False
            rareGraph.HTMLProperties.Pages.PageEndLines = True
            rareGraph.HTMLProperties.StyleSheet.SaveStylesInCSSFile = False
            rareGraph.HTMLProperties.Navigator.ShowNavigator = False
            rareGraph.ImageProperties.Save.FileName = NetPath & "documents\computer" & computer & "\page.JPG"
            rareGraph.ImageProperties.Save.ViewCreatedFile = False
            rareGraph.ImageProperties.Save.OpenFolder = True
            rareGraph.ImageProperties.Save.CreateNewFolder = False
            ' Only doctype 28 names its PDF after the customer, using custnum and the cleaned
            ' customer name, so each customer's file is kept separate. Other reports write to a
            ' single Page.PDF.
            If doctype = 28 Then

                rareGraph.PDFProperties.Save.FileName = NetPath & "documents\computer" & computer & "\Sales" & custnum.ToString.Trim & Trim(ascClean(custaray0(custnum).name0)) & ".PDF"
            Else
                rareGraph.PDFProperties.Save.FileName = NetPath & "documents\computer" & computer & "\Page.PDF"
            End If
            rareGraph.PDFProperties.Save.ViewCreatedFile = False
            rareGraph.PDFProperties.Save.OpenFolder = True
            rareGraph.PDFProperties.Save.CreateNewFolder = False
            rareGraph.ExcelProperties.Save.FileName = NetPath & "documents\computer" & computer & "\page.XLS"
            rareGraph.ExcelProperties.Save.ViewCreatedFile = False
            rareGraph.ExcelProperties.Save.OpenFolder = True
            rareGraph.ExcelProperties.Save.CreateNewFolder = False

            J = 0
            I = 0
            pageNum = 1

            temptot = 0
            negtot = 0
            postot = 0
            tot = 0
            subtot = 0
            Gtot = 0

            ' A left alignment of 0 is treated as 1, so an export always starts at an offset of at
            ' least 3.935.
            If Val(CompSetup0.LEFTaline0) = 0 Then
                alinex = ((Val(CompSetup0.LEFTaline0) + 1) * 3.935)
            Else
                alinex = (Val(CompSetup0.LEFTaline0) * 3.935)
            End If
            aliney = (Val(CompSetup0.TOPaline0) * 3.935)
            ' One page is opened before the loop, and a new one is opened after each page routine
            ' that reports more pages. The final page is closed after the loop.
            rareGraph.BeginDoc()
            rareGraph.BeginPage()

            ChDir(WhereToSave)
            stkShow = 0

            ' Each pass draws one page through the wrapper D. The page routine sets pageNum to 0
            ' when its data is exhausted or an error occurs, which ends the loop.
            While pageNum <> 0

                If doctype = 2 Then printlist(D)
                If doctype = 3 Then printStkValList(D)
                If doctype = 4 Then printNoteList(D)
                If doctype = 5 Then printmarkuplist(D)
                If doctype = 6 Then printorderList(D)
                If doctype = 7 Then printTotValuelist(D)
                If doctype = 8 Then printTotValueAll(D)
                If doctype = 9 Then printFileYearSales(D)
                If doctype = 10 Then PrintSalesParts(D)
                If doctype = 11 Then PrintSalesCatGpParts(D)
                If doctype = 12 Then PrintSalesSpread(D)
                If doctype = 13 Then printretaillist(D)
                If doctype = 14 Then PrintStkDiffList(D)
                If doctype = 15 Then barcodeprint(D)
                If doctype = 16 Then deadSalesParts(D)
                If doctype = 20 Then viewform.YYgraphTot(D)
                If doctype = 21 Then viewform.YYgraphCatTot(D)
                If doctype = 22 Then viewform.YYgraphTot(D)
                If doctype = 23 Then viewform.YYgraphCatTot(D)
                If doctype = 24 Then viewform.partgraph(D)
                If doctype = 25 Then partprint(D)
                If doctype = 26 Then Buildlist(D)
                If doctype = 27 Then PrintSalessuppliers(D)
                If doctype = 28 Then PrintSalesSuppParts(D)
                ' The page is closed and a fresh one opened only while more pages remain, so no
                ' empty trailing page is left open inside the loop.
                If pageNum > 0 Then
                    rareGraph.EndPage()
                    rareGraph.BeginPage()

                End If

            End While

            Focus()
            Err.Clear()
            rareGraph.EndPage()
            rareGraph.EndDoc()
            ' Any error raised by closing the page or the document is reported here, because On
            ' Error Resume Next would otherwise hide it.
            If Err.Number <> 0 Then MsgBox("Error in print or export " & Str(Err.Number) & " " & Err.Description)

            Cursor = System.Windows.Forms.Cursors.Default

        End If

        Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Printer path for the same page routines used in export: each PrintPage event draws one page
    ''' using the shared cursors.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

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
        ' pageNum is the only signal that the report is finished; a routine that never sets it to
        ' 0 would keep requesting pages.
        If pageNum = 0 Then
            e.HasMorePages = False
        Else
            e.HasMorePages = True
        End If
        Focus()

    End Sub
    ''' <summary>
    ''' Draws the shared page heading: a filled box, a bold caption centered on the page and a small
    ''' line of header text, the date and the page number. w shifts the whole heading horizontally.
    ''' </summary>
    Sub PrintTopBox(ByVal e As Object, ByVal captions As String, ByVal w As Integer) '***print to screen

        '*****print the heading and lines at top of page*********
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

        Dim TextLen As Integer = TextWidth(e, captions)
        ' The caption is centered on w + 365 by subtracting half its measured width; for example,
        ' a width of 200 places it at w + 265.
        PrintText(e, captions, w + 365 - TextLen / 2, 20, True)

        PFontSize = 8
        PFontBold = False

        Dim temprec As String
        ' The first heading record supplies the text printed at the lower left of the box.
        temprec = Trim(HEAD0(1).textdata0)
        PrintText(e, temprec, w + 35, 42, True)
        temprec = Format(Now, "Long Date")
        PrintText(e, temprec, w + 735, 42, False)
        ' Str adds a leading space for positive numbers, so page 3 prints as "PAGE 3".
        temprec = "PAGE" & Str(pageNum)
        PrintText(e, temprec, w + 35, 11, True)

    End Sub

    ''' <summary>
    ''' Prints one page of the build list for BldPartRec0, scaled by BUILDamt. The rows come from
    ''' PartBuild0, starting at index J and continuing up to buildendi. The method returns after
    ''' each full page, leaving J on the next row, so the caller can call it again for the following
    ''' page.
    ''' </summary>
    Sub Buildlist(ByVal e As Object)


        Dim Ix As Integer
        ' J = 0 only on the first call of a run; starting at 1 skips entry 0 of PartBuild0. CNT
        ' counts the printed rows across every page.
        If J = 0 Then
            J = 1
            CNT = 0
        End If


        On Error GoTo L0
        ' A build amount below 1 is raised to 1, so the multiplied totals and costs are never zero
        ' or negative.
        If BUILDamt < 1 Then BUILDamt = 1
        Rub = "Build list for" & Str(BUILDamt) & " Items * Part Number = " & Trim(BldPartRec0.partnum0)
        PrintTopBox(e, Rub, 0)
        Dim textline As String

        PFontSize = 9
        PFontBold = True

        PFontBold = True


        Dim Y As Integer

        Y = 72
        textline = "Part Build List for" & Str(BUILDamt) & " * Part Number = " & Trim(BldPartRec0.partnum0) & " - Catalogue No = " & Trim(BldPartRec0.catalogNum0) & " - " & Trim(BldPartRec0.partname0)
        PrintText(e, textline, 12, Y, True)


        PFontSize = 10
        PFontItalic = True


        ' The column headings start at Y 92, and the rule drawn under them at Y 110 is where every
        ' vertical column line begins.
        Y = 92
        Ix = 10
        textline = "Part/Barcode"
        PrintText(e, textline, 12 + 8, Y, True)
        textline = "Catalogue"
        PrintText(e, textline, 172 - 2, Y, True)
        textline = "Description"
        PrintText(e, textline, 363 - 3, Y, True)


        ' The cost column heading follows the quantity checkbox, which also decides the cost
        ' multiplier temp set below.
        If buildform.xQtyCk.Checked = True Then
            textline = "Cost*Qut "
            PrintText(e, textline, 550 - 5, Y, True)
        Else

            textline = "Cost*1"
            PrintText(e, textline, 550 + 5, Y, True)


        End If

        textline = "Bin"
        PrintText(e, textline, 512 - 2, Y, True)
        textline = "Per 1"
        PrintText(e, textline, 612 - 5, Y, True)
        textline = "Total"
        PrintText(e, textline, 652 - 5, Y, True)
        textline = "Stock"
        PrintText(e, textline, 692 - 5, Y, True)
        textline = "Order"
        PrintText(e, textline, 732 - 5, Y, True)


        Y = Y + 18
        PDrawWidth = 1.5
        PrintLine(e, 10, Y, 765, Y)
        PDrawWidth = 1
        PFontName = "Arial"
        PFontSize = 8
        PFontBold = False
        PFontItalic = False
        ' When the checkbox is ticked each row's cost is multiplied by BUILDamt; otherwise it is
        ' the cost of one unit.
        If buildform.xQtyCk.Checked = True Then
            temp = BUILDamt
        Else
            temp = 1
        End If
        While J <= buildendi

            ' Entries with a blank part number are skipped without using page space, but J still
            ' advances past them.
            If Trim(PartBuild0(J).partnum0) <> "" Then
                CNT += 1
                Y = Y + 5
                textline = Trim(PartBuild0(J).partnum0)
                PrintText(e, textline, 12, Y, True)
                textline = Trim(PartBuild0(J).catalogNum0)
                PrintText(e, textline, 137 + 2, Y, True)
                ' Partfilenum0 gives the index into part0, and the bin, cost and stock for the row
                ' are read from that part record.
                I = Val(PartBuild0(J).Partfilenum0)
                textline = LCase(Trim(part0(I).bin0))
                PrintText(e, textline, 545, Y, False)
                textline = Trim(PartBuild0(J).PartQty0)
                PrintText(e, textline, 642, Y, False)
                textline = cy & Format(Val(part0(I).cost0) * CType(temp, Double), "0.##")
                PrintText(e, textline, 605 - 1, Y, False)
                ' Total is the per-unit quantity times the build amount; Order is Total minus
                ' stock. For example, a quantity of 2 with BUILDamt 3 gives 6, and stock of 4
                ' leaves an order of 2. The order value goes negative when stock exceeds the need.
                tot = CDec(Val(PartBuild0(J).PartQty0)) * BUILDamt
                textline = Format(tot, "0.##")
                PrintText(e, textline, 685 - 1, Y, False)
                textline = Format(Val(part0(I).Stock0), "0.##")
                PrintText(e, textline, 724, Y, False)
                textline = Format(CType(tot, Double) - Val((part0(I).Stock0)), "0.##")
                PrintText(e, textline, 762 + 2, Y, False)

                ' The description is written through TextLongprint in the column between x 225 and
                ' 277 and may take more than one line, so the row height is not fixed.
                TextLongprint(e, BCaseF(Trim(PartBuild0(J).partname0), 1, 0), 225, 277, Y, 2, 12, 0)

                Y = Y + 5
                PDrawWidth = 0.5
                PrintLine(e, 10, Y, 765, Y)
                PDrawWidth = 0.5
                ' Past Y 1050 the page is treated as full: the column lines are closed down to the
                ' current row, pageNum is raised and J moves past this row so the next call starts
                ' on the following entry.
                If Y > 1050L Then
                    PrintLine(e, 10, 110, 10, Y)
                    PDrawWidth = 0.5
                    PrintLine(e, 137, 110, 137, Y)
                    PrintLine(e, 275, 110, 275, Y)

                    PrintLine(e, 505, 110, 505, Y)
                    PrintLine(e, 545, 110, 545, Y)
                    PrintLine(e, 605, 110, 605, Y)
                    PrintLine(e, 645, 110, 645, Y)
                    PrintLine(e, 685, 110, 685, Y)
                    PrintLine(e, 725, 110, 725, Y)

                    PDrawWidth = 1
                    PrintLine(e, 765, 110, 765, Y)

                    pageNum += 1
                    newpage += 1
                    J = J + 1
                    Exit Sub
                End If
            End If
            J = J + 1
        End While
        ' Reached only when every remaining row fits, so the bottom rule and the column lines
        ' close the final page.
        PDrawWidth = 1
        PrintLine(e, 10, Y, 765, Y)

        PDrawWidth = 1
        PrintLine(e, 10, 110, 10, Y)
        PDrawWidth = 0.5
        PrintLine(e, 137, 110, 137, Y)
        PrintLine(e, 275, 110, 275, Y)

        PrintLine(e, 505, 110, 505, Y)
        PrintLine(e, 545, 110, 545, Y)


        PrintLine(e, 605, 110, 605, Y)
        PrintLine(e, 645, 110, 645, Y)

        PrintLine(e, 685, 110, 685, Y)
        PrintLine(e, 725, 110, 725, Y)

        PDrawWidth = 1
        PrintLine(e, 765, 110, 765, Y)

        PFontBold = True
        Y = Y + 15

        ' The unit prices of the built part are printed once at the end, then repeated multiplied
        ' by BUILDamt when more than one unit is being built.
        textline = "Unit-> Cost = " & cy & Format(Val(BldPartRec0.cost0), "0.00##")
        PrintText(e, textline, 12, Y, True)
        textline = "Wholesale = " & cy & Format(Val(BldPartRec0.wholeSale0), "0.00##")
        PrintText(e, textline, 192, Y, True)
        textline = "Bulk = " & cy & Format(Val(BldPartRec0.Bulk0), "0.00##")
        PrintText(e, textline, 362, Y, True)
        textline = "Trade = " & cy & Format(Val(BldPartRec0.Trade0), "0.00##")
        PrintText(e, textline, 502, Y, True)
        textline = "Retail = " & cy & Format(Val(BldPartRec0.Retail0), "0.00##")
        PrintText(e, textline, 642, Y, True)
        If BUILDamt <> 1 Then

            Y = Y + 15

            textline = BUILDamt.ToString & " * Cost = " & cy & Format(Val(BldPartRec0.cost0) * BUILDamt, "0.00##")
            PrintText(e, textline, 12, Y, True)
            textline = "Wholesale = " & cy & Format(Val(BldPartRec0.wholeSale0) * BUILDamt, "0.00##")
            PrintText(e, textline, 192, Y, True)
            textline = "Bulk = " & cy & Format(Val(BldPartRec0.Bulk0) * BUILDamt, "0.00##")
            PrintText(e, textline, 362, Y, True)
            textline = "Trade = " & cy & Format(Val(BldPartRec0.Trade0) * BUILDamt, "0.00##")
            PrintText(e, textline, 502, Y, True)
            textline = "Retail = " & cy & Format(Val(BldPartRec0.Retail0) * BUILDamt, "0.00##")
            PrintText(e, textline, 642, Y, True)

        End If
        PFontBold = False

        ' Setting pageNum to 0 ends both the export loop and the printer's HasMorePages.
        pageNum = 0
        Exit Sub
L0:
        ' On any error the row index is reported and pageNum is set to 0 so that paging stops
        ' instead of repeating the failing page.
        MsgBox("line" & Str(J) & " Error in document " & Str(Err.Number) & Err.Description)
        pageNum = 0


    End Sub


End Class
End Namespace
