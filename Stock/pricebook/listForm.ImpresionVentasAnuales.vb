' Prints two paged reports for the price list: sales per stock file across three tax years, and
' parts with low sales. Both are called once per page with the print argument e, draw through
' Printing, and read their figures from priceModule. priceModule.J is the shared row cursor. A
' value of 0 starts a report, and it keeps its value between calls, so each page resumes where the
' last one stopped. On return, a pageNum above 0 means the page ended with a continuation marker,
' and 0 means the report finished or failed. Each page draws its heading with PrintTopBox, then
' its rows, then column rules at L0 from y 100 down to the final rowY.
Imports System.Data.OleDb
Imports System.IO
Imports rarefind
Imports System.Runtime.InteropServices

Namespace pricebook
Partial Public Class listForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints one page of the three-year table for files J through selec. Each file gets three
    ''' rows: tax year minus 2 from cost3/exsold3, minus 1 from cost2/exsold2, and the tax year from
    ''' cost/exsold. If the page fills, pageNum is raised and J is left on the next file. Otherwise
    ''' the grand totals are printed and pageNum is left at 0.
    ''' </summary>
    Public Sub printFileYearSales(ByVal e As Object)
        ' A J of zero marks a fresh report; any other value means this call continues an earlier
        ' page, so the cursor is kept.
        If priceModule.J = 0 Then
            priceModule.J = 1
            priceModule.CNT = 0
        End If
        ' Any runtime error jumps to L1, which reports the cursor and clears pageNum.
        On Error GoTo L1
        priceModule.Rub = "Sales Values for parts"
        ' A stockall of 6 covers every part, so only other values add the stock-held qualifier to
        ' the heading.
        If priceModule.stockall <> 6 Then
            priceModule.Rub &= " tagged as 'stock held'"
        End If
        PrintTopBox(e, priceModule.Rub, 0)
        Printing.PFontSize = 10
        Printing.PFontBold = True
        Printing.PFontItalic = True
        Dim leftMargin As Integer = 10
        Dim rowY As Integer = 80
        Dim yearText As String
        Printing.PrintText(e, "Stock File Name", 35, rowY, True)
        Printing.PrintText(e, "Year", 200, rowY, False)
        Printing.PrintText(e, "Sales Cost ", 330, rowY, False)
        Printing.PrintText(e, "Sales Extax ", 460, rowY, False)
        Printing.PrintText(e, " Profit $", 590, rowY, False)
        Printing.PrintText(e, "Gross.Profit % ", 720, rowY, False)
        ' The header at 80 plus 20 puts the heavy rule at 100, the same y where the column rules
        ' drawn at L0 begin.
        rowY = rowY + 20
        Printing.PDrawWidth = 1.5F
        Printing.PrintLine(e, 10, rowY, 765, rowY)
        Printing.PDrawWidth = 1.0F
        Printing.PFontName = "Arial"
        Printing.PFontSize = 8
        Printing.PFontBold = False
        Printing.PFontItalic = False
        rowY = rowY + 5
        Printing.PFontSize = 8
        ' Each pass prints one file, and the cursor is advanced inside the loop, so a page break
        ' leaves J on the first unprinted file.
        Do Until priceModule.J = priceModule.selec + 1
            ' The year label is taxyear converted with Val, reduced, and turned back into text
            ' with Str; Trim removes the leading space Str gives positive numbers.
            yearText = Trim(Str(Val(priceModule.taxyear) - 2))
            Printing.PrintText(e, yearText, 200, rowY, False)
            Printing.PrintText(e, priceModule.cy & Format(priceModule.cost3(priceModule.J), "0.00"), 330, rowY, False)
            Printing.PrintText(e, priceModule.cy & Format(priceModule.exsold3(priceModule.J), "0.00"), 460, rowY, False)
            Printing.PrintText(e, priceModule.cy & Format(priceModule.exsold3(priceModule.J) - priceModule.cost3(priceModule.J), "0.00"), 590, rowY, False)
            ' Gross profit percent is (ex-tax sales minus cost) divided by ex-tax sales, times
            ' 100. For example, sales 200 and cost 150 give 25.00%. The cell stays blank when
            ' sales are zero, so nothing is divided by zero.
            If priceModule.exsold3(priceModule.J) <> 0 Then
                Printing.PrintText(e, Format((priceModule.exsold3(priceModule.J) - priceModule.cost3(priceModule.J)) / priceModule.exsold3(priceModule.J) * 100, "0.00") & "%", 720, rowY, False)
            End If
            rowY = rowY + 12
            yearText = Trim(Str(Val(priceModule.taxyear) - 1))
            ' The file name goes on the middle of its three rows, beside the previous year's
            ' figures.
            Printing.PrintText(e, Trim(priceModule.fname(priceModule.J)), 15, rowY, True)
            Printing.PrintText(e, yearText, 200, rowY, False)
            Printing.PrintText(e, priceModule.cy & Format(priceModule.cost2(priceModule.J), "0.00"), 330, rowY, False)
            Printing.PrintText(e, priceModule.cy & Format(priceModule.exsold2(priceModule.J), "0.00"), 460, rowY, False)
            Printing.PrintText(e, priceModule.cy & Format(priceModule.exsold2(priceModule.J) - priceModule.cost2(priceModule.J), "0.00"), 590, rowY, False)
            If priceModule.exsold2(priceModule.J) <> 0 Then
                Printing.PrintText(e, Format((priceModule.exsold2(priceModule.J) - priceModule.cost2(priceModule.J)) / priceModule.exsold2(priceModule.J) * 100, "0.00") & "%", 720, rowY, False)
            End If
            rowY = rowY + 12
            Printing.PrintText(e, priceModule.taxyear, 200, rowY, False)
            Printing.PrintText(e, priceModule.cy & Format(priceModule.cost(priceModule.J), "0.00"), 330, rowY, False)
            Printing.PrintText(e, priceModule.cy & Format(priceModule.exsold(priceModule.J), "0.00"), 460, rowY, False)
            Printing.PrintText(e, priceModule.cy & Format(priceModule.exsold(priceModule.J) - priceModule.cost(priceModule.J), "0.00"), 590, rowY, False)
            If priceModule.exsold(priceModule.J) <> 0 Then
                Printing.PrintText(e, Format((priceModule.exsold(priceModule.J) - priceModule.cost(priceModule.J)) / priceModule.exsold(priceModule.J) * 100, "0.00") & "%", 720, rowY, False)
            End If
            ' Each file moves rowY by 12 + 12 + 14 + 4 = 42. Starting from 105, the test at 1050
            ' first trips after 23 files (105 + 23 × 42 = 1071).
            rowY = rowY + 14
            Printing.PDrawWidth = 0.25F
            Printing.PrintLine(e, 10, rowY, 765, rowY)
            priceModule.J = priceModule.J + 1
            rowY = rowY + 4
            ' The test runs only after a file's three rows are done, so no file is split across
            ' pages. If the last file trips it, J already equals selec + 1, and the next call
            ' skips the loop and prints only the totals.
            If rowY > 1050 Then
                priceModule.pageNum = priceModule.pageNum + 1
                GoTo L0
            End If
        Loop
        ' Reached only when every remaining file fitted on this page.
        Printing.PrintLine(e, 10, rowY, 765, rowY)
        rowY = rowY + 4
        yearText = Trim(Str(Val(priceModule.taxyear) - 2))
        Printing.PrintText(e, yearText, 200, rowY, False)
        Printing.PrintText(e, priceModule.cy & Format(priceModule.costtot3, "0.00"), 330, rowY, False)
        Printing.PrintText(e, priceModule.cy & Format(priceModule.exsoldtot3, "0.00"), 460, rowY, False)
        Printing.PrintText(e, priceModule.cy & Format(priceModule.exsoldtot3 - priceModule.costtot3, "0.00"), 590, rowY, False)
        If priceModule.exsoldtot3 <> 0 Then
            Printing.PrintText(e, Format((priceModule.exsoldtot3 - priceModule.costtot3) / priceModule.exsoldtot3 * 100, "0.00") & "%", 720, rowY, False)
        End If
        rowY = rowY + 12
        ' TOTALS labels the middle row, where file names sit in the body.
        Printing.PrintText(e, "TOTALS", 15, rowY, True)
        yearText = Trim(Str(Val(priceModule.taxyear) - 1))
        Printing.PrintText(e, yearText, 200, rowY, False)
        Printing.PrintText(e, priceModule.cy & Format(priceModule.costtot2, "0.00"), 330, rowY, False)
        Printing.PrintText(e, priceModule.cy & Format(priceModule.exsoldtot2, "0.00"), 460, rowY, False)
        Printing.PrintText(e, priceModule.cy & Format(priceModule.exsoldtot2 - priceModule.costtot2, "0.00"), 590, rowY, False)
        If priceModule.exsoldtot2 <> 0 Then
            Printing.PrintText(e, Format((priceModule.exsoldtot2 - priceModule.costtot2) / priceModule.exsoldtot2 * 100, "0.00") & "%", 720, rowY, False)
        End If
        rowY = rowY + 12
        Printing.PrintText(e, priceModule.taxyear, 200, rowY, False)
        Printing.PrintText(e, priceModule.cy & Format(priceModule.costtot, "0.00"), 330, rowY, False)
        Printing.PrintText(e, priceModule.cy & Format(priceModule.exsoldtot, "0.00"), 460, rowY, False)
        Printing.PrintText(e, priceModule.cy & Format(priceModule.exsoldtot - priceModule.costtot, "0.00"), 590, rowY, False)
        If priceModule.exsoldtot <> 0 Then
            Printing.PrintText(e, Format((priceModule.exsoldtot - priceModule.costtot) / priceModule.exsoldtot * 100, "0.00") & "%", 720, rowY, False)
        End If
        rowY = rowY + 14
        Printing.PDrawWidth = 0.25F
        rowY = rowY + 4
        Printing.PDrawWidth = 1.0F
        Printing.PrintLine(e, 10, rowY, 765, rowY)
        Printing.PDrawWidth = 1.0F
        ' A pageNum of 0 tells the shared tail at L0 that the report is complete.
        priceModule.pageNum = 0
