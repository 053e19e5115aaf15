Imports EaseWinControl
Namespace pricebook
Partial Public Class listForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region


#Region "printing reports"

    '=================================================================================================
    '       printing total value report for stock
    '=================================================================================================
    Public Sub printTotValuelist(ByVal e As Object)

        ' Prints one page per call. J, the totals and pageNum are kept outside this routine, so a
        ' call that stops at a page break leaves J on the next entry and the following call
        ' carries on from there. J = 0 starts a new report.
        Dim pn As Integer                       'denotes if there is more to follow
        Dim T As Integer
        Dim D As Integer
        Dim L As String

        If J = 0 Then
            J = 1
            CNT = 0
        End If
        On Error GoTo TotValueprinterr
        '-------------------------------------------------------------------------------------    
        '    body of report
        '------------------------------------------------------------------------------------- 

        If printselect = 6 Then Rub = "Selected items in list total value" Else Rub = "All items in list total value"
        If stockall <> 6 Then Rub = Rub & " tagged as 'stock held'"

        PrintTopBox(e, Rub, 0)
        PFontSize = 10
        PFontBold = True
        PFontItalic = True
        D = 10                  '   number column
        T = 80                  '   main text column
        L = "Stock File"
        PrintText(e, L, 5, T, True)                'filename column
        L = "Stock Cost"
        PrintText(e, L, 200, T, False) 'qty column
        L = " Normally Held"
        PrintText(e, L, 350, T, False)    'stock normally held column
        L = " Difference> cost - held"
        PrintText(e, L, 500, T, False)    'difference column  
        L = " Wholesale Value"
        PrintText(e, L, 625, T, False)    'wholesale value column
        L = " Retail Value"
        PrintText(e, L, 760, T, False)    'retail value column

        T = T + 20
        PDrawWidth = 1.5              'Draws a line (e,x,y) to (e,x1,y1)
        PrintLine(e, 10, T, 765, T)
        PDrawWidth = 1
        PFontName = "Arial"
        PFontSize = 8
        PFontBold = False
        PFontItalic = False
        T = T + 5
        PFontSize = 8

        ' Totals clear only on the first page. Later pages keep adding to them, so the totals line
        ' on the last page covers every page.
        If J = 1 Then
            negtot = 0
            postot = 0
            tot = 0
            subtot = 0
            Gtot = 0
        End If
        If printselect = 6 Then                                                 'If part is selected
            Do Until J > temparayENDI
                ' Listall rows count from 0 while parttemp0 entries count from 1, hence J - 1.
                If Listall.Items(J - 1).Selected Then                           'If part is visibly selected or hilited on the listview
                    PrintTotValueLine(e, T, J, 0)
                    If T > 1050 Then                                            'recognises end of page
                        ' The GoTo skips the loop's own increment, so J is moved on here or the
                        ' same entry would be handled again on the next page.
                        J = J + 1
                        pageNum = pageNum + 1
                        GoTo prntTotValList
                    End If
                End If
                J = J + 1
            Loop
        Else
            Do Until J > temparayENDI                                           ' Loops to see if past end of array
                PrintTotValueLine(e, T, J, 0)                                   'read array & print each line
                J = J + 1
                ' No break is taken once only the last entry remains, so that entry goes on this
                ' page even below 1050.
                If T > 1050 And J < temparayENDI Then                           'recognises end of page
                    pageNum = pageNum + 1
                    GoTo prntTotValList
                End If
            Loop
        End If
        L = Trim(FILENAME)                   '   total middle line
        PrintText(e, L, 11, T, True)
        L = cy & Format(subtot, "0.00")
        PrintText(e, L, 200, T, False)
        L = cy & Format(negtot, "0.00")
        PrintText(e, L, 350, T, False) '   totals for line difference
        ' The difference is stock cost less normally held cost. For subtot 500.00 and negtot
        ' 420.00 it prints 80.00.
        L = cy & Format(subtot - negtot, "0.00")
        PrintText(e, L, 500, T, False)
        L = cy & Format(Gtot, "0.00")
        PrintText(e, L, 625, T, False)
        L = cy & Format(tot, "0.00")
        PrintText(e, L, 765, T, False)
        T = T + 14
        PDrawWidth = 0.25
        T = T + 4
        PDrawWidth = 1
        PrintLine(e, 10, T, 765, T)             'correct space before extra info on report
        PDrawWidth = 1
        '-------------------------------------------------------------------------------------    
        '  end of body of report
        '-------------------------------------------------------------------------------------
        pageNum = 0                             'clears the pageNum integer to zero
