' Prints three paginated item reports from the parttemp0 array: a price list, a stock value list
' with a running total, and a notes list. Each one is drawn as text and rules at fixed coordinates
' through PrintTopBox, PrintText and PrintLine. Each report method draws a title and a two-row
' header, then walks parttemp0 from the shared index J, over every entry or only those whose
' Listall item is selected. It hands each entry to a row routine that prints it and moves T down
' by reference. When T passes 1050 the method draws the column rules, writes a continuation notice
' and returns with pageNum above zero and J at the next entry, so a later call resumes there. At
' the end of the list, or on an error, pageNum is set to 0.
Imports RareFind.DigitalDocumentCreation
Imports System.IO
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.Drawing
Imports pricebook.priceModule
Imports System.Math
Imports System.Runtime.InteropServices
Namespace pricebook
Partial Public Class listForm
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#End Region
    ''' <summary>
    ''' Prints one page of the price list into e; calling it again while pageNum stays above zero
    ''' yields the following pages.
    ''' </summary>
    Sub printlist(ByVal e As Object)
        Dim ua As Integer, ub As Integer
        ' J at 0 marks a new job, so the scan starts at entry 1 and the printed row number CNT
        ' restarts. Any other J continues from where the previous page stopped, numbering
        ' included.
        If J = 0 Then
            J = 1
            CNT = 0
        End If
        ' Any runtime error jumps to bye, which reports the current J and clears pageNum so no
        ' further page is signalled.
        On Error GoTo bye
        If printselect = 6 Then
            Rub = "Selected items in '" & FILENAME & "' file"
        Else
            Rub = "Items in '" & FILENAME & "' file"
        End If
        ' The title mentions stock-held tagging only when stockall is not 6, the same case in
        ' which PrintListLine skips rows whose AddValInStock0 is not "Y".
        If stockall <> 6 Then
            Rub = Rub + " tagged as 'stock held'"
        End If
        PrintTopBox(e, Rub, 0)
        'print list heading
        PFontSize = 10 : PFontBold = True : PFontItalic = True
        ' Worked layout: the header starts at T=65, the thin rule sits at 82, the thick rule at
        ' 100 and the first row at 105. That is why the column rules after jump all start at
        ' y=100.
        ub = 10 : T = 65
        Rub = "No." : PrintText(e, Rub, 10, T, True)
        Rub = "Part/Barcode" : PrintText(e, Rub, 65, T, True)
        Rub = "Catalogue" : PrintText(e, Rub, 210, T, True)
        Rub = "     Cost" : PrintText(e, Rub, 340, T, True)
        Rub = " Wholesale" : PrintText(e, Rub, 410, T, True)
        Rub = "     Bulk" : PrintText(e, Rub, 480, T, True)
        Rub = "    Trade" : PrintText(e, Rub, 550, T, True)
        Rub = "       Retail" : PrintText(e, Rub, 600, T, True)
        Rub = " Tax" : PrintText(e, Rub, 690, T, True)
        Rub = "Add" : PrintText(e, Rub, 732, T, True)
        T = T + 17
        'print line
        PDrawWidth = 0.25
        PrintLine(e, 10, T, 765, T)
        'print list class & price heading
        Rub = "Description" : PrintText(e, Rub, 140, T, True)
        Rub = "  Per Pack" : PrintText(e, Rub, 340, T, True)
        Rub = "    Norm" : PrintText(e, Rub, 410, T, True)
        Rub = "  Reorder@" : PrintText(e, Rub, 480, T, True)
        Rub = "    Stock" : PrintText(e, Rub, 550, T, True)
        Rub = "       Bin" : PrintText(e, Rub, 600, T, True)
        Rub = " Date" : PrintText(e, Rub, 690, T, True)
        Rub = "PT." : PrintText(e, Rub, 732, T, True)
        T = T + 18
        'print line
        PDrawWidth = 1.5
        PrintLine(e, 10, T, 765, T)
        PDrawWidth = 1
        'print list
        PFontName = "Arial"
        PFontSize = 8 : PFontBold = False : PFontItalic = False
        T = T + 5
        PFontSize = 8
        ' With printselect at 6 only entries selected in Listall are considered; both branches
        ' stop at temparayENDI.
        If printselect = 6 Then
            While J <= temparayENDI
                ' Listall items are zero-based while parttemp0 is read from index 1, so list item
                ' J-1 stands for entry J.
                If Listall.Items(J - 1).Selected = True Then
                    PrintListLine(e, T, J)
                    ' The page limit is tested only after a selected entry has been handed to
                    ' PrintListLine, and J is advanced before leaving so the next page starts at
                    ' the following entry. Each printed row adds 28 to T, so a page starting at
                    ' 105 holds 34 rows: after 33 rows T is 1029, and after the 34th it is 1057.
                    If T > 1050 Then
                        J = J + 1
                        pageNum = pageNum + 1
                        GoTo jump
                    End If
                End If
                J = J + 1
            End While
        Else
            While J <= temparayENDI
                PrintListLine(e, T, J)
                J = J + 1
                ' J is advanced before this test, and the break is skipped once J reaches
                ' temparayENDI. The final entry is therefore printed on the current page even when
                ' T is already past 1050.
                If T > 1050 And J < temparayENDI Then
                    pageNum = pageNum + 1
                    GoTo jump
                End If
            End While
        End If

        If P = 0 Then 'P=0 normal
            T = T - 2
        Else
            T = T + 5 'goods out
        End If
        'print line
        PDrawWidth = 1
        PrintLine(e, 10, T, 765, T)
        PDrawWidth = 1
        ' Reaching here means every entry was scanned, and pageNum 0 reports the list as finished.
        ' The label below is shared with the page-break path.
        pageNum = 0 'end of pages
