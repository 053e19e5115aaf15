' Prints two sales reports that compare the current tax year with the two years before it. The
' first is a per-category profit table and the second is a month-by-month spread of the same
' figures. Each report routine draws a title box and column headings, then calls its line routine
' once per category or month. The line routine prints three rows and moves the shared vertical
' position forward by reference. The category report keeps its place in the form-level counter J
' and its running totals between calls. A long list can therefore stop at the page bottom and
' carry on from the next category on the following call.
Imports RareFind.DigitalDocumentCreation
Namespace pricebook
Partial Public Class listForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints one page of the category profit report. J is form-level. At zero the report starts
    ''' fresh at category 1; otherwise the call resumes at the category after the last one that
    ''' fitted on the previous page. The per-year totals are zeroed only when J is 1, so they keep
    ''' adding across pages and are printed and cleared only on the page where the list ends.
    ''' </summary>
    Public Sub PrintSalesCatGpParts(ByVal e)
        Dim I As Integer, SupBarCode As String
        Dim startY As Integer, year As Integer
        Dim monthname(13) As String
        If J = 0 Then
            J = 1
            CNT = 0
        End If
        ' Any runtime error jumps to L1, which shows the current category number with the error
        ' details and clears pageNum.
        On Error GoTo L1
        temptot = 0 : negtot = 0 : postot = 0 : tot = 0 : subtot = 0 : Gtot = 0
        monthname(0) = "Year" : monthname(1) = "January" : monthname(2) = "February" : monthname(3) = "March" : monthname(4) = "April" : monthname(5) = "May"
        monthname(6) = "June" : monthname(7) = "July" : monthname(8) = "August" : monthname(9) = "September" : monthname(10) = "October" : monthname(11) = "November"
        monthname(12) = "December" : monthname(13) = "TOTAL"
        ' year is the month slot read from each sales record: 0 is the whole-year figure and 1 to
        ' 12 a single month. The checks run in order, so if several month options were checked the
        ' highest would win. With none checked it stays 0.
        If yearCK.Checked = True Then
            year = 0
        Else
            If monthOPT1.Checked Then year = 1
            If monthOPT2.Checked Then year = 2
            If monthOPT3.Checked Then year = 3
            If monthOPT4.Checked Then year = 4
            If monthOPT5.Checked Then year = 5
            If monthOPT6.Checked Then year = 6
            If monthOPT7.Checked Then year = 7
            If monthOPT8.Checked Then year = 8
            If monthOPT9.Checked Then year = 9
            If monthOPT10.Checked Then year = 10
            If monthOPT11.Checked Then year = 11
            If monthOPT12.Checked Then year = 12
        End If
        If year > 0 Then Rub = monthname(year) & " total" _
               Else Rub = monthname(0) & " total"
        If printselect = 6 Then
            Rub = Rub & " category sales for selected items '" & FILENAME & "' file"
        Else
            Rub = Rub & " category sales in '" & FILENAME & "' file"

        End If
        ' Any stockall value other than 6 appends the stock-tagged note to the title.
        If stockall <> 6 Then
           Rub = Rub & " stock tagged."
        End If

        PrintTopBox(e, Rub, 0)
        PFontSize = 10
        PFontBold = True
        PFontItalic = True
        I = 10
        ' Headings sit at y 80. After the 20-unit gap, the heavy rule and a 5-unit gap, the first
        ' category block starts at y 105.
        startY = 80
        SupBarCode = "Part/Barcode "
        PrintText(e, SupBarCode, 15, startY, True)
        SupBarCode = "Year"
        PrintText(e, SupBarCode, 175, startY, True)
        SupBarCode = "Sold Cost"
        PrintText(e, SupBarCode, 250, startY, True)
        SupBarCode = "ExSold"
        PrintText(e, SupBarCode, 380, startY, True)
        SupBarCode = "Profit"
        PrintText(e, SupBarCode, 500, startY, True)
        SupBarCode = "GrossProf%"
        PrintText(e, SupBarCode, 590, startY, True)
        SupBarCode = "Units Sold"
        PrintText(e, SupBarCode, 690, startY, True)
        startY = startY + 20 ' Move down
        PDrawWidth = 1.5
        PrintLine(e, 10, startY, 765, startY)
        PDrawWidth = 1
        PFontName = "Arial"
        PFontSize = 8
        PFontBold = False
        PFontItalic = False
        startY = startY + 5
        PFontSize = 8
        ' Only the first page clears the per-year totals; later pages keep adding to them through
        ' PrintsalescatGPLine.
        If J = 1 Then
            costtot = 0
            exsoldtot = 0
            costtot2 = 0
            exsoldtot2 = 0
            costtot3 = 0
            exsoldtot3 = 0
        End If
        ' Categories are numbered 1 to 50, and each has three records: J for this tax year, J+50
        ' for last year and J+100 for the year before. A category prints when any of the three has
        ' nonzero whole-year sales in slot 0, even if the chosen month itself is zero.
        While J <= 50
            If salearay0(J).salemonth0(0).SoldEx <> 0 Or salearay0(J + 50).salemonth0(0).SoldEx <> 0 Or salearay0(J + 100).salemonth0(0).SoldEx <> 0 Then
                PrintsalescatGPLine(e, startY, J, year)
                ' Each block takes 40 units (12+12+14+2), so from 105 the 24th block ends at 1065
                ' and triggers the break, while the 23rd ends at 1025. J is moved past the printed
                ' category before the jump so the next call resumes at the following one. At
                ' category 50 no break happens, so the last category finishes on the current page
                ' with the totals.
                If startY > 1050 And J < 50 Then
                    J = J + 1
                    pageNum = pageNum + 1
                    GoTo L2
                End If
            End If
            J = J + 1
        End While
        ' P chooses how far the closing rule sits from the last block: 2 units up when zero,
        ' otherwise 5 units down.
        If P = 0 Then
            startY = startY - 2
        Else
            startY = startY + 5
        End If
        PDrawWidth = 1
        PrintLine(e, 10, startY, 765, startY)
        PDrawWidth = 1
        ' Reaching the end of the list clears pageNum, so the code at L2 prints the totals instead
        ' of the continuation note.
        pageNum = 0