prntTotValList:
        PDrawWidth = 1
        ' Column rules run from the header at 100 down to the current T, so they are drawn after
        ' the body, on full and part pages alike.
        PrintLine(e, 10, 100, 10, T)
        PDrawWidth = 0.25
        PrintLine(e, 75, 100, 75, T)
        PrintLine(e, 200, 100, 200, T)
        PrintLine(e, 350, 100, 350, T)
        PrintLine(e, 500, 100, 500, T)
        PrintLine(e, 625, 100, 625, T)
        PDrawWidth = 1
        PrintLine(e, 765, 100, 765, T)
        If pageNum > 0 Then
            '----------------------------------------------------------------------------------------------------
            '   this part adds on the margined part of the report so numbers dont get cut off on format 2 BR
            '----------------------------------------------------------------------------------------------------
            PDrawWidth = 0.25
            PrintLine(e, 10, T, 765, T)
            T = T + 10                              'print more to follow message
            L = "*** MORE ON NEXT PAGE ***"
            PrintText(e, L, 5, T, True)

            ' Leaving here skips the totals, which print only on the page where the entries run
            ' out.
            Exit Sub                                'leave the routine - not finished yet
        Else
            PrintLine(e, 10, T, 765, T)             'correct space before extra info on report
        End If

        PDrawWidth = 0.25
        '------------------------------------------------------------------------------------


        Exit Sub
