' Prints three paged sales reports: sales per part, per-part costs and tax for one supplier, and
' sales per supplier account. Each Print… routine prints one page per call. It prints a title box
' and column headings, then loops a shared row cursor J through the data and hands each index to a
' matching …Line routine, which prints the row, moves the vertical position down and adds to the
' shared totals negtot and postot. When the page fills, pageNum is raised and the routine returns
' with J pointing at the next row; on the last page it prints totals and clears pageNum. J must be
' 0 before the first page so the totals are reset.
Namespace pricebook
Partial Public Class listForm
    Inherits System.Windows.Forms.Form

#Region " Printing "

#Region " Sales "

    ''' <summary>
    ''' Prints one page of the per-part sales report from temparay rows J to temparayENDI; J, the
    ''' totals and pageNum survive between calls so the next call continues where this page stopped.
    ''' </summary>
    Sub PrintSalesParts(ByVal e)



        Dim I, b As Integer
        ' J = 0 marks a new report; the row cursor is 1-based, so it starts at 1.
        If J = 0 Then
            J = 1
            CNT = 0
        End If
        Dim nm, H As Integer

        Dim tarray(13) As String
        On Error GoTo L1
        ' Totals are cleared only on the first page, so rows from earlier pages keep adding to the
        ' same sums.
        If J = 1 Then 'has not started yet
            temptot = 0
            negtot = 0
            postot = 0
            tot = 0
            subtot = 0
            Gtot = 0
        End If


        ' Picks the year label: option 1 uses taxyear, option 2 one less, option 3 two less; Str
        ' adds a leading space for positive numbers, which Trim removes.
        If YearOPT1.Checked = True Then
            tarray(0) = Trim(taxyear)
        End If
        If YearOPT2.Checked = True Then
            tarray(0) = Trim(Str(Val(taxyear) - 1))
        End If
        If YearOPT3.Checked = True Then
            tarray(0) = Trim(Str(Val(taxyear) - 2))
        End If


        tarray(1) = "January"
        tarray(2) = "February"
        tarray(3) = "March"
        tarray(4) = "April"
        tarray(5) = "May"
        tarray(6) = "June"
        tarray(7) = "July"
        tarray(8) = "August"
        tarray(9) = "September"
        tarray(10) = "October"
        tarray(11) = "November"
        tarray(12) = "December"
        tarray(13) = "TOTAL"
        ' H selects the salemonth0 slot read by the row routine: 0 when the whole year is wanted,
        ' otherwise 1 to 12 for January to December. If no month option is checked, H keeps its
        ' default of 0.
        If yearCK.Checked = True Then
            H = 0
        Else
            If monthOPT1.Checked = True Then
                H = 1
            End If
            If monthOPT2.Checked = True Then
                H = 2
            End If
            If monthOPT3.Checked = True Then
                H = 3
            End If
            If monthOPT4.Checked = True Then
                H = 4
            End If
            If monthOPT5.Checked = True Then
                H = 5
            End If
            If monthOPT6.Checked = True Then
                H = 6
            End If
            If monthOPT7.Checked = True Then
                H = 7
            End If
            If monthOPT8.Checked = True Then
                H = 8
            End If
            If monthOPT9.Checked = True Then
                H = 9
            End If
            If monthOPT10.Checked = True Then
                H = 10
            End If
            If monthOPT11.Checked = True Then
                H = 11
            End If
            If monthOPT12.Checked = True Then
                H = 12
            End If
        End If


        ' Example: H = 3 with a year label of "10" gives "March in 10 tax year".
        If H > 0 Then
            Rub = tarray(H) & " in " & tarray(0) & " tax year"
        Else
            Rub = tarray(0) & " tax year"
        End If
        ' printselect = 6 restricts the report to rows selected in Listall; the title says so.
        If printselect = 6 Then
            Rub = Rub & " sales for selected items in '" & FILENAME & "' file"

        Else
            Rub = Rub & " sales for items in '" & FILENAME & "' file"

        End If
        ' Only the title changes here. The row routine does the filtering: it prints only items
        ' flagged AddValInStock0 = "Y" unless stockheld is 7.
        If stockheld = 6 Then
            Rub = Rub & " tagged as stock held."
        End If
        PrintTopBox(e, Rub, 0)

        PFontSize = 10
        PFontBold = True
        PFontItalic = True
        ' Headings sit at y = 80; after the step of 20 below, b is 100, the same y at which the
        ' vertical column rules start.
        I = 10
        b = 80


        PrintText(e, ("Part/Barcode "), 15, b, True)
        PrintText(e, ("Description "), 230, b, True)
        PrintText(e, ("Sold Cost"), 410, b, True)
        PrintText(e, ("ExSold"), 495, b, True)
        PrintText(e, ("Profit"), 570, b, True)
        PrintText(e, ("GrossProf%"), 627, b, True)
        PrintText(e, ("Units Sold"), 705, b, True)
        b = b + 20

        PDrawWidth = 1.5
        PrintLine(e, 10, b, 765, b)


        PDrawWidth = 1


        PFontName = "Arial"
        PFontSize = 8
        PFontBold = False
        PFontItalic = False
        b = b + 5

        PFontSize = 8
        ' Listall is 0-based while the row cursor is 1-based, hence Items(J - 1).
        If printselect = 6 Then
            Do While J <= temparayENDI
                If Listall.Items(J - 1).Selected Then
                    PrintsalspartsLine(e, b, J, H)
                    ' A page break is taken only when b has passed 1050 and SelectedAfter(J) is
                    ' true. J is advanced first because the jump skips the increment below, so the
                    ' next page starts after this row.
                    If b > 1050 AndAlso SelectedAfter(J) Then
                        J = J + 1
                        pageNum = pageNum + 1
                        GoTo L0
                    End If
                End If
                J = J + 1
            Loop
        Else
            ' J is advanced before the test. The break needs J < temparayENDI, so when only the
            ' last row remains it is printed on this page. Example: with temparayENDI = 50, after
            ' row 49 J is 50 and no break occurs.
            Do While J <= temparayENDI
                PrintsalspartsLine(e, b, J, H)
                J = J + 1
                If b > 1050 And J < temparayENDI Then
                    pageNum = pageNum + 1
                    GoTo L0
                End If
            Loop
        End If


        ' The bottom rule's position depends on P: 2 up when P is 0, otherwise 5 down.
        If P = 0 Then
            b = b - 2
        Else
            b = b + 5
        End If
        PDrawWidth = 1
        PrintLine(e, 10, b, 765, b)
        PDrawWidth = 1
        ' pageNum = 0 marks the report as complete; the code below then prints totals instead of
        ' the continuation note.
        pageNum = 0