' Both paths draw the vertical column rules from y=100 down to the current T. Only the page-break
' path then adds a closing rule and the notice, and leaves early.
jump:
        'print box border
        PDrawWidth = 1 : PrintLine(e, 10, 100, 10, T) 'left
        PDrawWidth = 0.25
        PrintLine(e, 52, 100, 52, T) ' cat no:
        PrintLine(e, 340, 100, 340, T) 'per pack
        PrintLine(e, 410, 100, 410, T)
        PrintLine(e, 480, 100, 480, T)
        PrintLine(e, 550, 100, 550, T)
        PrintLine(e, 620, 100, 620, T)
        PrintLine(e, 690, 100, 690, T)
        PrintLine(e, 730, 100, 730, T)
        PDrawWidth = 1 : PrintLine(e, 765, 100, 765, T) 'right
        If pageNum > 0 Then
            PDrawWidth = 0.25
            PrintLine(e, 10, T, 765, T)
            T = T + 10
            Rub = "*** MORE ON NEXT PAGE ***"
            PrintText(e, Rub, 5, T, True)
            Exit Sub ' 'print list continue on next page 
        End If
        'print line
        PrintLine(e, 10, T, 765, T)
        PDrawWidth = 0.25 ' normal
        '***************************************************
        Exit Sub
