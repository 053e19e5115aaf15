' Lays out two printed reports for the price book form: a multi-page price list table and a
' single-part detail sheet. printretaillist draws one page per call, first the heading and then
' the rows from parttemp0 through PrintretailLine, which moves the vertical position T down as
' each part prints. Paging state lives in shared fields: J is the next row to print and survives
' between calls, pageNum above zero after a call means another page follows, and CNT counts
' printed rows. partprint prints partrec0 as label and value pairs beside an optional picture and
' sets pageNum to 0 on every exit.
Imports System.Windows.Forms
Imports System.IO
Imports system.Drawing
Imports System.Drawing.Drawing2D
Imports EaseWinControl.Design
Namespace pricebook
Partial Public Class listForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints one page of the price list per call; a further call resumes at row J. A pageNum of 1
    ''' on entry marks the first page.
    ''' </summary>
    Public Sub printretaillist(ByVal e As Object)
        Dim L As Integer
        Dim T As Integer
        Dim N As Integer
        Dim S As Integer

        ' J of 0 means a fresh run, so rows start at 1 and CNT is cleared. On later pages J still
        ' holds the row where the previous page stopped.
        If J = 0 Then
            J = 1
            CNT = 0
        End If
        On Error GoTo L1

        ' The stock question is asked only while J is still 1, so continued pages reuse the first
        ' answer kept in stkShow.
        If J = 1 Then
            stkShow = MsgBox("Do you wish to show stock on hand ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Print Option")
        End If
        Rub = "PRICE LIST  " & Format(Now, "short Date")
        ' The letterhead is printed only on the first page when the option is checked, and the
        ' body then starts at 200 instead of 80 under the top box.
        If pageNum = 1 And letterheadCk.Checked Then
            PrintLetterhead(e)
            L = 10
            T = 195
            PDrawWidth = 1.5
            PrintLine(e, L, T, 765, T)
            T = T + 5
        Else
            PrintTopBox(e, Rub, 0)
            L = 10
            T = 80
        End If

        PFontSize = 8
        PFontName = "Arial"
        PFontBold = True
        PFontItalic = True
        PrintText(e, "Part/Barcode ", 20, T, True)
        PrintText(e, "Description ", 155, T, True)
        If stkShow = vbYes Then PrintText(e, "Stock", 400, T, False)
        ' Ex-tax headers come first, then tax-inclusive ones, each moving S by 75. Ex retail needs
        ' S under 700 and the inclusive columns need S under 710, so wide selections drop columns.
        ' With all four boxes checked: ex wholesale at 480, ex bulk at 555, ex trade at 630, S
        ' reaches 705, ex retail is skipped, Retail prints at 705, and S of 780 drops the
        ' remaining inclusive columns. PrintretailLine repeats these tests so values sit under
        ' their headers.
        S = 480
        If wholesaleCk.Checked Then
            PrintText(e, "ExWholesale", 480, T, False)
            S = S + 75
        End If
        If bulkCk.Checked Then
            PrintText(e, "ExBulk", S, T, False)
            S = S + 75
        End If
        If TradeCk.Checked Then
            PrintText(e, "ExTrade", S, T, False)
            S = S + 75
        End If
        If RetailCk.Checked And S < 700 Then
            PrintText(e, "ExRetail", S, T, False)
            S = S + 75
        End If
        If RetailCk.Checked And S < 710 Then
            PrintText(e, "  Retail", S, T, False)
            S = S + 75
        End If
        If wholesaleCk.Checked And S < 710 Then
            PrintText(e, "  Wholesale", S, T, False)
            S = S + 75
        End If
        If bulkCk.Checked And S < 710 Then
            PrintText(e, "  Bulk", S, T, False)
            S = S + 75
        End If
        If TradeCk.Checked And S < 710 Then
            PrintText(e, "  Trade", S, T, False)
            S = S + 75
        End If
        PrintText(e, " Tax    PPD", 768, T, False)
        T = T + 18

        PDrawWidth = 1.5
        PrintLine(e, L, T, 765, T)
        ' N keeps the top of the body so the vertical rules at L18 run from the header rule down
        ' to the final T.
        N = T
        PDrawWidth = 1
        PFontName = "Arial"

        PFontSize = 8
        PFontBold = False
        PFontItalic = False
        T = T + 5
        PFontSize = 8
        ' Mode 6 prints only rows selected in Listall; the list is zero-based, hence J - 1, while
        ' parttemp0 is indexed from 1. Rows with NoPrint0 equal to 1 are skipped in both modes.
        If printselect = 6 Then
            Do Until J > temparayENDI
                If Listall.Items(J - 1).Selected Then
                    If Val(parttemp0(J).NoPrint0) <> 1 Then
                        PrintretailLine(e, T, J, stkShow)
                        'print part details
                        If T > 1050 AndAlso SelectedAfter(J) Then
                            J = J + 1
                            pageNum = pageNum + 1
                            GoTo L18
                        End If
                    End If
                End If
                J = J + 1
            Loop
        Else
            Do Until J > temparayENDI
                If Val(parttemp0(J).NoPrint0) <> 1 Then
                    PrintretailLine(e, T, J, stkShow)
                    'print part details
                    If T > 1050 And J < temparayENDI Then
                        J = J + 1
                        pageNum = pageNum + 1
                        GoTo L18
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
        PDrawWidth = 1
        PrintLine(e, L, T, 765, T)
        PDrawWidth = 1
        ' Reaching here means all rows are printed, so pageNum 0 marks this as the last page.
        pageNum = 0

