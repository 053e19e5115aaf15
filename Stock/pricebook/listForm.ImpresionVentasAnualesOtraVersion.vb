' Prints two paged reports through the print event argument `e`. The first shows sales, cost and
' profit for each stock file across the current tax year and the two years before it. The second
' lists parts whose quantity sold, in a chosen month or the whole year, is at or below `deadmin`.
' Both report routines keep their place in the form-level counter `J`, so each call draws one
' page. When rows pass y = 1050 the routine bumps `pageNum`, draws the column rules and a
' continuation notice, and returns with `J` at the next row. Each low-sales row is drawn by
' `deadsalspartsLine`, which moves the shared y position by reference and feeds the totals printed
' on the last page.
Imports EaseWinControl
Imports RareFind.DigitalDocumentCreation
Imports C1.Win.C1Spell

Namespace pricebook
Partial Public Class listForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Draws one page of the per-file yearly sales report from the arrays `cost`/`exsold` (current
    ''' year), `cost2`/`exsold2` (previous year) and `cost3`/`exsold3` (two years back), indexed 1
    ''' to `selec`, then the matching totals on the last page.
    ''' </summary>
    Public Sub printFileYearSales(ByVal e)
        Dim V, CNT2, Txt As String
        Dim y, x, W As Integer
        ' A zero `J` marks the first page, so rows start at index 1; on later pages `J` already
        ' holds the next file to print.
        If J = 0 Then
            J = 1 : CNT = 0
        End If

        ' Any runtime error jumps to `local1`, which shows `J` and resets `pageNum`.
        On Error GoTo local1

        Rub = "Sales Values for parts"
        If stockall <> 6 Then Rub = Rub & " tagged as 'stock held'"
        Call PrintTopBox(e, Rub, 0)
        PFontSize = 10 : PFontBold = True : PFontItalic = True
        x = 10 : y = 80
        V = "Stock File Name" : Call PrintText(e, V, 35, y, True)
        V = "Year" : Call PrintText(e, V, 200, y, False)
        V = "Sales Cost " : Call PrintText(e, V, 330, y, False)
        V = "Sales Extax " : Call PrintText(e, V, 460, y, False)
        V = " Profit $" : Call PrintText(e, V, 590, y, False)
        V = "Gross.Profit % " : Call PrintText(e, V, 720, y, False)
        y = y + 20
        PDrawWidth = 1.5 : PrintLine(e, 10, y, 765, y)
        PDrawWidth = 1
        PFontName = "Arial"
        PFontSize = 8
        PFontBold = False
        PFontItalic = False

        y = y + 5

        PFontSize = 8
        ' Each file takes three rows, oldest year first, and uses 12 + 12 + 14 + 4 = 42 points of
        ' height before the next file.
        While J <> selec + 1
            V = Trim(Str(Val(taxyear) - 2)) : PrintText(e, V, 200, y, False)
            V = cy & Format((cost3(J)), "0.00") : PrintText(e, V, 330, y, False)
            V = cy & Format((exsold3(J)), "0.00") : PrintText(e, V, 460, y, False)
            V = cy & Format(((exsold3(J)) - (cost3(J))), "0.00") : PrintText(e, V, 590, y, False)
            ' The percentage is skipped when sales are zero, to avoid dividing by zero. For
            ' example, sales 200 and cost 150 give profit 50 and (50 / 200) * 100 = 25.00%.
            If exsold3(J) <> 0 Then
                V = Format(((((exsold3(J)) - (cost3(J))) / (exsold3(J))) * 100), "0.00") & "%"
                PrintText(e, V, 720, y, False)
            End If

            y = y + 12
            ' The file name is printed only on the middle row, so it sits centred against its
            ' three year rows.
            V = Trim(Str(Val(taxyear) - 1)) : Txt = Trim((fname(J))) : PrintText(e, Txt, 15, y, True) : PrintText(e, V, 200, y, False)
            V = cy & Format(((cost2(J))), "0.00") : PrintText(e, V, 330, y, False)
            V = cy & Format((exsold2(J)), "0.00") : PrintText(e, V, 460, y, False)
            V = cy & Format(((exsold2(J)) - (cost2(J))), "0.00") : PrintText(e, V, 590, y, False)
            If exsold2(J) <> 0 Then
                V = Format(((((exsold2(J)) - (cost2(J))) / (exsold2(J))) * 100), "0.00") & "%"
                PrintText(e, V, 720, y, False)
            End If
            y = y + 12
            PrintText(e, taxyear, 200, y, False)
            V = cy & Format(((cost(J))), "0.00") : PrintText(e, V, 330, y, False)
            V = cy & Format((exsold(J)), "0.00") : PrintText(e, V, 460, y, False)
            V = cy & Format(((exsold(J)) - (cost(J))), "0.00") : PrintText(e, V, 590, y, False)
            If exsold(J) <> 0 Then
                V = Format(((((exsold(J)) - (cost(J))) / (exsold(J))) * 100), "0.00") & "%"
                PrintText(e, V, 720, y, False)
            End If
            y = y + 14

            PDrawWidth = 0.25
            PrintLine(e, 10, y, 765, y)
            J = J + 1
            y = y + 4
            ' The check runs after `J` has advanced, so the next call resumes with the following
            ' file instead of repeating this one.
            If y > 1050 Then
                pageNum = pageNum + 1 : GoTo local2
            End If
        End While

        ' The totals block is reached only after the last file, so it appears on the final page
        ' only.
        PrintLine(e, 10, y, 765, y)
        y = y + 4
        V = Trim(Str(Val(taxyear) - 2)) : PrintText(e, V, 200, y, False)
        V = cy & Format((costtot3), "0.00") : PrintText(e, V, 330, y, False)
        V = cy & Format((exsoldtot3), "0.00") : PrintText(e, V, 460, y, False)
        V = cy & Format(((exsoldtot3) - (costtot3)), "0.00") : PrintText(e, V, 590, y, False)
        If exsoldtot3 <> 0 Then
            V = Format(((((exsoldtot3) - (costtot3)) / (exsoldtot3)) * 100), "0.00") & "%"
            PrintText(e, V, 720, y, False)
        End If

        y = y + 12
        V = "TOTALS" : Call PrintText(e, V, 15, y, True)
        V = Trim(Str(Val(taxyear) - 1)) : PrintText(e, V, 200, y, False)
        V = cy & Format((costtot2), "0.00") : PrintText(e, V, 330, y, False)
        V = cy & Format((exsoldtot2), "0.00") : PrintText(e, V, 460, y, False)
        V = cy & Format(((exsoldtot2) - (costtot2)), "0.00") : PrintText(e, V, 590, y, False)
        If exsoldtot2 <> 0 Then
            V = Format(((((exsoldtot2) - (costtot2)) / (exsoldtot2)) * 100), "0.00") & "%"
            PrintText(e, V, 720, y, False)
        End If
        y = y + 12 : PrintText(e, taxyear, 200, y, False)
        V = cy & Format((costtot), "0.00") : PrintText(e, V, 330, y, False)
        V = cy & Format((exsoldtot), "0.00") : PrintText(e, V, 460, y, False)
        V = cy & Format(((exsoldtot) - (costtot)), "0.00") : PrintText(e, V, 590, y, False)
        If exsoldtot <> 0 Then
            V = Format(((((exsoldtot) - (costtot)) / (exsoldtot)) * 100), "0.00") & "%"
            PrintText(e, V, 720, y, False)
        End If

        y = y + 14 : PDrawWidth = 0.25
        y = y + 4

        PDrawWidth = 1
        PrintLine(e, 10, y, 765, y)
        PDrawWidth = 1
        ' Clearing `pageNum` stops the shared drawing code below from printing the continuation
        ' notice and leaves the counter at zero for the next report.
        pageNum = 0
' Both the final page and a page break arrive here. The vertical column rules run from y = 100,
' the header underline (80 + 20), down to the current y.
local2:
        PDrawWidth = 1
        PrintLine(e, 10, 100, 10, y)
        PDrawWidth = 0.25

        PrintLine(e, 150, 100, 150, y)
        PrintLine(e, 200, 100, 200, y)
        PrintLine(e, 330, 100, 330, y)
        PrintLine(e, 460, 100, 460, y)
        PrintLine(e, 590, 100, 590, y)
        PrintLine(e, 720, 100, 720, y)


        PDrawWidth = 1
        PrintLine(e, 765, 100, 765, y)

        ' A nonzero `pageNum` means the loop broke early, so the page closes with a notice and
        ' exits without the closing rule.
        If pageNum > 0 Then
            PDrawWidth = 0.25
            PrintLine(e, 10, y, 765, y)

            y = y + 10
            V = "*** MORE ON NEXT PAGE ***" : PrintText(e, V, 5, y, True)
            Exit Sub
        End If

        PrintLine(e, 10, y, 765, y)
        PDrawWidth = 0.25

        Exit Sub
local1:
        ' Reports the row counter `J` with the error, then clears `pageNum` so later printing does
        ' not carry a stale page count.
        MsgBox("line" & Str(J) & " Error in document " & Str(Err.Number) & Err.Description)
        pageNum = 0
    End Sub

    ''' <summary>
    ''' Draws one page of the low-sales report for the tax year and month chosen on the form,
    ''' listing each part whose sold quantity is at or below `deadmin`.
    ''' </summary>
    Public Sub deadSalesParts(ByVal e)
        Dim Txt, V As String
        Dim Lne, T, x, y, X0 As Integer
        Dim queryMonth(13) As String, WHMON As Integer
        If J = 0 Then
            J = 1 : CNT = 0
        End If
        On Error GoTo local1
        ' The running totals are cleared only on the first page, so they build up across pages
        ' until the final page prints them.
        If J = 1 Then
            temptot = 0 : negtot = 0 : postot = 0 : tot = 0 : subtot = 0 : Gtot = 0
        End If
        ' If more than one year option is checked, the last matching line wins. Year 1 is
        ' `taxyear` and each later option is one year earlier.
        If YearOPT1.Checked = True Then queryMonth(0) = Trim(taxyear)
        If YearOPT2.Checked = True Then queryMonth(0) = Trim(Str(Val(taxyear) - 1))
        If YearOPT3.Checked = True Then queryMonth(0) = Trim(Str(Val(taxyear) - 2))

        queryMonth(1) = "January"
        queryMonth(2) = "February"
        queryMonth(3) = "March"
        queryMonth(4) = "April"
        queryMonth(5) = "May"
        queryMonth(6) = "June"
        queryMonth(7) = "July"
        queryMonth(8) = "August"
        queryMonth(9) = "September"
        queryMonth(10) = "October"
        queryMonth(11) = "November"
        queryMonth(12) = "December"
        queryMonth(13) = "TOTAL"


        ' `WHMON` indexes `salemonth0`. It is 0 for the whole year, or 1–12 for a month. If no
        ' month option is checked, it stays 0, the same as the whole-year case.
        If yearCK.Checked = True Then
            WHMON = 0
        Else
            If monthOPT1.Checked = True Then WHMON = 1
            If monthOPT2.Checked = True Then WHMON = 2
            If monthOPT3.Checked = True Then WHMON = 3
            If monthOPT4.Checked = True Then WHMON = 4
            If monthOPT5.Checked = True Then WHMON = 5
            If monthOPT6.Checked = True Then WHMON = 6
            If monthOPT7.Checked = True Then WHMON = 7
            If monthOPT8.Checked = True Then WHMON = 8
            If monthOPT9.Checked = True Then WHMON = 9
            If monthOPT10.Checked = True Then WHMON = 10
            If monthOPT11.Checked = True Then WHMON = 11
            If monthOPT12.Checked = True Then WHMON = 12
        End If


        ' Index 0 of `queryMonth` holds the year text, so a month title reads, for example, "March
        ' in <year> tax year".
        If WHMON > 0 Then
            Rub = queryMonth(WHMON) & " in " & queryMonth(0) & " tax year"
        Else
            Rub = queryMonth(0) & " tax year"
        End If
        If printselect = 6 Then
            Rub = Rub & " Low sales for selected items in '" & FILENAME & "' file"
        Else
            Rub = Rub & " Low sales for items in '" & FILENAME & "' file"
        End If
        If stockall <> 6 Then Rub = Rub & " tagged as stock held."
        Call PrintTopBox(e, Rub, 0)
        PFontSize = 10 : PFontBold = True : PFontItalic = True
        x = 10 : y = 80
        V = "Part/Barcode " : PrintText(e, V, 15, y, True)
        V = "Description " : PrintText(e, V, 220, y, True)

        V = "Stock" : PrintText(e, V, 400, y, True)
        V = "ExSold" : PrintText(e, V, 465, y, True)
        V = "Cost" : PrintText(e, V, 545, y, True)
        V = "Profit" : PrintText(e, V, 605, y, True)
        V = "GrossCost" : PrintText(e, V, 657, y, True)
        V = "Sold" : PrintText(e, V, 735, y, True)
        y = y + 20
        PDrawWidth = 1.5 : PrintLine(e, 10, y, 765, y)
        PDrawWidth = 1
        PFontName = "Arial"
        PFontSize = 8
        PFontBold = False
        PFontItalic = False

        y = y + 5

        PFontSize = 8
        ' When `printselect` is 6, only items selected in `Listall` are printed. List items are
        ' zero-based while `J` starts at 1, hence `J - 1`.
        If printselect = 6 Then
            While J <= temparayENDI
                If Listall.Items(J - 1).Selected = True Then
                    X0 = Val(parttemp0(J).recordNum0)
                    ' `recordNum0` maps the temporary part entry to its record in `salearay0`.
                    If salearay0(X0).salemonth0(WHMON).soldQut <= deadmin Then
                        deadsalspartsLine(e, y, J, WHMON)
                    End If
                    ' `J` is advanced here because the jump skips the normal increment below;
                    ' without it, the next page would repeat this part.
                    If y > 1050 Then
                        J = J + 1 : pageNum = pageNum + 1 : GoTo local2
                    End If
                End If
                J = J + 1
            End While
        Else
            While J <= temparayENDI
                X0 = Val(parttemp0(J).recordNum0)
                If salearay0(X0).salemonth0(WHMON).soldQut <= deadmin Then
                    deadsalspartsLine(e, y, J, WHMON)
                End If

                ' Breaking only while `J < temparayENDI` lets the last part fall through to the
                ' totals instead of opening an empty continuation page.
                If y > 1050 And J < temparayENDI Then
                    J = J + 1 : pageNum = pageNum + 1 : GoTo local2
                End If

                J = J + 1
            End While
        End If

        ' The closing rule moves up 2 points when `P` is 0 and down 5 points otherwise.
        If P = 0 Then
            y = y - 2
        Else
            y = y + 5
        End If
        PDrawWidth = 1
        PrintLine(e, 10, y, 765, y)
        PDrawWidth = 1
        pageNum = 0
local2:
        PDrawWidth = 1
        PrintLine(e, 10, 100, 10, y)
        PDrawWidth = 0.25
        PrintLine(e, 130, 100, 130, y)
        PrintLine(e, 390, 100, 390, y)
        PrintLine(e, 450, 100, 450, y)
        PrintLine(e, 520, 100, 520, y)
        PrintLine(e, 590, 100, 590, y)
        PrintLine(e, 660, 100, 660, y)
        PrintLine(e, 725, 100, 725, y)

        PDrawWidth = 1
        PrintLine(e, 765, 100, 765, y)
        If pageNum > 0 Then
            PDrawWidth = 0.25
            PrintLine(e, 10, y, 765, y)

            y = y + 10
            V = "*** MORE ON NEXT PAGE ***" : PrintText(e, V, 5, y, True)
            Exit Sub
        End If
        PrintLine(e, 10, y, 765, y)
        ' Totals line up under the row columns: `postot` (ex-tax sales) near ExSold, `negtot`
        ' (cost) under Cost, their difference under Profit, and `Gtot` under GrossCost.
        y = y + 8 : V = "Totals" : PrintText(e, V, 12, y, True)

        V = cy & Format((negtot), "0.00") : PrintText(e, V, 590, y, False)
        V = cy & Format((postot), "0.00") : PrintText(e, V, 515, y, False)
        V = cy & Format(((postot) - (negtot)), "0.00") : PrintText(e, V, 660, y, False)
        V = cy & Format((Gtot), "0.00") : PrintText(e, V, 725, y, False)


        PDrawWidth = 0.25

        Exit Sub
local1:
        MsgBox("line" & Str(J) & " Error in document " & Str(Err.Number) & Err.Description)
        pageNum = 0
    End Sub

    ''' <summary>
    ''' Prints one low-sales row at vertical position `T`, which is passed by reference and
    ''' advanced. Despite its name, `y` is the month index into `salemonth0` and `AC` is the part
    ''' index.
    ''' </summary>
    Public Sub deadsalspartsLine(ByVal e As Object, ByRef T As Integer, ByVal AC As Integer, ByVal y As Integer)


        Dim Lne, x, X0 As Integer
        Dim W, Txt As String

        ' Only parts flagged "Y" as stock held are printed, unless `stockall` is 6. Skipped parts
        ' leave `T` and the totals unchanged.
        If (parttemp0(AC).AddValInStock0 = "Y" Or stockall = 6) Then

            X0 = Val(parttemp0(AC).recordNum0)

            Txt = Trim((parttemp0(AC).partnum0)) : PrintText(e, Txt, 12, T, True)
            Txt = BCaseF(Trim((parttemp0(AC).partname0)), 1, 1)
            PrintText(e, Txt, 132, T, True)
            Txt = Trim((parttemp0(AC).Stock0)) : PrintText(e, Txt, 450, T, False)
            Txt = cy & Format((salearay0(X0).salemonth0(y).SoldEx), "0.00") : PrintText(e, Txt, 520, T, False)
            Txt = cy & Format((salearay0(X0).salemonth0(y).cost), "0.00") : PrintText(e, Txt, 590, T, False)
            Txt = cy & Format(((salearay0(X0).salemonth0(y).SoldEx) - (salearay0(X0).salemonth0(y).cost)), "0.00") : PrintText(e, Txt, 660, T, False)
            ' The gross value is unit cost times quantity in stock; for example, cost 2.50 with
            ' stock 4 prints 10.00.
            Txt = cy & Format((Val(parttemp0(AC).cost0) * Val(parttemp0(AC).Stock0)), "0.00") : PrintText(e, Txt, 725, T, False)
            ' The "0.0##" format keeps one to three decimals, so fractional quantities are not
            ' rounded to whole units.
            Txt = Format((salearay0(X0).salemonth0(y).soldQut), "0.0##") : PrintText(e, Txt, 765, T, False)

            ' These totals are the ones printed on the final page by `deadSalesParts`.
            negtot = (negtot) + (salearay0(X0).salemonth0(y).cost)
            postot = (postot) + (salearay0(X0).salemonth0(y).SoldEx)
            Gtot = Gtot + CDec(Val(parttemp0(AC).cost0) * Val(parttemp0(AC).Stock0))
            ' Each printed row takes 14 points plus a 2-point gap below its thin separator line,
            ' 16 in all.
            T = T + 14
            PDrawWidth = 0.2
            PrintLine(e, 10, T, 765, T)
            T = T + 2
        End If

    End Sub

End Class

End Namespace