' Shows the entry index J with the error number and text; setting pageNum to 0 ends paging.
bye:
        MsgBox("line" & Str(J) & " Error in document " & Str(Err.Number) & Err.Description)
        pageNum = 0
    End Sub
    ''' <summary>
    ''' Prints entry AC as two text lines plus a thin separating rule, moving the caller's T down by
    ''' 12, 14 and 2, 28 in all. An entry that fails the filter leaves both T and CNT unchanged.
    ''' </summary>
    Sub PrintListLine(ByVal e As Object, ByRef T As Integer, ByVal AC As Integer)
        ' An entry prints when its AddValInStock0 is "Y", or in every case when stockall is 6.
        If parttemp0(AC).AddValInStock0 = "Y" Or stockall = 6 Then
            Dim Rub As String
            'print detail
            CNT = CNT + 1
            ' Str puts a leading space before positive numbers, so Trim removes it before the row
            ' number is drawn.
            Rub = Trim(Str(CNT)) : PrintText(e, Rub, 12, T, True)
            Rub = Trim(parttemp0(AC).partnum0) : PrintText(e, Rub, 55, T, True)
            Rub = Trim(parttemp0(AC).catalogNum0) : PrintText(e, Rub, 172, T, True)
            ' Val reads the stored text as a number, giving 0 when it has no leading digits.
            ' "0.00##" keeps two to four decimals, so 2.5 prints as 2.50 and 1.23456 as 1.2346,
            ' prefixed by cy. Prices are placed at the x of their column's right rule with False
            ' as the last argument, while text fields use the left edge and True.
            Rub = cy + Format(Val(parttemp0(AC).cost0), "0.00##") : PrintText(e, Rub, 410, T, False)
            Rub = cy + Format(Val(parttemp0(AC).wholeSale0), "0.00##") : PrintText(e, Rub, 480, T, False)
            Rub = cy + Format(Val(parttemp0(AC).Bulk0), "0.00##") : PrintText(e, Rub, 550, T, False)
            Rub = cy + Format(Val(parttemp0(AC).Trade0), "0.00##") : PrintText(e, Rub, 620, T, False)
            Rub = cy + Format(Val(parttemp0(AC).Retail0), "0.00##") : PrintText(e, Rub, 690, T, False)
            Rub = Trim(parttemp0(AC).tax0) : PrintText(e, Rub, 730, T, False)
            PrintText(e, parttemp0(AC).AddValInStock0, 735, T, True)
            'print 2nd line
            T = T + 12
            Rub = Trim(parttemp0(AC).partname0) : PrintText(e, Rub, 70, T, True)
            Rub = Trim(parttemp0(AC).PerPack0) : PrintText(e, Rub, 345, T, True)
            Rub = Trim(parttemp0(AC).NormHeld0) : PrintText(e, Rub, 412, T, True)
            Rub = Trim(parttemp0(AC).ReOrderAt0) : PrintText(e, Rub, 482, T, True)
            Rub = Trim(parttemp0(AC).Stock0) : PrintText(e, Rub, 552, T, True)
            Rub = Trim(parttemp0(AC).bin0) : PrintText(e, Rub, 622, T, True)
            Rub = Trim(parttemp0(AC).PartDate0) : PrintText(e, Rub, 692, T, True)
            Rub = Trim(parttemp0(AC).Points0) : PrintText(e, Rub, 735, T, True)
            'print line
            T = T + 14 : PDrawWidth = 0.25 : PrintLine(e, 10, T, 765, T)
            T = T + 2
        End If
    End Sub
    '****************************************************************
    '****************************************************************
    Sub printStkValList(ByVal e As Object)
        ' Prints one page of the stock value list. It uses the same J, CNT and pageNum paging as
        ' printlist and adds each printed row's value to tot.
        Dim ua As Integer, ub As Integer
        If J = 0 Then
            J = 1
            CNT = 0
        End If
        On Error GoTo bye
        If printselect = 6 Then 'selected items
            Rub = "Stock value of selected items in '" & FILENAME & "' file"
        Else
            Rub = "Stock value of items in '" & FILENAME & "' file"
        End If
        ' With stockheld at 6 the title names the zero-stock filter that PrintstkvalLine applies.
        If stockheld = 6 Then
            Rub = Rub + " with stock <> 0 ."
        End If
        PrintTopBox(e, Rub, 0)
        'print list heading
        PFontSize = 10 : PFontBold = True : PFontItalic = True
        ' Starting the header at 80 and adding 20 puts the thick rule at y=100, where the column
        ' rules begin, and the first row at 105.
        ub = 10 : T = 80
        Rub = "No." : PrintText(e, Rub, 10, T, True)
        Rub = "Part/Barcode -" : PrintText(e, Rub, 55, T, True)
        Rub = "Description -" : PrintText(e, Rub, 145, T, True)
        Rub = " Catalogue" : PrintText(e, Rub, 220, T, True)
        Rub = " Bin / Buy" : PrintText(e, Rub, 340, T, True)
        Rub = "      Cost" : PrintText(e, Rub, 410, T, True)
        Rub = " Stock Val" : PrintText(e, Rub, 482, T, True)
        Rub = " Stock" : PrintText(e, Rub, 552, T, True)
        Rub = " Norm" : PrintText(e, Rub, 595, T, True)
        Rub = " R/O @" : PrintText(e, Rub, 640, T, True)
        Rub = " Pack" : PrintText(e, Rub, 685, T, True)
        Rub = " Date" : PrintText(e, Rub, 725, T, True)
        T = T + 20 : PDrawWidth = 1.5 : PrintLine(e, 10, T, 765, T) : PDrawWidth = 1
        'print list
        PFontName = "Arial"
        PFontSize = 8 : PFontBold = False : PFontItalic = False
        T = T + 5 : PFontSize = 8
        If printselect = 6 Then
            While J <= temparayENDI
                If Listall.Items(J - 1).Selected = True Then
                    PrintstkvalLine(e, T, J, 0)
                    If T > 1050 Then
                        J = J + 1 : pageNum = pageNum + 1
                        GoTo jump
                    End If
                End If
                J = J + 1
            End While
        Else
            While J <= temparayENDI
                PrintstkvalLine(e, T, J, 0) : J = J + 1
                If T > 1050 And J < temparayENDI Then
                    pageNum = pageNum + 1
                    GoTo jump
                End If
            End While
        End If
        If P = 0 Then 'P=0 normal
            T = T - 2
        Else
            T = T + 5 'goods out
        End If
        'print line
        PDrawWidth = 1 : PrintLine(e, 10, T, 765, T) : PDrawWidth = 1
        pageNum = 0 'end of pages