' Both the page-break jump and the normal end arrive here to draw the borders and column
' separators between N and T. The separator positions are fixed and do not follow the checked
' price columns.
L18:
        PDrawWidth = 1
        PrintLine(e, L, N, L, T)
        PDrawWidth = 0.25
        PrintLine(e, 115, N, 115, T)
        PrintLine(e, 350, N, 350, T)
        PrintLine(e, 405, N, 405, T)
        PrintLine(e, 480, N, 480, T)
        PrintLine(e, 555, N, 555, T)
        PrintLine(e, 630, N, 630, T)
        PrintLine(e, 705, N, 705, T)
        PrintLine(e, 735, N, 735, T)
        PDrawWidth = 1
        PrintLine(e, 765, N, 765, T)
        ' A continued page ends with a thin rule and a notice; the last page gets its bottom rule
        ' at the current pen width.
        If pageNum > 0 Then
            PDrawWidth = 0.25
            PrintLine(e, 10, T, 765, T)
            T = T + 10
            PrintText(e, "*** MORE ON NEXT PAGE ***", 5, T, True)
        Else
            PrintLine(e, 10, T, 765, T)
            PDrawWidth = 0.25
        End If
        Exit Sub
' Any runtime error reports the current row J and the error, and pageNum is reset to 0 as at the
' normal end.
L1:
        MsgBox("line" & Str(J) & " Error in document " & Str(Err.Number) & Err.Description)
        pageNum = 0
    End Sub

    ''' <summary>
    ''' Prints one part row at T, which is passed by reference and comes back 16 points lower for
    ''' each printed row, plus any change from the description. A part prints only if AddValInStock0
    ''' is "Y" or stockall is Yes; otherwise T and CNT are left unchanged.
    ''' </summary>
    Public Sub PrintretailLine(ByVal e As Object, ByRef T As Integer, ByVal AC As Integer, ByVal stk As Integer)
        Dim BAL As Decimal
        Dim n As Decimal
        Dim tradeEx As Decimal
        Dim y As Decimal
        Dim S As Integer
        S = 480

        If parttemp0(AC).AddValInStock0 = "Y" Or stockall = vbYes Then
            CNT = CNT + 1
            PrintText(e, Trim(parttemp0(AC).partnum0), 12, T, True)
            Rub = Trim(parttemp0(AC).partname0)
            If Rub <> "" Then
                ' Only the first letter is upper-cased, so "bolt" becomes "Bolt"; a one-character
                ' name takes Mid with length 0 and just becomes upper case.
                Rub = UCase(Mid(Rub, 1, 1)) & Mid(Rub, 2, Len(Rub) - 1)
                TextLongprint(e, Rub, 230, 117, T, 2, 11, 0)
                ' T is lowered by 11, the spacing passed to TextLongprint, before the remaining
                ' columns are printed on T.
                T = T - 11

            End If
            If stk = vbYes Then
                PrintText(e, Format(Val(parttemp0(AC).Stock0), "0"), 403, T, False)
            End If
            If wholesaleCk.Checked Then

                ' Each ex-tax value is the stored price less what GetTaxF returns for that price,
                ' the cost, the tax rate and TaxBeforMarkup0. The format "0.00##" shows two to
                ' four decimals, so 12.5 prints as 12.50 and 12.3456 prints in full.
                negtot = GetTaxF(Val(parttemp0(AC).Cost0), Val(parttemp0(AC).WholeSale0), Val(parttemp0(AC).Tax0), Val(parttemp0(AC).TaxBeforMarkup0))
                y = CDec(Val(parttemp0(AC).WholeSale0)) - negtot
                PrintText(e, cy & Format(y, "0.00##"), 480, T, False)
                S = S + 75
            End If
            If bulkCk.Checked Then
                negtot = GetTaxF(Val(parttemp0(AC).Cost0), Val(parttemp0(AC).Bulk0), Val(parttemp0(AC).Tax0), Val(parttemp0(AC).TaxBeforMarkup0))
                n = CDec(Val(parttemp0(AC).Bulk0)) - negtot
                PrintText(e, cy & Format(n, "0.00##"), S, T, False)
                S = S + 75
            End If
            If TradeCk.Checked Then
                negtot = GetTaxF(Val(parttemp0(AC).Cost0), Val(parttemp0(AC).Trade0), Val(parttemp0(AC).Tax0), Val(parttemp0(AC).TaxBeforMarkup0))
                tradeEx = CDec(Val(parttemp0(AC).Trade0)) - negtot
                PrintText(e, cy & Format(tradeEx, "0.00##"), S, T, False)
                S = S + 75
            End If
            ' These column tests mirror the header tests in printretaillist; changing one without
            ' the other puts values under the wrong headings.
            If RetailCk.Checked And S < 700 Then
                negtot = GetTaxF(Val(parttemp0(AC).Cost0), Val(parttemp0(AC).Retail0), Val(parttemp0(AC).Tax0), Val(parttemp0(AC).TaxBeforMarkup0))

                BAL = CDec(Val(parttemp0(AC).Retail0)) - negtot
                PrintText(e, cy & Format(BAL, "0.00##"), S, T, False)
                S = S + 75
            End If
            If RetailCk.Checked And S < 710 Then

                PrintText(e, cy & Format(Val(parttemp0(AC).Retail0), "0.00##"), S, T, False)
                S = S + 75
            End If
            If wholesaleCk.Checked And S < 710 Then

                PrintText(e, cy & Format(CDec(Val(parttemp0(AC).WholeSale0)), "0.00##"), S, T, False)
                S = S + 75
            End If
            If bulkCk.Checked And S < 710 Then

                PrintText(e, cy & Format(CDec(Val(parttemp0(AC).Bulk0)), "0.00##"), S, T, False)
                S = S + 75
            End If
            If TradeCk.Checked And S < 710 Then
                PrintText(e, cy & Format(CDec(Val(parttemp0(AC).Trade0)), "0.00##"), S, T, False)
                S = S + 75
            End If
            ' Tax and points go to fixed positions near the right border, however many price
            ' columns fit.
            PrintText(e, Trim(parttemp0(AC).tax0), 710, T, True)
            PrintText(e, parttemp0(AC).Points0, 740, T, True)
            ' 14 points for the row text, then a thin rule and 2 more, giving 16 per part.
            T = T + 14
            PDrawWidth = 0.25
            PrintLine(e, 10, T, 765, T)
            T = T + 2

        End If

    End Sub

    ''' <summary>
    ''' Prints the detail sheet for partrec0 using the option boxes on partInputForm. Labels are
    ''' printed in one pass and values in a second pass that restarts at the same top position U.
    ''' </summary>
    Public Sub partprint(ByVal e As Object)
        Dim L As Integer
        Dim T As Integer
        Dim U As Integer

        If J = 0 Then
            J = 1
            CNT = 0
        End If

        On Error GoTo L1
        Rub = "Part Details " & Format(Now, "short Date")
        If pageNum = 1 And partInputForm.letterheadCk.Checked Then
            PrintLetterhead(e)
            L = 10
            T = 195
            PDrawWidth = 1.5
            PrintLine(e, L, T, 765, T)
            T = T + 25
        Else
            PrintTopBox(e, Rub, 0)
            L = 10
            T = 85
        End If

        PFontSize = 8
        PFontName = "Arial"
        H = T
        ' From here errors jump to L9, so a missing or unreadable picture skips the image and
        ' printing continues with the text; the L1 handler covers only the steps above.
        On Error GoTo L9
        Trim(partrec0.partpict0)
        If Trim(partrec0.partpict0) <> "" Then
            ' The picture is looked up in the Pictures folder under NetPath; when the file is
            ' missing, white.JPG at NetPath is loaded instead, so the 220-point image area is
            ' kept.
            Dim pic As New System.IO.FileInfo(NetPath & ("Pictures\" & Trim(partrec0.partpict0)))
            If pic.Exists = True Then
                partInputForm.Pictureview.ImageLocation = NetPath & ("Pictures\" & Trim(partrec0.partpict0))
            Else
                partInputForm.Pictureview.ImageLocation = NetPath & ("white.JPG")
            End If
            pic = Nothing
            partInputForm.Pictureview.Load()

            PrintPicture(e, partInputForm.Pictureview, L, T, 0, 200)
            T = T + 220
        Else
            T = T + 20
        End If
L9:
        ' After L9 a failing statement is skipped and printing carries on with the next one.
        On Error Resume Next
        ' If the jump to L9 came before T moved, comparing with H, set to T above, adds the same
        ' 20-point gap as the no-picture branch.
        If H = T Then T = T + 20
        L = 200
        PFontItalic = False
        PFontSize = 10
        PFontBold = True
        U = T
        ' Labels start at 200; each line steps 18 points, section gaps use 28, and the description
        ' line adds only 10 before the first price row.
        PrintText(e, "Barcode/Part No.  =  ", L, T, False)
        T = T + 18

        PrintText(e, "Catalogue/Part No.  =  ", L, T, False)
        T = T + 18
        PrintText(e, "Part Group Name  =  ", L, T, False)
        T = T + 18
        PrintText(e, "Part Description  =  ", L, T, False)
        T = T + 10
        If partInputForm.wholesaleCk.Checked Then
            T = T + 18

            PrintText(e, "Ex Wholesale Price  =  ", L, T, False)
            PrintText(e, "Wholesale Price  =  ", L + 300, T, False)
        End If
        If partInputForm.bulkCk.Checked Then
            T = T + 18
            PrintText(e, "Ex Bulk Price  =  ", L, T, False)
            PrintText(e, "Bulk Price  =  ", L + 300, T, False)
        End If
        If partInputForm.TradeCk.Checked Then
            T = T + 18
            PrintText(e, "Ex Trade Price  =  ", L, T, False)
            PrintText(e, "Trade Price  =  ", L + 300, T, False)
        End If

        If partInputForm.RetailCk.Checked Then
            T = T + 18
            PrintText(e, "Ex Retail Price  =  ", L, T, False)
            PrintText(e, "Retail Price  =  ", L + 300, T, False)
        End If
        T = T + 28
        PrintText(e, "Points Per Dollar  =  ", L, T, False)
        T = T + 18
        PrintText(e, "Tax Percentage  =  ", L, T, False)
        T = T + 18
        PrintText(e, "Uints In Stock  =  ", L, T, False)
        T = T + 18
        PrintText(e, "Units Per Pack  =  ", L, T, False)
        T = T + 18
        PrintText(e, "Weight of Part  =  ", L, T, False)
        T = T + 18
        PrintText(e, "Height of Part  =  ", L, T, False)
        T = T + 18
        PrintText(e, "Width of Part  =  ", L, T, False)
        T = T + 18
        PrintText(e, "Depth of Part  =  ", L, T, False)
        T = T + 28
        PrintText(e, "Note on Part  =  ", L, T, False)


        ' Returns to U and repeats the same vertical steps, including the checkbox-dependent price
        ' rows, so each value lines up with its label; both passes must be changed together.
        T = U
        PFontItalic = False
        PFontSize = 10
        PFontBold = False
        L = L + 5
        PrintText(e, partrec0.partnum0, L, T, True)
        T = T + 18

        PrintText(e, partrec0.catalogNum0, L, T, True)
        T = T + 18
        PrintText(e, partrec0.groupNam0, L, T, True)
        T = T + 18
        PrintText(e, partrec0.partname0, L, T, True)
        T = T + 10
        If partInputForm.wholesaleCk.Checked Then
            T = T + 18
            ' The ex-tax price at L + 110 keeps up to four decimals, while the full price at L +
            ' 400 is rounded to two. negtot and postot are shared fields overwritten for each
            ' price row.
            negtot = GetTaxF(Val(partrec0.Cost0), Val(partrec0.WholeSale0), Val(partrec0.Tax0), Val(partrec0.TaxBeforMarkup0))
            postot = CDec(Val(partrec0.WholeSale0)) - negtot
            PrintText(e, cy & Format(postot, "0.00##"), L + 110, T, False)

            PrintText(e, cy & Format(Val(partrec0.WholeSale0), "0.00"), L + 400, T, False)
        End If
        If partInputForm.bulkCk.Checked Then
            T = T + 18
            negtot = GetTaxF(Val(partrec0.Cost0), Val(partrec0.Bulk0), Val(partrec0.Tax0), Val(partrec0.TaxBeforMarkup0))
            postot = CDec(Val(partrec0.Bulk0)) - negtot
            PrintText(e, cy & Format(postot, "0.00##"), L + 110, T, False)

            PrintText(e, cy & Format(Val(partrec0.Bulk0), "0.00"), L + 400, T, False)
        End If
        If partInputForm.TradeCk.Checked Then
            T = T + 18
            negtot = GetTaxF(Val(partrec0.Cost0), Val(partrec0.Trade0), Val(partrec0.Tax0), Val(partrec0.TaxBeforMarkup0))
            postot = CDec(Val(partrec0.Trade0)) - negtot
            PrintText(e, cy & Format(postot, "0.00##"), L + 110, T, False)

            PrintText(e, cy & Format(Val(partrec0.Trade0), "0.00"), L + 400, T, False)
        End If
        If partInputForm.RetailCk.Checked Then

            T = T + 18
            negtot = GetTaxF(Val(partrec0.Cost0), Val(partrec0.Retail0), Val(partrec0.Tax0), Val(partrec0.TaxBeforMarkup0))
            postot = CDec(Val(partrec0.Retail0)) - negtot
            PrintText(e, cy & Format(postot, "0.00##"), L + 110, T, False)

            PrintText(e, cy & Format(Val(partrec0.Retail0), "0.00"), L + 400, T, False)
        End If
        T = T + 28


        PrintText(e, partrec0.Points0, L, T, True)
        T = T + 18
        ' The tax rate is printed with no decimals and followed by a percent sign.
        PrintText(e, Format(Val(partrec0.Tax0), "0") & "%", L, T, True)
        T = T + 18
        PrintText(e, partrec0.Stock0, L, T, True)
        T = T + 18
        PrintText(e, partrec0.PerPack0, L, T, True)
        T = T + 18
        PrintText(e, partrec0.Weight0, L, T, True)
        T = T + 18
        PrintText(e, partrec0.Height0, L, T, True)
        T = T + 18
        PrintText(e, partrec0.Width0, L, T, True)
        T = T + 18
        PrintText(e, partrec0.Thick0, L, T, True)
        T = T + 28
        PrintText(e, partrec0.partnote0, L, T, True)
        ' pageNum 0 marks the sheet as complete after a single page.
        pageNum = 0
        Exit Sub

' Errors raised before L9 report J and the error, and pageNum is reset to 0 as at the normal end.
L1:
        MsgBox("line" & Str(J) & " Error in document " & Str(Err.Number) & Err.Description)
        pageNum = 0
    End Sub

End Class
End Namespace
