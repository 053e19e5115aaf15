' Draws three printed listings of the parttemp0 records: a full price list, a stock-value list
' with a running total, and a notes list. Each call draws one page, placing every item at absolute
' coordinates through the Printing helper. Each public routine prints its title and headings, then
' walks records from the form-level cursor J and hands each one to its line routine. That routine
' writes a block 28 units high and moves the shared Y position forward by reference. When Y passes
' 1050 and records remain, the routine leaves J on the next record and pageNum above zero, then
' draws the column rules and a continuation footer so a later call can resume from J. J and CNT
' are reset together only when J is zero, so the printed row numbers continue across pages.
Namespace pricebook
Partial Public Class listForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints one page of the price list, starting at record J; pageNum is left above zero only
    ''' when records remain for another page.
    ''' </summary>
    Public Sub printlist(ByVal e As Object)
        Dim T As Integer
        Dim HV As Integer
        Dim PText As String
        ' In a single-line If both statements depend on the condition, so CNT, the printed row
        ' number, is cleared only at the start of a new listing and not on each page.
        If J = 0 Then J = 1 : CNT = 0

        ' Any runtime error jumps to Whoahere, which reports J (the record being printed) and ends
        ' the page.
        On Error GoTo Whoahere

        ' A printselect of 6 limits the listing to rows selected in listall; a stockall other than
        ' 6 is noted in the title because PrintListLine then skips records not marked "Y".
        If printselect = 6 Then
            Rub = "Selected items in " & Chr(39) & FILENAME & Chr(39) & " file"
        Else
            Rub = "Items in " & Chr(39) & FILENAME & Chr(39) & " file"
        End If
        If stockall <> 6 Then Rub = Rub & " tagged as 'stock held'"
        PrintTopBox(e, Rub, 0)
        Printing.PFontSize = 10 : Printing.PFontBold = True : Printing.PFontItalic = True
        ' There are two header rows: 65 + 17 + 18 puts the heavy rule at Y 100, which is where the
        ' column rules drawn at Draw begin.
        T = 10 : HV = 65 : PText = "No." : Printing.PrintText(e, PText, 10, HV, True)
        PText = "Part/Barcode" : Printing.PrintText(e, PText, 65, HV, True)
        PText = "Catalogue" : Printing.PrintText(e, PText, 210, HV, True)
        PText = "     Cost" : Printing.PrintText(e, PText, 340, HV, True)
        PText = " Wholesale" : Printing.PrintText(e, PText, 410, HV, True)
        PText = "     Bulk" : Printing.PrintText(e, PText, 480, HV, True)
        PText = "    Trade" : Printing.PrintText(e, PText, 550, HV, True)
        PText = "       Retail" : Printing.PrintText(e, PText, 600, HV, True)
        PText = " Tax" : Printing.PrintText(e, PText, 690, HV, True)
        PText = "Add" : Printing.PrintText(e, PText, 732, HV, True)
        HV = HV + 17
        Printing.PDrawWidth = 0.25 : Printing.PrintLine(e, 10, HV, 765, HV)

        PText = "Description" : Printing.PrintText(e, PText, 140, HV, True)
        PText = "  Per Pack" : Printing.PrintText(e, PText, 340, HV, True)
        PText = "    Norm" : Printing.PrintText(e, PText, 410, HV, True)
        PText = "  Reorder@" : Printing.PrintText(e, PText, 480, HV, True)
        PText = "    Stock" : Printing.PrintText(e, PText, 550, HV, True)
        PText = "       Bin" : Printing.PrintText(e, PText, 600, HV, True)
        PText = " Date" : Printing.PrintText(e, PText, 690, HV, True)
        PText = "PT." : Printing.PrintText(e, PText, 732, HV, True)
        HV = HV + 18
        Printing.PDrawWidth = 1.5 : Printing.PrintLine(e, 10, HV, 765, HV)

        Printing.PDrawWidth = 1 : Printing.PFontName = "Arial" : Printing.PFontSize = 8
        Printing.PFontBold = False : Printing.PFontItalic = False
        ' The first data block starts at Y 105 and each printed record takes 28 units, so 34
        ' records fit before Y passes 1050 (105 + 34 × 28 = 1057).
        HV = HV + 5 : Printing.PFontSize = 8
        '** NEXT PAGE - Print text that will not fit on current page.
        If printselect = 6 Then
            ' J is a one-based index into parttemp0, while ListView items are zero-based, hence J
            ' - 1.
            Do While J <= temparayENDI
                If listall.Items.Item(J - 1).Selected = True Then
                    PrintListLine(e, HV, J)
                    ' J is advanced here because the GoTo skips the loop's own increment; without
                    ' it, this record would print again at the top of the next page. The break is
                    ' taken only when a selected record remains, so a page filled by the last
                    ' selection ends with the closing rule and no footer.
                    If HV > 1050 AndAlso SelectedAfter(J) Then J = J + 1 : pageNum = pageNum + 1 : GoTo Draw
                End If
                J = J + 1
            Loop
        Else
            Do While J <= temparayENDI
                ' Every record is passed on in this mode; PrintListLine drops those not marked "Y"
                ' unless stockall is 6, so J can advance while Y stays put.
                PrintListLine(e, HV, J)
                J = J + 1
                ' J has already moved on, so the next page resumes with the following record; the
                ' break requires J to be below temparayENDI, so when only the final record remains
                ' it is printed on this page.
                If HV > 1050 And J < temparayENDI Then pageNum = pageNum + 1 : GoTo Draw
            Loop
        End If
        ' Moves the closing rule 2 units up or 5 units down, depending on whether P is zero.
        If P = 0 Then HV = HV - 2 Else HV = HV + 5
        Printing.PDrawWidth = 1 : Printing.PrintLine(e, 10, HV, 765, HV)
        ' A pageNum of zero marks this as the last page; reaching Draw with it still zero selects
        ' the closing rule instead of the continuation footer.
        Printing.PDrawWidth = 1 : pageNum = 0
