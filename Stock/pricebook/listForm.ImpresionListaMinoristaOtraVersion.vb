' Prints a price list and sheets of barcode stickers, one page per call, each drawn onto the print
' event object e. Both printing methods keep their place between calls in the shared counter J,
' which starts at 1 when it is 0. To ask for another page they raise pageNum and return; they set
' pageNum to 0 once the last item is drawn or an error is caught. printretaillist draws the
' heading, the column titles and the grid, and calls PrintretailLine for each row; PrintretailLine
' moves the shared vertical position T down the page. barcodeprint places stickers in a grid of
' rows and columns, using the sticker size and offsets.
Imports EaseFilter.DigitalDocumentCreation 'make sure reference Rarefind.DigitalDocumentCreation added
#Disable Warning CA2040 ' Do not include generic types or methods (Generic Operators, Types or Methods) in Visual Basic
Imports Stuff.PrintingClass


#Enable Warning CA2040 ' Do not include generic types or methods (Generic Operators, Types or Methods) in Visual Basic
Namespace pricebook
Partial Public Class listForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws one page of the price list. J is the index of the next item and carries over between
    ''' calls. When J is 0 a new list starts at item 1 and the printed-row counter CNT is reset.
    ''' </summary>
    Public Sub printretaillist(ByVal e As Object)
        If J = 0 Then
            J = 1 : CNT = 0
        End If

        Try 'this is a print error trap
            ' The question is asked only on the first page (J = 1), so every later page uses the
            ' same stock choice. 6 is the Yes result of MsgBox, which the tests of stkShow = 6
            ' below rely on.
            If J = 1 Then stkShow = MsgBox("Do you wish to show stock on hand ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Print Option")
            Rub = "PRICE LIST  " + Format(Now, "short Date")
            Dim linedown As Integer
            Dim T As Integer
            ' The letterhead is printed only on the first page, and only when it is ticked. It
            ' fills the top of the page, so the title row starts at 200, just under the rule at
            ' 195; under the top box it starts at 80.
            If pageNum = 1 And letterheadCk.Checked = True Then
                PrintLetterhead(e)
                linedown = 10 'do title line
                T = 195
                PDrawWidth = 1.5 : PrintLine(e, 10, T, 765, T) : T = T + 5
            Else
                PrintTopBox(e, Rub, 0)
                linedown = 10 : T = 80 'do title line
            End If
            PFontSize = 8
            PFontName = "Arial"
            PFontBold = True
            PFontItalic = True
            Dim R As Integer
            Dim ex As Integer
            Dim prtText As String = "Part/Barcode "
            PrintText(e, prtText, 20, T, True)
            prtText = "Description "
            PrintText(e, prtText, 155, T, True)
            If stkShow = 6 Then
                prtText = "Stock"
                PrintText(e, prtText, 400, T, False)
            End If
            ' Price headings start at x=480 and each one moves ex right by 75. The first group
            ' shows ex-tax prices and the second shows the stored prices; a second-group heading
            ' is drawn only while ex is still below 710.
            ex = 480
            If wholesaleCk.Checked = True Then
                prtText = "ExWholesale"
                PrintText(e, prtText, 480, T, False)
                ex = ex + 75
            End If
            If bulkCk.Checked = True Then
                prtText = "ExBulk"
                PrintText(e, prtText, ex, T, False)
                ex = ex + 75
            End If
            If TradeCk.Checked = True Then
                prtText = "ExTrade"
                PrintText(e, prtText, ex, T, False)
                ex = ex + 75
            End If
            ' With all four boxes ticked, ExWholesale goes at 480, ExBulk at 555 and ExTrade at
            ' 630, leaving ex at 705. ExRetail needs ex below 700, so it is skipped. Retail lands
            ' at 705 and ex becomes 780, so no further heading fits.
            If RetailCk.Checked = True And ex < 700 Then
                prtText = "ExRetail"
                PrintText(e, prtText, ex, T, False)
                ex = ex + 75
            End If
            If RetailCk.Checked = True And ex < 710 Then
                prtText = "  Retail"
                PrintText(e, prtText, ex, T, False)
                ex = ex + 75
            End If
            If wholesaleCk.Checked = True And ex < 710 Then
                prtText = "  Wholesale"
                PrintText(e, prtText, ex, T, False)
                ex = ex + 75
            End If
            If bulkCk.Checked = True And ex < 710 Then
                prtText = "  Bulk"
                PrintText(e, prtText, ex, T, False)
                ex = ex + 75
            End If
            If TradeCk.Checked = True And ex < 710 Then
                prtText = "  Trade"
                PrintText(e, prtText, ex, T, False)
                ex = ex + 75
            End If

            ' The tax and points heading is placed at a fixed x, however many price columns are
            ' shown.
            prtText = " Tax    PPD"
            PrintText(e, prtText, 768, T, False)
            T = T + 18 'extra line spacing'
            PDrawWidth = 1.5 : PrintLine(e, 10, T, 765, T)
            ' R keeps the top of the grid, so the vertical rules drawn after the loop run from
            ' here down to the final T.
            R = T 'save for vertical lines

            PDrawWidth = 1
            PFontName = "Arial" : PFontSize = 8 : PFontBold = False : PFontItalic = False
            T = T + 5
            PFontSize = 8
            ' When printselect is 6, only rows highlighted in Listall are printed. Listall items
            ' are counted from zero, so item J - 1 matches parttemp0(J).
            If printselect = 6 Then
                Do While J <= temparayENDI
                    If Listall.Items(J - 1).Selected = True Then 'we have a line to print
                        ' Rows whose NoPrint0 value is 1 are skipped. Val turns blank or
                        ' non-numeric text into 0, so those rows still print.
                        If Val(parttemp0(J).NoPrint0) <> 1 Then 'this will not print label
                            PrintretailLine(e, T, J, stkShow)
                            ' Once a row takes T past 1050 and items remain, the page ends. J
                            ' moves past the printed row so the next call resumes with the
                            ' following item, and pageNum is raised. The jump skips the closing
                            ' rule and the reset of pageNum. If the last item crosses 1050, the
                            ' loop simply ends.
                            If T > 1050 And J < temparayENDI Then  'see if we need a new page we are locked in because we are printing selected items
                                J = J + 1 : pageNum = pageNum + 1
                                GoTo finished
                            End If
                        End If
                    End If
                    J = J + 1
                Loop
            Else  'we are printing all that are in the list count not selected ones
                ' Same paging as the selected-items loop above, but every item up to temparayENDI
                ' is a candidate.
                Do While J <= temparayENDI
                    If Val(parttemp0(J).NoPrint0) <> 1 Then 'this will not print label
                        PrintretailLine(e, T, J, stkShow)
                        If T > 1050 And J < temparayENDI Then  'see if we need a new page
                            J = J + 1 : pageNum = pageNum + 1
                            GoTo finished
                        End If
                    End If
                    J = J + 1
                Loop
            End If

            If P = 0 Then
                T = T - 2
            Else
                T = T + 5
            End If
            PDrawWidth = 1 : PrintLine(e, 10, T, 765, T)
            PDrawWidth = 1
            ' pageNum 0 tells the caller that the list is complete.
            pageNum = 0