' Reached both at the end of data and on a page break. The vertical rules run from the heading
' rule at y = 100 down to the current b, so each page's grid ends where its rows end.
L0:
        'now do ct lines
        PDrawWidth = 1
        PrintLine(e, 10, 100, 10, b)
        PDrawWidth = 0.25
        PrintLine(e, 130, 100, 130, b)

        PrintLine(e, 405, 100, 405, b)
        PrintLine(e, 480, 100, 480, b)
        PrintLine(e, 555, 100, 555, b)
        PrintLine(e, 630, 100, 630, b)
        PrintLine(e, 705, 100, 705, b)
        PDrawWidth = 1
        PrintLine(e, 765, 100, 765, b)


        ' On a page break, nothing further is printed here: the totals wait for the final page,
        ' and J and the running sums are left for the next call.
        If pageNum > 0 Then
            PDrawWidth = 0.25
            PrintLine(e, 10, b, 765, b)
            b = b + 10
            PrintText(e, ("*** MORE ON NEXT PAGE ***"), 5, b, True)
            Exit Sub
        End If

        PrintLine(e, 10, b, 765, b)
        b = b + 4
        PrintText(e, ("Totals"), 12, b, True)

        ' negtot is the summed cost and postot the summed ex-tax sales. Profit is their
        ' difference, placed under the Profit column; postot goes one line lower under ExSold.
        PrintText(e, cy & Format(negtot, "0.00"), 480, b, False)
        PrintText(e, cy & Format(postot - negtot, "0.00"), 630, b, False)
        b = b + 12
        PrintText(e, cy & Format(postot, "0.00"), 555, b, False)

        PDrawWidth = 0.25




        Exit Sub