' Both endings meet here. The column rules run from the header rule at 100 to the current rowY, so
' their length follows however many rows the page holds.
L0:
        Printing.PDrawWidth = 1.0F
        Printing.PrintLine(e, 10, 100, 10, rowY)
        Printing.PDrawWidth = 0.25F
        Printing.PrintLine(e, 150, 100, 150, rowY)
        Printing.PrintLine(e, 200, 100, 200, rowY)
        Printing.PrintLine(e, 330, 100, 330, rowY)
        Printing.PrintLine(e, 460, 100, 460, rowY)
        Printing.PrintLine(e, 590, 100, 590, rowY)
        Printing.PrintLine(e, 720, 100, 720, rowY)
        Printing.PDrawWidth = 1.0F
        Printing.PrintLine(e, 765, 100, 765, rowY)
        ' A non-zero pageNum means the loop broke for a new page, so the continuation marker ends
        ' this page.
        If priceModule.pageNum > 0 Then
            Printing.PDrawWidth = 0.25F
            Printing.PrintLine(e, 10, rowY, 765, rowY)
            rowY = rowY + 10
            Printing.PrintText(e, "*** MORE ON NEXT PAGE ***", 5, rowY, True)
            Exit Sub
        End If
        Printing.PrintLine(e, 10, rowY, 765, rowY)
        Printing.PDrawWidth = 0.25F
        Exit Sub
