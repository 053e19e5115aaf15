' Prints two paginated reports from the parts array parttemp0: a price and markup list, and a
' reorder list with an order-value total. Each Public routine lays out one page per call on e. It
' draws the title box and column headings, then calls its line printer for items from J up to
' temparayENDI, passing the vertical position R by reference so the line printer advances it. J,
' CNT and pageNum are shared fields that carry progress between calls: J = 0 starts a fresh run,
' and pageNum left above zero means a page break was taken and the next call resumes at J.
' PrintorderLine also adds each printed order value into tot, which printorderList prints on the
' final page.
Imports System.Drawing.Printing
Imports EaseWinControl
Imports RareFind.DigitalDocumentCreation

Namespace pricebook
Partial Public Class listForm
    Inherits System.Windows.Forms.Form

    Public Sub printmarkuplist(ByVal e)
        ' J = 0 means nothing has been printed yet in this run, so start at item 1 and restart the
        ' running number CNT; on later pages J already points at the next item.
        If J = 0 Then
            J = 1
            CNT = 0
        End If

        On Error GoTo errorhand

        ' printselect 6 prints only rows selected in Listall; when stockall is not 6,
        ' PrintMarkupLine drops items whose AddValInStock0 is not "Y".
        If printselect = 6 Then ' selected items
            Rub = "Selected items in '" & FILENAME & "' file"

        Else
            Rub = "Items in '" & FILENAME & "' file"

        End If
        If stockall <> 6 Then
            Rub = Rub & " tagged as stock held."

        End If
        PrintTopBox(e, Rub, 0)
        PFontSize = 10
        PFontBold = True
        PFontItalic = True
        Dim T As Integer = 10
        Dim R As Integer = 80
        Dim s1 As String = "No."
        PrintText(e, s1, 10, R, True)
        s1 = "Part/Barcode -"
        PrintText(e, s1, 65, R, True)
        s1 = "Description -"
        PrintText(e, s1, 155, R, True)
        s1 = " Catalogue"
        PrintText(e, s1, 230, R, True)
        s1 = "Buy/Cost"
        PrintText(e, s1, 340, R, True)
        s1 = "ExWholesale"
        PrintText(e, s1, 403, R, True)
        s1 = "ExBulk"
        PrintText(e, s1, 495, R, True)
        s1 = "ExTrade"
        PrintText(e, s1, 570, R, True)
        s1 = "ExRetail"
        PrintText(e, s1, 640, R, True)
        s1 = " Tax/Date"
        PrintText(e, s1, 700, R, True)

        ' The heading rule sits at y 100, and the column dividers drawn after NextPage2 start from
        ' that y.
        R = R + 20

        PDrawWidth = 1.5
        PrintLine(e, 10, R, 765, R)

        PDrawWidth = 1
        PFontName = "Arial"
        PFontSize = 8
        PFontBold = False
        PFontItalic = False
        R = R + 5
        PFontSize = 8
        If printselect = 6 Then ' selected items
            ' Listall rows are zero-based while J counts from 1, hence J - 1. Unselected items use
            ' no vertical space.
            While Not J > temparayENDI
                If Listall.Items(J - 1).Selected Then
                    PrintMarkupLine(e, R, J)
                    ' Past y 1050 the page counts as full; J is advanced first so the next call
                    ' resumes after the item just printed.
                    If R > 1050 AndAlso SelectedAfter(J) Then
                        J = J + 1
                        pageNum = pageNum + 1
                        GoTo NextPage2
                    End If
                End If
                J = J + 1
            End While
        Else

            ' PrintMarkupLine may skip an item without printing, in which case R does not move for
            ' that J.
            While Not J > temparayENDI
                PrintMarkupLine(e, R, J)
                J = J + 1
                ' The break is taken only while J < temparayENDI, so when just the last item
                ' remains it is printed on this page even below 1050.
                If R > 1050 And J < temparayENDI Then
                    pageNum = pageNum + 1

                    GoTo NextPage2
                End If
            End While
        End If
        ' This point is reached only after every item is printed. The closing rule goes 2 higher
        ' when P is 0, else 5 lower, and pageNum is reset to 0 to mark the run complete.
        If P = 0 Then
            R = R - 2
        Else
            R = R + 5
        End If
        PDrawWidth = 1
        PrintLine(e, 10, R, 765, R)

        PDrawWidth = 1
        pageNum = 0