' Any runtime error in the routine lands here. It reports the current row and the error, then
' clears pageNum.
L1:

        MsgBox("line" & Str(J) & " Error in document " & Str(Err.Number) & Err.Description)
        pageNum = 0
    End Sub
    ''' <summary>
    ''' Prints one part row at vertical position T. T is passed by reference and moves down by 16
    ''' (14 plus 2 after the separator) for each printed row, and not at all for a skipped item. AC
    ''' indexes parttemp0; its recordNum0 gives the index into salearay0, and y is the month slot.
    ''' </summary>
    Sub PrintsalspartsLine(ByVal e As Object, ByRef T As Integer, ByVal AC As Integer, ByVal y As Integer)

        Dim l As Integer


        ' Filters on the stock-held flag unless stockheld is 7.
        If parttemp0(AC).AddValInStock0 = "Y" Or stockheld = 7 Then

            l = Val(parttemp0(AC).recordNum0)

            ' Rows with zero quantity sold are skipped unless Print0 is 6.
            If Val(salearay0(l).salemonth0(y).soldQut) = 0 And Print0 <> 6 Then

            Else

                PrintText(e, Trim(parttemp0(AC).partnum0), 12, T, True) ' part number
                PrintText(e, Trim(parttemp0(AC).partname0), 132, T, True)             ' part name


                PrintText(e, cy & Format(salearay0(l).salemonth0(y).cost, "0.00"), 480, T, False)

                PrintText(e, cy & Format(salearay0(l).salemonth0(y).SoldEx, "0.00"), 555, T, False)
                PrintText(e, cy & Format(salearay0(l).salemonth0(y).SoldEx - salearay0(l).salemonth0(y).cost, "0.00"), 630, T, False)
                ' Guards the margin against division by zero. Example: cost 6 and SoldEx 10 print
                ' profit 4.00 and 40.00%.
                If salearay0(l).salemonth0(y).SoldEx = 0 Then
                    PrintText(e, "0.00%", 705, T, False)
                Else
                    PrintText(e, Format((salearay0(l).salemonth0(y).SoldEx - salearay0(l).salemonth0(y).cost) / salearay0(l).salemonth0(y).SoldEx * 100, "0.00") & "%", 705, T, False)
                End If
                PrintText(e, Format(salearay0(l).salemonth0(y).soldQut, "0.0##"), 765, T, False)

                ' These sums feed the Totals line that the caller prints on the last page.
                negtot = negtot + salearay0(l).salemonth0(y).cost
                postot = postot + salearay0(l).salemonth0(y).SoldEx
                T = T + 14
                PDrawWidth = 0.2
                PrintLine(e, 10, T, 765, T)
                T = T + 2
            End If


        End If


    End Sub
    ''' <summary>
    ''' Prints one page of cost and tax figures for parts whose supplier is custnum, scanning part0
    ''' rows J to partarayENDI. Paging, totals reset and the end-of-report handling follow the same
    ''' pattern as PrintSalesParts.
    ''' </summary>
    Sub PrintSalesSuppParts(ByVal e)



        Dim H As Integer
        ' J = 0 marks a new report, so the scan starts at row 1.
        If J = 0 Then
            J = 1
            CNT = 0
        End If
        Dim nm, b As Integer

        Dim tarray(13) As String
        On Error GoTo L1
        ' Totals are reset only before the first page.
        If J = 1 Then 'has not started yet
            temptot = 0
            negtot = 0
            postot = 0
            tot = 0
            subtot = 0
            Gtot = 0
        End If

        ' Same year and month selection as the parts report; H picks the salemonth0 slot.
        If YearOPT1.Checked = True Then
            tarray(0) = Trim(taxyear)
        End If
        If YearOPT2.Checked = True Then
            tarray(0) = Trim(Str(Val(taxyear) - 1))
        End If
        If YearOPT3.Checked = True Then
            tarray(0) = Trim(Str(Val(taxyear) - 2))
        End If
        tarray(1) = "January"
        tarray(2) = "February"
        tarray(3) = "March"
        tarray(4) = "April"
        tarray(5) = "May"
        tarray(6) = "June"
        tarray(7) = "July"
        tarray(8) = "August"
        tarray(9) = "September"
        tarray(10) = "October"
        tarray(11) = "November"
        tarray(12) = "December"
        tarray(13) = "TOTAL"
        If yearCK.Checked = True Then
            H = 0
        Else
            If monthOPT1.Checked = True Then
                H = 1
            End If
            If monthOPT2.Checked = True Then
                H = 2
            End If
            If monthOPT3.Checked = True Then
                H = 3
            End If
            If monthOPT4.Checked = True Then
                H = 4
            End If
            If monthOPT5.Checked = True Then
                H = 5
            End If
            If monthOPT6.Checked = True Then
                H = 6
            End If
            If monthOPT7.Checked = True Then
                H = 7
            End If
            If monthOPT8.Checked = True Then
                H = 8
            End If
            If monthOPT9.Checked = True Then
                H = 9
            End If
            If monthOPT10.Checked = True Then
                H = 10
            End If
            If monthOPT11.Checked = True Then
                H = 11
            End If
            If monthOPT12.Checked = True Then
                H = 12
            End If
        End If

        If H > 0 Then
            Rub = tarray(H) & " in " & tarray(0) & " tax year"
        Else
            Rub = tarray(0) & " tax year"
        End If


        ' The title names the supplier from custaray0 at index custnum, the same value the row
        ' routine matches against SuppAct0.
        Rub = Rub & " Sales for supplier " & custnum.ToString & " " & Trim(Trim(custaray0(custnum).first0) & " " & Trim(custaray0(custnum).name0)) & " in '" & FILENAME & "' file"

        If stockheld = 6 Then
            Rub = Rub & " tagged as stock held."
        End If
        PrintTopBox(e, Rub, 0)

        PFontSize = 10
        PFontBold = True
        PFontItalic = True
        nm = 10
        b = 80


        PrintText(e, ("Part/Barcode "), 15, b, True)
        PrintText(e, ("Description "), 230, b, True)
        ' Columns: cost excluding tax, tax, cost including tax, current stock and units sold.
        PrintText(e, ("Cost ex"), 410, b, True)
        PrintText(e, ("Tax"), 495, b, True)
        PrintText(e, ("Cost inc"), 570, b, True)
        PrintText(e, ("Stock now"), 630, b, True)
        PrintText(e, ("Units Sold"), 705, b, True)
        b = b + 20

        PDrawWidth = 1.5
        PrintLine(e, 10, b, 765, b)


        PDrawWidth = 1
        PFontName = "Arial"
        PFontSize = 8
        PFontBold = False
        PFontItalic = False
        b = b + 5

        PFontSize = 8

        ' There is no selection branch here. Every part index is visited, and the row routine
        ' prints only those belonging to custnum. The break rule is the same as in the parts
        ' report: the last remaining row stays on the current page.
        Do While J <= partarayENDI
            PrintsalesSuppPartsLine(e, b, J, H)
            J = J + 1
            If b > 1050 And J < partarayENDI Then
                pageNum = pageNum + 1
                GoTo L0
            End If
        Loop

        ' The bottom rule's position depends on P, as in the parts report.
        If P = 0 Then
            b = b - 2
        Else
            b = b + 5
        End If
        PDrawWidth = 1
        PrintLine(e, 10, b, 765, b)
        PDrawWidth = 1
        ' A cleared pageNum marks the report as complete.
        pageNum = 0