' The column rules at 410, 480, 550, 595, 640, 685 and 725 match the x values where
' PrintstkvalLine places its buy, cost, value, stock, norm, reorder and pack figures.
jump:
        'print box border
        PDrawWidth = 1 : PrintLine(e, 10, 100, 10, T) 'left
        PDrawWidth = 0.25
        PrintLine(e, 52, 100, 52, T)
        PrintLine(e, 340, 100, 340, T)
        PrintLine(e, 410, 100, 410, T) 'cost  
        PrintLine(e, 480, 100, 480, T) 'stk val 
        PrintLine(e, 550, 100, 550, T) 'stock
        PrintLine(e, 595, 100, 595, T) 'norm
        PrintLine(e, 640, 100, 640, T) 'r/o at
        PrintLine(e, 685, 100, 685, T) 'pack
        PrintLine(e, 725, 100, 725, T) 'date
        PDrawWidth = 1 : PrintLine(e, 765, 100, 765, T) 'right
        If pageNum > 0 Then
            PDrawWidth = 0.25
            PrintLine(e, 10, T, 765, T)
            T = T + 10
            Rub = "*** MORE ON NEXT PAGE ***"
            PrintText(e, Rub, 5, T, True)
            Exit Sub ' 'print list continue on next page 
        End If
        'print line
        PrintLine(e, 10, T, 765, T) : PDrawWidth = 0.25 : T = T + 10 : PFontBold = True
        ' tot is only added to in these methods, never reset, so the printed total includes
        ' whatever it held before the first page. Format "c" uses the current culture's currency
        ' format.
        Rub = "Total = " & Format(tot, "c")
        PrintText(e, Rub, 550, T, False)
        PFontBold = False
        '***************************************************
        Exit Sub