L2:
        ''Next page of the printout is needed
        If pageNum > 0 Then
            PDrawWidth = 0.25
            PrintLine(e, 10, startY, 765, startY)
            startY = startY + 10
            SupBarCode = "*** MORE ON NEXT PAGE ***"
            PrintText(e, SupBarCode, 5, startY, True)
            Exit Sub
        Else
            startY = startY + 3
            PrintLine(e, 10, startY, 765, startY)
            startY = startY + 5
            ' The totals block mirrors each category's three rows: two years back, then last year
            ' with the period label, then this year. Str puts a leading space before a positive
            ' number, and Trim removes it.
            SupBarCode = Trim(Str(Val(taxyear) - 2))
            PrintText(e, SupBarCode, 210, startY, False)
            SupBarCode = cy & Format(costtot3, "0.00")
            PrintText(e, SupBarCode, 320, startY, False)
            SupBarCode = cy & Format(exsoldtot3, "0.00")
            PrintText(e, SupBarCode, 440, startY, False)
            SupBarCode = cy & Format((exsoldtot3 - costtot3), "0.00")
            PrintText(e, SupBarCode, 560, startY, False)
            ' Margin is profit over ex-tax sales: cost 150 and sales 200 give 50 / 200 * 100 =
            ' 25.00%. Zero sales prints 0.00% rather than dividing by zero.
            If exsoldtot3 = 0 Then SupBarCode = "0.00%" Else SupBarCode = Format(((exsoldtot3 - costtot3) / exsoldtot3) * 100, "0.00") & "%"
            PrintText(e, SupBarCode, 680, startY, False)
            startY = startY + 12
            ' With the whole year chosen, monthname(0) makes this label "YEAR TOTALS"; otherwise
            ' it is the month, for example "MARCH TOTALS".
            SupBarCode = UCase(monthname(year) & " Totals")
            PrintText(e, SupBarCode, 15, startY, True)
            SupBarCode = Trim(Str(Val(taxyear) - 1))
            PrintText(e, SupBarCode, 210, startY, False)
            SupBarCode = cy & Format(costtot2, "0.00")
            PrintText(e, SupBarCode, 320, startY, False)
            SupBarCode = cy & Format(exsoldtot2, "0.00")
            PrintText(e, SupBarCode, 440, startY, False)
            SupBarCode = cy & Format((exsoldtot2 - costtot2), "0.00")
            PrintText(e, SupBarCode, 560, startY, False)
            If exsoldtot2 = 0 Then SupBarCode = "0.00%" Else SupBarCode = Format(((exsoldtot2 - costtot2) / exsoldtot2) * 100, "0.00") & "%"
            PrintText(e, SupBarCode, 680, startY, False)
            startY = startY + 12
            SupBarCode = Trim(taxyear)
            PrintText(e, SupBarCode, 210, startY, False)
            SupBarCode = cy & Format(costtot, "0.00")
            PrintText(e, SupBarCode, 320, startY, False)
            SupBarCode = cy & Format(exsoldtot, "0.00")
            PrintText(e, SupBarCode, 440, startY, False)
            SupBarCode = cy & Format((exsoldtot - costtot), "0.00")
            PrintText(e, SupBarCode, 560, startY, False)
            If exsoldtot = 0 Then SupBarCode = "0.00%" Else SupBarCode = Format(((exsoldtot - costtot) / exsoldtot) * 100, "0.00") & "%"
            PrintText(e, SupBarCode, 680, startY, False)
            startY = startY + 16

            ' The column rules run from y 100, just under the heading rule, down to the bottom of
            ' the totals. The outer edges are drawn heavier than the inner dividers.
            PrintLine(e, 10, startY, 765, startY)
            PDrawWidth = 1
            PrintLine(e, 10, 100, 10, startY)
            PDrawWidth = 0.25
            PrintLine(e, 170, 100, 170, startY)
            PrintLine(e, 210, 100, 210, startY)
            PrintLine(e, 320, 100, 320, startY)
            PrintLine(e, 440, 100, 440, startY)
            PrintLine(e, 560, 100, 560, startY)
            PrintLine(e, 680, 100, 680, startY)
            PDrawWidth = 1
            PrintLine(e, 765, 100, 765, startY)
            PDrawWidth = 0.25
        End If
        ' Clears the totals after they are printed so the next report run starts from zero.
        costtot = 0
        exsoldtot = 0
        costtot2 = 0
        exsoldtot2 = 0
        costtot3 = 0
        exsoldtot3 = 0
        Exit Sub