TotValueprinterr:
        ' Shows the entry number J that failed. pageNum goes to 0 as for a finished report, while
        ' J keeps its value.
        MsgBox("line" & Str(J) & " Error in document " & Str(Err.Number) & Err.Description)
        pageNum = 0                             'clears the pageNum integer to zero
    End Sub
    '-----------------------------------------------------------------------------------------
    '   printing total value line 
    '-----------------------------------------------------------------------------------------
    Sub PrintTotValueLine(ByVal e As Object, ByRef T As Integer, ByVal AC As Integer, ByVal Qt As Decimal)


        ' Adds one entry to the running totals and prints nothing, so T does not move. An entry
        ' counts only when AddValInStock0 is "Y", unless stockall is 6. Val gives 0 for text that
        ' does not begin with a number, so such fields add nothing.
        Dim L As String
        Dim d As Decimal

        If parttemp0(AC).AddValInStock0 = "Y" Or stockall = 6 Then
            ' Unit cost includes tax when TaxBeforMarkup0 is non-zero. Cost 10.00 at tax 15 gives
            ' d = 1.50 and a unit cost of 11.50.
            If Val(parttemp0(AC).TaxBeforMarkup0) <> 0 Then                 ' calculates the tax part of the cost for those parts that have tax on their cost
                d = CDec(Val(parttemp0(AC).cost0) * (Val(parttemp0(AC).tax0) / 100))
            Else
                d = 0
            End If
            ' postot holds only this entry's unit cost here. The stock-take report uses the same
            ' field as its running money total.
            postot = CDec(Val(parttemp0(AC).cost0)) + d
            ' The Qt passed in is always replaced. Negative stock counts as 0 when minstk0 is "1".
            ' Otherwise it lowers the totals: stock -3 at unit cost 11.50 takes 34.50 off subtot.
            If Val(parttemp0(AC).Stock0) < 0 And parttemp0(AC).minstk0 = "1" Then Qt = 0 Else Qt = CDec(Val(parttemp0(AC).Stock0))
            Gtot = Gtot + CDec(Val(parttemp0(AC).wholeSale0) * Qt)        'Total value of items
            tot = tot + CDec(Val(parttemp0(AC).Retail0) * Qt)            'Total retail value of items
            subtot = subtot + postot * Qt                                'Total Amount in stock
            ' NormHeld0 is used as it stands, without the negative-stock rule applied to Qt.
            negtot = negtot + postot * CDec(Val(parttemp0(AC).NormHeld0))      'Total held in stock(times by cost)
        End If
    End Sub
    '--------------------------------------------------------------------------------------------------
    '      printing stock take difference report
    '--------------------------------------------------------------------------------------------------
    Public Sub PrintStkDiffList(ByVal e As Object)

        Dim pn As Integer                       'denotes if there is more to follow
        ' Prints one page of the stock-take difference report per call, resuming from J as the
        ' value report does. CNT and the money total postot reset only when J is 0, so numbering
        ' and the total run on across pages.
        Dim T As Integer
        Dim D As Integer
        Dim L As String

        If J = 0 Then
            J = 1
            CNT = 0
            postot = 0
        End If
        On Error GoTo stkdiffprinterr
        '-------------------------------------------------------------------------------------    
        '    body of report
        '------------------------------------------------------------------------------------- 

        If printselect = 6 Then Rub = "Selected Items in '" & FILENAME & "' File Stock Take Difference." Else Rub = "Items in '" & FILENAME & "' File Stock Take Difference."
        If stockall <> 6 Then Rub = Rub & " tagged as stock held."

        PrintTopBox(e, Rub, 0)
        PFontSize = 10
        PFontBold = True
        PFontItalic = True
        D = 10                  '   number column
        T = 80                  '   main text column
        L = "No."
        PrintText(e, L, 10, T, True)
        L = "Part/Barcode -"
        PrintText(e, L, 65, T, True)
        L = "Description -"
        PrintText(e, L, 155, T, True)
        L = " Catalogue"
        PrintText(e, L, 230, T, True)
        L = "Cost / Bin"
        PrintText(e, L, 340, T, True)
        L = "Old-Stock"
        PrintText(e, L, 413, T, True)
        L = "Stock"
        PrintText(e, L, 505, T, True)
        L = "Difference#"
        PrintText(e, L, 630, T, False)
        L = "Difference$"
        PrintText(e, L, 705, T, False)
        L = " Tax"
        PrintText(e, L, 755, T, False)


        T = T + 20
        PDrawWidth = 1.5              'Draws a line (e,x,y) to (e,x1,y1)
        PrintLine(e, 10, T, 765, T)
        PDrawWidth = 1
        PFontName = "Arial"
        PFontSize = 8
        PFontBold = False
        PFontItalic = False
        T = T + 5
        PFontSize = 8

        If printselect = 6 Then
            Do Until J > temparayENDI                                       'If part is selected 
                If Listall.Items(J - 1).Selected Then                           'If part is visibly selected or hilited on the listview
                    PrintStkDiffLine(e, T, J, 0, 0)
                    ' Each printed entry moves T down by 28, so the last entry on a page can end
                    ' as low as about 1078.
                    If T > 1050 Then                                         'Recognises end of page
                        ' J moves on before the jump, because the GoTo skips the loop's increment.
                        J = J + 1
                        pageNum = pageNum + 1
                        GoTo prntStkDiffList
                    End If
                End If
                J = J + 1
            Loop
        Else
            Do Until J > temparayENDI                                        ' Loops to see if past end of array
                PrintStkDiffLine(e, T, J, 0, 0) 'read array & print each line
                J = J + 1
                If T > 1050 And J < temparayENDI Then                        'Recognises end of page
                    pageNum = pageNum + 1
                    GoTo prntStkDiffList
                End If
            Loop
        End If

        ' When P is 0, T - 2 takes back the 2 added after the last entry's underline, so the
        ' closing rule sits on that underline.
        If P = 0 Then T = T - 2 Else T = T + 5              '   missing oone line from space for first total earlier

        PDrawWidth = 1
        PrintLine(e, 10, T, 765, T)             'correct space before extra info on report
        PDrawWidth = 1
        '-------------------------------------------------------------------------------------    
        '  end of body of report
        '-------------------------------------------------------------------------------------
        pageNum = 0                             'clears the pageNum integer to zero
