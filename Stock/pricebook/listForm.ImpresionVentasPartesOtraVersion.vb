' Prints three paginated sales reports for a chosen tax year, covering either the whole year or
' one month: one per part, one per part for a single supplier, and one per supplier account. Each
' report method draws one page per call. The shared index J acts as a record cursor that survives
' between calls, and each record is handed to a matching line routine. That routine prints one
' row, adds to the running totals negtot and postot, and advances the vertical position it
' receives by reference. When a page fills, the method raises pageNum, draws the column dividers
' and a continuation notice, and returns with J on the next record; the final page prints the
' totals and clears pageNum instead.
Imports EaseWinControl

Namespace pricebook
Partial Public Class listForm
    Inherits System.Windows.Forms.Form

#Region "SALES ROUTINES"

    ''' <summary>
    ''' Prints one page of the per-part sales report. Call it again with the same shared state until
    ''' pageNum comes back as 0. The period index y chooses which salemonth0 entry every row reads,
    ''' and negtot and postot carry the totals across all pages.
    ''' </summary>
    Sub PrintSalesParts(ByVal e As Object)

        Dim y As Integer
        ' J is the 1-based record cursor shared between page calls; 0 marks a fresh report, so the
        ' cursor is moved to the first record.
        If J = 0 Then
            J = 1
            CNT = 0
        End If
        Dim AH, AI, g, h As Integer
        Dim m(13) As String

        On Error GoTo ERRPROC
        ' Totals are cleared only on the page that starts at the first record, so later pages keep
        ' adding to the sums from earlier pages.
        If J = 1 Then

            temptot = 0
            negtot = 0
            postot = 0
            tot = 0
            subtot = 0
            Gtot = 0
        End If

        ' m(0) holds the tax-year label. Str puts a leading space before a positive number and
        ' Trim removes it, so the earlier-year options give taxyear reduced by one or two with no
        ' padding.
        If YearOPT1.Checked Then
            m(0) = Trim(taxyear)
        End If
        If YearOPT2.Checked Then
            m(0) = Trim(Str(Val(taxyear) - 1))
        End If
        If YearOPT3.Checked Then
            m(0) = Trim(Str(Val(taxyear) - 2))
        End If


        ' Month names sit at indexes 1 to 12 so that m(y) names the month matching the period
        ' index.
        m(1) = "January"
        m(2) = "February"
        m(3) = "March"
        m(4) = "April"
        m(5) = "May"
        m(6) = "June"
        m(7) = "July"
        m(8) = "August"
        m(9) = "September"
        m(10) = "October"
        m(11) = "November"
        m(12) = "December"
        m(13) = "TOTAL"

        ' y indexes salemonth0: 0 means the whole year and 1 to 12 mean a single month. It also
        ' stays 0 when no month option is checked, which reports the whole year.
        If yearCK.Checked Then
            y = 0
        Else

            If monthOPT1.Checked Then
                y = 1
            End If
            If monthOPT2.Checked Then
                y = 2
            End If
            If monthOPT3.Checked Then
                y = 3
            End If
            If monthOPT4.Checked Then
                y = 4
            End If
            If monthOPT5.Checked Then
                y = 5
            End If
            If monthOPT6.Checked Then
                y = 6
            End If
            If monthOPT7.Checked Then
                y = 7
            End If
            If monthOPT8.Checked Then
                y = 8
            End If
            If monthOPT9.Checked Then
                y = 9
            End If
            If monthOPT10.Checked Then
                y = 10
            End If
            If monthOPT11.Checked Then
                y = 11
            End If
            If monthOPT12.Checked Then
                y = 12
            End If
        End If

        ' Example: with the third month option checked, y is 3 and the heading starts with "March
        ' in ", then the year label, then " tax year".
        If y > 0 Then
            Rub = m(y) + " in " + m(0) + " tax year"
        Else
            Rub = m(0) + " tax year"
        End If

        ' printselect 6 limits the rows to items highlighted in Listall, and the heading says so.
        If printselect = 6 Then
            Rub = Rub + " sales for selected items in '" + FILENAME + "' file"
        Else
            Rub = Rub + " sales for items in '" + FILENAME + "' file"
        End If
        ' stockheld 6 is only noted in the heading; the row filter in PrintsalspartsLine relaxes
        ' its stock check only for stockheld 7.
        If stockheld = 6 Then
            Rub = Rub + " tagged as stock held."
        End If

        PrintTopBox(e, Rub, 0)

        ' Font settings are shared fields read by Printing.PrintText, so they must be set before
        ' each group of text: bold italic 10 for captions and plain Arial 8 for rows.
        PFontSize = 10
        PFontBold = True
        PFontItalic = True

        ' h is the running vertical position: captions sit at 80, the header rule at 100 and the
        ' first row at 105.
        g = 10
        h = 80

        Printing.PrintText(e, "Part/Barcode ", 15, h, True)
        Printing.PrintText(e, "Description ", 230, h, True)
        Printing.PrintText(e, "Sold Cost", 410, h, True)
        Printing.PrintText(e, "ExSold", 495, h, True)
        Printing.PrintText(e, "Profit", 570, h, True)
        Printing.PrintText(e, "GrossProf%", 627, h, True)
        Printing.PrintText(e, "Units Sold", 705, h, True)
        h = h + 20
        PDrawWidth = 1.5F
        ' This thick rule at 100 is also where every vertical divider drawn at SIDELINES begins.
        Printing.PrintLine(e, 10, h, 765, h)
        PDrawWidth = 1

        PFontName = "Arial"
        PFontSize = 8
        PFontBold = False
        PFontItalic = False


        h = h + 5
        PFontSize = 8
        If printselect = 6 Then
            ' Listall items are zero-based while the record arrays start at 1, hence J - 1. The
            ' page check runs only after a printed row, and J is advanced before the jump so the
            ' next call resumes at the following record.
            Do While J <= temparayENDI
                If Listall.Items(J - 1).Selected Then
                    PrintsalspartsLine(e, h, J, y)
                    If h > 1050 Then
                        J = J + 1
                        pageNum = pageNum + 1
                        GoTo SIDELINES
                    End If
                End If
                J = J + 1
            Loop

        Else
            ' Each printed row takes 16 units, so from h = 105 the page breaks after the 60th row,
            ' when h reaches 1065. The J < temparayENDI test lets the final record print on this
            ' page even past 1050 rather than opening a page for one row.
            Do While J <= temparayENDI
                PrintsalspartsLine(e, h, J, y)
                J = J + 1
                If h > 1050 And J < temparayENDI Then
                    pageNum = pageNum + 1
                    GoTo SIDELINES
                End If
            Loop
        End If

        ' Reached only when the records are exhausted. P decides whether the closing rule sits 2
        ' units above or 5 below the last row position, and clearing pageNum lets the totals block
        ' below run.
        If P = 0 Then
            h = h - 2
        Else
            h = h + 5
        End If
        PDrawWidth = 1
        Printing.PrintLine(e, 10, h, 765, h)
        PDrawWidth = 1
        pageNum = 0


' Column dividers run from the header rule at 100 down to the current h on continued and final
' pages alike; their x positions match the right edges given to the numeric fields.
SIDELINES:
        PDrawWidth = 1
        Printing.PrintLine(e, 10, 100, 10, h)
        PDrawWidth = 0.25!
        Printing.PrintLine(e, 130, 100, 130, h)
        Printing.PrintLine(e, 405, 100, 405, h)
        Printing.PrintLine(e, 480, 100, 480, h)
        Printing.PrintLine(e, 555, 100, 555, h)
        Printing.PrintLine(e, 630, 100, 630, h)
        Printing.PrintLine(e, 705, 100, 705, h)
        PDrawWidth = 1
        Printing.PrintLine(e, 765, 100, 765, h)

        ' A nonzero pageNum means the loop stopped for a page break, so the page is closed with a
        ' rule and a notice and the totals wait for the last page.
        If pageNum > 0 Then
            PDrawWidth = 0.25!
            Printing.PrintLine(e, 10, h, 765, h)
            h = h + 10
            Printing.PrintText(e, "*** MORE ON NEXT PAGE ***", 5, h, True)
            Exit Sub
        End If

        ' Totals print the cost sum under Sold Cost, the profit as sales minus cost under Profit,
        ' and the sales sum one line lower under ExSold. Example: costs of 150 and sales of 200
        ' print 150.00, 50.00 and 200.00.
        Printing.PrintLine(e, 10, h, 765, h)
        h = h + 4
        Printing.PrintText(e, "Totals", 12, h, True)
        Printing.PrintText(e, cy + Format(negtot, "0.00"), 480, h, False)
        Printing.PrintText(e, cy + Format(postot - negtot, "0.00"), 630, h, False)
        h = h + 12
        Printing.PrintText(e, cy + Format(postot, "0.00"), 555, h, False)
        PDrawWidth = 0.25!
        Exit Sub
' Any runtime error shows the cursor J and the error, clears pageNum and abandons the current
' page.
ERRPROC:
        MsgBox("line" & Str(J) & " Error in document " & Str(Err.Number) & Err.Description)
        pageNum = 0
        Exit Sub
    End Sub

    ''' <summary>
    ''' Prints one row for parttemp0 entry AC. T is passed ByRef so the caller's h moves with it,
    ''' and T is left unchanged when a filter rejects the record.
    ''' </summary>
    Sub PrintsalspartsLine(ByVal e As Object, ByRef T As Integer, ByVal AC As Integer, ByVal y As Integer)
        ' A row needs AddValInStock0 = "Y" unless stockheld is 7; recordNum0 then gives the
        ' salearay0 index holding that part's sales.
        If parttemp0(AC).AddValInStock0 = "Y" Or stockheld = 7 Then
            Dim yy As Integer = CInt(Val(parttemp0(AC).recordNum0))
            ' Rows with zero quantity sold for the period are skipped unless Print0 is 6.
            If Val(salearay0(yy).salemonth0(y).soldQut) <> 0 Or Print0 = 6 Then
                Printing.PrintText(e, Trim(parttemp0(AC).partnum0), 12, T, True)
                Printing.PrintText(e, Trim(parttemp0(AC).partname0), 132, T, True)
                Printing.PrintText(e, cy + Format(salearay0(yy).salemonth0(y).cost, "0.00"), 480, T, False)
                Printing.PrintText(e, cy + Format(salearay0(yy).salemonth0(y).SoldEx, "0.00"), 555, T, False)
                Printing.PrintText(e, cy + Format(salearay0(yy).salemonth0(y).SoldEx - salearay0(yy).salemonth0(y).cost, "0.00"), 630, T, False)
                ' Gross profit percent is (sales ex minus cost) / sales ex × 100, so sales of 200
                ' and a cost of 150 give 25.00%. A zero sales value would divide by zero, so 0.00%
                ' is printed instead.
                If salearay0(yy).salemonth0(y).SoldEx = 0 Then
                    Printing.PrintText(e, "0.00%", 705, T, False)
                Else
                    Printing.PrintText(e, Format(((salearay0(yy).salemonth0(y).SoldEx - salearay0(yy).salemonth0(y).cost) / salearay0(yy).salemonth0(y).SoldEx) * 100, "0.00") & "%", 705, T, False)

                End If
                Printing.PrintText(e, Format(salearay0(yy).salemonth0(y).soldQut, "0.0##"), 765, T, False)
                ' negtot sums cost and postot sums sales ex; the page method prints both and their
                ' difference as the totals.
                negtot = negtot + salearay0(yy).salemonth0(y).cost
                postot = postot + salearay0(yy).salemonth0(y).SoldEx
                ' 14 units of row height, a thin separator, then 2 more units: 16 units per row.
                T = T + 14
                PDrawWidth = 0.2!
                Printing.PrintLine(e, 10, T, 765, T)
                T = T + 2

            End If
        End If
    End Sub

    ''' <summary>
    ''' Prints one page of the report on parts supplied by account custnum. It follows the same
    ''' cursor, totals and paging rules as PrintSalesParts, but walks part0 up to partarayENDI and
    ''' shows cost, tax and cost including tax instead of profit.
    ''' </summary>
    Sub PrintSalesSuppParts(ByVal e As Object)

        Dim y As Integer
        If J = 0 Then
            J = 1
            CNT = 0
        End If
        Dim AH, AI, g, h As Integer
        Dim m(13) As String

        On Error GoTo ERRPROC
        If J = 1 Then

            temptot = 0
            negtot = 0
            postot = 0
            tot = 0
            subtot = 0
            Gtot = 0
        End If

        If YearOPT1.Checked Then
            m(0) = Trim(taxyear)
        End If
        If YearOPT2.Checked Then
            m(0) = Trim(Str(Val(taxyear) - 1))
        End If
        If YearOPT3.Checked Then
            m(0) = Trim(Str(Val(taxyear) - 2))
        End If


        m(1) = "January"
        m(2) = "February"
        m(3) = "March"
        m(4) = "April"
        m(5) = "May"
        m(6) = "June"
        m(7) = "July"
        m(8) = "August"
        m(9) = "September"
        m(10) = "October"
        m(11) = "November"
        m(12) = "December"
        m(13) = "TOTAL"

        If yearCK.Checked Then
            y = 0
        Else

            If monthOPT1.Checked Then
                y = 1
            End If
            If monthOPT2.Checked Then
                y = 2
            End If
            If monthOPT3.Checked Then
                y = 3
            End If
            If monthOPT4.Checked Then
                y = 4
            End If
            If monthOPT5.Checked Then
                y = 5
            End If
            If monthOPT6.Checked Then
                y = 6
            End If
            If monthOPT7.Checked Then
                y = 7
            End If
            If monthOPT8.Checked Then
                y = 8
            End If
            If monthOPT9.Checked Then
                y = 9
            End If
            If monthOPT10.Checked Then
                y = 10
            End If
            If monthOPT11.Checked Then
                y = 11
            End If
            If monthOPT12.Checked Then
                y = 12
            End If
        End If

        If y > 0 Then
            Rub = m(y) + " in " + m(0) + " tax year"
        Else
            Rub = m(0) + " tax year"
        End If

        ' custnum names the supplier in the heading and, in the line routine, decides which parts
        ' print; custaray0 is indexed by the same number.
        Rub = Rub + " Sales for supplier " + custnum.ToString + " " + Trim(Trim(custaray0(custnum).first0) + " " + Trim(custaray0(custnum).name0)) + " in '" + FILENAME + "' file"


        If stockheld = 6 Then
            Rub = Rub + " tagged as stock held."
        End If

        PrintTopBox(e, Rub, 0)

        PFontSize = 10
        PFontBold = True
        PFontItalic = True

        g = 10
        h = 80

        Printing.PrintText(e, "Part/Barcode ", 15, h, True)
        Printing.PrintText(e, "Description ", 230, h, True)
        Printing.PrintText(e, "Cost ex", 410, h, True)
        Printing.PrintText(e, "Tax", 495, h, True)
        Printing.PrintText(e, "Cost inc", 570, h, True)
        Printing.PrintText(e, "Stock now", 630, h, True)
        Printing.PrintText(e, "Units Sold", 705, h, True)
        h = h + 20
        PDrawWidth = 1.5F
        Printing.PrintLine(e, 10, h, 765, h)
        PDrawWidth = 1

        PFontName = "Arial"
        PFontSize = 8
        PFontBold = False
        PFontItalic = False


        h = h + 5
        PFontSize = 8
        ' There is no selection filter here: every part reaches the line routine, which skips
        ' other suppliers' parts without moving h.
        Do While J <= partarayENDI
            PrintsalesSuppPartsLine(e, h, J, y)
            J = J + 1
            If h > 1050 And J < partarayENDI Then
                pageNum = pageNum + 1
                GoTo SIDELINES
            End If
        Loop

        If P = 0 Then
            h = h - 2
        Else
            h = h + 5
        End If
        PDrawWidth = 1
        Printing.PrintLine(e, 10, h, 765, h)
        PDrawWidth = 1
        pageNum = 0