Draw:
        ' The column rules run from the heavy header rule at Y 100 down to wherever the records
        ' stopped, so their length matches the page's actual content.
        Printing.PDrawWidth = 1 : Printing.PrintLine(e, 10, 100, 10, HV)
        Printing.PDrawWidth = 0.25 : Printing.PrintLine(e, 52, 100, 52, HV)
        Printing.PrintLine(e, 340, 100, 340, HV) : Printing.PrintLine(e, 410, 100, 410, HV)
        Printing.PrintLine(e, 480, 100, 480, HV) : Printing.PrintLine(e, 550, 100, 550, HV)
        Printing.PrintLine(e, 620, 100, 620, HV) : Printing.PrintLine(e, 690, 100, 690, HV)
        Printing.PrintLine(e, 730, 100, 730, HV)
        Printing.PDrawWidth = 1 : Printing.PrintLine(e, 765, 100, 765, HV)
        If pageNum > 0 Then
            Printing.PDrawWidth = 0.25
            Printing.PrintLine(e, 10, HV, 765, HV)
            HV = HV + 10 : PText = "*** MORE ON NEXT PAGE ***" : Printing.PrintText(e, PText, 5, HV, True)
        Else
            Printing.PrintLine(e, 10, HV, 765, HV)
            Printing.PDrawWidth = 0.25
        End If
        Exit Sub