bye:
        MsgBox("line" & Str(J) & " Error in document " & Str(Err.Number) & Err.Description)
        pageNum = 0
    End Sub
    ''' <summary>
    ''' Prints one stock value row staggered over three baselines (T, T+6 and T+12) and moves the
    ''' caller's T down 28 in all.
    ''' </summary>
    Private Sub PrintstkvalLine(ByVal e As Object, ByRef T As Integer, ByVal AC As Integer, ByVal qt As Decimal)
        ' A negative stock counts as zero when minstk0 is "1". With cost 2.50, stock 4 gives
        ' 10.00; stock -3 with minstk0 "1" gives 0 and shows N/C; stock -3 otherwise gives -7.50
        ' and lowers tot.
        If Val(parttemp0(AC).Stock0) < 0 And parttemp0(AC).minstk0 = "1" Then
            qt = 0
        Else
            qt = Val(parttemp0(AC).Stock0)
        End If
        ' Rows whose counted quantity is 0 are dropped only when stockheld is 6. The
        ' AddValInStock0/stockall rule used by PrintListLine applies on top of that.
        If qt <> 0 Or stockheld <> 6 Then
            If stockall = 6 Or parttemp0(AC).AddValInStock0 = "Y" Then
                Dim Rub As String
                'print detail
                CNT = CNT + 1
                Rub = Trim(parttemp0(AC).partnum0) : PrintText(e, Rub, 55, T, True)
                Rub = Trim(parttemp0(AC).catalogNum0) : PrintText(e, Rub, 182, T, True)
                Rub = cy + Format(Val(parttemp0(AC).buy0), "0.00##") : PrintText(e, Rub, 410, T, False)
                T = T + 6
                Rub = Trim(Str(CNT)) : PrintText(e, Rub, 12, T, True)
                Rub = cy + Format(Val(parttemp0(AC).cost0), "0.00##") : PrintText(e, Rub, 480, T, False)
                ' subtot is the cost times the counted quantity, not the stored stock, so an N/C
                ' row adds nothing to tot.
                subtot = Val(parttemp0(AC).cost0) * qt 'get stock value
                tot = tot + subtot 'total stock value
                Rub = Format(subtot, "c") : PrintText(e, Rub, 550, T, False)
                ' The same test as above chooses between printing N/C and the stored stock text.
                If Val(parttemp0(AC).Stock0) < 0 And parttemp0(AC).minstk0 = "1" Then
                    Rub = "N/C" : PrintText(e, Rub, 595, T, False)
                Else
                    Rub = Trim(parttemp0(AC).Stock0) : PrintText(e, Rub, 595, T, False)
                End If
                Rub = Trim(parttemp0(AC).NormHeld0) : PrintText(e, Rub, 640, T, False)
                Rub = Trim(parttemp0(AC).ReOrderAt0) : PrintText(e, Rub, 685, T, False)
                Rub = Trim(parttemp0(AC).PerPack0) : PrintText(e, Rub, 725, T, False)
                Rub = Trim(parttemp0(AC).PartDate0) : PrintText(e, Rub, 727, T, True)
                'print 2nd line
                T = T + 6
                PrintText(e, parttemp0(AC).bin0, 345, T, True)
                Rub = Trim(parttemp0(AC).partname0) : PrintText(e, Rub, 80, T, True)
                'print line
                T = T + 14 : PDrawWidth = 0.25 : PrintLine(e, 10, T, 765, T)
                T = T + 2
            End If ' addvalinstoc 
        End If 'stock=0 not printed
    End Sub
    '****************************************************************
    '****************************************************************


    Sub printNoteList(ByVal e As Object)
        ' Prints one page of the notes list with the same paging as printlist. The header's second
        ' row labels a notes area that spans from x 340 to 620.
        Dim ua As Integer, ub As Integer
        If J = 0 Then
            J = 1
            CNT = 0
        End If
        On Error GoTo bye
        If printselect = 6 Then
            Rub = "Selected items notes in '" & FILENAME & "' file"
        Else
            Rub = "Items notes in '" & FILENAME & "' file"
        End If
        If stockall <> 6 Then
            Rub = Rub + " tagged as stock held."
        End If
        PrintTopBox(e, Rub, 0)
        'print list heading
        PFontSize = 10 : PFontBold = True : PFontItalic = True
        ub = 10 : T = 65
        Rub = "No." : PrintText(e, Rub, 10, T, True)
        Rub = "Part/Barcode" : PrintText(e, Rub, 65, T, True)
        Rub = "Catalogue" : PrintText(e, Rub, 210, T, True)
        Rub = "     Cost" : PrintText(e, Rub, 340, T, True)
        Rub = " Wholesale" : PrintText(e, Rub, 410, T, True)
        Rub = "     Bulk" : PrintText(e, Rub, 480, T, True)
        Rub = "    Trade" : PrintText(e, Rub, 550, T, True)
        Rub = "       Retail" : PrintText(e, Rub, 600, T, True)
        Rub = " Tax" : PrintText(e, Rub, 690, T, True)
        Rub = "Add" : PrintText(e, Rub, 732, T, True)
        T = T + 17
        'print line
        PDrawWidth = 0.25
        PrintLine(e, 10, T, 765, T)
        'print list class & price heading
        Rub = "Description" : PrintText(e, Rub, 140, T, True)
        ' The note heading sits at 450, inside the open area between 340 and 620 that has no
        ' full-height rules.
        Rub = " Notes" : PrintText(e, Rub, 450, T, True)
        Rub = "       Bin" : PrintText(e, Rub, 600, T, True)
        Rub = " Date" : PrintText(e, Rub, 690, T, True)
        Rub = "PT." : PrintText(e, Rub, 732, T, True)
        T = T + 18
        'print line
        PDrawWidth = 1.5
        PrintLine(e, 10, T, 765, T)
        PDrawWidth = 1
        'print list
        PFontName = "Arial"
        PFontSize = 8 : PFontBold = False : PFontItalic = False
        T = T + 5
        PFontSize = 8
        If printselect = 6 Then
            While J <= temparayENDI
                If Listall.Items(J - 1).Selected = True Then
                    PrintnoteLine(e, T, J)
                    If T > 1050 Then
                        J = J + 1
                        pageNum = pageNum + 1
                        GoTo jump
                    End If
                End If
                J = J + 1
            End While
        Else
            While J <= temparayENDI
                PrintnoteLine(e, T, J)
                J = J + 1
                If T > 1050 And J < temparayENDI Then
                    pageNum = pageNum + 1
                    GoTo jump
                End If
            End While
        End If

        If P = 0 Then 'P=0 normal
            T = T - 2
        Else
            T = T + 5 'goods out
        End If
        'print line
        PDrawWidth = 1
        PrintLine(e, 10, T, 765, T)
        PDrawWidth = 1
        pageNum = 0 'end of pages