prntStkDiffList:
        PDrawWidth = 1
        PrintLine(e, 10, 100, 10, T)
        PDrawWidth = 0.25
        PrintLine(e, 52, 100, 52, T)
        PrintLine(e, 330, 100, 330, T)
        PrintLine(e, 405, 100, 405, T)
        PrintLine(e, 480, 100, 480, T)
        PrintLine(e, 555, 100, 555, T)
        PrintLine(e, 630, 100, 630, T)
        PrintLine(e, 705, 100, 705, T)
        PDrawWidth = 1
        PrintLine(e, 765, 100, 765, T)
        If pageNum > 0 Then
            '----------------------------------------------------------------------------------------------------
            '   this part adds on the margined part of the report so numbers dont get cut off on format 2 BR
            '----------------------------------------------------------------------------------------------------
            PDrawWidth = 0.25
            PrintLine(e, 10, T, 765, T)
            T = T + 10                              'print more to follow message
            L = "*** MORE ON NEXT PAGE ***"
            PrintText(e, L, 5, T, True)
            Exit Sub                                'leave the routine - not finished yet
        Else
            PrintLine(e, 10, T, 765, T)             'correct space before extra info on report
        End If
        PDrawWidth = 0.25
        '-------------------------------------------------------------------------------------   
        '   totals for last page
        '-------------------------------------------------------------------------------------
        T = T + 10
        PFontBold = True
        L = "Total ="
        PrintText(e, L, 600, T, False)              'top middle line
        PFontBold = False
        ' postot is the sum of cost times quantity difference over every page. It is printed only
        ' on the last page.
        L = cy & Format(postot, "0.00")
        PrintText(e, L, 705, T, False)
        Exit Sub