L1:
        ' Shows the file cursor and error number, then leaves pageNum at 0, the same value a
        ' finished report leaves.
        MsgBox("line" & Str(priceModule.J) & " Error in document " & Str(Err.Number) & Err.Description, MsgBoxStyle.OkOnly)
        priceModule.pageNum = 0
    End Sub

    ''' <summary>
    ''' Prints one page of the low-sales list. It covers parts J through temparayENDI in parttemp0
    ''' whose sold quantity for the chosen month, or the whole year, is not above deadmin.
    ''' deadsalspartsLine draws and totals each row. Page breaks and column rules work as in
    ''' printFileYearSales, and the totals row is printed only on the last page.
    ''' </summary>
    Public Sub deadSalesParts(ByVal e As Object)
        Dim monthIdx As Integer
        If priceModule.J = 0 Then
            priceModule.J = 1
            priceModule.CNT = 0
        End If
        Dim leftMargin, rowY As Integer
        Dim monthNames(13) As String
        On Error GoTo L1
        ' The running totals are cleared only on the report's first page (J = 1), so later pages
        ' keep adding to them until the totals row.
        If priceModule.J = 1 Then
            priceModule.temptot = 0
            priceModule.negtot = 0
            priceModule.postot = 0
            priceModule.tot = 0
            priceModule.subtot = 0
            priceModule.Gtot = 0
        End If
        ' monthNames(0) holds the tax-year label rather than a month; the three options pick the
        ' tax year, the one before, or the one before that.
        If YearOPT1.Checked Then
            monthNames(0) = Trim(priceModule.taxyear)
        End If
        If YearOPT2.Checked Then
            monthNames(0) = Trim(Str(Val(priceModule.taxyear) - 1))
        End If
        If YearOPT3.Checked Then
            monthNames(0) = Trim(Str(Val(priceModule.taxyear) - 2))
        End If
        monthNames(1) = "January"
        monthNames(2) = "February"
        monthNames(3) = "March"
        monthNames(4) = "April"
        monthNames(5) = "May"
        monthNames(6) = "June"
        monthNames(7) = "July"
        monthNames(8) = "August"
        monthNames(9) = "September"
        monthNames(10) = "October"
        monthNames(11) = "November"
        monthNames(12) = "December"
        monthNames(13) = "TOTAL"
        ' A monthIdx of 0 reads the whole-year slot of salemonth0, and 1 to 12 read a month. If
        ' neither yearCK nor any month option is checked, monthIdx keeps its default of 0 and the
        ' whole year is used.
        If yearCK.Checked Then
            monthIdx = 0
        Else
            If monthOPT1.Checked Then
                monthIdx = 1
            End If
            If monthOPT2.Checked Then
                monthIdx = 2
            End If
            If monthOPT3.Checked Then
                monthIdx = 3
            End If
            If monthOPT4.Checked Then
                monthIdx = 4
            End If
            If monthOPT5.Checked Then
                monthIdx = 5
            End If
            If monthOPT6.Checked Then
                monthIdx = 6
            End If
            If monthOPT7.Checked Then
                monthIdx = 7
            End If
            If monthOPT8.Checked Then
                monthIdx = 8
            End If
            If monthOPT9.Checked Then
                monthIdx = 9
            End If
            If monthOPT10.Checked Then
                monthIdx = 10
            End If
            If monthOPT11.Checked Then
                monthIdx = 11
            End If
            If monthOPT12.Checked Then
                monthIdx = 12
            End If
        End If
        ' For example, monthIdx 3 gives "March in " followed by the year label and " tax year".
        If monthIdx > 0 Then
            priceModule.Rub = monthNames(monthIdx) & " in " & monthNames(0) & " tax year"
        Else
            priceModule.Rub = monthNames(0) & " tax year"
        End If
        If priceModule.printselect = 6 Then
            priceModule.Rub = priceModule.Rub & " Low sales for selected items in '" & priceModule.FILENAME & "' file"
        Else
            priceModule.Rub = priceModule.Rub & " Low sales for items in '" & priceModule.FILENAME & "' file"
        End If
        If priceModule.stockall <> 6 Then
            priceModule.Rub &= " tagged as stock held."
        End If
        PrintTopBox(e, priceModule.Rub, 0)
        Printing.PFontSize = 10
        Printing.PFontBold = True
        Printing.PFontItalic = True
        leftMargin = 10
        rowY = 80
        Dim recNum As Integer
        Printing.PrintText(e, "Part/Barcode ", 15, rowY, True)
        Printing.PrintText(e, "Description ", 220, rowY, True)
        Printing.PrintText(e, "Stock", 400, rowY, True)
        Printing.PrintText(e, "ExSold", 465, rowY, True)
        Printing.PrintText(e, "Cost", 545, rowY, True)
        Printing.PrintText(e, "Profit", 605, rowY, True)
        Printing.PrintText(e, "GrossCost", 657, rowY, True)
        Printing.PrintText(e, "Sold", 735, rowY, True)
        rowY = rowY + 20
        Printing.PDrawWidth = 1.5F
        Printing.PrintLine(e, 10, rowY, 765, rowY)
        Printing.PDrawWidth = 1.0F
        Printing.PFontName = "Arial"
        Printing.PFontSize = 8
        Printing.PFontBold = False
        Printing.PFontItalic = False
        rowY = rowY + 5
        Printing.PFontSize = 8
        ' A printselect of 6 limits the list to items selected in Listall. List index J - 1 pairs
        ' with parttemp0(J) because the list counts from zero while parttemp0 is read from 1.
        If priceModule.printselect = 6 Then
            Do Until priceModule.J > priceModule.temparayENDI
                If Listall.Items(priceModule.J - 1).Selected Then
                    ' recordNum0 is text; Val turns it into the index of the part's sales record
                    ' in salearay0.
                    recNum = CInt(Val(priceModule.parttemp0(priceModule.J).recordNum0))
                    ' The negated test keeps parts whose sold quantity is at or below deadmin.
                    If Not (priceModule.salearay0(recNum).salemonth0(monthIdx).soldQut > priceModule.deadmin) Then
                        deadsalspartsLine(e, rowY, priceModule.J, monthIdx)
                    End If
                    ' A break also needs SelectedAfter(J) to return true. J is advanced here
                    ' because the GoTo skips the loop's own increment.
                    If rowY > 1050 AndAlso SelectedAfter(priceModule.J) Then
                        priceModule.J = priceModule.J + 1
                        priceModule.pageNum = priceModule.pageNum + 1
                        GoTo L0
                    End If
                End If
                priceModule.J = priceModule.J + 1
            Loop
        Else
            Do Until priceModule.J > priceModule.temparayENDI
                recNum = CInt(Val(priceModule.parttemp0(priceModule.J).recordNum0))
                If Not (priceModule.salearay0(recNum).salemonth0(monthIdx).soldQut > priceModule.deadmin) Then
                    deadsalspartsLine(e, rowY, priceModule.J, monthIdx)
                End If
                ' The break happens only while J is below temparayENDI, so the last part never
                ' starts a page that would hold just the totals.
                If rowY > 1050 And priceModule.J < priceModule.temparayENDI Then
                    priceModule.J = priceModule.J + 1
                    priceModule.pageNum = priceModule.pageNum + 1
                    GoTo L0
                End If
                priceModule.J = priceModule.J + 1
            Loop
        End If
        ' A priceModule.P of 0 puts the closing rule 2 units above rowY; any other value puts it 5
        ' below.
        If priceModule.P = 0 Then
            rowY = rowY - 2
        Else
            rowY = rowY + 5
        End If
        Printing.PDrawWidth = 1.0F
        Printing.PrintLine(e, 10, rowY, 765, rowY)
        Printing.PDrawWidth = 1.0F
        priceModule.pageNum = 0