Whoahere:
        ' The message includes J so the failing record can be found; pageNum is cleared so no
        ' continuation is signalled after a failure.
        MsgBox("line" & Str(J) & " Error in document " & Str(Err.Number) & Err.Description)
        pageNum = 0
    End Sub

    ''' <summary>
    ''' True when any record after K (one-based) is selected in the ListView.
    ''' </summary>
    Private Function SelectedAfter(ByVal K As Integer) As Boolean
        Dim I As Integer
        ' The scan starts after K, so when K is the last record the loop body never runs and False
        ' is returned; I - 1 maps the one-based record to its ListView index.
        For I = K + 1 To temparayENDI
            If listall.Items.Item(I - 1).Selected = True Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Prints one record as a two-line block at Y position T and advances T by reference by 28 (12
    ''' + 14 + 2), which is how the caller tracks how full the page is. Records not marked "Y" are
    ''' skipped without moving T, unless stockall is 6.
    ''' </summary>
    Sub PrintListLine(ByVal e As Object, ByRef T As Integer, ByVal AC As Integer)
        Dim PText As String
        If parttemp0(AC).AddValInStock0 = "Y" Or stockall = 6 Then
            CNT = CNT + 1
            ' CNT numbers printed rows only, so skipped records leave no gap in the numbering.
            PText = Trim(Str(CNT)) : Printing.PrintText(e, PText, 12, T, True)
            PText = Trim(parttemp0(AC).partnum0) : Printing.PrintText(e, PText, 55, T, True)
            PText = Trim(parttemp0(AC).catalogNum0) : Printing.PrintText(e, PText, 172, T, True)
            ' Val turns the stored text into a number (text not starting with a number gives 0),
            ' and "0.00##" keeps two to four decimals: "12.5" prints as 12.50 and "3.14159" as
            ' 3.1416, with cy in front. Each price is placed at its column's right-hand rule (410
            ' for the 340–410 Cost column) with False as the last argument.
            PText = cy & Format(Val(parttemp0(AC).cost0), "0.00##") : Printing.PrintText(e, PText, 410, T, False)
            PText = cy & Format(Val(parttemp0(AC).wholeSale0), "0.00##") : Printing.PrintText(e, PText, 480, T, False)
            PText = cy & Format(Val(parttemp0(AC).Bulk0), "0.00##") : Printing.PrintText(e, PText, 550, T, False)
            PText = cy & Format(Val(parttemp0(AC).Trade0), "0.00##") : Printing.PrintText(e, PText, 620, T, False)
            PText = cy & Format(Val(parttemp0(AC).Retail0), "0.00##") : Printing.PrintText(e, PText, 690, T, False)
            PText = Trim(parttemp0(AC).tax0) : Printing.PrintText(e, PText, 730, T, False)
            Printing.PrintText(e, parttemp0(AC).AddValInStock0, 735, T, True)
            T = T + 12
            PText = Trim(parttemp0(AC).partname0) : Printing.PrintText(e, PText, 70, T, True)
            PText = Trim(parttemp0(AC).PerPack0) : Printing.PrintText(e, PText, 345, T, True)
            PText = Trim(parttemp0(AC).NormHeld0) : Printing.PrintText(e, PText, 412, T, True)
            PText = Trim(parttemp0(AC).ReOrderAt0) : Printing.PrintText(e, PText, 482, T, True)
            PText = Trim(parttemp0(AC).Stock0) : Printing.PrintText(e, PText, 552, T, True)
            PText = Trim(parttemp0(AC).bin0) : Printing.PrintText(e, PText, 622, T, True)
            PText = Trim(parttemp0(AC).PartDate0) : Printing.PrintText(e, PText, 692, T, True)
            PText = Trim(parttemp0(AC).Points0) : Printing.PrintText(e, PText, 735, T, True)
            ' The separator rule sits 14 units below the second line, followed by a 2-unit gap
            ' before the next record.
            T = T + 14 : Printing.PDrawWidth = 0.25 : Printing.PrintLine(e, 10, T, 765, T) : T = T + 2
        End If
    End Sub


    'Listing the Stock Value #######################################################################################################
    Public Sub printStkValList(ByVal e As Object)
        Dim T As Integer
        Dim HV As Integer
        Dim PText As String
        If J = 0 Then J = 1 : CNT = 0
        On Error GoTo Whoahere
        If printselect = 6 Then
            Rub = "Stock value of selected items in " & Chr(39) & FILENAME & Chr(39) & " file"
        Else
            Rub = "Stock value of items in " & Chr(39) & FILENAME & Chr(39) & " file"
        End If
        ' A stockheld of 6 drops records whose counted quantity is zero (see PrintstkvalLine), and
        ' the title says so.
        If stockheld = 6 Then Rub = Rub & " with stock <> 0 ."
        PrintTopBox(e, Rub, 0)
        Printing.PFontSize = 10 : Printing.PFontBold = True : Printing.PFontItalic = True
        ' A single header row at Y 80 plus 20 again places the heavy rule at Y 100, where the
        ' column rules start.
        T = 10 : HV = 80 : PText = "No." : Printing.PrintText(e, PText, 10, HV, True)
        PText = "Part/Barcode -" : Printing.PrintText(e, PText, 55, HV, True)
        PText = "Description -" : Printing.PrintText(e, PText, 145, HV, True)
        PText = " Catalogue" : Printing.PrintText(e, PText, 220, HV, True)
        PText = " Bin / Buy" : Printing.PrintText(e, PText, 340, HV, True)
        PText = "      Cost" : Printing.PrintText(e, PText, 410, HV, True)
        PText = " Stock Val" : Printing.PrintText(e, PText, 482, HV, True)
        PText = " Stock" : Printing.PrintText(e, PText, 552, HV, True)
        PText = " Norm" : Printing.PrintText(e, PText, 595, HV, True)
        PText = " R/O @" : Printing.PrintText(e, PText, 640, HV, True)
        PText = " Pack" : Printing.PrintText(e, PText, 685, HV, True)
        PText = " Date" : Printing.PrintText(e, PText, 725, HV, True)
        HV = HV + 20
        Printing.PDrawWidth = 1.5 : Printing.PrintLine(e, 10, HV, 765, HV)

        Printing.PDrawWidth = 1 : Printing.PFontName = "Arial" : Printing.PFontSize = 8
        Printing.PFontBold = False : Printing.PFontItalic = False
        HV = HV + 5 : Printing.PFontSize = 8
        '** NEXT PAGE - Print text that will not fit on current page.
        If printselect = 6 Then
            Do While J <= temparayENDI
                If listall.Items.Item(J - 1).Selected = True Then
                    ' The 0 passed for qt is discarded, because PrintstkvalLine derives the
                    ' quantity itself.
                    PrintstkvalLine(e, HV, J, 0)
                    If HV > 1050 AndAlso SelectedAfter(J) Then J = J + 1 : pageNum = pageNum + 1 : GoTo Draw
                End If
                J = J + 1
            Loop
        Else
            Do While J <= temparayENDI
                PrintstkvalLine(e, HV, J, 0)
                J = J + 1
                If HV > 1050 And J < temparayENDI Then pageNum = pageNum + 1 : GoTo Draw
            Loop
        End If
        If P = 0 Then HV = HV - 2 Else HV = HV + 5
        Printing.PDrawWidth = 1 : Printing.PrintLine(e, 10, HV, 765, HV)
        Printing.PDrawWidth = 1 : pageNum = 0
Draw:
        Printing.PDrawWidth = 1 : Printing.PrintLine(e, 10, 100, 10, HV)
        Printing.PDrawWidth = 0.25 : Printing.PrintLine(e, 52, 100, 52, HV)
        Printing.PrintLine(e, 340, 100, 340, HV) : Printing.PrintLine(e, 410, 100, 410, HV)
        Printing.PrintLine(e, 480, 100, 480, HV) : Printing.PrintLine(e, 550, 100, 550, HV)
        Printing.PrintLine(e, 595, 100, 595, HV) : Printing.PrintLine(e, 640, 100, 640, HV)
        Printing.PrintLine(e, 685, 100, 685, HV) : Printing.PrintLine(e, 725, 100, 725, HV)
        Printing.PDrawWidth = 1 : Printing.PrintLine(e, 765, 100, 765, HV)
        ' Only the final page gets the grand total; continued pages get the footer instead.
        If pageNum > 0 Then
            Printing.PDrawWidth = 0.25
            Printing.PrintLine(e, 10, HV, 765, HV)
            HV = HV + 10 : PText = "*** MORE ON NEXT PAGE ***" : Printing.PrintText(e, PText, 5, HV, True)
        Else
            Printing.PrintLine(e, 10, HV, 765, HV)
            Printing.PDrawWidth = 0.25
            HV = HV + 10
            ' tot accumulates over every record printed on every page, so the total on the final
            ' page covers the whole listing; format "c" uses the current culture's currency
            ' format.
            Printing.PFontBold = True : PText = "Total = " & Format(tot, "c") : Printing.PrintText(e, PText, 550, HV, False)
            Printing.PFontBold = False
        End If
        Exit Sub
Whoahere:
        MsgBox("line" & Str(J) & " Error in document " & Str(Err.Number) & Err.Description)
        pageNum = 0
    End Sub
    ''' <summary>
    ''' Prints one record's stock-value block as three staggered lines (offsets 6, 6, then 14 + 2,
    ''' so 28 in all) and adds the record's value to tot.
    ''' </summary>
    Private Sub PrintstkvalLine(ByVal e As Object, ByRef T As Integer, ByVal AC As Integer, ByVal qt As Decimal)
        Dim PText As String
        ' Negative stock counts as zero when minstk0 is "1"; otherwise the stored stock is used,
        ' even when negative. For stock "-3", qt is 0 with minstk0 "1" and -3 otherwise.
        If Val(parttemp0(AC).Stock0) < 0 And (parttemp0(AC).minstk0 = "1") Then qt = 0 Else qt = Val(parttemp0(AC).Stock0)
        ' With a stockheld of 6, a zero quantity skips the record entirely, so CNT, tot and T all
        ' stay unchanged.
        If qt <> 0 Or stockheld <> 6 Then
            If stockall = 6 Or parttemp0(AC).AddValInStock0 = "Y" Then
                CNT = CNT + 1
                PText = Trim(parttemp0(AC).partnum0) : Printing.PrintText(e, PText, 55, T, True)
                PText = Trim(parttemp0(AC).catalogNum0) : Printing.PrintText(e, PText, 182, T, True)
                PText = cy & Format(Val(parttemp0(AC).buy0), "0.00##") : Printing.PrintText(e, PText, 410, T, False)
                T = T + 6
                PText = Trim(Str(CNT)) : Printing.PrintText(e, PText, 12, T, True)
                PText = cy & Format(Val(parttemp0(AC).cost0), "0.00##") : Printing.PrintText(e, PText, 480, T, False)
                ' The value is cost times quantity: a cost of "2.50" with stock "4" gives 10. A
                ' negative quantity (minstk0 not "1") gives a negative value, which lowers tot.
                subtot = Val(parttemp0(AC).cost0) * qt
                tot = tot + subtot
                PText = Format(subtot, "c") : Printing.PrintText(e, PText, 550, T, False)
                ' "N/C" appears only when the quantity was forced to zero above; such rows show up
                ' only when stockheld isn't 6, since otherwise they were skipped.
                If Val(parttemp0(AC).Stock0) < 0 And (parttemp0(AC).minstk0 = "1") Then
                    PText = "N/C" : Printing.PrintText(e, PText, 595, T, False)
                Else
                    PText = Trim(parttemp0(AC).Stock0) : Printing.PrintText(e, PText, 595, T, False)
                End If
                PText = Trim(parttemp0(AC).NormHeld0) : Printing.PrintText(e, PText, 640, T, False)
                PText = Trim(parttemp0(AC).ReOrderAt0) : Printing.PrintText(e, PText, 685, T, False)
                PText = Trim(parttemp0(AC).PerPack0) : Printing.PrintText(e, PText, 725, T, False)
                PText = Trim(parttemp0(AC).PartDate0) : Printing.PrintText(e, PText, 727, T, True)
                T = T + 6
                ' The bin is printed untrimmed, unlike the other text fields.
                Printing.PrintText(e, parttemp0(AC).bin0, 345, T, True)
                PText = Trim(parttemp0(AC).partname0) : Printing.PrintText(e, PText, 80, T, True)
                T = T + 14 : Printing.PDrawWidth = 0.25 : Printing.PrintLine(e, 10, T, 765, T) : T = T + 2
            End If
        End If
    End Sub


    'Listing the notes #######################################################################################################
    Public Sub printNoteList(ByVal e As Object)
        Dim T As Integer
        Dim HV As Integer
        Dim PText As String
        If J = 0 Then J = 1 : CNT = 0
        On Error GoTo Whoahere
        If printselect = 6 Then
            Rub = "Selected items notes in " & Chr(39) & FILENAME & Chr(39) & " file"
        Else
            Rub = "Items notes in " & Chr(39) & FILENAME & Chr(39) & " file"
        End If
        If stockall <> 6 Then Rub = Rub & " tagged as stock held."
        PrintTopBox(e, Rub, 0)
        Printing.PFontSize = 10 : Printing.PFontBold = True : Printing.PFontItalic = True
        T = 10 : HV = 65 : PText = "No." : Printing.PrintText(e, PText, 10, HV, True)
        PText = "Part/Barcode" : Printing.PrintText(e, PText, 65, HV, True)
        PText = "Catalogue" : Printing.PrintText(e, PText, 210, HV, True)
        PText = "     Cost" : Printing.PrintText(e, PText, 340, HV, True)
        PText = " Wholesale" : Printing.PrintText(e, PText, 410, HV, True)
        PText = "     Bulk" : Printing.PrintText(e, PText, 480, HV, True)
        PText = "    Trade" : Printing.PrintText(e, PText, 550, HV, True)
        PText = "       Retail" : Printing.PrintText(e, PText, 600, HV, True)
        PText = " Tax" : Printing.PrintText(e, PText, 690, HV, True)
        PText = "Add" : Printing.PrintText(e, PText, 732, HV, True)
        HV = HV + 17
        Printing.PDrawWidth = 0.25 : Printing.PrintLine(e, 10, HV, 765, HV)

        PText = "Description" : Printing.PrintText(e, PText, 140, HV, True)
        PText = " Notes" : Printing.PrintText(e, PText, 450, HV, True)
        PText = "       Bin" : Printing.PrintText(e, PText, 600, HV, True)
        PText = " Date" : Printing.PrintText(e, PText, 690, HV, True)
        PText = "PT." : Printing.PrintText(e, PText, 732, HV, True)
        HV = HV + 18
        Printing.PDrawWidth = 1.5 : Printing.PrintLine(e, 10, HV, 765, HV)
        Printing.PDrawWidth = 1 : Printing.PFontName = "Arial" : Printing.PFontSize = 8
        Printing.PFontBold = False : Printing.PFontItalic = False
        HV = HV + 5 : Printing.PFontSize = 8
        '** NEXT PAGE - Print text that will not fit on current page.
        If printselect = 6 Then
            Do While J <= temparayENDI
                If listall.Items.Item(J - 1).Selected = True Then
                    PrintnoteLine(e, HV, J)
                    If HV > 1050 AndAlso SelectedAfter(J) Then J = J + 1 : pageNum = pageNum + 1 : GoTo Draw
                End If
                J = J + 1
            Loop
        Else
            Do While J <= temparayENDI
                PrintnoteLine(e, HV, J)
                J = J + 1
                If HV > 1050 And J < temparayENDI Then pageNum = pageNum + 1 : GoTo Draw
            Loop
        End If
        If P = 0 Then HV = HV - 2 Else HV = HV + 5
        Printing.PDrawWidth = 1 : Printing.PrintLine(e, 10, HV, 765, HV)
        Printing.PDrawWidth = 1 : pageNum = 0
Draw:
        Printing.PDrawWidth = 1 : Printing.PrintLine(e, 10, 100, 10, HV)
        Printing.PDrawWidth = 0.25 : Printing.PrintLine(e, 52, 100, 52, HV)
        ' The rules at 410, 480 and 550 are left out here because PrintnoteLine draws them only
        ' beside each record's price line, so the note text on the second line can run uncut from
        ' 340 to 620.
        Printing.PrintLine(e, 340, 100, 340, HV)
        Printing.PrintLine(e, 620, 100, 620, HV) : Printing.PrintLine(e, 690, 100, 690, HV)
        Printing.PrintLine(e, 730, 100, 730, HV)
        Printing.PDrawWidth = 1 : Printing.PrintLine(e, 765, 100, 765, HV)
        If pageNum > 0 Then
            Printing.PDrawWidth = 0.25 : Printing.PrintLine(e, 10, HV, 765, HV)
            HV = HV + 10 : PText = "*** MORE ON NEXT PAGE ***" : Printing.PrintText(e, PText, 5, HV, True)
        Else
            Printing.PrintLine(e, 10, HV, 765, HV)
            Printing.PDrawWidth = 0.25
        End If
        Exit Sub
Whoahere:
        MsgBox("line" & Str(J) & " Error in document " & Str(Err.Number) & Err.Description)
        pageNum = 0
    End Sub
    ''' <summary>
    ''' Prints a record only when its note isn't blank, or every record when stockall is 6; the
    ''' block advances T by 28, like the other line routines.
    ''' </summary>
    Sub PrintnoteLine(ByVal e As Object, ByRef T As Integer, ByVal AC As Integer)
        Dim PText As String
        If Trim(parttemp0(AC).partnote0) <> "" Or stockall = 6 Then
            CNT = CNT + 1
            PText = Trim(Str(CNT)) : Printing.PrintText(e, PText, 12, T, True)
            PText = Trim(parttemp0(AC).partnum0) : Printing.PrintText(e, PText, 55, T, True)
            PText = Trim(parttemp0(AC).catalogNum0) : Printing.PrintText(e, PText, 172, T, True)
            PText = cy & Format(Val(parttemp0(AC).cost0), "0.00##") : Printing.PrintText(e, PText, 410, T, False)
            PText = cy & Format(Val(parttemp0(AC).wholeSale0), "0.00##") : Printing.PrintText(e, PText, 480, T, False)
            PText = cy & Format(Val(parttemp0(AC).Bulk0), "0.00##") : Printing.PrintText(e, PText, 550, T, False)
            PText = cy & Format(Val(parttemp0(AC).Trade0), "0.00##") : Printing.PrintText(e, PText, 620, T, False)
            PText = cy & Format(Val(parttemp0(AC).Retail0), "0.00##") : Printing.PrintText(e, PText, 690, T, False)
            PText = Trim(parttemp0(AC).tax0) : Printing.PrintText(e, PText, 730, T, False)
            Printing.PrintText(e, parttemp0(AC).AddValInStock0, 735, T, True)
            Printing.PDrawWidth = 0.25
            ' These short rules span Y T - 2 to T + 12, covering only the price line.
            Printing.PrintLine(e, 410, T - 2, 410, T + 12)
            Printing.PrintLine(e, 480, T - 2, 480, T + 12)
            Printing.PrintLine(e, 550, T - 2, 550, T + 12)
            T = T + 12
            ' A hairline under the price cells, from 340 across to the right edge, separates them
            ' from the note line below.
            Printing.PDrawWidth = 0.2 : Printing.PrintLine(e, 340, T, 765, T)
            PText = Trim(parttemp0(AC).partname0) : Printing.PrintText(e, PText, 70, T, True)
            ' The note is trimmed and passed through BCaseF before printing, starting at 345, just
            ' right of the 340 rule.
            PText = BCaseF(Trim(parttemp0(AC).partnote0), 0, 0) : Printing.PrintText(e, PText, 345, T, True)
            PText = Trim(parttemp0(AC).bin0) : Printing.PrintText(e, PText, 622, T, True)
            PText = Trim(parttemp0(AC).PartDate0) : Printing.PrintText(e, PText, 692, T, True)
            PText = Trim(parttemp0(AC).Points0) : Printing.PrintText(e, PText, 735, T, True)
            T = T + 14 : Printing.PDrawWidth = 0.25 : Printing.PrintLine(e, 10, T, 765, T) : T = T + 2
        End If
    End Sub


End Class
End Namespace
