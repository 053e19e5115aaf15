' Prints two sales reports on a print event, each comparing the current tax year with the two
' before it, three rows per entry. PrintSalesCatGpParts walks up to 50 categories, whose three
' year figures sit at offsets 0, 50 and 100 of salearay0. It hands each category to
' PrintsalescatGPLine, which draws the rows and adds to the running year totals. The shared J and
' pageNum fields carry a long report across pages, so the next call continues after the last
' category printed. PrintSalesSpread prints one block per month from salearay0 entries 0 to 2
' through PrintSalesSpreadLine, then a whole-year block, using the same column layout and rules
' drawn from y 100 down.
Namespace pricebook
Partial Public Class listForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints one page of the category report. J persists between calls: zero means a fresh report
    ''' starting at category 1, and any other value resumes from that category.
    ''' </summary>
    Public Sub PrintSalesCatGpParts(ByVal e)
        Dim month As Integer
        If J = 0 Then
            J = 1
            CNT = 0
        End If
        Dim Xindex, mindex As Integer
        ' Index 0 labels the whole-year slot and 1 to 12 the months, matching the salemonth0 slot
        ' numbers used below.
        Dim mnth(13) As String
        Try
            'go through the sales
            temptot = 0
            negtot = 0
            postot = 0
            tot = 0
            subtot = 0
            Gtot = 0
            mnth(0) = "Year"
            mnth(1) = "January"
            mnth(2) = "February"
            mnth(3) = "March"
            mnth(4) = "April"
            mnth(5) = "May"
            mnth(6) = "June"
            mnth(7) = "July"
            mnth(8) = "August"
            mnth(9) = "September"
            mnth(10) = "October"
            mnth(11) = "November"
            mnth(12) = "December"
            mnth(13) = "TOTAL"
            ' The year box wins; otherwise the last checked month option sets the slot. If nothing
            ' is checked, month keeps its Integer default of 0 and the whole-year figures print.
            If yearCK.Checked = True Then
                month = 0
            Else
                If monthOPT1.Checked = True Then month = 1
                If monthOPT2.Checked = True Then month = 2
                If monthOPT3.Checked = True Then month = 3
                If monthOPT4.Checked = True Then month = 4
                If monthOPT5.Checked = True Then month = 5
                If monthOPT6.Checked = True Then month = 6
                If monthOPT7.Checked = True Then month = 7
                If monthOPT8.Checked = True Then month = 8
                If monthOPT9.Checked = True Then month = 9
                If monthOPT10.Checked = True Then month = 10
                If monthOPT11.Checked = True Then month = 11
                If monthOPT12.Checked = True Then month = 12
            End If
            ' The title starts as, for example, "March total" for slot 3 or "Year total" for slot
            ' 0.
            If month > 0 Then
                Rub = mnth(month) & " total"
            Else
                Rub = mnth(0) & " total"
            End If

            ' A printselect of 6 words the title as selected items, and any stockall other than 6
            ' appends the stock-tagged note.
            If printselect = 6 Then
                Rub = Rub & " category sales for selected items '" & FILENAME & "' file"
            Else
                Rub = Rub & " category sales in '" & FILENAME & "' file"
            End If

            If stockall <> 6 Then Rub = Rub & " stock tagged."

            PrintTopBox(e, Rub, 0)

            Printing.PFontSize = 10 'ysize
            Printing.PFontBold = True
            Printing.PFontItalic = True
            Xindex = 10
            ' The header row sits at y 80. After the +20 below, the heavy rule lands at y 100,
            ' where the column dividers drawn at the end begin.
            mindex = 80
            Printing.PrintText(e, "Part/Barcode ", 15, mindex, True)
            Printing.PrintText(e, "Year", 175, mindex, True)
            Printing.PrintText(e, "Sold Cost", 250, mindex, True)
            Printing.PrintText(e, "ExSold", 380, mindex, True)
            Printing.PrintText(e, "Profit", 500, mindex, True)
            Printing.PrintText(e, "GrossProf%", 590, mindex, True)
            Printing.PrintText(e, "Units Sold", 690, mindex, True)
            mindex = mindex + 20
            Printing.PDrawWidth = 1.5
            Printing.PrintLine(e, 10, mindex, 765, mindex)
            Printing.PDrawWidth = 1
            Printing.PFontName = "Arial"  'type of character
            Printing.PFontSize = 8
            Printing.PFontBold = False
            Printing.PFontItalic = False

            mindex = mindex + 5
            Printing.PFontSize = 8

            ' Totals are cleared only when starting at category 1, so categories printed on
            ' earlier pages stay in the totals shown on the last page.
            If J = 1 Then
                costtot = 0
                exsoldtot = 0
                costtot2 = 0
                exsoldtot2 = 0
                costtot3 = 0
                exsoldtot3 = 0
            End If
            Do While J <= 50
                ' A category is skipped only when all three years show zero ex-sale in the
                ' whole-year slot 0, even when a single month is selected. A category with sales
                ' only in other months still prints, with zero rows.
                If salearay0(J).salemonth0(0).SoldEx = 0 And salearay0(J + 50).salemonth0(0).SoldEx = 0 And salearay0(J + 100).salemonth0(0).SoldEx = 0 Then
                Else
                    PrintsalescatGPLine(e, mindex, J, month)
                    ' Each category block advances mindex by 40. Starting from 105, the 24th
                    ' printed category leaves mindex at 1065, past 1050, so a page holds at most
                    ' 24 categories. J is stepped past the printed category before the jump, so
                    ' the next call starts on the following one. After category 50 no break is
                    ' taken, and the totals follow on the same page.
                    If mindex > 1050 And J < 50 Then
                        J = J + 1
                        pageNum = pageNum + 1
                        GoTo L2
                    End If
                End If
                J = J + 1
            Loop
            ' P only moves the closing rule: 2 units up when it is zero, 5 down otherwise.
            If P = 0 Then
                mindex = mindex - 2
            Else
                mindex = mindex + 5
            End If
            Printing.PDrawWidth = 1
            Printing.PrintLine(e, 10, mindex, 765, mindex)
            Printing.PDrawWidth = 1
            ' Reaching here means all 50 categories are done, so pageNum 0 sends the code below to
            ' the totals branch.
            pageNum = 0