stkdiffprinterr:
        MsgBox("line" & Str(J) & " Error in document " & Str(Err.Number) & Err.Description)
        pageNum = 0                             'clears the pageNum integer to zero
    End Sub
    '---------------------------------------------------------------------------------------------------
    '   print one line for stock take difference report
    '---------------------------------------------------------------------------------------------------
    Sub PrintStkDiffLine(ByVal e As Object, ByRef T As Integer, ByVal AC As Integer, ByVal qt As Decimal, ByVal oqt As Decimal)

        ' Prints an entry only when its new and old stock differ and it passes the AddValInStock0
        ' or stockall filter. Skipped entries take no number from CNT. The qt and oqt passed in
        ' are always replaced.
        Dim L As String

        negtot = 0
        ' Negative quantities count as 0 when minstk0 is "1", for old and new stock alike.
        If Val(parttemp0(AC).oldStock0) < 0 And parttemp0(AC).minstk0 = "1" Then oqt = 0 Else oqt = CDec(Val(parttemp0(AC).oldStock0))
        If Val(parttemp0(AC).Stock0) < 0 And parttemp0(AC).minstk0 = "1" Then qt = 0 Else qt = CDec(Val(parttemp0(AC).Stock0))
        ' negtot first holds the quantity difference, then the money difference. It is overwritten
        ' for every entry, so any total the value report left in it is lost.
        negtot = qt - oqt


        If parttemp0(AC).AddValInStock0 = "Y" Or stockall = 6 Then
        If negtot <> 0 Then
            CNT = CNT + 1
            L = Trim(Str(CNT))
            PrintText(e, L, 12, T, True)
            L = Trim(parttemp0(AC).partnum0)
            PrintText(e, L, 55, T, True)                       '   item no.
            L = Trim(parttemp0(AC).catalogNum0)
            PrintText(e, L, 172, T, True)      '   catalogue
            L = cy & Format(Val(parttemp0(AC).cost0), "0.00")
            PrintText(e, L, 405, T, False)        '   cost 
            T = T + 6
            L = Format(oqt, "0.00")
            PrintText(e, L, 480, T, False)      '   stock
            L = Format(qt, "0.00")
            PrintText(e, L, 555, T, False)      '   totals for difference in #
            L = Format(negtot, "0.00")
            PrintText(e, L, 630, T, False)      '   totals for difference $
            ' The money difference uses cost without tax. Old 12 and new 9 at cost 4.50 give -3
            ' and -13.50, which is added to postot.
            negtot = CDec(Val(parttemp0(AC).cost0)) * negtot
            L = cy & Format(negtot, "0.00")
            PrintText(e, L, 705, T, False)      '   totals for tax stock value
            postot = postot + negtot
            L = Trim(parttemp0(AC).tax0)
            PrintText(e, L, 745, T, False)      '   totals for tax stock value
            T = T + 6
            L = Trim(parttemp0(AC).partname0)
            PrintText(e, L, 70, T, True)          '   description
            L = Trim(parttemp0(AC).bin0)
            PrintText(e, L, 340, T, True)            '   bin no.
            ' Each entry takes 28 units of height in all: 6 + 6 + 14 + 2.
            T = T + 14
            PDrawWidth = 0.25
            PrintLine(e, 10, T, 765, T)             'draws the line under each item without restting pdrawwidth to 1
            T = T + 2

        End If
        End If

    End Sub
    '=================================================================================================
    '       printing total value report for all
    '=================================================================================================
    Public Sub printTotValueAll(ByVal e As Object)

        Dim pn As Integer                       'denotes if there is more to follow
        ' Prints one page of the per-file summary per call, resuming at J. The per-file figures in
        ' stk, Held, whole and retal, and their totals, are read for entries 1 to selec; nothing
        ' here adds them up.
        Dim T As Integer
        Dim D As Integer
        Dim L As String

        If J = 0 Then
            J = 1
            CNT = 0
        End If
        On Error GoTo printerr
        '-------------------------------------------------------------------------------------    
        '    body of report
        '------------------------------------------------------------------------------------- 

        Rub = "Total Value of parts"
        If stockall <> 6 Then Rub = Rub & " tagged as 'stock held'"

        PrintTopBox(e, Rub, 0)
        PFontSize = 10
        PFontBold = True
        PFontItalic = True
        D = 10                  '   number column
        T = 80                  '   main text column
        L = "Stock File"
        PrintText(e, L, 5, T, True)                'filename column
        L = "Stock Cost"
        PrintText(e, L, 200, T, False) 'qty column
        L = " Normally Held"
        PrintText(e, L, 350, T, False)    'stock normally held column
        L = " Difference> cost - held"
        PrintText(e, L, 500, T, False)    'difference column  
        L = " Wholesale Value"
        PrintText(e, L, 625, T, False)    'wholesale value column
        L = " Retail Value"
        PrintText(e, L, 760, T, False)    'retail value column

        T = T + 20
        PDrawWidth = 1.5              'Draws a line (e,x,y) to (e,x1,y1)
        PrintLine(e, 10, T, 765, T)
        PDrawWidth = 1
        PFontName = "Arial"
        PFontSize = 8
        PFontBold = False
        PFontItalic = False
        T = T + 5
        PFontSize = 8

        ' With selec at 0 the loop is skipped and only the totals line prints.
        Do Until J = selec + 1
            T = T + 4
            ' Drops the extension: for "STOCK.DAT" LastIndexOf gives 5 and Mid returns "STOCK". A
            ' name without a dot gives a length of -1, which Mid rejects, and control passes to
            ' printerr.
            L = Mid(fname(J), 1, fname(J).LastIndexOf("."))
            PrintText(e, L, 11, T, True)                'filename column
            L = cy & Format(stk(J), "0.00")
            PrintText(e, L, 200, T, False) 'qty column
            L = cy & Format(Held(J), "0.00")
            PrintText(e, L, 350, T, False)    'stock normally held column
            L = cy & Format(stk(J) - Held(J), "0.00")
            PrintText(e, L, 500, T, False)    'difference column  
            L = cy & Format(whole(J), "0.00")
            PrintText(e, L, 625, T, False)    'wholesale value column
            L = cy & Format(retal(J), "0.00")
            PrintText(e, L, 765, T, False)    'retail value column
            T = T + 14
            PDrawWidth = 0.25
            PrintLine(e, 10, T, 765, T)
            ' J advances before the page check, so the next page starts at the following file.
            J = J + 1
            ' A break can follow the last file here. The next call then skips the loop and prints
            ' only the totals, on a new page.
            If T > 1050 Then                                        'recognises end of page
                pageNum = pageNum + 1
                GoTo prntTotValAll
            End If
        Loop

        T = T + 4
        PrintLine(e, 10, T, 765, T)            'seperator line before last total line
        T = T + 4
        L = "TOTALS"
        PrintText(e, L, 15, T, True)          'final total line
        L = cy & Format(stktot, "0.00")
        PrintText(e, L, 200, T, False) 'qty column
        L = cy & Format(heldTot, "0.00")
        PrintText(e, L, 350, T, False)    'stock normally held column
        L = cy & Format(stktot - heldTot, "0.00")
        PrintText(e, L, 500, T, False)    'difference column  
        L = cy & Format(wgtot, "0.00")
        PrintText(e, L, 625, T, False)    'wholesale value column
        L = cy & Format(retot, "0.00")
        PrintText(e, L, 765, T, False)    'retail value column

        T = T + 14
        PDrawWidth = 0.25
        T = T + 4
        PDrawWidth = 1
        PrintLine(e, 10, T, 765, T)             'correct space before extra info on report
        PDrawWidth = 1
        '-------------------------------------------------------------------------------------    
        '  end of body of report
        '-------------------------------------------------------------------------------------
        pageNum = 0                             'clears the pageNum integer to zero