SIDELINES:
        PDrawWidth = 1
        Printing.PrintLine(e, 10, 100, 10, h)
        PDrawWidth = 0.25!
        Printing.PrintLine(e, 130, 100, 130, h)
        Printing.PrintLine(e, 405, 100, 405, h)
        Printing.PrintLine(e, 480, 100, 480, h)
        Printing.PrintLine(e, 555, 100, 555, h)
        Printing.PrintLine(e, 630, 100, 630, h)
        Printing.PrintLine(e, 705, 100, 705, h)
        PDrawWidth = 1
        Printing.PrintLine(e, 765, 100, 765, h)

        If pageNum > 0 Then
            PDrawWidth = 0.25!
            Printing.PrintLine(e, 10, h, 765, h)
            h = h + 10
            Printing.PrintText(e, "*** MORE ON NEXT PAGE ***", 5, h, True)
            Exit Sub
        End If

        Printing.PrintLine(e, 10, h, 765, h)
        h = h + 4
        Printing.PrintText(e, "Totals", 12, h, True)
        Printing.PrintText(e, cy + Format(negtot, "0.00"), 480, h, False)
        ' In this report postot holds summed tax, so column 630 shows cost plus tax, and the tax
        ' total goes under the Tax column one line lower.
        Printing.PrintText(e, cy + Format(postot + negtot, "0.00"), 630, h, False)
        h = h + 12
        Printing.PrintText(e, cy + Format(postot, "0.00"), 555, h, False)
        PDrawWidth = 0.25!
        Exit Sub
