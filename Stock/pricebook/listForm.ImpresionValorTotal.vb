' Prints three stock value reports through the shared PrintTopBox, PrintText and PrintLine
' helpers: a one-row total for the current file, a stock take difference listing, and a per-file
' value table with totals. Each print routine keeps its place across pages in the form-level row
' cursor J. J is set to 1 only when it is zero, and rows advance it. When YP passes 1050 the
' routine jumps to nextpage, closes the columns, prints a continuation note with pageNum above
' zero and exits, leaving J at the next row. Running totals live in shared fields that the line
' routines add to, so they carry over between pages.
Imports System.Math
Imports EaseWinControl
Imports VB = Microsoft.VisualBasic
Namespace pricebook
Partial Public Class listForm
    Inherits System.Windows.Forms.Form

#Region "printselect"
    ''' <summary>
    ''' Prints the header, then walks parts 1 to temparayENDI through PrintTotValueLine. When
    ''' printselect is 6, only the rows selected in Listall are used. No row is printed per part;
    ''' the routine ends with a single row of accumulated totals labelled with FILENAME.
    ''' </summary>
    Public Sub printTotValuelist(ByVal e)
        ' A zero J marks the first page, so the scan starts at row 1; later pages resume at the J
        ' left by the previous call.
        If J = 0 Then J = 1 : CNT = 0
        On Error GoTo handler
        If printselect = 6 Then
            Rub = "Selected items in list total value"
        Else
            Rub = "All items in list total value"
        End If
        ' Any stockall value other than 6 limits the totals to parts whose AddValInStock0 is "Y",
        ' matching the test in PrintTotValueLine.
        If stockall <> 6 Then
            Rub = Rub & " tagged as 'stock held'"
        End If
        PrintTopBox(e, Rub, 0)
        PFontSize = 10 : PFontBold = True : PFontItalic = True
        Dim LNO As Integer = 10 : Dim YP As Integer = 80
        Dim S As String
        S = "Stock File" : PrintText(e, S, 5, YP, True)
        S = "Stock Cost" : PrintText(e, S, 200, YP, False)
        S = " Normally Held" : PrintText(e, S, 350, YP, False)
        S = " Difference> cost - held" : PrintText(e, S, 500, YP, False)
        S = " Wholesale Value" : PrintText(e, S, 625, YP, False)
        S = " Retail Value" : PrintText(e, S, 760, YP, False)
        YP = YP + 20
        PDrawWidth = 1.5 : PrintLine(e, 10, YP, 765, YP) : PDrawWidth = 1
        PFontName = "Arial" : PFontSize = 8 : PFontBold = False : PFontItalic = False
        YP = YP + 5
        PFontSize = 8
        ' Totals are cleared only when starting at row 1, so a continued page keeps adding to the
        ' same sums.
        If J = 1 Then
            negtot = 0 : postot = 0 : tot = 0 : subtot = 0 : Gtot = 0
        End If
        If printselect = 6 Then
            Do Until J > temparayENDI
                ' Listall items are indexed from zero while parttemp0 rows start at 1, hence J -
                ' 1.
                If Me.Listall.Items.Item(J - 1).Selected = True Then
                    PrintTotValueLine(e, YP, J, 0)
                    ' J is advanced before the jump, so the next call resumes after the row just
                    ' handled rather than repeating it.
                    If YP > 1050 AndAlso SelectedAfter(J) Then J = J + 1 : pageNum += 1 : GoTo nextpage
                End If
                J += 1
            Loop
        Else
            Do Until J > temparayENDI
                PrintTotValueLine(e, YP, J, 0)
                J += 1
                ' J is already advanced here, so the break leaves J on the first unhandled row.
                If YP > 1050 And J < temparayENDI Then pageNum += 1 : GoTo nextpage
            Loop
        End If
        S = Trim(FILENAME) : PrintText(e, S, 11, YP, True)
        S = cy & Format(subtot, "0.00") : PrintText(e, S, 200, YP, False)
        S = cy & Format(negtot, "0.00") : PrintText(e, S, 350, YP, False)
        ' Cost total minus normally-held total; for example, subtot 500 and negtot 300 print
        ' 200.00.
        S = cy & Format(subtot - negtot, "0.00") : PrintText(e, S, 500, YP, False)
        S = cy & Format(Gtot, "0.00") : PrintText(e, S, 625, YP, False)
        S = cy & Format(tot, "0.00") : PrintText(e, S, 765, YP, False)
        YP = YP + 14
        PDrawWidth = 0.25
        YP = YP + 4
        PDrawWidth = 1
        ' Setting pageNum to 0 marks the last page, so the test after nextpage falls through and
        ' closes the box instead of printing the continuation note.
        PrintLine(e, 10, YP, 765, YP) : PDrawWidth = 1 : pageNum = 0
nextpage:
        ' Column rules run from Y 100 down to the current YP on both continued and final pages.
        PDrawWidth = 1 : PrintLine(e, 10, 100, 10, YP) : PDrawWidth = 0.25
        PrintLine(e, 75, 100, 75, YP)
        PrintLine(e, 200, 100, 200, YP)
        PrintLine(e, 350, 100, 350, YP)
        PrintLine(e, 500, 100, 500, YP)
        PrintLine(e, 625, 100, 625, YP)
        PDrawWidth = 1 : PrintLine(e, 765, 100, 765, YP)
        If pageNum > 0 Then
            PDrawWidth = 0.25 : PrintLine(e, 10, YP, 765, YP) : YP = YP + 10
            S = "*** MORE ON NEXT PAGE ***" : PrintText(e, S, 5, YP, True) : Exit Sub
        End If
        PrintLine(e, 10, YP, 765, YP) : PDrawWidth = 0.25
        Exit Sub
handler:
        ' Reports the failing row J and resets pageNum to 0, the same value a finished report
        ' leaves.
        MsgBox("line" & Str(J) & " Error in document " & Str(Err.Number) & Err.Description)
        pageNum = 0
    End Sub
    ''' <summary>
    ''' Adds one part's values to the shared totals; T and the incoming Qt are not used as inputs.
    ''' Example with tax added: cost 10 and tax 15 give postot 11.50. Stock 4 adds 46 to subtot,
    ''' NormHeld0 2 adds 23 to negtot, wholesale 12 adds 48 to Gtot, and retail 20 adds 80 to tot.
    ''' </summary>
    Public Sub PrintTotValueLine(ByVal e As Object, ByRef T As Integer, ByVal AC As Integer, ByVal Qt As Decimal)
        If parttemp0(AC).AddValInStock0 = "Y" Or stockall = 6 Then
            Dim ta As Decimal
            ' Tax is added to cost only when TaxBeforMarkup0 is nonzero; otherwise the bare cost
            ' is used.
            If Val(parttemp0(AC).TaxBeforMarkup0) <> 0 Then ta = Val(parttemp0(AC).cost0) * (Val(parttemp0(AC).tax0) / 100) Else ta = 0
            postot = CDec(Val(parttemp0(AC).cost0)) + ta 'cost with tax if tax if incl
            ' Negative stock on a part whose minstk0 is "1" counts as zero, so it cannot reduce
            ' the totals.
            If Val(parttemp0(AC).Stock0) < 0 And parttemp0(AC).minstk0 = "1" Then
                Qt = 0
            Else
                Qt = Val(parttemp0(AC).Stock0)
            End If
            Gtot = Gtot + CDec(Val(parttemp0(AC).wholeSale0) * Qt) 'gtot contains all goods total at wholesale price 
            tot = tot + CDec(Val(parttemp0(AC).Retail0) * Qt)   'tot contains all goods total at retail price
            subtot = subtot + (postot * Qt)  'contains all goods total at cost price
            ' The normally-held value uses the taxed cost times NormHeld0, not the stock on hand.
            negtot = negtot + (postot * CDec(Val(parttemp0(AC).NormHeld0))) 'total value of items normally held
        End If
    End Sub