prntTotValAll:
        PDrawWidth = 1
        PrintLine(e, 10, 100, 10, T)
        PDrawWidth = 0.25
        PrintLine(e, 75, 100, 75, T)
        PrintLine(e, 200, 100, 200, T)
        PrintLine(e, 350, 100, 350, T)
        PrintLine(e, 500, 100, 500, T)
        PrintLine(e, 625, 100, 625, T)
        PDrawWidth = 1
        PrintLine(e, 765, 100, 765, T)
        If pageNum > 0 Then
            '----------------------------------------------------------------------------------------------------
            '   this part adds on the margined part of the report so numbers dont get cut off on format 2 BR
            '----------------------------------------------------------------------------------------------------
            PDrawWidth = 0.25
            PrintLine(e, 10, T, 765, T)
            T = T + 10                              'print more to follow message
            L = "*** MORE ON NEXT PAGE ***"
            PrintText(e, L, 5, T, True)

            Exit Sub                                'leave the routine - not finished yet
        Else
            PrintLine(e, 10, T, 765, T)             'correct space before extra info on report
        End If

        PDrawWidth = 0.25
        '------------------------------------------------------------------------------------

        Exit Sub
printerr:
        MsgBox("line" & Str(J) & " Error in document " & Str(Err.Number) & Err.Description)
        pageNum = 0                             'clears the pageNum integer to zero
    End Sub
#End Region

End Class
End Namespace