L1:
        ' J in the message is the category being worked on when the error struck.
        MsgBox("line" & Str(J) & " Error in document " & Str(Err.Number) & Err.Description)
        pageNum = 0
    End Sub
    ''' <summary>
    ''' Prints one category as three rows at T and moves T down 40 units by reference. The rows use
    ''' records AC+100, AC+50 and AC (two years back, last year, this year), each read at month slot
    ''' y. Each row adds its cost and ex-tax sales into the matching running total:
    ''' costtot3/exsoldtot3, costtot2/exsoldtot2 or costtot/exsoldtot. The caller prints those
    ''' totals at the end.
    ''' </summary>
    Public Sub PrintsalescatGPLine(ByVal e As Object, ByRef T As Integer, ByVal AC As Integer, ByVal y As Integer)
        Dim SupBarCode As String, year As String
        ' Str gives a positive number a leading space, so Trim keeps the year text flush at column
        ' 210.
        year = Trim(Str(Val(taxyear) - 2))
        SupBarCode = Trim(year)
        PrintText(e, SupBarCode, 210, T, False)
        SupBarCode = cy & Format(salearay0(AC + 100).salemonth0(y).cost, "0.00")
        PrintText(e, SupBarCode, 320, T, False)
        SupBarCode = cy & Format(salearay0(AC + 100).salemonth0(y).SoldEx, "0.00")
        PrintText(e, SupBarCode, 440, T, False)
        SupBarCode = cy & Format((salearay0(AC + 100).salemonth0(y).SoldEx - salearay0(AC + 100).salemonth0(y).cost), "0.00")
        PrintText(e, SupBarCode, 560, T, False)
        ' A zero sale prints 0.00% rather than dividing by zero. Otherwise, for example, sales 80
        ' and cost 60 give 25.00%.
        If salearay0(AC + 100).salemonth0(y).SoldEx = 0 Then SupBarCode = "0.00%" _
        Else SupBarCode = Format(((salearay0(AC + 100).salemonth0(y).SoldEx - salearay0(AC + 100).salemonth0(y).cost) / salearay0(AC + 100).salemonth0(y).SoldEx) * 100, "0.00") & "%"
        PrintText(e, SupBarCode, 680, T, False)
        ' The "0.0##" format keeps at least one and at most three decimals: 3 prints as 3.0 and
        ' 1.25 as 1.25.
        SupBarCode = Format(salearay0(AC + 100).salemonth0(y).soldQut, "0.0##")
        PrintText(e, SupBarCode, 760, T, False)
        costtot3 = costtot3 + salearay0(AC + 100).salemonth0(y).cost
        exsoldtot3 = exsoldtot3 + salearay0(AC + 100).salemonth0(y).SoldEx
        T = T + 12
        year = Trim(Str(Val(taxyear) - 1))
        ' The category name goes on the middle row of the three and is taken from the AC+100 entry
        ' of cat0.
        SupBarCode = Trim(cat0(AC + 100).catnam0)
        PrintText(e, SupBarCode, 15, T, True)
        SupBarCode = Trim(year)
        PrintText(e, SupBarCode, 210, T, False)
        SupBarCode = cy & Format(salearay0(AC + 50).salemonth0(y).cost, "0.00")
        PrintText(e, SupBarCode, 320, T, False)
        SupBarCode = cy & Format(salearay0(AC + 50).salemonth0(y).SoldEx, "0.00")
        PrintText(e, SupBarCode, 440, T, False)
        SupBarCode = cy & Format((salearay0(AC + 50).salemonth0(y).SoldEx - salearay0(AC + 50).salemonth0(y).cost), "0.00")
        PrintText(e, SupBarCode, 560, T, False)
        If salearay0(AC + 50).salemonth0(y).SoldEx = 0 Then SupBarCode = "0.00%" _
        Else SupBarCode = Format(((salearay0(AC + 50).salemonth0(y).SoldEx - salearay0(AC + 50).salemonth0(y).cost) / salearay0(AC + 50).salemonth0(y).SoldEx) * 100, "0.00") & "%"
        PrintText(e, SupBarCode, 680, T, False)
        SupBarCode = Format(salearay0(AC + 50).salemonth0(y).soldQut, "0.0##")
        PrintText(e, SupBarCode, 760, T, False)
        costtot2 = costtot2 + salearay0(AC + 50).salemonth0(y).cost
        exsoldtot2 = exsoldtot2 + salearay0(AC + 50).salemonth0(y).SoldEx
        T = T + 12
        year = Trim(taxyear)
        SupBarCode = Trim(year)
        PrintText(e, SupBarCode, 210, T, False)
        SupBarCode = cy & Format(salearay0(AC).salemonth0(y).cost, "0.00")
        PrintText(e, SupBarCode, 320, T, False)
        SupBarCode = cy & Format(salearay0(AC).salemonth0(y).SoldEx, "0.00")
        PrintText(e, SupBarCode, 440, T, False)
        SupBarCode = cy & Format((salearay0(AC).salemonth0(y).SoldEx - salearay0(AC).salemonth0(y).cost), "0.00")
        PrintText(e, SupBarCode, 560, T, False)
        If salearay0(AC).salemonth0(y).SoldEx = 0 Then SupBarCode = "0.00%" _
        Else SupBarCode = Format(((salearay0(AC).salemonth0(y).SoldEx - salearay0(AC).salemonth0(y).cost) / salearay0(AC).salemonth0(y).SoldEx) * 100, "0.00") & "%"
        PrintText(e, SupBarCode, 680, T, False)
        SupBarCode = Format(salearay0(AC).salemonth0(y).soldQut, "0.0##")
        PrintText(e, SupBarCode, 760, T, False)
        costtot = costtot + salearay0(AC).salemonth0(y).cost
        exsoldtot = exsoldtot + salearay0(AC).salemonth0(y).SoldEx
        ' The extra 14 units after the last row leave space before the thin separator rule; the
        ' final 2 units keep the next block clear of it.
        T = T + 14
        PDrawWidth = 0.2
        PrintLine(e, 10, T, 765, T)
        T = T + 2
    End Sub
    ''' <summary>
    ''' Prints the month-by-month spread in a single call. Records 0, 1 and 2 hold this year, last
    ''' year and two years back, and each month gets one block. A totals block taken from the
    ''' whole-year slot follows the months. The form-level J is reused as the month counter.
    ''' </summary>
    Public Sub PrintSalesSpread(ByVal e)
        Dim I As Integer, SupBarCode As String
        Dim startY As Integer
        Dim monthname(13) As String
        If J = 0 Then
            J = 1
            CNT = 0
        End If
        On Error GoTo L0
        ' The scratch totals are cleared only when J is 1 on entry.
        If J = 1 Then
            temptot = 0 : negtot = 0 : postot = 0 : tot = 0 : subtot = 0 : Gtot = 0
        End If

        monthname(0) = "Year" : monthname(1) = "January" : monthname(2) = "February" : monthname(3) = "March" : monthname(4) = "April" : monthname(5) = "May"
        monthname(6) = "June" : monthname(7) = "July" : monthname(8) = "August" : monthname(9) = "September" : monthname(10) = "October" : monthname(11) = "November"
        monthname(12) = "December" : monthname(13) = "TOTAL"
        ' The title is always the whole-year wording, with a selected-items variant when
        ' printselect is 6.
        Rub = "Year total"
        If printselect = 6 Then
            Rub = Rub & " month sales for selected items '" & FILENAME & "' file"
        Else
            Rub = Rub & " month sales in '" & FILENAME & "' file"

        End If
        If stockall <> 6 Then
            Rub = Rub & " stock tagged."
        End If

        PrintTopBox(e, Rub, 0)
        PFontSize = 10
        PFontBold = True
        PFontItalic = True
        I = 10
        startY = 80
        SupBarCode = "Part/Barcode "
        PrintText(e, SupBarCode, 15, startY, True)
        SupBarCode = "Year"
        PrintText(e, SupBarCode, 175, startY, True)
        SupBarCode = "Sold Cost"
        PrintText(e, SupBarCode, 250, startY, True)
        SupBarCode = "ExSold"
        PrintText(e, SupBarCode, 380, startY, True)
        SupBarCode = "Profit"
        PrintText(e, SupBarCode, 500, startY, True)
        SupBarCode = "GrossProf%"
        PrintText(e, SupBarCode, 590, startY, True)
        SupBarCode = "Units Sold"
        PrintText(e, SupBarCode, 690, startY, True)
        startY = startY + 20 ' Move down
        PDrawWidth = 1.5
        PrintLine(e, 10, startY, 765, startY)
        PDrawWidth = 1
        PFontName = "Arial"
        PFontSize = 8
        PFontBold = False
        PFontItalic = False
        startY = startY + 5
        PFontSize = 8
        ' Months run from firstmonth to December, then wrap to January through lastmonth when the
        ' year does not start in January. For example, firstmonth 4 with lastmonth 3 prints April
        ' to December, then January to March. With firstmonth 1 only the first loop runs and
        ' lastmonth is not used.
        For J = firstmonth To 12 : PrintSalesSpreadLine(e, startY, J, monthname(J)) : Next
        If firstmonth > 1 Then
            For J = 1 To lastmonth
                PrintSalesSpreadLine(e, startY, J, monthname(J))
            Next
        End If
        ' P sets the gap before the closing rule, as in the category report.
        If P = 0 Then
            startY = startY - 2
        Else
            startY = startY + 5
        End If
        PDrawWidth = 1
        PrintLine(e, 10, startY, 765, startY)
        PDrawWidth = 1

        pageNum = 0
        ''Next page of the printout is needed
        If pageNum > 0 Then
            PDrawWidth = 0.25
            PrintLine(e, 10, startY, 765, startY)
            startY = startY + 10
            SupBarCode = "*** MORE ON NEXT PAGE ***"
            PrintText(e, SupBarCode, 5, startY, True)
        Else
            ' The totals block reuses the line routine with slot 0, the whole-year figure,
            ' labelled "YEAR TOTALS". Because that routine moves startY itself, the column rules
            ' drawn next reach down below the totals.
            startY = startY + 3
            PrintLine(e, 10, startY, 765, startY)
            startY = startY + 5
            PrintSalesSpreadLine(e, startY, 0, UCase(monthname(0) & " TOTALS"))
            PDrawWidth = 1
            PrintLine(e, 10, 100, 10, startY)
            PDrawWidth = 0.25
            PrintLine(e, 170, 100, 170, startY)
            PrintLine(e, 210, 100, 210, startY)
            PrintLine(e, 320, 100, 320, startY)
            PrintLine(e, 440, 100, 440, startY)
            PrintLine(e, 560, 100, 560, startY)
            PrintLine(e, 680, 100, 680, startY)
            PDrawWidth = 1
            PrintLine(e, 765, 100, 765, startY)
            ' The bottom rule is drawn after the totals so it closes the grid under them.
            PrintLine(e, 10, startY, 765, startY)
            PDrawWidth = 0.25

        End If
        Exit Sub