ERRPROC:
        MsgBox("line" & Str(J) & " Error in document " & Str(Err.Number) & Err.Description)
        pageNum = 0
        Exit Sub
    End Sub

    ''' <summary>
    ''' Prints one part belonging to supplier custnum. tax and tot are shared fields overwritten for
    ''' every printed row.
    ''' </summary>
    Sub PrintsalesSuppPartsLine(ByVal e As Object, ByRef T As Integer, ByVal AC As Integer, ByVal y As Integer)
        ' SuppAct0 is parsed to a number and compared with custnum, so parts of any other account
        ' produce no row.
        If CInt(Val(part0(AC).SuppAct0)) = custnum Then
            Dim yy As Integer = CInt(Val(part0(AC).recordNum0))
            If Val(salearay0(yy).salemonth0(y).soldQut) <> 0 Or Print0 = 6 Then
                Printing.PrintText(e, Trim(part0(AC).partnum0), 12, T, True)
                Printing.PrintText(e, Trim(part0(AC).partname0), 132, T, True)
                Printing.PrintText(e, cy + Format(salearay0(yy).salemonth0(y).cost, "0.00"), 480, T, False)
                ' tax0 divides the cost: a cost of 110 with tax0 of 10 gives tax 11 and a cost inc
                ' of 121. A tax0 that is zero, negative or not numeric counts as no tax, which
                ' also avoids dividing by zero.
                If Val(part0(AC).tax0) > 0 Then
                    tax = salearay0(yy).salemonth0(y).cost / Val(part0(AC).tax0)
                    tot = salearay0(yy).salemonth0(y).cost + salearay0(yy).salemonth0(y).cost / Val(part0(AC).tax0)
                    Printing.PrintText(e, cy + Format(salearay0(yy).salemonth0(y).cost / Val(part0(AC).tax0), "0.00"), 555, T, False)
                Else
                    tax = 0
                    tot = salearay0(yy).salemonth0(y).cost
                    Printing.PrintText(e, cy + "0.00", 555, T, False)
                End If
                Printing.PrintText(e, cy + Format(tot, "0.00"), 630, T, False)

                ' Stock0 is printed exactly as stored, with no number formatting.
                Printing.PrintText(e, part0(AC).Stock0, 705, T, False)
                Printing.PrintText(e, Format(salearay0(yy).salemonth0(y).soldQut, "0.0##"), 765, T, False)

                ' Unlike the other reports, postot here collects tax rather than sales ex.
                negtot = negtot + salearay0(yy).salemonth0(y).cost
                postot = postot + tax
                T = T + 14
                PDrawWidth = 0.2!
                Printing.PrintLine(e, 10, T, 765, T)
                T = T + 2

            End If
        End If
    End Sub


    ''' <summary>
    ''' Prints one page of the per-supplier sales summary, one row per account from 1 to custendi.
    ''' It uses the same cursor, totals and paging as the parts reports.
    ''' </summary>
    Sub PrintSalessuppliers(ByVal e As Object)

        Dim y As Integer
        If J = 0 Then
            J = 1
            CNT = 0
        End If
        Dim AH, AI, g, h As Integer
        Dim m(13) As String

        On Error GoTo ERRPROC
        If J = 1 Then

            temptot = 0
            negtot = 0
            postot = 0
            tot = 0
            subtot = 0
            Gtot = 0
        End If

        If YearOPT1.Checked Then
            m(0) = Trim(taxyear)
        End If
        If YearOPT2.Checked Then
            m(0) = Trim(Str(Val(taxyear) - 1))
        End If
        If YearOPT3.Checked Then
            m(0) = Trim(Str(Val(taxyear) - 2))
        End If


        m(1) = "January"
        m(2) = "February"
        m(3) = "March"
        m(4) = "April"
        m(5) = "May"
        m(6) = "June"
        m(7) = "July"
        m(8) = "August"
        m(9) = "September"
        m(10) = "October"
        m(11) = "November"
        m(12) = "December"
        m(13) = "TOTAL"

        If yearCK.Checked Then
            y = 0
        Else

            If monthOPT1.Checked Then
                y = 1
            End If
            If monthOPT2.Checked Then
                y = 2
            End If
            If monthOPT3.Checked Then
                y = 3
            End If
            If monthOPT4.Checked Then
                y = 4
            End If
            If monthOPT5.Checked Then
                y = 5
            End If
            If monthOPT6.Checked Then
                y = 6
            End If
            If monthOPT7.Checked Then
                y = 7
            End If
            If monthOPT8.Checked Then
                y = 8
            End If
            If monthOPT9.Checked Then
                y = 9
            End If
            If monthOPT10.Checked Then
                y = 10
            End If
            If monthOPT11.Checked Then
                y = 11
            End If
            If monthOPT12.Checked Then
                y = 12
            End If
        End If

        If y > 0 Then
            Rub = m(y) + " in " + m(0) + " tax year"
        Else
            Rub = m(0) + " tax year"
        End If

        Rub = Rub + " sales for Suppliers in '" + FILENAME + "' file"

        PrintTopBox(e, Rub, 0)

        PFontSize = 10
        PFontBold = True
        PFontItalic = True

        g = 10
        h = 80

        Printing.PrintText(e, "Account No. ", 15, h, True)
        Printing.PrintText(e, "Acct. Name ", 230, h, True)
        Printing.PrintText(e, "Sold Cost", 410, h, True)
        Printing.PrintText(e, "ExSold", 495, h, True)
        Printing.PrintText(e, "Profit", 570, h, True)
        Printing.PrintText(e, "GrossProf%", 627, h, True)
        Printing.PrintText(e, "Units Sold", 705, h, True)
        h = h + 20
        PDrawWidth = 1.5F
        Printing.PrintLine(e, 10, h, 765, h)
        PDrawWidth = 1

        PFontName = "Arial"
        PFontSize = 8
        PFontBold = False
        PFontItalic = False


        h = h + 5
        PFontSize = 8
        ' No filter applies, so every account prints a row, including those with no sales. Each
        ' row takes 16 units, so a page holds 60 rows.
        Do While J <= custendi
            PrintsalssupplierLine(e, h, J, y)
            J = J + 1
            If h > 1050 And J < custendi Then
                pageNum = pageNum + 1
                GoTo SIDELINES
            End If
        Loop

        If P = 0 Then
            h = h - 2
        Else
            h = h + 5
        End If
        PDrawWidth = 1
        Printing.PrintLine(e, 10, h, 765, h)
        PDrawWidth = 1
        pageNum = 0