' Both the finished path and the page-break path come here to draw the column dividers from y 100
' down to the current R, at the x positions PrintMarkupLine writes to.
NextPage2:

        PDrawWidth = 1
        PrintLine(e, 10, 100, 10, R)

        PDrawWidth = 0.25
        PrintLine(e, 52, 100, 52, R)

        PrintLine(e, 330, 100, 330, R)

        PrintLine(e, 405, 100, 405, R)
        PrintLine(e, 480, 100, 480, R)


        PrintLine(e, 555, 100, 555, R)

        PrintLine(e, 630, 100, 630, R)
        PrintLine(e, 705, 100, 705, R)

        PDrawWidth = 1
        PrintLine(e, 765, 100, 765, R)

        ' pageNum above zero means the loop broke early, so the continuation notice is added and J
        ' is left pointing at the next item.
        If pageNum > 0 Then
            PDrawWidth = 0.25
            PrintLine(e, 10, R, 765, R)
            R = R + 10
            Dim s As String = "*** MORE ON NEXT PAGE ***"
            PrintText(e, s, 5, R, True)

            Exit Sub

        Else

            PrintLine(e, 10, R, 765, R)
            PDrawWidth = 0.25

        End If

        Exit Sub
' Any runtime error ends this page, reports the current item J, and clears pageNum so the run is
' not continued.
errorhand:
        MsgBox("line" & Str(J) & " Error in document " & Str(Err.Number) & Err.Description)
        pageNum = 0

    End Sub
    ''' <summary>
    ''' Prints one item as three text rows plus a separator, advancing T by 40 (12 + 12 + 14 + 2).
    ''' When stockall is not 6, items not tagged AddValInStock0 = "Y" are skipped without moving T.
    ''' </summary>
    Sub PrintMarkupLine(ByVal e As Object, ByRef T As Integer, ByVal AC As Integer)


        If parttemp0(AC).AddValInStock0 = "Y" Or stockall = 6 Then
            ' CNT counts only printed items, so the No. column stays consecutive across skipped
            ' items and pages.
            CNT = CNT + 1
        Else
            Exit Sub
        End If
        Dim sb As String = Trim(Str(CNT))
        PrintText(e, sb, 12, T, True)

        sb = Trim(parttemp0(AC).partnum0)
        PrintText(e, sb, 55, T, True)
        sb = Trim(parttemp0(AC).catalogNum0)
        PrintText(e, sb, 172, T, True)

        Dim wh As Decimal
        ' prints cost and markups.
        sb = cy & Format(Val(parttemp0(AC).buy0), "0.00##") 'buy
        PrintText(e, sb, 405, T, False)
        ' Row one shows each price level less the amount GetTaxF returns. Val reads the numeric
        ' prefix of each text field, so a blank or non-numeric field counts as 0.
        negtot = GetTaxF(Val(parttemp0(AC).cost0), Val(parttemp0(AC).wholeSale0), Val(parttemp0(AC).tax0), Val(parttemp0(AC).TaxBeforMarkup0))

        wh = CDec(Val(parttemp0(AC).wholeSale0)) - negtot
        sb = cy & Format(wh, "0.00##")
        PrintText(e, sb, 480, T, False)

        negtot = GetTaxF(Val(parttemp0(AC).cost0), Val(parttemp0(AC).Bulk0), Val(parttemp0(AC).tax0), Val(parttemp0(AC).TaxBeforMarkup0))

        Dim Bulk As Decimal = CDec(Val(parttemp0(AC).Bulk0)) - negtot
        sb = cy & Format(Bulk, "0.00##")
        PrintText(e, sb, 555, T, False)
        negtot = GetTaxF(Val(parttemp0(AC).cost0), Val(parttemp0(AC).Trade0), Val(parttemp0(AC).tax0), Val(parttemp0(AC).TaxBeforMarkup0))
        Dim Trade As Decimal = CDec(Val(parttemp0(AC).Trade0)) - negtot
        sb = cy & Format(Trade, "0.00##")
        PrintText(e, sb, 630, T, False)

        negtot = GetTaxF(Val(parttemp0(AC).cost0), Val(parttemp0(AC).Retail0), Val(parttemp0(AC).tax0), Val(parttemp0(AC).TaxBeforMarkup0))
        Dim retail As Decimal = CDec(Val(parttemp0(AC).Retail0)) - negtot
        sb = cy & Format(retail, "0.00##")
        PrintText(e, sb, 705, T, False)
        ' negtot keeps the Ex retail figure here, because retail is reduced by cost further down
        ' and the gp percentage at the end needs the earlier value.
        negtot = retail 'markupRetail
        sb = Trim(parttemp0(AC).tax0)
        PrintText(e, sb, 745, T, False)

        ' Row two holds the description, the cost, and the percentage GetMarkupF returns for each
        ' price level.
        T = T + 12
        sb = Trim(parttemp0(AC).partname0)
        PrintText(e, sb, 70, T, True)

        sb = cy & Format(Val(parttemp0(AC).cost0), "0.00##") 'cost
        PrintText(e, sb, 405, T, False)
        postot = GetMarkupF(Val(parttemp0(AC).cost0), Val(parttemp0(AC).wholeSale0), Val(parttemp0(AC).tax0), Val(parttemp0(AC).TaxBeforMarkup0))
        sb = Format(postot, "0.0000") & "%"
        PrintText(e, sb, 480, T, False)
        ' wh, Bulk, Trade and retail become the Ex figure minus cost; these margin amounts are
        ' printed on row three.
        wh = wh - CDec(Val(parttemp0(AC).cost0))
        postot = GetMarkupF(Val(parttemp0(AC).cost0), Val(parttemp0(AC).Bulk0), Val(parttemp0(AC).tax0), Val(parttemp0(AC).TaxBeforMarkup0))
        sb = Format(postot, "0.0000") & "%"
        PrintText(e, sb, 555, T, False)
        Bulk = Bulk - CDec(Val(parttemp0(AC).cost0))
        postot = GetMarkupF(Val(parttemp0(AC).cost0), Val(parttemp0(AC).Trade0), Val(parttemp0(AC).tax0), Val(parttemp0(AC).TaxBeforMarkup0))
        sb = Format(postot, "0.0000") & "%"
        PrintText(e, sb, 630, T, False)
        Trade = Trade - CDec(Val(parttemp0(AC).cost0))
        postot = GetMarkupF(Val(parttemp0(AC).cost0), Val(parttemp0(AC).Retail0), Val(parttemp0(AC).tax0), Val(parttemp0(AC).TaxBeforMarkup0))
        sb = Format(postot, "0.0000") & "%"
        PrintText(e, sb, 705, T, False)
        retail = retail - CDec(Val(parttemp0(AC).cost0))
        sb = Trim(parttemp0(AC).PartDate0)
        PrintText(e, sb, 745, T, False)
        T = T + 12
        sb = (parttemp0(AC).Points0) & " Points."
        PrintText(e, sb, 405, T, False)
        sb = cy & Format(wh, "0.00##")
        PrintText(e, sb, 480, T, False)
        sb = cy & Format(Bulk, "0.00##")
        PrintText(e, sb, 555, T, False)
        sb = cy & Format(Trade, "0.00##")
        PrintText(e, sb, 630, T, False)
        sb = cy & Format(retail, "0.00##")
        PrintText(e, sb, 705, T, False)
        ' Gross profit as a share of Ex retail: Ex retail 50 and cost 30 give (50 - 30) / 50 * 100
        ' = 40.0%gp. The zero test avoids dividing by zero and leaves the cell blank.
        If negtot <> 0 Then
            retail = ((negtot - CDec(Val(parttemp0(AC).cost0))) / negtot) * 100 'markupRetail
            sb = Format(retail, "0.0") & "%" & "gp"
            PrintText(e, sb, 765, T, False)
        End If
        T = T + 14

        PDrawWidth = 0.25
        PrintLine(e, 10, T, 765, T)
        T = T + 2 ' linespace

    End Sub

    ''' <summary>
    ''' Prints one reorder-list page with the same J, CNT and pageNum continuation as
    ''' printmarkuplist, and prints the running total tot only once the last item is done.
    ''' </summary>
    Public Sub printorderList(ByVal e)
        If J = 0 Then
            J = 1
            CNT = 0
        End If

        On Error GoTo errorhand

        If printselect = 6 Then ' selected items
            Rub = "ReOrder list of selected items in '" & FILENAME & "' file"

        Else
            Rub = "ReOrder list of items in '" & FILENAME & "' file"

        End If
        If stockall <> 6 Then
            Rub = Rub & " tagged as 'stock held'."
        End If

        PrintTopBox(e, Rub, 0)
        PFontSize = 10
        PFontBold = True
        PFontItalic = True
        Dim T As Integer = 10
        Dim R As Integer = 80
        PFontSize = 9
        Dim s3 As String = "Number to Reorder has Back Orders added."
        PrintText(e, s3, 10, R - 14, True)
        PFontSize = 10
        s3 = "Reorder"
        PrintText(e, s3, 10, R, True)
        s3 = "Part/Barcode -"
        PrintText(e, s3, 75, R, True)
        s3 = "Description -"
        PrintText(e, s3, 165, R, True)
        s3 = " Catalogue"
        PrintText(e, s3, 240, R, True)
        s3 = " Bin / Buy"
        PrintText(e, s3, 340, R, True)
        s3 = "      Cost"
        PrintText(e, s3, 410, R, True)
        s3 = " Order Val"
        PrintText(e, s3, 482, R, True)
        s3 = " Stock"
        PrintText(e, s3, 552, R, True)
        s3 = "OnOrd."
        PrintText(e, s3, 595, R, True)
        s3 = " Norm"
        PrintText(e, s3, 640, R, True)
        s3 = "R/O@"
        PrintText(e, s3, 685, R, True)
        s3 = "Pack"
        PrintText(e, s3, 725, R, True)

        R = R + 20

        PDrawWidth = 1.5
        PrintLine(e, 10, R, 765, R)

        PDrawWidth = 1
        PFontName = "Arial"
        PFontSize = 8
        PFontBold = False
        PFontItalic = False
        R = R + 5
        PFontSize = 8
        ' Paging works as in printmarkuplist. PrintorderLine prints nothing for items that need no
        ' order, and R does not move for them.
        If printselect = 6 Then ' selected items
            While Not J > temparayENDI
                If Listall.Items(J - 1).Selected Then
                    PrintorderLine(e, R, J, 0)
                    If R > 1050 AndAlso SelectedAfter(J) Then
                        J = J + 1
                        pageNum = pageNum + 1
                        GoTo NextPage22
                    End If
                End If
                J = J + 1
            End While
        Else
            While Not J > temparayENDI
                PrintorderLine(e, R, J, 0)
                J = J + 1
                If R > 1050 And J < temparayENDI Then
                    pageNum = pageNum + 1
                    GoTo NextPage22
                End If
            End While
        End If
        If P = 0 Then
            R = R - 2
        Else
            R = R + 5
        End If
        PDrawWidth = 1
        PrintLine(e, 10, R, 765, R)
        PDrawWidth = 1
        pageNum = 0