' Vertical rules run from y = 100 to b on every page.
L0:
        'now do ct lines
        PDrawWidth = 1
        PrintLine(e, 10, 100, 10, b)
        PDrawWidth = 0.25
        PrintLine(e, 130, 100, 130, b)

        PrintLine(e, 405, 100, 405, b)
        PrintLine(e, 480, 100, 480, b)
        PrintLine(e, 555, 100, 555, b)
        PrintLine(e, 630, 100, 630, b)
        PrintLine(e, 705, 100, 705, b)
        PDrawWidth = 1
        PrintLine(e, 765, 100, 765, b)


        ' On a page break, prints the continuation note and leaves the totals for the last page.
        If pageNum > 0 Then
            PDrawWidth = 0.25
            PrintLine(e, 10, b, 765, b)
            b = b + 10
            PrintText(e, ("*** MORE ON NEXT PAGE ***"), 5, b, True)
            Exit Sub
        End If

        PrintLine(e, 10, b, 765, b)
        b = b + 4
        PrintText(e, ("Totals"), 12, b, True)
        ' Here postot holds summed tax, not sales. So the 630 column shows cost including tax as
        ' postot + negtot, and tax goes under 555.
        PrintText(e, cy & Format(negtot, "0.00"), 480, b, False)
        PrintText(e, cy & Format(postot + negtot, "0.00"), 630, b, False)
        b = b + 12
        PrintText(e, cy & Format(postot, "0.00"), 555, b, False)

        PDrawWidth = 0.25

        Exit Sub