L0:
        Printing.PDrawWidth = 1.0F
        Printing.PrintLine(e, 10, 100, 10, rowY)
        Printing.PDrawWidth = 0.25F
        Printing.PrintLine(e, 130, 100, 130, rowY)
        Printing.PrintLine(e, 390, 100, 390, rowY)
        Printing.PrintLine(e, 450, 100, 450, rowY)
        Printing.PrintLine(e, 520, 100, 520, rowY)
        Printing.PrintLine(e, 590, 100, 590, rowY)
        Printing.PrintLine(e, 660, 100, 660, rowY)
        Printing.PrintLine(e, 725, 100, 725, rowY)
        Printing.PDrawWidth = 1.0F
        Printing.PrintLine(e, 765, 100, 765, rowY)
        If priceModule.pageNum > 0 Then
            Printing.PDrawWidth = 0.25F
            Printing.PrintLine(e, 10, rowY, 765, rowY)
            rowY = rowY + 10
            Printing.PrintText(e, "*** MORE ON NEXT PAGE ***", 5, rowY, True)
            Exit Sub
        End If
        Printing.PrintLine(e, 10, rowY, 765, rowY)
        rowY = rowY + 8
        ' The totals line up under the header columns: ex-tax sales (postot) under ExSold, cost
        ' (negtot) under Cost, their difference under Profit, and stock value (Gtot) under
        ' GrossCost. For example, postot 500 and negtot 350 print a profit of 150.00.
        Printing.PrintText(e, "Totals", 12, rowY, True)
        Printing.PrintText(e, priceModule.cy & Format(priceModule.negtot, "0.00"), 590, rowY, False)
        Printing.PrintText(e, priceModule.cy & Format(priceModule.postot, "0.00"), 515, rowY, False)
        Printing.PrintText(e, priceModule.cy & Format(priceModule.postot - priceModule.negtot, "0.00"), 660, rowY, False)
        Printing.PrintText(e, priceModule.cy & Format(priceModule.Gtot, "0.00"), 725, rowY, False)
        Printing.PDrawWidth = 0.25F
        Exit Sub