#End Region
#Region "printselectstk"
    ''' <summary>
    ''' Lists parts whose current stock differs from oldStock0, with quantity and value differences,
    ''' then prints the summed value difference held in postot on the last page.
    ''' </summary>
    Public Sub PrintStkDiffList(ByVal e)
        ' postot is cleared only on the first call, so the difference total spans all pages.
        If J = 0 Then J = 1 : CNT = 0 : postot = 0
        On Error GoTo handler
        If printselect = 6 Then
            Rub = "Selected Items in '" & FILENAME & "' File Stock Take Difference."
        Else
            Rub = "Items in '" & FILENAME & "' File Stock Take Difference."
        End If
        If stockall <> 6 Then
            Rub = Rub & " tagged as stock held."
        End If
        PrintTopBox(e, Rub, 0)
        PFontSize = 10 : PFontBold = True : PFontItalic = True
        Dim LNO As Integer = 10 : Dim YP As Integer = 80
        Dim S As String
        S = "No." : PrintText(e, S, 10, YP, True)
        S = "Part/Barcode -" : PrintText(e, S, 65, YP, True)
        S = "Description -" : PrintText(e, S, 155, YP, True)
        S = " Catalogue" : PrintText(e, S, 230, YP, True)
        S = "Cost / Bin" : PrintText(e, S, 340, YP, True)
        S = "Old-Stock" : PrintText(e, S, 413, YP, True)
        S = "Stock" : PrintText(e, S, 505, YP, True)
        S = "Difference#" : PrintText(e, S, 630, YP, False)
        S = "Difference$" : PrintText(e, S, 705, YP, False)
        S = " Tax" : PrintText(e, S, 755, YP, False)
        YP = YP + 20
        PDrawWidth = 1.5 : PrintLine(e, 10, YP, 765, YP) : PDrawWidth = 1
        PFontName = "Arial" : PFontSize = 8 : PFontBold = False : PFontItalic = False
        YP = YP + 5
        PFontSize = 8
        ' Uses the same selected-or-all walk and page-break rules as the total value report, but
        ' here PrintStkDiffLine moves YP for each printed row.
        If printselect = 6 Then
            Do Until J > temparayENDI
                If Me.Listall.Items.Item(J - 1).Selected = True Then
                    PrintStkDiffLine(e, YP, J, 0, 0)
                    If YP > 1050 AndAlso SelectedAfter(J) Then J = J + 1 : pageNum += 1 : GoTo nextpage
                End If
                J += 1
            Loop
        Else
            Do Until J > temparayENDI
                PrintStkDiffLine(e, YP, J, 0, 0)
                J += 1
                If YP > 1050 And J < temparayENDI Then pageNum += 1 : GoTo nextpage
            Loop
        End If
        If P = 0 Then YP = YP - 2 Else YP = YP + 5
        PDrawWidth = 1 : PrintLine(e, 10, YP, 765, YP) : PDrawWidth = 1 : pageNum = 0