SIDELINES:
        PDrawWidth = 1
        Printing.PrintLine(e, 10, 100, 10, h)
        PDrawWidth = 0.25!
        ' The first inner divider sits at 100 rather than 130 because the account name starts at
        ' 102.
        Printing.PrintLine(e, 100, 100, 100, h)
        Printing.PrintLine(e, 405, 100, 405, h)
        Printing.PrintLine(e, 480, 100, 480, h)
        Printing.PrintLine(e, 555, 100, 555, h)
        Printing.PrintLine(e, 630, 100, 630, h)
        Printing.PrintLine(e, 705, 100, 705, h)
        PDrawWidth = 1
        Printing.PrintLine(e, 765, 100, 765, h)

        If pageNum > 0 Then
            PDrawWidth = 0.25!
            Printing.PrintLine(e, 10, h, 765, h)
            h = h + 10
            Printing.PrintText(e, "*** MORE ON NEXT PAGE ***", 5, h, True)
            Exit Sub
        End If

        Printing.PrintLine(e, 10, h, 765, h)
        h = h + 4
        Printing.PrintText(e, "Totals", 12, h, True)
        Printing.PrintText(e, cy + Format(negtot, "0.00"), 480, h, False)
        ' Here postot is total sales ex, so this prints sales minus cost as profit, matching the
        ' Profit column.
        Printing.PrintText(e, cy + Format(postot - negtot, "0.00"), 630, h, False)
        h = h + 12
        Printing.PrintText(e, cy + Format(postot, "0.00"), 555, h, False)
        PDrawWidth = 0.25!
        Exit Sub