jump:
        'print box border
        PDrawWidth = 1 : PrintLine(e, 10, 100, 10, T) 'left
        PDrawWidth = 0.25
        PrintLine(e, 52, 100, 52, T) ' cat no:
        PrintLine(e, 340, 100, 340, T)
        ' This list has no full-height rules at 410, 480 or 550, which leaves room for the note
        ' text. PrintnoteLine draws short rules for those price columns on the first line only.
        PrintLine(e, 620, 100, 620, T)
        PrintLine(e, 690, 100, 690, T)
        PrintLine(e, 730, 100, 730, T)
        PDrawWidth = 1 : PrintLine(e, 765, 100, 765, T) 'right
        If pageNum > 0 Then
            PDrawWidth = 0.25
            PrintLine(e, 10, T, 765, T)
            T = T + 10
            Rub = "*** MORE ON NEXT PAGE ***"
            PrintText(e, Rub, 5, T, True)
            Exit Sub ' 'print list continue on next page 
        End If
        'print line
        PrintLine(e, 10, T, 765, T)
        PDrawWidth = 0.25 ' normal
        '***************************************************
        Exit Sub
bye:
        MsgBox("line" & Str(J) & " Error in document " & Str(Err.Number) & Err.Description)
        pageNum = 0
    End Sub
    ''' <summary>
    ''' Prints one notes row in the price list layout, with the note text in place of the stock
    ''' figures, and adds 28 to the caller's T.
    ''' </summary>
    Sub PrintnoteLine(ByVal e As Object, ByRef T As Integer, ByVal AC As Integer)
        ' Entries with a blank note are skipped unless stockall is 6, so here stockall chooses
        ' between all entries and those with notes, not by AddValInStock0.
        If Trim(parttemp0(AC).partnote0) <> "" Or stockall = 6 Then
            Dim Rub As String
            'print detail
            CNT = CNT + 1
            Rub = Trim(Str(CNT)) : PrintText(e, Rub, 12, T, True)
            Rub = Trim(parttemp0(AC).partnum0) : PrintText(e, Rub, 55, T, True)
            Rub = Trim(parttemp0(AC).catalogNum0) : PrintText(e, Rub, 172, T, True)
            Rub = cy + Format(Val(parttemp0(AC).cost0), "0.00##") : PrintText(e, Rub, 410, T, False)
            Rub = cy + Format(Val(parttemp0(AC).wholeSale0), "0.00##") : PrintText(e, Rub, 480, T, False)
            Rub = cy + Format(Val(parttemp0(AC).Bulk0), "0.00##") : PrintText(e, Rub, 550, T, False)
            Rub = cy + Format(Val(parttemp0(AC).Trade0), "0.00##") : PrintText(e, Rub, 620, T, False)
            Rub = cy + Format(Val(parttemp0(AC).Retail0), "0.00##") : PrintText(e, Rub, 690, T, False)
            Rub = Trim(parttemp0(AC).tax0) : PrintText(e, Rub, 730, T, False)
            PrintText(e, parttemp0(AC).AddValInStock0, 735, T, True)
            ' These rules run from T-2 to T+12, just the height of the first line, separating the
            ' cost, wholesale, bulk and trade figures.
            PDrawWidth = 0.25
            PrintLine(e, 410, (T - 2), 410, (T + 12)) 'cost price
            PrintLine(e, 480, (T - 2), 480, (T + 12))
            PrintLine(e, 550, (T - 2), 550, (T + 12))
            'print 2nd line
            T = T + 12 : PDrawWidth = 0.2 : PrintLine(e, 340, T, 765, T)
            Rub = Trim(parttemp0(AC).partname0) : PrintText(e, Rub, 70, T, True)
            ' The trimmed note goes through BCaseF before being drawn from x 345.
            Rub = BCaseF(Trim(parttemp0(AC).partnote0), 0, 0)
            PrintText(e, Rub, 345, T, True)
            Rub = Trim(parttemp0(AC).bin0) : PrintText(e, Rub, 622, T, True)
            Rub = Trim(parttemp0(AC).PartDate0) : PrintText(e, Rub, 692, T, True)
            Rub = Trim(parttemp0(AC).Points0) : PrintText(e, Rub, 735, T, True)
            'print line
            T = T + 14 : PDrawWidth = 0.25 : PrintLine(e, 10, T, 765, T)
            T = T + 2
        End If
    End Sub
End Class
End Namespace