' Reports the row and error, then clears pageNum.
L1:

        MsgBox("line" & Str(J) & " Error in document " & Str(Err.Number) & Err.Description)
        pageNum = 0

    End Sub
    ''' <summary>
    ''' Prints one part row if it belongs to supplier custnum; otherwise T is unchanged. The tax
    ''' figure is cost divided by the part's tax0 value. Example: cost 50 and tax0 "10" give tax
    ''' 5.00 and cost including tax 55.00.
    ''' </summary>
    Sub PrintsalesSuppPartsLine(ByVal e As Object, ByRef T As Integer, ByVal AC As Integer, ByVal y As Integer)
        Dim l As Integer

        ' SuppAct0 is text; Val and CInt turn it into an account number for comparison with
        ' custnum.
        If CInt(Val(part0(AC).SuppAct0)) = custnum Then

            l = Val(part0(AC).recordNum0)


            ' Zero-quantity rows are skipped unless Print0 is 6.
            If Val(salearay0(l).salemonth0(y).soldQut) = 0 And Print0 <> 6 Then

            Else


                PrintText(e, Trim(part0(AC).partnum0), 12, T, True) ' part number
                PrintText(e, Trim(part0(AC).partname0), 132, T, True)             ' part name
                PrintText(e, cy & Format(salearay0(l).salemonth0(y).cost, "0.00"), 480, T, False)

                ' A blank, zero or negative tax0 is treated as no tax, which also keeps the
                ' division from running with a zero divisor.
                If Val(part0(AC).tax0) > 0 Then
                    tax = salearay0(l).salemonth0(y).cost / Val(part0(AC).tax0)

                    tot = salearay0(l).salemonth0(y).cost + salearay0(l).salemonth0(y).cost / Val(part0(AC).tax0)

                    PrintText(e, cy & Format(salearay0(l).salemonth0(y).cost / Val(part0(AC).tax0), "0.00"), 555, T, False)
                Else
                    tax = 0
                    tot = salearay0(l).salemonth0(y).cost
                    PrintText(e, cy & "0.00", 555, T, False)
                End If

                PrintText(e, cy & Format(tot, "0.00"), 630, T, False)

                ' Stock0 is printed as stored, without formatting.
                PrintText(e, part0(AC).Stock0, 705, T, False)
                PrintText(e, Format(salearay0(l).salemonth0(y).soldQut, "0.0##"), 765, T, False)

                ' postot gathers tax here, which the caller's totals line relies on.
                negtot = negtot + salearay0(l).salemonth0(y).cost
                postot = postot + tax
                T = T + 14

                PDrawWidth = 0.2
                PrintLine(e, 10, T, 765, T)
                T = T + 2
            End If
        End If

    End Sub
    ''' <summary>
    ''' Prints one page of sales totals per supplier account, scanning account indexes J to custendi
    ''' in custaray0 and suppsalearay0. Paging and totals work as in the other two reports.
    ''' </summary>
    Sub PrintSalessuppliers(ByVal e)

        Dim I, H As Integer
        ' J = 0 marks a new report; accounts are numbered from 1.
        If J = 0 Then
            J = 1
            CNT = 0
        End If
        Dim nm, b As Integer

        Dim tarray(13) As String
        On Error GoTo L1
        ' Totals are reset only on the first page.
        If J = 1 Then 'has not started yet
            temptot = 0
            negtot = 0
            postot = 0
            tot = 0
            subtot = 0
            Gtot = 0
        End If


        ' Same year and month selection; H picks the salemonth0 slot of suppsalearay0.
        If YearOPT1.Checked = True Then
            tarray(0) = Trim(taxyear)
        End If
        If YearOPT2.Checked = True Then
            tarray(0) = Trim(Str(Val(taxyear) - 1))
        End If
        If YearOPT3.Checked = True Then
            tarray(0) = Trim(Str(Val(taxyear) - 2))
        End If
        tarray(1) = "January"
        tarray(2) = "February"
        tarray(3) = "March"
        tarray(4) = "April"
        tarray(5) = "May"
        tarray(6) = "June"
        tarray(7) = "July"
        tarray(8) = "August"
        tarray(9) = "September"
        tarray(10) = "October"
        tarray(11) = "November"
        tarray(12) = "December"
        tarray(13) = "TOTAL"
        If yearCK.Checked = True Then
            H = 0
        Else
            If monthOPT1.Checked = True Then
                H = 1
            End If
            If monthOPT2.Checked = True Then
                H = 2
            End If
            If monthOPT3.Checked = True Then
                H = 3
            End If
            If monthOPT4.Checked = True Then
                H = 4
            End If
            If monthOPT5.Checked = True Then
                H = 5
            End If
            If monthOPT6.Checked = True Then
                H = 6
            End If
            If monthOPT7.Checked = True Then
                H = 7
            End If
            If monthOPT8.Checked = True Then
                H = 8
            End If
            If monthOPT9.Checked = True Then
                H = 9
            End If
            If monthOPT10.Checked = True Then
                H = 10
            End If
            If monthOPT11.Checked = True Then
                H = 11
            End If
            If monthOPT12.Checked = True Then
                H = 12
            End If
        End If

        If H > 0 Then
            Rub = tarray(H) & " in " & tarray(0) & " tax year"
        Else
            Rub = tarray(0) & " tax year"
        End If

        Rub = Rub & " sales for Suppliers in '" & FILENAME & "' file"

        PrintTopBox(e, Rub, 0)

        PFontSize = 10
        PFontBold = True
        PFontItalic = True
        nm = 10
        b = 80


        PrintText(e, ("Account No. "), 15, b, True)
        PrintText(e, ("Acct. Name "), 230, b, True)
        PrintText(e, ("Sold Cost"), 410, b, True)
        PrintText(e, ("ExSold"), 495, b, True)
        PrintText(e, ("Profit"), 570, b, True)
        PrintText(e, ("GrossProf%"), 627, b, True)
        PrintText(e, ("Units Sold"), 705, b, True)
        b = b + 20

        PDrawWidth = 1.5
        PrintLine(e, 10, b, 765, b)


        PDrawWidth = 1
        PFontName = "Arial"
        PFontSize = 8
        PFontBold = False
        PFontItalic = False
        b = b + 5

        PFontSize = 8

        ' Every account index is printed, with no filter in the row routine. The final account
        ' stays on the current page, as in the other reports.
        Do While J <= custendi
            PrintsalssupplierLine(e, b, J, H)
            J = J + 1
            If b > 1050 And J < custendi Then
                pageNum = pageNum + 1
                GoTo L0
            End If
        Loop

        ' The bottom rule's position depends on P, as in the other reports.
        If P = 0 Then
            b = b - 2
        Else
            b = b + 5
        End If
        PDrawWidth = 1
        PrintLine(e, 10, b, 765, b)
        PDrawWidth = 1
        ' A cleared pageNum marks the report as complete.
        pageNum = 0
L0:
        'now do ct lines
        PDrawWidth = 1
        PrintLine(e, 10, 100, 10, b)
        PDrawWidth = 0.25
        ' The first inner rule is at 100 rather than 130 because the account-number column is
        ' narrower; names start at 102.
        PrintLine(e, 100, 100, 100, b)

        PrintLine(e, 405, 100, 405, b)
        PrintLine(e, 480, 100, 480, b)
        PrintLine(e, 555, 100, 555, b)
        PrintLine(e, 630, 100, 630, b)
        PrintLine(e, 705, 100, 705, b)
        PDrawWidth = 1
        PrintLine(e, 765, 100, 765, b)


        ' On a page break, shows the continuation note and stops; the totals follow on the final
        ' page.
        If pageNum > 0 Then
            PDrawWidth = 0.25
            PrintLine(e, 10, b, 765, b)
            b = b + 10
            PrintText(e, ("*** MORE ON NEXT PAGE ***"), 5, b, True)
            Exit Sub
        End If

        PrintLine(e, 10, b, 765, b)
        b = b + 4
        PrintText(e, ("Totals"), 12, b, True)
        ' As in the parts report, negtot is summed cost and postot summed ex-tax sales, so their
        ' difference is the profit total.
        PrintText(e, cy & Format(negtot, "0.00"), 480, b, False)
        PrintText(e, cy & Format(postot - negtot, "0.00"), 630, b, False)
        b = b + 12
        PrintText(e, cy & Format(postot, "0.00"), 555, b, False)

        PDrawWidth = 0.25

        Exit Sub

' Reports the current account and error, then clears pageNum.
L1:

        MsgBox("line" & Str(J) & " Error in document " & Str(Err.Number) & Err.Description)
        pageNum = 0

    End Sub
    ''' <summary>
    ''' Prints one supplier row. The account number printed is the index AC itself, which is also
    ''' used for custaray0 and suppsalearay0. The row always advances T by 16.
    ''' </summary>
    Sub PrintsalssupplierLine(ByVal e As Object, ByRef T As Integer, ByVal AC As Integer, ByVal y As Integer)

        Dim dum As String
        dum = Trim(AC.ToString)
        PrintText(e, dum, 12, T, True) ' account number
        ' First name and name are joined with two spaces; the outer Trim drops the gap when the
        ' first name is blank.
        dum = Trim(Trim(custaray0(AC).first0) & "  " & Trim(custaray0(AC).name0))
        PrintText(e, dum, 102, T, True) ' account name

        PrintText(e, cy & Format(suppsalearay0(AC).salemonth0(y).cost, "0.00"), 480, T, False)

        PrintText(e, cy & Format(suppsalearay0(AC).salemonth0(y).SoldEx, "0.00"), 555, T, False)
        PrintText(e, cy & Format(suppsalearay0(AC).salemonth0(y).SoldEx - suppsalearay0(AC).salemonth0(y).cost, "0.00"), 630, T, False)
        ' A zero SoldEx prints 0.00% instead of dividing by zero.
        If suppsalearay0(AC).salemonth0(y).SoldEx = 0 Then
            PrintText(e, "0.00%", 705, T, False)
        Else
            PrintText(e, Format((suppsalearay0(AC).salemonth0(y).SoldEx - suppsalearay0(AC).salemonth0(y).cost) / suppsalearay0(AC).salemonth0(y).SoldEx * 100, "0.00") & "%", 705, T, False)
        End If
        PrintText(e, Format(suppsalearay0(AC).salemonth0(y).soldQut, "0.0##"), 765, T, False)


        ' Summed cost and sales feed the caller's Totals line.
        negtot = negtot + suppsalearay0(AC).salemonth0(y).cost
        postot = postot + suppsalearay0(AC).salemonth0(y).SoldEx
        T = T + 14
        PDrawWidth = 0.2
        PrintLine(e, 10, T, 765, T)
        T = T + 2

    End Sub
#End Region

#End Region


End Class

End Namespace