' Only the dividers at 10, 52, 340, 410, 725 and 765 run the full height; PrintorderLine draws the
' shorter ones for each item's first row.
NextPage22:

        PDrawWidth = 1
        PrintLine(e, 10, 100, 10, R)

        PDrawWidth = 0.25
        PrintLine(e, 52, 100, 52, R)

        PrintLine(e, 340, 100, 340, R)

        PrintLine(e, 410, 100, 410, R)

        PrintLine(e, 725, 100, 725, R)

        PDrawWidth = 1
        PrintLine(e, 765, 100, 765, R)

        If pageNum > 0 Then
            PDrawWidth = 0.25
            PrintLine(e, 10, R, 765, R)
            R = R + 10
            Dim s As String = "*** MORE ON NEXT PAGE ***"
            PrintText(e, s, 5, R, True)

            Exit Sub

        Else

            ' On the last page only, tot, summed by PrintorderLine over every page of the run, is
            ' printed in currency format.
            PrintLine(e, 10, R, 765, R)
            PDrawWidth = 0.25
            R = R + 10

            PFontBold = True
            s3 = "Total = " & Format(tot, "c")
            PrintText(e, s3, 550, R, False)
            PFontBold = False
        End If

        Exit Sub
errorhand:
        MsgBox("line" & Str(J) & " Error in document " & Str(Err.Number) & Err.Description)
        pageNum = 0

    End Sub

    ''' <summary>
    ''' Prints an item only when it needs reordering, as two rows plus a separator that advance T by
    ''' 28. Qt is overwritten before use, so the value the caller passes has no effect.
    ''' </summary>
    Sub PrintorderLine(ByVal e As Object, ByRef T As Integer, ByVal AC As Integer, ByVal Qt As Decimal)
        ' Unless stockheld is 6, items with no normal holding and no positive back order are
        ' skipped.
        If stockheld <> 6 And Val(parttemp0(AC).NormHeld0) = 0 And Val(parttemp0(AC).backord0) <= 0 Then
            Exit Sub
        End If
        If parttemp0(AC).AddValInStock0 = "Y" Or stockall = 6 Then
        Else
            Exit Sub
        End If
        ' With minstk0 = "1", negative stock counts as zero, and the Stock column later shows N/C
        ' for such items.
        If Val(parttemp0(AC).Stock0) < 0 And parttemp0(AC).minstk0 = "1" Then
            Qt = 0
        Else
            Qt = Val(parttemp0(AC).Stock0)
        End If
        If Val(parttemp0(AC).Stock0) = 0 And Val(parttemp0(AC).NormHeld0) = 0 And Val(parttemp0(AC).backord0) = 0 Then
            Exit Sub
        End If

        ' Position = stock + on order - back orders. For example, stock 3, on order 2 and back
        ' orders 1 give 4; that is not above a ReOrderAt of 5, and a NormHeld of 10 then gives 10
        ' - 4 = 6 to reorder.
        postot = Qt + Val(parttemp0(AC).OnOrder0) - Val(parttemp0(AC).backord0)

        If postot > CDec(Val(parttemp0(AC).ReOrderAt0)) Then
            Exit Sub
        End If
        ' The reorder quantity tops the position back up to NormHeld. A position above NormHeld
        ' gives a negative result and is skipped, while one exactly at NormHeld prints 0.
        postot = CDec(Val(parttemp0(AC).NormHeld0)) - postot
        If postot < 0 Then
            Exit Sub
        End If
        CNT = CNT + 1

        Dim s As String
        ' now print line

        s = Trim(parttemp0(AC).partnum0)

        PrintText(e, s, 55, T, True)
        s = Trim(parttemp0(AC).catalogNum0)


        PrintText(e, s, 182, T, True)

        ' Trim drops the leading space that Str puts before non-negative numbers.
        s = Trim(Str(postot))
        PrintText(e, s, 50, T, False)

        s = cy & Format(Val(parttemp0(AC).buy0), "0.00##")
        PrintText(e, s, 410, T, False)


        s = cy & Format(Val(parttemp0(AC).cost0), "0.00##")
        PrintText(e, s, 480, T, False)
        ' Order value = cost × reorder quantity, added into tot for the final total.
        subtot = Val(parttemp0(AC).cost0) * postot
        tot = tot + subtot
        s = Format(subtot, "c")

        PrintText(e, s, 550, T, False)

        If Val(parttemp0(AC).Stock0) < 0 And parttemp0(AC).minstk0 = "1" Then
            s = "N/C"
            PrintText(e, s, 595, T, False)

        Else
            s = Trim(parttemp0(AC).Stock0)
            PrintText(e, s, 595, T, False)

        End If

        s = Trim(parttemp0(AC).OnOrder0)
        PrintText(e, s, 640, T, False)


        s = Trim(parttemp0(AC).NormHeld0)
        PrintText(e, s, 685, T, False)

        s = Trim(parttemp0(AC).ReOrderAt0)
        PrintText(e, s, 725, T, False)


        s = Trim(parttemp0(AC).PerPack0)
        PrintText(e, s, 760, T, False)
        PDrawWidth = 0.25
        ' These short dividers separate only this item's first row.
        PrintLine(e, 480, T - 2, 480, T + 12)
        PrintLine(e, 550, T - 2, 550, T + 12)
        PrintLine(e, 595, T - 2, 595, T + 12)
        PrintLine(e, 640, T - 2, 640, T + 12)
        PrintLine(e, 685, T - 2, 685, T + 12)
        ' Row two starts under a thin rule from x 340 rightwards and holds the description, date,
        ' bin, and the name0 of custaray0 at the index held in SuppAct0.
        T = T + 12
        PDrawWidth = 0.2
        PrintLine(e, 340, T, 765, T)

        s = Trim(parttemp0(AC).partname0)
        PrintText(e, s, 80, T, True)

        s = Trim(parttemp0(AC).PartDate0)
        PrintText(e, s, 727, T, True)


        s = Trim(parttemp0(AC).bin0)
        PrintText(e, s, 340, T, True)

        ' SuppAct0 is converted to an integer index, so a blank value selects entry 0.
        PrintText(e, custaray0(CInt(Val(parttemp0(AC).SuppAct0))).name0, 410, T, True)


        T = T + 14

        PDrawWidth = 0.25
        PrintLine(e, 10, T, 765, T)

        T = T + 2 '  linespace

    End Sub

End Class
End Namespace