L2:
            ' pageNum is above zero only when the loop broke for a full page. In that case a
            ' continuation note prints and the totals are held back, still accumulating, for the
            ' last page.
            If pageNum > 0 Then
                Printing.PDrawWidth = 0.25
                Printing.PrintLine(e, 10, mindex, 765, mindex)
                mindex = mindex + 10
                Printing.PrintText(e, "*** MORE ON NEXT PAGE ***", 5, mindex, True)
                Exit Sub
            Else
                mindex = mindex + 3
                Printing.PrintLine(e, 10, mindex, 765, mindex)

                mindex = mindex + 5

                ' Totals rows follow the same oldest-first order as each category block: two years
                ' back, then last year, then the current tax year. Str pads positive numbers with
                ' a leading space, which Trim removes.
                Printing.PrintText(e, Trim(Str(Val(taxyear) - 2)), 210, mindex, False)
                Printing.PrintText(e, cy & Trim(Format(costtot3, "0.00")), 320, mindex, False)
                Printing.PrintText(e, cy & Trim(Format(exsoldtot3, "0.00")), 440, mindex, False)
                Printing.PrintText(e, cy & Trim(Format(exsoldtot3 - costtot3, "0.00")), 560, mindex, False)
                ' Gross profit percent is (ex-sale minus cost) divided by ex-sale, times 100; for
                ' example, ex-sale 200 and cost 150 give 25.00%. A zero ex-sale prints 0.00%
                ' instead of dividing by zero.
                If exsoldtot3 = 0 Then
                    Printing.PrintText(e, "0.00" & Trim("%"), 680, mindex, False)
                Else
                    Printing.PrintText(e, Trim(Format(((exsoldtot3 - costtot3) / exsoldtot3) * 100, "0.00")) & Trim("%"), 680, mindex, False)
                End If

                mindex = mindex + 12
                ' The label goes on the middle row, in the same place the category name takes in
                ' each block.
                Printing.PrintText(e, UCase(mnth(month) & " Totals"), 15, mindex, True)
                Printing.PrintText(e, Trim(Str(Val(taxyear) - 1)), 210, mindex, False)
                Printing.PrintText(e, cy & Trim(Format(costtot2, "0.00")), 320, mindex, False)
                Printing.PrintText(e, cy & Trim(Format(exsoldtot2, "0.00")), 440, mindex, False)
                Printing.PrintText(e, cy & Trim(Format(exsoldtot2 - costtot2, "0.00")), 560, mindex, False)
                If exsoldtot2 = 0 Then
                    Printing.PrintText(e, "0.00" & Trim("%"), 680, mindex, False)
                Else
                    Printing.PrintText(e, Trim(Format(((exsoldtot2 - costtot2) / exsoldtot2) * 100, "0.00")) & Trim("%"), 680, mindex, False)
                End If

                mindex = mindex + 12
                Printing.PrintText(e, Trim(taxyear), 210, mindex, False)
                Printing.PrintText(e, cy & Trim(Format(costtot, "0.00")), 320, mindex, False)
                Printing.PrintText(e, cy & Trim(Format(exsoldtot, "0.00")), 440, mindex, False)
                Printing.PrintText(e, cy & Trim(Format(exsoldtot - costtot, "0.00")), 560, mindex, False)
                If exsoldtot = 0 Then
                    Printing.PrintText(e, "0.00" & Trim("%"), 680, mindex, False)
                Else
                    Printing.PrintText(e, Trim(Format(((exsoldtot - costtot) / exsoldtot) * 100, "0.00")) & Trim("%"), 680, mindex, False)
                End If

                mindex = mindex + 16
                Printing.PrintLine(e, 10, mindex, 765, mindex)
                Printing.PDrawWidth = 1
                ' Column dividers run from the header rule at y 100 down to the bottom rule, with
                ' the outer edges at width 1 and the inner ones at 0.25.
                Printing.PrintLine(e, 10, 100, 10, mindex)

                Printing.PDrawWidth = 0.25
                Printing.PrintLine(e, 170, 100, 170, mindex)
                Printing.PrintLine(e, 210, 100, 210, mindex)
                Printing.PrintLine(e, 320, 100, 320, mindex)
                Printing.PrintLine(e, 440, 100, 440, mindex)
                Printing.PrintLine(e, 560, 100, 560, mindex)
                Printing.PrintLine(e, 680, 100, 680, mindex)
                Printing.PDrawWidth = 1
                Printing.PrintLine(e, 765, 100, 765, mindex)
                Printing.PDrawWidth = 0.25
                ' The totals are cleared once the final page has printed them.
                costtot = 0
                exsoldtot = 0
                costtot2 = 0
                exsoldtot2 = 0
                costtot3 = 0
                exsoldtot3 = 0

            End If
        Catch ex As Exception
            ' On any failure, the message names the category J had reached, and pageNum is cleared
            ' so no continuation page is flagged.
            MsgBox("line" & Str(J) & " Error in document " & Str(Err.Number) & Err.Description)
            pageNum = 0
        End Try
    End Sub

    ''' <summary>
    ''' Draws three rows for category AC in slot y: entry AC + 100 (two tax years back), AC + 50
    ''' (last year) and AC (current year). Each row shows cost, ex-sale, profit, gross profit
    ''' percent and units. T is ByRef, so the caller's y position advances by 40 in all.
    ''' </summary>
    Public Sub PrintsalescatGPLine(ByVal e As Object, ByRef T As Integer, ByVal AC As Integer, ByVal y As Integer)
        Dim index As String
        index = Trim(Str(Val(taxyear) - 2))
        Printing.PrintText(e, Trim(index), 210, T, False)
        Printing.PrintText(e, cy & Trim(Format(salearay0(AC + 100).salemonth0(y).cost, "0.00")), 320, T, False)
        Printing.PrintText(e, cy & Trim(Format(salearay0(AC + 100).salemonth0(y).SoldEx, "0.00")), 440, T, False)
        Printing.PrintText(e, cy & Trim(Format(salearay0(AC + 100).salemonth0(y).SoldEx - salearay0(AC + 100).salemonth0(y).cost, "0.00")), 560, T, False)
        If salearay0(AC + 100).salemonth0(y).SoldEx = 0 Then
            Printing.PrintText(e, "0.00" & Trim("%"), 680, T, False)
        Else
            Printing.PrintText(e, Trim(Format(((salearay0(AC + 100).salemonth0(y).SoldEx - salearay0(AC + 100).salemonth0(y).cost) / salearay0(AC + 100).salemonth0(y).SoldEx) * 100, "0.00")) & Trim("%"), 680, T, False)
        End If

        ' Units use the format 0.0##, giving at least one decimal and up to three, so 3 prints as
        ' 3.0 and 2.5 as 2.5.
        Printing.PrintText(e, Format(salearay0(AC + 100).salemonth0(y).soldQut, "0.0##"), 760, T, False)
        ' costtot3 and exsoldtot3 hold two years back, costtot2 and exsoldtot2 last year, and
        ' costtot and exsoldtot the current year, matching the three rows of the totals block.
        costtot3 = costtot3 + salearay0(AC + 100).salemonth0(y).cost
        exsoldtot3 = exsoldtot3 + salearay0(AC + 100).salemonth0(y).SoldEx

        T = T + 12

        index = Trim(Str(Val(taxyear) - 1))
        ' The category name is read from cat0 at AC + 100 and printed on the middle row of the
        ' block.
        Printing.PrintText(e, Trim(cat0(AC + 100).catnam0), 15, T, True)
        Printing.PrintText(e, Trim(index), 210, T, False)
        Printing.PrintText(e, cy & Trim(Format(salearay0(AC + 50).salemonth0(y).cost, "0.00")), 320, T, False) 'costprice
        Printing.PrintText(e, cy & Trim(Format(salearay0(AC + 50).salemonth0(y).SoldEx, "0.00")), 440, T, False)
        Printing.PrintText(e, cy & Trim(Format(salearay0(AC + 50).salemonth0(y).SoldEx - salearay0(AC + 50).salemonth0(y).cost, "0.00")), 560, T, False)
        If salearay0(AC + 50).salemonth0(y).SoldEx = 0 Then
            Printing.PrintText(e, "0.00" & Trim("%"), 680, T, False)
        Else
            Printing.PrintText(e, Trim(Format(((salearay0(AC + 50).salemonth0(y).SoldEx - salearay0(AC + 50).salemonth0(y).cost) / salearay0(AC + 50).salemonth0(y).SoldEx) * 100, "0.00")) & Trim("%"), 680, T, False)
        End If

        Printing.PrintText(e, Format(salearay0(AC + 50).salemonth0(y).soldQut, "0.0##"), 760, T, False)
        costtot2 = costtot2 + salearay0(AC + 50).salemonth0(y).cost
        exsoldtot2 = exsoldtot2 + salearay0(AC + 50).salemonth0(y).SoldEx
        T = T + 12

        index = Trim(taxyear)
        Printing.PrintText(e, Trim(index), 210, T, False)
        Printing.PrintText(e, cy & Trim(Format(salearay0(AC).salemonth0(y).cost, "0.00")), 320, T, False) 'costprice
        Printing.PrintText(e, cy & Trim(Format(salearay0(AC).salemonth0(y).SoldEx, "0.00")), 440, T, False)
        Printing.PrintText(e, cy & Trim(Format(salearay0(AC).salemonth0(y).SoldEx - salearay0(AC).salemonth0(y).cost, "0.00")), 560, T, False)
        If salearay0(AC).salemonth0(y).SoldEx = 0 Then
            Printing.PrintText(e, "0.00" & Trim("%"), 680, T, False)
        Else
            Printing.PrintText(e, Trim(Format(((salearay0(AC).salemonth0(y).SoldEx - salearay0(AC).salemonth0(y).cost) / salearay0(AC).salemonth0(y).SoldEx) * 100, "0.00")) & Trim("%"), 680, T, False)
        End If
        Printing.PrintText(e, Format(salearay0(AC).salemonth0(y).soldQut, "0.0##"), 760, T, False)

        costtot = costtot + salearay0(AC).salemonth0(y).cost
        exsoldtot = exsoldtot + salearay0(AC).salemonth0(y).SoldEx

        ' The extra 14 before the thin separator and 2 after it give each block the 40-unit height
        ' that the page-break check in PrintSalesCatGpParts relies on.
        T = T + 14
        Printing.PDrawWidth = 0.2
        Printing.PrintLine(e, 10, T, 765, T)
        T = T + 2
    End Sub
    ''' <summary>
    ''' Prints the month-by-month spread on one page: each month, then the whole year, for three tax
    ''' years. Running totals are cleared only when J is 1. J is then reused as the month loop
    ''' counter, so it is left past the last month printed.
    ''' </summary>
    Public Sub PrintSalesSpread(ByVal e)
        If J = 0 Then
            J = 1
            CNT = 0
        End If
        Dim Xindex, Cindex, mindex, ctr As Integer
        Dim mnth(13) As String

        Try
            'go through the sales
            If J = 1 Then
                temptot = 0
                negtot = 0
                postot = 0
                tot = 0
                subtot = 0
                Gtot = 0
            End If
            mnth(0) = "Year"
            mnth(1) = "January"
            mnth(2) = "February"
            mnth(3) = "March"
            mnth(4) = "April"
            mnth(5) = "May"
            mnth(6) = "June"
            mnth(7) = "July"
            mnth(8) = "August"
            mnth(9) = "September"
            mnth(10) = "October"
            mnth(11) = "November"
            mnth(12) = "December"
            mnth(13) = "TOTAL"
            Rub = "Year total"
            If printselect = 6 Then
                Rub = Rub & " month sales for selected items '" & FILENAME & "' file"
            Else
                Rub = Rub & " month sales in '" & FILENAME & "' file"
            End If
            If stockall <> 6 Then Rub = Rub & " stock tagged."
            PrintTopBox(e, Rub, 0)
            Printing.PFontSize = 10 'ysize
            Printing.PFontBold = True
            Printing.PFontItalic = True
            Xindex = 10
            mindex = 80
            Printing.PrintText(e, "Part/Barcode ", 15, mindex, True)
            Printing.PrintText(e, "Year", 175, mindex, True)
            Printing.PrintText(e, "Sold Cost", 250, mindex, True)
            Printing.PrintText(e, "ExSold", 380, mindex, True)
            Printing.PrintText(e, "Profit", 500, mindex, True)
            Printing.PrintText(e, "GrossProf%", 590, mindex, True)
            Printing.PrintText(e, "Units Sold", 690, mindex, True)
            mindex = mindex + 20
            Printing.PDrawWidth = 1.5
            Printing.PrintLine(e, 10, mindex, 765, mindex)
            Printing.PDrawWidth = 1
            Printing.PFontName = "Arial"  'type of character
            Printing.PFontSize = 8
            Printing.PFontBold = False
            Printing.PFontItalic = False

            mindex = mindex + 5
            Printing.PFontSize = 8


            ' Months run from firstmonth to December and, when firstmonth is after January, wrap
            ' round from January to lastmonth. For example, firstmonth 4 and lastmonth 3 give
            ' April to December, then January to March, for 12 blocks. When firstmonth is 1,
            ' lastmonth is not read.
            For J = firstmonth To 12
                PrintSalesSpreadLine(e, mindex, J, mnth(J))
            Next
            If firstmonth > 1 Then
                For J = 1 To lastmonth
                    PrintSalesSpreadLine(e, mindex, J, mnth(J))
                Next
            End If

            If P = 0 Then
                mindex = mindex - 2
            Else
                mindex = mindex + 5
            End If
            Printing.PDrawWidth = 1
            Printing.PrintLine(e, 10, mindex, 765, mindex)
            Printing.PDrawWidth = 1
            pageNum = 0

            If pageNum > 0 Then
                Printing.PDrawWidth = 0.25
                Printing.PrintLine(e, 10, mindex, 765, mindex)
                mindex = mindex + 10
                Printing.PrintText(e, "*** MORE ON NEXT PAGE ***", 5, mindex, True)
                Exit Sub
            Else
                mindex = mindex + 3
                Printing.PrintLine(e, 10, mindex, 765, mindex)
                mindex = mindex + 5
                ' The closing block reuses the row routine with slot 0, the whole-year figures,
                ' labelled YEAR TOTALS.
                PrintSalesSpreadLine(e, mindex, 0, UCase(mnth(0) & " TOTALS"))
                Printing.PDrawWidth = 1
                ' Dividers are drawn down to mindex as it stands after the totals block, and the
                ' bottom rule then closes the box.
                Printing.PrintLine(e, 10, 100, 10, mindex)
                Printing.PDrawWidth = 0.25
                Printing.PrintLine(e, 170, 100, 170, mindex)
                Printing.PrintLine(e, 210, 100, 210, mindex)
                Printing.PrintLine(e, 320, 100, 320, mindex)
                Printing.PrintLine(e, 440, 100, 440, mindex)
                Printing.PrintLine(e, 560, 100, 560, mindex)
                Printing.PrintLine(e, 680, 100, 680, mindex)
                Printing.PDrawWidth = 1
                Printing.PrintLine(e, 765, 100, 765, mindex)
                Printing.PrintLine(e, 10, mindex, 765, mindex)
                Printing.PDrawWidth = 0.25
            End If
        Catch ex As Exception
            MsgBox("line" & Str(J) & " Error in document " & Str(Err.Number) & Err.Description)
            pageNum = 0
        End Try
    End Sub

    ''' <summary>
    ''' Draws three rows for month slot AC from salearay0 entries 2, 1 and 0 (two tax years back,
    ''' last year, current year), with the month label on the middle row. Unlike PrintsalescatGPLine
    ''' it adds nothing to running totals, because the closing block reads slot 0 instead. T is
    ''' ByRef and advances by 48 per block: 4, 12, 12, 18 and 2.
    ''' </summary>
    Public Sub PrintSalesSpreadLine(ByVal e As Object, ByRef T As Integer, ByVal AC As Integer, ByVal month As String)
        Dim index As String
        ' The leading 4 units separate this block from the rule above it.
        T = T + 4
        index = Trim(Str(Val(taxyear) - 2))
        Printing.PrintText(e, Trim(index), 210, T, False)
        Printing.PrintText(e, cy & Trim(Format(salearay0(2).salemonth0(AC).cost, "0.00")), 320, T, False)
        Printing.PrintText(e, cy & Trim(Format(salearay0(2).salemonth0(AC).SoldEx, "0.00")), 440, T, False)
        Printing.PrintText(e, cy & Trim(Format(salearay0(2).salemonth0(AC).SoldEx - salearay0(2).salemonth0(AC).cost, "0.00")), 560, T, False)
        ' A zero ex-sale prints 0.00% instead of dividing by zero, as in the category rows.
        If salearay0(2).salemonth0(AC).SoldEx = 0 Then
            Printing.PrintText(e, "0.00" & Trim("%"), 680, T, False)
        Else
            Printing.PrintText(e, Trim(Format(((salearay0(2).salemonth0(AC).SoldEx - salearay0(2).salemonth0(AC).cost) / salearay0(2).salemonth0(AC).SoldEx) * 100, "0.00")) & Trim("%"), 680, T, False)
        End If
        Printing.PrintText(e, Format(salearay0(2).salemonth0(AC).soldQut, "0.0##"), 760, T, False)
        T = T + 12
        index = Trim(Str(Val(taxyear) - 1))
        Printing.PrintText(e, month, 15, T, True)
        Printing.PrintText(e, Trim(index), 210, T, False)
        Printing.PrintText(e, cy & Trim(Format(salearay0(1).salemonth0(AC).cost, "0.00")), 320, T, False) 'costprice
        Printing.PrintText(e, cy & Trim(Format(salearay0(1).salemonth0(AC).SoldEx, "0.00")), 440, T, False)
        Printing.PrintText(e, cy & Trim(Format(salearay0(1).salemonth0(AC).SoldEx - salearay0(1).salemonth0(AC).cost, "0.00")), 560, T, False)
        If salearay0(1).salemonth0(AC).SoldEx = 0 Then
            Printing.PrintText(e, "0.00" & Trim("%"), 680, T, False)
        Else
            Printing.PrintText(e, Trim(Format(((salearay0(1).salemonth0(AC).SoldEx - salearay0(1).salemonth0(AC).cost) / salearay0(1).salemonth0(AC).SoldEx) * 100, "0.00")) & Trim("%"), 680, T, False)
        End If
        Printing.PrintText(e, Format(salearay0(1).salemonth0(AC).soldQut, "0.0##"), 760, T, False)
        T = T + 12
        index = Trim(taxyear)
        Printing.PrintText(e, Trim(index), 210, T, False)
        Printing.PrintText(e, cy & Trim(Format(salearay0(0).salemonth0(AC).cost, "0.00")), 320, T, False)
        Printing.PrintText(e, cy & Trim(Format(salearay0(0).salemonth0(AC).SoldEx, "0.00")), 440, T, False)
        Printing.PrintText(e, cy & Trim(Format(salearay0(0).salemonth0(AC).SoldEx - salearay0(0).salemonth0(AC).cost, "0.00")), 560, T, False)
        If salearay0(0).salemonth0(AC).SoldEx = 0 Then
            Printing.PrintText(e, "0.00" & Trim("%"), 680, T, False)
        Else
            Printing.PrintText(e, Trim(Format(((salearay0(0).salemonth0(AC).SoldEx - salearay0(0).salemonth0(AC).cost) / salearay0(0).salemonth0(AC).SoldEx) * 100, "0.00")) & Trim("%"), 680, T, False)
        End If
        Printing.PrintText(e, Format(salearay0(0).salemonth0(AC).soldQut, "0.0##"), 760, T, False)
        T = T + 18
        Printing.PDrawWidth = 0.2
        Printing.PrintLine(e, 10, T, 765, T)
        T = T + 2
    End Sub

End Class
End Namespace