L0:
        MsgBox("line" & Str(J) & " Error in document " & Str(Err.Number) & Err.Description)
        pageNum = 0
    End Sub
    ''' <summary>
    ''' Prints one month block at T, using records 2, 1 and 0 (two years back, last year, this year)
    ''' at month slot AC, with the month label on the middle row. T advances 48 units in all
    ''' (4+12+12+18+2). Unlike the category line, this routine adds nothing to running totals,
    ''' because the caller prints the totals from slot 0.
    ''' </summary>
    Public Sub PrintSalesSpreadLine(ByVal e As Object, ByRef T As Integer, ByVal AC As Integer, ByVal month As String)

        Dim SupBarCode As String, year As String
        T = T + 4
        year = Trim(Str(Val(taxyear) - 2))
        SupBarCode = Trim(year)
        PrintText(e, SupBarCode, 210, T, False)
        SupBarCode = cy & Format(salearay0(2).salemonth0(AC).cost, "0.00")
        PrintText(e, SupBarCode, 320, T, False)
        SupBarCode = cy & Format(salearay0(2).salemonth0(AC).SoldEx, "0.00")
        PrintText(e, SupBarCode, 440, T, False)
        SupBarCode = cy & Format((salearay0(2).salemonth0(AC).SoldEx - salearay0(2).salemonth0(AC).cost), "0.00")
        PrintText(e, SupBarCode, 560, T, False)
        ' A zero sale prints 0.00%; otherwise the margin is profit divided by ex-tax sales, times
        ' 100.
        If salearay0(2).salemonth0(AC).SoldEx = 0 Then SupBarCode = "0.00%" _
        Else SupBarCode = Format(((salearay0(2).salemonth0(AC).SoldEx - salearay0(2).salemonth0(AC).cost) / salearay0(2).salemonth0(AC).SoldEx) * 100, "0.00") & "%"
        PrintText(e, SupBarCode, 680, T, False)
        SupBarCode = Format(salearay0(2).salemonth0(AC).soldQut, "0.0##")
        PrintText(e, SupBarCode, 760, T, False)

        T = T + 12
        year = Trim(Str(Val(taxyear) - 1))
        ' The month label goes on the middle row, so it sits beside last year's figures.
        PrintText(e, month, 15, T, True)
        SupBarCode = Trim(year)
        PrintText(e, SupBarCode, 210, T, False)
        SupBarCode = cy & Format(salearay0(1).salemonth0(AC).cost, "0.00")
        PrintText(e, SupBarCode, 320, T, False)
        SupBarCode = cy & Format(salearay0(1).salemonth0(AC).SoldEx, "0.00")
        PrintText(e, SupBarCode, 440, T, False)
        SupBarCode = cy & Format((salearay0(1).salemonth0(AC).SoldEx - salearay0(1).salemonth0(AC).cost), "0.00")
        PrintText(e, SupBarCode, 560, T, False)
        If salearay0(1).salemonth0(AC).SoldEx = 0 Then SupBarCode = "0.00%" _
        Else SupBarCode = Format(((salearay0(1).salemonth0(AC).SoldEx - salearay0(1).salemonth0(AC).cost) / salearay0(1).salemonth0(AC).SoldEx) * 100, "0.00") & "%"
        PrintText(e, SupBarCode, 680, T, False)
        SupBarCode = Format(salearay0(1).salemonth0(AC).soldQut, "0.0##")
        PrintText(e, SupBarCode, 760, T, False)

        T = T + 12
        year = Trim(taxyear)
        SupBarCode = Trim(year)
        PrintText(e, SupBarCode, 210, T, False)
        SupBarCode = cy & Format(salearay0(0).salemonth0(AC).cost, "0.00")
        PrintText(e, SupBarCode, 320, T, False)
        SupBarCode = cy & Format(salearay0(0).salemonth0(AC).SoldEx, "0.00")
        PrintText(e, SupBarCode, 440, T, False)
        SupBarCode = cy & Format((salearay0(0).salemonth0(AC).SoldEx - salearay0(0).salemonth0(AC).cost), "0.00")
        PrintText(e, SupBarCode, 560, T, False)
        If salearay0(0).salemonth0(AC).SoldEx = 0 Then SupBarCode = "0.00%" _
        Else SupBarCode = Format(((salearay0(0).salemonth0(AC).SoldEx - salearay0(0).salemonth0(AC).cost) / salearay0(0).salemonth0(AC).SoldEx) * 100, "0.00") & "%"
        PrintText(e, SupBarCode, 680, T, False)
        SupBarCode = Format(salearay0(0).salemonth0(AC).soldQut, "0.0##")
        PrintText(e, SupBarCode, 760, T, False)

        ' The larger 18-unit gap before the separator gives month blocks more spacing than
        ' category blocks.
        T = T + 18
        PDrawWidth = 0.2
        PrintLine(e, 10, T, 765, T)
        T = T + 2

    End Sub
End Class
End Namespace