L1:
        MsgBox("line" & Str(priceModule.J) & " Error in document " & Str(Err.Number) & Err.Description, MsgBoxStyle.OkOnly)
        priceModule.pageNum = 0
    End Sub

    ''' <summary>
    ''' Prints one part's row and adds its figures to the report totals. AC indexes parttemp0 and y
    ''' picks the salemonth0 slot. T is the caller's rowY, passed ByRef, so it moves only when a row
    ''' is printed: 14 for the row plus 2 for its rule.
    ''' </summary>
    Public Sub deadsalspartsLine(ByVal e As Object, ByRef T As Integer, ByVal AC As Integer, ByVal y As Integer)
        ' Parts not marked "Y" in AddValInStock0 are skipped unless stockall is 6, matching the
        ' stock-held wording in the heading.
        If priceModule.parttemp0(AC).AddValInStock0 = "Y" Or priceModule.stockall = 6 Then
            Dim recNum As Integer = CInt(Val(priceModule.parttemp0(AC).recordNum0))
            Printing.PrintText(e, Trim(priceModule.parttemp0(AC).partnum0), 12, T, True)
            Printing.PrintText(e, priceModule.BCaseF(Trim(priceModule.parttemp0(AC).partname0), 1, 1), 132, T, True)
            Printing.PrintText(e, Trim(priceModule.parttemp0(AC).Stock0), 450, T, False)
            Printing.PrintText(e, priceModule.cy & Format(priceModule.salearay0(recNum).salemonth0(y).SoldEx, "0.00"), 520, T, False)
            Printing.PrintText(e, priceModule.cy & Format(priceModule.salearay0(recNum).salemonth0(y).cost, "0.00"), 590, T, False)
            Printing.PrintText(e, priceModule.cy & Format(priceModule.salearay0(recNum).salemonth0(y).SoldEx - priceModule.salearay0(recNum).salemonth0(y).cost, "0.00"), 660, T, False)
            ' Stock value at cost is Val(cost0) × Val(Stock0); for example, cost "12.50" and stock
            ' "4" print 50.00. The same product feeds Gtot.
            Printing.PrintText(e, priceModule.cy & Format(Val(priceModule.parttemp0(AC).cost0) * Val(priceModule.parttemp0(AC).Stock0), "0.00"), 725, T, False)
            ' The format "0.0##" shows one to three decimals: 3 prints as 3.0 and 1.125 as 1.125.
            Printing.PrintText(e, Format(priceModule.salearay0(recNum).salemonth0(y).soldQut, "0.0##"), 765, T, False)
            ' negtot collects cost and postot collects ex-tax sales, so the profit on the totals
            ' row is postot minus negtot.
            priceModule.negtot = priceModule.negtot + priceModule.salearay0(recNum).salemonth0(y).cost
            priceModule.postot = priceModule.postot + priceModule.salearay0(recNum).salemonth0(y).SoldEx
            priceModule.Gtot = priceModule.Gtot + CDec(Val(priceModule.parttemp0(AC).cost0) * Val(priceModule.parttemp0(AC).Stock0))
            T = T + 14
            Printing.PDrawWidth = 0.2F
            Printing.PrintLine(e, 10, T, 765, T)
            T = T + 2
        End If
    End Sub
End Class
End Namespace