finished:
            ' Both paths arrive here. The column rules sit at fixed x positions whichever price
            ' columns are ticked, with heavier outer edges at 10 and 765.
            PDrawWidth = 1
            PrintLine(e, 10, R, 10, T)
            PDrawWidth = 0.25
            PrintLine(e, 115, R, 115, T)
            PrintLine(e, 350, R, 350, T)
            PrintLine(e, 405, R, 405, T)

            PrintLine(e, 480, R, 480, T)
            PrintLine(e, 555, R, 555, T)
            PrintLine(e, 630, R, 630, T)
            PrintLine(e, 705, R, 705, T)
            PrintLine(e, 735, R, 735, T)
            PDrawWidth = 1
            PrintLine(e, 765, R, 765, T)
            ' pageNum is above 0 only after the jump for a page break, so the continuation note
            ' replaces the closing rule.
            If pageNum > 0 Then
                PDrawWidth = 0.25 : PrintLine(e, 10, T, 765, T)
                T = T + 10
                prtText = "*** MORE ON NEXT PAGE ***"
                PrintText(e, prtText, 5, T, True)
            Else
                PrintLine(e, 10, T, 765, T)
                PDrawWidth = 0.25
            End If
        Catch printErr As Exception ' error trap - when program detect's an error it jumps to here
            ' Any exception shows the row index J and the error details. Setting pageNum to 0
            ' stops further pages.
            MsgBox("line" + Str(J) + " Error in document " + Str(Err.Number) + Err.Description)
            pageNum = 0
        End Try
    End Sub

    ''' <summary>
    ''' Prints the row for item AC at T and moves T down (ByRef), so the caller's page-break test
    ''' sees the new position. A row is drawn only when AddValInStock0 is "Y" or stockall is 6;
    ''' otherwise nothing is printed and T stays the same. CNT counts the rows printed.
    ''' </summary>
    Public Sub PrintretailLine(ByVal e As Object, ByRef T As Integer, ByVal AC As Integer, ByVal stk As Integer)
        Dim twholesale As Decimal
        Dim tbulk As Decimal
        Dim ttrade As Decimal
        Dim tretail As Decimal
        Dim ex As Integer = 480
        Dim prtText As String
        If parttemp0(AC).AddValInStock0 = "Y" Or stockall = 6 Then
            CNT = CNT + 1
            prtText = Trim(parttemp0(AC).partnum0) : PrintText(e, prtText, 12, T, True)
            Rub = Trim(parttemp0(AC).partname0)
            If Rub <> "" Then
                ' Only the first character is changed to upper case. For a one-character name, Len
                ' - 1 is 0 and Mid returns "", so just that letter remains, in upper case.
                Rub = UCase(Mid(Rub, 1, 1)) + Mid(Rub, 2, Len(Rub) - 1) 'capitolize first character
                ' The description starts at x=117 with width 230. The 11 passed as spacing is
                ' taken off T afterwards, before the stock and price cells of this row are drawn.
                TextLongprint(e, Rub, 230, 117, T, 2, 11, 0) : T = T - 11
            End If
            If stk = 6 Then
                prtText = Format(Val(parttemp0(AC).Stock0), "0") : PrintText(e, prtText, 403, T, False)
            End If
            If wholesaleCk.Checked = True Then
                ' For each ex-tax column, GetTaxF is given the cost, the price, the tax field and
                ' TaxBeforMarkup0, and its result is subtracted from the price. negtot is shared
                ' and is overwritten for each column.
                negtot = GetTaxF(Val(parttemp0(AC).cost0), Val(parttemp0(AC).wholeSale0), Val(parttemp0(AC).tax0), Val(parttemp0(AC).TaxBeforMarkup0))
                twholesale = CDec(Val(parttemp0(AC).wholeSale0)) - negtot
                ' Wholesale is always the first ex-tax column, so it sits at the fixed 480. The
                ' later columns use the running ex, which follows the same steps as the headings.
                prtText = cy + Format(twholesale, "0.00##") : PrintText(e, prtText, 480, T, False)
                ex = ex + 75
            End If
            If bulkCk.Checked = True Then
                negtot = GetTaxF(Val(parttemp0(AC).cost0), Val(parttemp0(AC).bulk0), Val(parttemp0(AC).tax0), Val(parttemp0(AC).TaxBeforMarkup0))
                tbulk = CDec(Val(parttemp0(AC).bulk0)) - negtot
                prtText = cy + Format(tbulk, "0.00##") : PrintText(e, prtText, ex, T, False)
                ex = ex + 75
            End If
            If TradeCk.Checked = True Then
                negtot = GetTaxF(Val(parttemp0(AC).cost0), Val(parttemp0(AC).trade0), Val(parttemp0(AC).tax0), Val(parttemp0(AC).TaxBeforMarkup0))
                ttrade = CDec(Val(parttemp0(AC).trade0)) - negtot
                prtText = cy + Format(ttrade, "0.00##") : PrintText(e, prtText, ex, T, False)
                ex = ex + 75
            End If
            ' These tests match the heading tests in printretaillist exactly, so each value falls
            ' under its heading. A change to one must be made to the other as well.
            If RetailCk.Checked = True And ex < 700 Then
                negtot = GetTaxF(Val(parttemp0(AC).cost0), Val(parttemp0(AC).retail0), Val(parttemp0(AC).tax0), Val(parttemp0(AC).TaxBeforMarkup0))
                tretail = CDec(Val(parttemp0(AC).retail0)) - negtot
                prtText = cy + Format(tretail, "0.00##") : PrintText(e, prtText, ex, T, False)
                ex = ex + 75
            End If
            If RetailCk.Checked = True And ex < 710 Then
                ' The second-group columns print the stored prices unchanged. "0.00##" gives two
                ' to four decimals: 12.5 prints as 12.50 and 1.23456 as 1.2346.
                prtText = cy + Format(Val(parttemp0(AC).retail0), "0.00##") : PrintText(e, prtText, ex, T, False)
                ex = ex + 75
            End If
            If wholesaleCk.Checked = True And ex < 710 Then
                prtText = cy + Format(CDec(Val(parttemp0(AC).wholeSale0)), "0.00##") : PrintText(e, prtText, ex, T, False)
                ex = ex + 75
            End If
            If bulkCk.Checked = True And ex < 710 Then
                prtText = cy + Format(CDec(Val(parttemp0(AC).bulk0)), "0.00##") : PrintText(e, prtText, ex, T, False)
                ex = ex + 75
            End If
            If TradeCk.Checked = True And ex < 710 Then
                prtText = cy + Format(CDec(Val(parttemp0(AC).trade0)), "0.00##") : PrintText(e, prtText, ex, T, False)
                ex = ex + 75
            End If
            prtText = Trim(parttemp0(AC).tax0)
            PrintText(e, prtText, 710, T, True) : PrintText(e, parttemp0(AC).Points0, 740, T, True)
            ' A one-line row takes 14 for the text and 2 after the thin separator, so T advances
            ' by 16 for each row.
            T = T + 14  ' line spacing
            PDrawWidth = 0.25 : PrintLine(e, 10, T, 765, T) : T = T + 2
        End If
    End Sub

    ''' <summary>
    ''' Draws one page of stickers from barcode0. When J is 0, printing starts at sticker 1 on row
    ''' startrow - 1, so a partly used sheet can be started lower down. row and column are locals,
    ''' so each later page starts at row 0, column 0.
    ''' </summary>
    Public Sub barcodeprint(ByVal e As Object)
        alinex = 0 : aliney = 0
        Dim x As Integer
        Dim y As Integer
        Dim row As Integer
        Dim column As Integer = 0
        row = 0
        If J = 0 Then J = 1 : row = startrow - 1
        Try 'this is a print error trap
            PFontItalic = False
            ' The business-name text is built once per page from HEAD0(1) through BCaseF and
            ' reused on every sticker.
            Rub = BCaseF(Trim(HEAD0(1).textdata0), 0, 0)
            Do While J <= stickercount
                ' Example: with stkPageTop 20, stkHeight 100 and row 2, y is 220. x is worked out
                ' the same way from stkPageLeft and stkWidth for each column.
                y = stkPageTop + (stkHeight * row)
                x = stkPageLeft + (stkWidth * column)

                ' The barcode control on barcodeForm is re-encoded for each sticker, and its
                ' picture is drawn at a fixed 232 by 128.
                barcodeForm.bcodeBox.TextToEncode = Trim(barcode0(J).Bpartnum0)
                PrintImage(e, barcodeForm.bcodeBox.Picture, x + LeftMargin + 5, y + BarcodeTop, 232, 128)
                ' Each ticked box hides an item, so a part is drawn when its box is unchecked. The
                ' note is also drawn whenever catlogCk is ticked.
                If barcodeForm.bNameCk.Checked = False Then
                    PFontBold = False : PFontName = "times new roman" : PFontSize = Val(barcodeForm.bNameCombo.Text)
                    TextLongprint(e, Rub, stkWidth - LeftMargin, x + LeftMargin, y + BusNameTop, 1, 0, 0)
                End If
                If barcodeForm.bnoteCk.Checked = False Or barcodeForm.catlogCk.Checked = True Then
                    PFontBold = False : PFontName = "times new roman" : PFontSize = Val(barcodeForm.noteFontcombo.Text)
                    TextLongprint(e, Trim(barcode0(J).Bnote0), stkWidth - LeftMargin, x + LeftMargin, y + notetop, 2, PFontSize * 1.5, 0)
                End If
                If barcodeForm.PriceCk.Checked = False Then
                    PFontBold = True : PFontName = "Arial" : PFontSize = Val(barcodeForm.PriceCombo.Text)
                    Dim priceText As String
                    ' The ex-tax price uses the cy prefix with "0.00##" and adds " ex"; otherwise
                    ' the "C" currency format of the current culture is used. In right-justified
                    ' mode the price goes at x + stkWidth - rightMargin and the code at the left
                    ' margin; otherwise the two swap.
                    If barcodeForm.priceRightJustCk.Checked = True Then
                        If barcodeForm.extaxCk.Checked = True Then
                            priceText = Format(Val(barcode0(J).BRetail0), cy + "0.00##") + " ex"
                            PrintText(e, priceText, x + stkWidth - rightMargin, y + PriceTop, False)
                        Else
                            priceText = Format(Val(barcode0(J).BRetail0), "C")
                            PrintText(e, priceText, x + stkWidth - rightMargin, y + PriceTop, False)
                        End If
                        ' On a single-line If, both the bold and the size assignments are
                        ' conditional. lcfBox values 1, 2 and 3 pick the wholesale, bulk or trade
                        ' price. The code text is characters 3-4 of dateyear0, then the month
                        ' number with no leading zero, a literal "0", then the price times 100.
                        ' For month 7 and price 12.5 that gives those two characters followed by
                        ' "701250".
                        If Val(barcodeForm.lcfBox.Text) > 0 Then PFontBold = False : PFontSize = 9
                        If Val(barcodeForm.lcfBox.Text) = 1 Then
                            priceText = Mid(dateyear0, 3, 2) + Val(datemonth0).ToString + "0" + (Val(barcode0(J).Bwhole0) * 100).ToString
                            PrintText(e, priceText, x + LeftMargin, y + PriceTop + 5, True)
                        End If
                        If Val(barcodeForm.lcfBox.Text) = 2 Then
                            priceText = Mid(dateyear0, 3, 2) + Val(datemonth0).ToString + "0" + (Val(barcode0(J).Bbulk0) * 100).ToString
                            PrintText(e, priceText, x + LeftMargin, y + PriceTop + 5, True)
                        End If
                        If Val(barcodeForm.lcfBox.Text) = 3 Then
                            priceText = Mid(dateyear0, 3, 2) + Val(datemonth0).ToString + "0" + (Val(barcode0(J).Btrade0) * 100).ToString
                            PrintText(e, priceText, x + LeftMargin, y + PriceTop + 5, True)
                        End If
                    Else
                        If barcodeForm.extaxCk.Checked = True Then
                            priceText = Format(Val(barcode0(J).BRetail0), cy + "0.00##") + " ex"
                            PrintText(e, priceText, x + LeftMargin, y + PriceTop, True)
                        Else
                            priceText = Format(Val(barcode0(J).BRetail0), "C")
                            PrintText(e, priceText, x + LeftMargin, y + PriceTop, True)
                        End If
                        If Val(barcodeForm.lcfBox.Text) > 0 Then PFontBold = False : PFontSize = 9
                        If Val(barcodeForm.lcfBox.Text) = 1 Then
                            priceText = Mid(dateyear0, 3, 2) + Val(datemonth0).ToString + "0" + (Val(barcode0(J).Bwhole0) * 100).ToString
                            PrintText(e, priceText, x + stkWidth - rightMargin, y + PriceTop + 5, False)
                        End If
                        If Val(barcodeForm.lcfBox.Text) = 2 Then
                            priceText = Mid(dateyear0, 3, 2) + Val(datemonth0).ToString + "0" + (Val(barcode0(J).Bbulk0) * 100).ToString
                            PrintText(e, priceText, x + stkWidth - rightMargin, y + PriceTop + 5, False)
                        End If
                        If Val(barcodeForm.lcfBox.Text) = 3 Then
                            priceText = Mid(dateyear0, 3, 2) + Val(datemonth0).ToString + "0" + (Val(barcode0(J).Btrade0) * 100).ToString
                            PrintText(e, priceText, x + stkWidth - rightMargin, y + PriceTop + 5, False)
                        End If
                    End If
                End If
                If barcodeForm.DescripCk.Checked = False Then
                    PFontBold = False : PFontName = "times new roman" : PFontSize = Val(barcodeForm.DescriptionCombo.Text)
                    TextLongprint(e, barcode0(J).Bpartname0, stkWidth - LeftMargin - rightMargin, x + LeftMargin, y + DescriptionTop, 2, PFontSize * 1.5, 0)
                End If
                ' The optional outline helps with alignment. alinex and aliney are set to 0 at the
                ' start, so the box sits on the sticker's own corner.
                If barcodeForm.showboxCk.Checked = True Then
                    Using myPen As New Pen(Drawing.Color.Black, 0.2F)
                        e.Graphics.DrawRectangle(myPen, x + alinex, y + aliney, stkWidth, stkHeight)
                    End Using
                End If
                ' The page-break check runs only when a row is full. If one more row would pass
                ' pagelenth + stkPageLenAdj and stickers remain, pageNum is raised and the method
                ' returns with J on the next sticker. Example: y = 900, stkHeight 100 and a limit
                ' of 1050 give 1100, which breaks. In landscape, stkWidth is used in this check
                ' instead of stkHeight.
                column = column + 1
                J = J + 1
                If column = NumColumns Then
                    row = row + 1 : column = 0
                    If PrintDocument1.DefaultPageSettings.Landscape Then
                        If y + (stkWidth * 2) > pagelenth + stkPageLenAdj And J <= stickercount Then
                            pageNum = pageNum + 1 : Exit Sub
                        End If
                    Else
                        If y + (stkHeight * 2) > pagelenth + stkPageLenAdj And J <= stickercount Then
                            pageNum = pageNum + 1 : Exit Sub
                        End If
                    End If
                End If
            Loop
            ' All stickers have been placed, so pageNum 0 ends printing.
            pageNum = 0
        Catch printErr As Exception
            MsgBox("line" + Str(J) + " Error in document " + Str(Err.Number) + Err.Description)
            pageNum = 0
        End Try
    End Sub
End Class
End Namespace