ERRPROC:
        MsgBox("line" & Str(J) & " Error in document " & Str(Err.Number) & Err.Description)
        pageNum = 0
        Exit Sub
    End Sub

    ''' <summary>
    ''' Prints the row for account AC. The account number shown is AC itself, and suppsalearay0 is
    ''' indexed by the same number as custaray0.
    ''' </summary>
    Sub PrintsalssupplierLine(ByVal e As Object, ByRef T As Integer, ByVal AC As Integer, ByVal y As Integer)
        Dim z As String

        z = Trim(AC.ToString)
        Printing.PrintText(e, z, 12, T, True)
        z = Trim(Trim(custaray0(AC).first0) + "  " + Trim(custaray0(AC).name0))
        Printing.PrintText(e, z, 102, T, True)
        z = cy + Format(suppsalearay0(AC).salemonth0(y).cost, "0.00")
        Printing.PrintText(e, z, 480, T, False)
        z = cy + Format(suppsalearay0(AC).salemonth0(y).SoldEx, "0.00")
        Printing.PrintText(e, z, 555, T, False)
        z = cy + Format(suppsalearay0(AC).salemonth0(y).SoldEx - suppsalearay0(AC).salemonth0(y).cost, "0.00")
        Printing.PrintText(e, z, 630, T, False)
        ' The same gross-profit percent as the part rows, printing 0.00% when sales ex is zero to
        ' avoid dividing by zero.
        If suppsalearay0(AC).salemonth0(y).SoldEx = 0 Then
            Printing.PrintText(e, "0.00%", 705, T, False)
        Else
            z = Format(((suppsalearay0(AC).salemonth0(y).SoldEx - suppsalearay0(AC).salemonth0(y).cost) / suppsalearay0(AC).salemonth0(y).SoldEx) * 100, "0.00") + "%"
            Printing.PrintText(e, z, 705, T, False)
        End If
        z = Format(suppsalearay0(AC).salemonth0(y).soldQut, "0.0##")
        Printing.PrintText(e, z, 765, T, False)

        ' Cost and sales ex feed negtot and postot for the totals block, and T advances 16 units
        ' per row, the same as the part reports.
        negtot = negtot + suppsalearay0(AC).salemonth0(y).cost
        postot = postot + suppsalearay0(AC).salemonth0(y).SoldEx
        T = T + 14
        PDrawWidth = 0.2!
        Printing.PrintLine(e, 10, T, 765, T)
        T = T + 2

    End Sub


#End Region

End Class

End Namespace