nextpage:
        PDrawWidth = 1 : PrintLine(e, 10, 100, 10, YP) : PDrawWidth = 0.25
        PrintLine(e, 52, 100, 52, YP)
        PrintLine(e, 330, 100, 330, YP)
        PrintLine(e, 405, 100, 405, YP)
        PrintLine(e, 480, 100, 480, YP)
        PrintLine(e, 555, 100, 555, YP)
        PrintLine(e, 630, 100, 630, YP)
        PrintLine(e, 705, 100, 705, YP)
        PDrawWidth = 1 : PrintLine(e, 765, 100, 765, YP)
        If pageNum > 0 Then
            PDrawWidth = 0.25 : PrintLine(e, 10, YP, 765, YP) : YP = YP + 10
            S = "*** MORE ON NEXT PAGE ***" : PrintText(e, S, 5, YP, True) : Exit Sub
        End If
        PrintLine(e, 10, YP, 765, YP) : PDrawWidth = 0.25
        ' The grand total is printed only after the final page's box is closed.
        YP = YP + 10 : PFontBold = True
        S = "Total =" : PrintText(e, S, 600, YP, False)
        PFontBold = False
        S = cy & Format(postot, "0.00") : PrintText(e, S, 705, YP, False)
        Exit Sub
handler:
        MsgBox("line" & Str(J) & " Error in document " & Str(Err.Number) & Err.Description)
        pageNum = 0
    End Sub
    ''' <summary>
    ''' The qt and oqt arguments are overwritten from the part record. negtot is reused as scratch:
    ''' first the quantity difference, then the value difference. Example: old stock 5, stock 8 and
    ''' cost 2.50 give a difference of 3, a value of 7.50, and add 7.50 to postot.
    ''' </summary>
    Public Sub PrintStkDiffLine(ByVal e As Object, ByRef T As Integer, ByVal AC As Integer, ByVal qt As Decimal,
                                ByVal oqt As Decimal)
        ' This clears the normally-held total used by the value report, so the two reports cannot
        ' share negtot.
        negtot = 0
        If Val(parttemp0(AC).oldStock0) < 0 And parttemp0(AC).minstk0 = "1" Then
            oqt = 0
        Else
            oqt = Val(parttemp0(AC).oldStock0)
        End If
        If Val(parttemp0(AC).Stock0) < 0 And parttemp0(AC).minstk0 = "1" Then
            qt = 0
        Else qt = Val(parttemp0(AC).Stock0)
        End If
        negtot = qt - oqt
        If parttemp0(AC).AddValInStock0 = "Y" Or stockall = 6 Then
            ' Unchanged parts print nothing and do not advance the CNT row number.
            If negtot = 0 Then Exit Sub
            Dim S As String
            CNT = CNT + 1 : S = Trim(Str(CNT)) : PrintText(e, S, 12, T, True)
            S = Trim(parttemp0(AC).partnum0) : PrintText(e, S, 55, T, True)
            S = Trim(parttemp0(AC).catalogNum0) : PrintText(e, S, 172, T, True)
            S = cy & Format(Val(parttemp0(AC).cost0), "0.00") : PrintText(e, S, 405, T, False)
            ' The second print band sits 6 units below the part number line.
            T = T + 6 : S = Format(oqt, "0.00") : PrintText(e, S, 480, T, False)
            S = Format(qt, "0.00") : PrintText(e, S, 555, T, False)
            S = Format(negtot, "0.00") : PrintText(e, S, 630, T, False) 'this is qty difference
            negtot = CDec(Val(parttemp0(AC).cost0)) * negtot
            S = cy & Format(negtot, "0.00") : PrintText(e, S, 705, T, False)   'this is value difference
            postot = postot + negtot
            S = Trim(parttemp0(AC).tax0) : PrintText(e, S, 745, T, False) : T = T + 6
            S = Trim(parttemp0(AC).partname0) : PrintText(e, S, 70, T, True)
            S = Trim(parttemp0(AC).bin0) : PrintText(e, S, 340, T, True)
            T = T + 14
            ' A printed row moves T down by 28 in all (6 + 6 + 14 + 2), which feeds the caller's
            ' 1050 page test.
            PDrawWidth = 0.25 : PrintLine(e, 10, T, 765, T) : T = T + 2
        End If
    End Sub
    ''' <summary>
    ''' Prints one row per file from the fname, stk, Held, whole and retal arrays, indexed 1 to
    ''' selec. It then prints stktot, heldTot, wgtot and retot as the totals row; none of these
    ''' values are computed here.
    ''' </summary>
    Public Sub printTotValueAll(ByVal e)
        If J = 0 Then J = 1 : CNT = 0
        On Error GoTo handler
        Rub = "Total Value of parts"
        If stockall <> 6 Then
            Rub = Rub & " tagged as 'stock held'"
        End If
        PrintTopBox(e, Rub, 0)
        PFontSize = 10 : PFontBold = True : PFontItalic = True
        Dim LNO As Integer = 10 : Dim YP As Integer = 80
        Dim S As String
        S = "Stock File" : PrintText(e, S, 5, YP, True)
        S = "Stock Cost" : PrintText(e, S, 200, YP, False)
        S = " Normally Held" : PrintText(e, S, 350, YP, False)
        S = " Difference> cost - held" : PrintText(e, S, 500, YP, False)
        S = " Wholesale Value" : PrintText(e, S, 625, YP, False)
        S = " Retail Value" : PrintText(e, S, 760, YP, False)
        YP = YP + 20
        PDrawWidth = 1.5 : PrintLine(e, 10, YP, 765, YP) : PDrawWidth = 1
        PFontName = "Arial" : PFontSize = 8 : PFontBold = False : PFontItalic = False
        YP = YP + 5
        PFontSize = 8
        Do Until J = selec + 1
            YP = YP + 4
            ' LastIndexOf is zero-based, so it equals the count of characters before the last dot;
            ' "Tools.dat" gives 5 and prints "Tools".
            S = Mid(fname(J), 1, fname(J).LastIndexOf(".")) : PrintText(e, S, 11, YP, True)
            S = cy & Format(stk(J), "0.00") : PrintText(e, S, 200, YP, False)
            S = cy & Format(Held(J), "0.00") : PrintText(e, S, 350, YP, False)
            S = cy & Format(stk(J) - Held(J), "0.00") : PrintText(e, S, 500, YP, False)
            S = cy & Format(whole(J), "0.00") : PrintText(e, S, 625, YP, False)
            S = cy & Format(retal(J), "0.00") : PrintText(e, S, 765, YP, False)
            YP = YP + 14
            PDrawWidth = 0.25 : PrintLine(e, 10, YP, 765, YP)
            J = J + 1
            ' The page test runs after every row, and each row uses 18 units of YP (4 + 14).
            If YP > 1050 Then
                pageNum = pageNum + 1 : GoTo nextpage
            End If
        Loop
        YP = YP + 4
        PrintLine(e, 10, YP, 765, YP)
        YP = YP + 4
        S = "TOTALS" : PrintText(e, S, 15, YP, True)
        S = cy & Format(stktot, "0.00") : PrintText(e, S, 200, YP, False)
        S = cy & Format(heldTot, "0.00") : PrintText(e, S, 350, YP, False)
        S = cy & Format(stktot - heldTot, "0.00") : PrintText(e, S, 500, YP, False)
        S = cy & Format(wgtot, "0.00") : PrintText(e, S, 625, YP, False)
        S = cy & Format(retot, "0.00") : PrintText(e, S, 765, YP, False)
        YP = YP + 14
        PDrawWidth = 0.25
        YP = YP + 4
        PDrawWidth = 1
        ' Reaching this point means every file row is printed, so pageNum goes back to 0 and the
        ' box is closed below.
        PrintLine(e, 10, YP, 765, YP) : PDrawWidth = 1 : pageNum = 0
nextpage:
        PDrawWidth = 1 : PrintLine(e, 10, 100, 10, YP) : PDrawWidth = 0.25
        PrintLine(e, 75, 100, 75, YP)
        PrintLine(e, 200, 100, 200, YP)
        PrintLine(e, 350, 100, 350, YP)
        PrintLine(e, 500, 100, 500, YP)
        PrintLine(e, 625, 100, 625, YP)
        PDrawWidth = 1 : PrintLine(e, 765, 100, 765, YP)
        If pageNum > 0 Then
            PDrawWidth = 0.25
            PrintLine(e, 10, YP, 765, YP)
            YP = YP + 10
            S = "*** MORE ON NEXT PAGE ***" : PrintText(e, S, 5, YP, True) : Exit Sub
        End If
        PrintLine(e, 10, YP, 765, YP) : PDrawWidth = 0.25
        Exit Sub
handler:
        MsgBox("line" & Str(J) & " Error in document " & Str(Err.Number) & Err.Description)
        pageNum = 0
    End Sub
#End Region
End Class
End Namespace
