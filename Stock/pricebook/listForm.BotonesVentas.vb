' Runs the sales and stock report buttons of the price book list form. Most handlers first check
' that Listall has rows and ask whether to limit output to the selected rows. They then mark the
' chosen parts in the shared cost array by record number, with cost2 holding category numbers for
' the category reports. Next they size the shared sales accumulators and call LOADListSalesTotals
' with a mode number for up to three years. Finally they set doctype and landPort and call
' printtype. All of this passes through form-level and shared fields rather than parameters, so
' each field must be set before printtype runs.
Imports windowChrType
Imports System
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports EaseWinControl

Imports RareFind.DigitalDocumentCreation

Namespace pricebook
Partial Public Class listForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stock value report (doctype 7). Unlike the other handlers it builds no cost flags or sales
    ''' totals; it only sets printselect, stockall and the print fields before calling printtype.
    ''' </summary>
    Private Sub totvalueBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles totvalueBut.Click
        If Listall.Items.Count = 0 Then MsgBox("No Items In List ") : Exit Sub
        CNT = 0

        ' The Yes/No/Cancel question appears only when two or more rows are selected. MsgBox
        ' returns 6 for Yes, 7 for No and 2 for Cancel, and Cancel leaves the handler before any
        ' shared state except CNT changes.
        If Listall.SelectedIndices.Count > 1 Then
            printselect = MsgBox("Press YES to print Selected Items Only" + Chr(13) + "Press NO to print All items.", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "More than one Item was selected")
            If printselect = vbCancel Then Exit Sub
            ' Any answer but Yes stores 0, so later tests against vbYes fall through to all items.
            ' With one or no item selected, printselect is set to 0, so all items print.
            If printselect <> vbYes Then printselect = 0
        Else
            printselect = 0
        End If

        ' stockall copies MsgBox result codes: 6, the Yes value, when priceform includes non-stock
        ' parts, and 7, the No value, otherwise. Later code can then test it like a dialog answer.
        If priceform.nonStockCk.Checked = True Then
            stockall = 6
        Else
            stockall = 7
        End If
        ' printtype takes no arguments, so the report kind is passed through doctype (7 here) and
        ' landPort, which are set just before the call.
        landPort = 0
        doctype = 7
        printtype()
        ' Return focus to this form and its list once printtype returns.
        Me.Activate()
        Me.BringToFront()

        Listall.Focus()
    End Sub
    ''' <summary>
    ''' Category sales graph (doctype 23). It flags the chosen parts, records each one's category in
    ''' cost2, then loads three years of totals in mode 3.
    ''' </summary>
    Private Sub grafhsalescatBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grafhsalescatBut.Click
        If Listall.Items.Count = 0 Then MsgBox("No Items In List ") : Exit Sub
        CNT = 0

        If Listall.SelectedIndices.Count > 1 Then
            printselect = MsgBox("Press YES to print Selected Items Only" + Chr(13) + "Press NO to print All items.", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "More than one Item was selected")
            If printselect = vbCancel Then Exit Sub
            If printselect <> vbYes Then printselect = 0
        Else
            printselect = 0
        End If

        If priceform.nonStockCk.Checked = True Then
            stockall = 6
        Else
            stockall = 7
        End If
        If stockall <> 6 Then CNT = 0

        ' Both arrays are indexed by part record number, so they are sized to partarayENDI + 2 to
        ' hold record numbers up to partarayENDI. ReDim without Preserve also clears any flags
        ' left by an earlier report.
        ReDim cost(partarayENDI + 2)
        ReDim cost2(partarayENDI + 2)
        ' salearay0 gets 151 entries (0 to 150), each with a 13-slot salemonth0 array (0 to 12).
        ' The outer ReDim leaves every inner array unallocated until this loop sizes it.
        ReDim salearay0(150)
        H = 0
        Do While H <= 150
            ReDim salearay0(H).salemonth0(12)
            H = H + 1
        Loop

        If printselect = vbYes Then
            ' SelectedIndices is zero-based while parttemp0 starts at 1, hence Q + 1; selecting
            ' the first list row reads parttemp0(1).
            For Each Q In Listall.SelectedIndices
                ' A part is taken when AddValInStock0 is "Y" or stockall is 6. Its recordNum0
                ' text, converted with Val, picks the slot, so a row at record 12 sets cost(12) =
                ' 1 and cost2(12) to its category number.
                If parttemp0(Q + 1).AddValInStock0 = "Y" Or stockall = 6 Then
                    cost(Val(parttemp0(Q + 1).recordNum0)) = 1
                    cost2(Val(parttemp0(Q + 1).recordNum0)) = CInt(Val(parttemp0(Q + 1).categoryNum0))
                End If
            Next
        Else
            Q = 1
            ' Without a multi-row Yes, every row from 1 to temparayENDI is checked with the same
            ' rule.
            Do While Q <= temparayENDI
                If parttemp0(Q).AddValInStock0 = "Y" Or stockall = 6 Then
                    cost(Val(parttemp0(Q).recordNum0)) = 1
                    cost2(Val(parttemp0(Q).recordNum0)) = CInt(Val(parttemp0(Q).categoryNum0))
                End If
                Q = Q + 1
            Loop
        End If

        ' Three mode 3 loads follow, for taxyear and the two years before it. Str puts a leading
        ' space before positive numbers, which Trim removes: with taxyear "15", Str(14) gives "
        ' 14", so the second load receives "14".
        Call LOADListSalesTotals(FILENAME & ".Pbr", 3, partarayENDI, 448, taxyear)
        Dim TEMPtaxyearSTR As String = Trim(Str(Val(taxyear) - 1))
        Call LOADListSalesTotals(FILENAME & ".Pbr", 3, partarayENDI, 448, TEMPtaxyearSTR)
        TEMPtaxyearSTR = Trim(Str(Val(taxyear) - 2))
        Call LOADListSalesTotals(FILENAME & ".Pbr", 3, partarayENDI, 448, TEMPtaxyearSTR)

        landPort = 0
        doctype = 23
        printtype()
        Me.Activate()
        Me.BringToFront()
        Listall.Focus()
    End Sub
    ''' <summary>
    ''' Supplier sales graph (doctype 27). It uses no list selection: it loads supplier data first,
    ''' then sizes suppsalearay0 from custendi plus ten spare entries, each with a 13-slot month
    ''' array.
    ''' </summary>
    Private Sub grafhsalessupplierBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grafhsalessupplierBut.Click
        If Listall.Items.Count = 0 Then MsgBox("No Items In List ") : Exit Sub
        CNT = 0
        ' cost is only cleared here; this handler flags no parts.
        ReDim cost(partarayENDI + 2)

        Call Loadcust("Snamedata.bw3", custendi, custln)

        ReDim suppsalearay0(custendi + 10)

        H = 0
        Do While H <= custendi + 10
            ReDim suppsalearay0(H).salemonth0(12)
            H = H + 1
        Loop

        ' Each year option triggers its own mode 5 load, so any mix of the current, previous and
        ' second previous year can be loaded. With none checked, no totals are loaded before
        ' printing.
        If YearOPT1.Checked = True Then
            Call LOADListSalesTotals(FILENAME & ".Pbr", 5, partarayENDI, 448, taxyear)
        End If
        Dim TEMPtaxyearSTR As String = Trim(Str(Val(taxyear) - 1))
        If YearOPT2.Checked = True Then
            Call LOADListSalesTotals(FILENAME & ".Pbr", 5, partarayENDI, 448, TEMPtaxyearSTR)
        End If
        TEMPtaxyearSTR = Trim(Str(Val(taxyear) - 2))
        If YearOPT3.Checked = True Then
            Call LOADListSalesTotals(FILENAME & ".Pbr", 5, partarayENDI, 448, TEMPtaxyearSTR)
        End If

        landPort = 0
        doctype = 27
        printtype()
        Me.Activate()
        Me.BringToFront()
        Listall.Focus()
    End Sub
    ''' <summary>
    ''' Per-supplier parts sales report (doctype 28). It prints once for the chosen supplier, or
    ''' once per supplier when custnum is -1 after the supplier step.
    ''' </summary>
    Private Sub sales1suppBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sales1suppBut.Click
        Dim response As Integer
        Dim I As Integer
        Dim TEMPtaxyearSTR As String

        ' allBut is made visible before suppbut_click runs, and the code below treats custnum = -1
        ' as the case that walks every supplier.
        catsuppform.allBut.Visible = True
        Call suppbut_click(sender, e)

        Print0 = MsgBox("Press Yes to include Parts with no sales" + Chr(13) + "Press No for Only with Sales ", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, " PRINT LIST ")
        ' Cancel on either question exits before any array is rebuilt. custWith0 is asked only
        ' when custnum is -1.
        If Print0 = vbCancel Then Exit Sub
        If custnum = -1 Then
            custWith0 = MsgBox("Press Yes to list Suppliers with no sales" + Chr(13) + "Press No for Only with Sales ", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, " PRINT LIST ")
            If custWith0 = vbCancel Then Exit Sub
        End If
        ReDim cost(partarayENDI + 2)
        ReDim suppsalearay0(custendi + 10)
        H = 0
        Do While H <= custendi + 10
            ReDim suppsalearay0(H).salemonth0(12)
            H = H + 1
        Loop

        ' TEMPtaxyearSTR keeps the year of the last checked option, so the later mode 6 load uses
        ' the oldest checked year. With YearOPT1 and YearOPT3 checked it holds taxyear minus 2;
        ' with none checked it stays taxyear.
        TEMPtaxyearSTR = taxyear
        If YearOPT1.Checked = True Then
            Call LOADListSalesTotals(FILENAME & ".Pbr", 5, partarayENDI, 448, taxyear)
        End If
        If YearOPT2.Checked = True Then
            TEMPtaxyearSTR = Trim(Str(Val(taxyear) - 1))
            Call LOADListSalesTotals(FILENAME & ".Pbr", 5, partarayENDI, 448, TEMPtaxyearSTR)
        End If
        If YearOPT3.Checked = True Then
            TEMPtaxyearSTR = Trim(Str(Val(taxyear) - 2))
            Call LOADListSalesTotals(FILENAME & ".Pbr", 5, partarayENDI, 448, TEMPtaxyearSTR)
        End If
        If yearCK.Checked = True Then
            I = 0
        Else
            If monthOPT1.Checked = True Then I = 1
            If monthOPT2.Checked = True Then I = 2
            If monthOPT3.Checked = True Then I = 3
            If monthOPT4.Checked = True Then I = 4
            If monthOPT5.Checked = True Then I = 5
            If monthOPT6.Checked = True Then I = 6
            If monthOPT7.Checked = True Then I = 7
            If monthOPT8.Checked = True Then I = 8
            If monthOPT9.Checked = True Then I = 9
            If monthOPT10.Checked = True Then I = 10
            If monthOPT11.Checked = True Then I = 11
            If monthOPT12.Checked = True Then I = 12
        End If

        ' K and P are cleared before utilform is shown modally with its print panel; the value of
        ' K after the dialog closes decides the export prompt below.
        K = 0
        P = 0
        utilform.PrintPanel.Visible = True
        utilform.ShowDialog()
        Me.BringToFront()
        ' cost is reused here. Each entry from 1 to partarayENDI now holds that part's SuppAct0
        ' value instead of a 1 selection flag.
        Q = 1
        Do While Q <= partarayENDI
            cost(Q) = Val(part0(Q).SuppAct0)
            Q = Q + 1
        Loop
        ' The mode 6 load runs only after cost has been refilled with SuppAct0 values and the
        ' dialog has closed.
        Call LOADListSalesTotals(FILENAME & ".Pbr", 6, partarayENDI, 448, TEMPtaxyearSTR)

        ' When K is 3, the user may delete every file in this computer's documents folder under
        ' NetPath. Any exception from the prompt or the deletion is swallowed, so printing
        ' continues either way.
        Try
            If K = 3 Then
                response = MsgBox("It is recommended to clear all old export files before doing a new Export" & vbCr & vbCr & "Press Yes to Clear Files", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "Export")
                If response = vbYes Then Kill(NetPath & "documents\computer" & computer & "\*.*")
            End If
        Catch ex As Exception
        End Try
        If custnum = -1 Then
            For custnum = 1 To custendi
                If suppsalearay0(custnum).salemonth0(I).soldQut <> 0 Then
                    landPort = 0
                    doctype = 28
                    printtype()
                Else
                    If custWith0 = 6 Then
                        landPort = 0
                        doctype = 28
                        printtype()
                    End If
                End If
            Next
        Else
            landPort = 0
            doctype = 28
            printtype()
        End If
        Me.Activate()
        Me.BringToFront()
        Listall.Focus()
    End Sub
    ''' <summary>
    ''' Sales graph across the chosen parts (doctype 22), loading three years in mode 4. salearay0
    ''' is resized to three entries (0 to 2) just before the loads.
    ''' </summary>
    Private Sub salesAllGraphBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles salesAllGraphBut.Click
        If Listall.Items.Count = 0 Then MsgBox("No Items In List ") : Exit Sub
        CNT = 0
        If Listall.SelectedIndices.Count > 1 Then
            printselect = MsgBox("Press YES to print Selected Items Only" + Chr(13) + "Press NO to print All items.", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "More than one Item was selected")
            If printselect = vbCancel Then Exit Sub
            If printselect <> vbYes Then printselect = 0
        Else
            printselect = 0
        End If

        If priceform.nonStockCk.Checked = True Then
            stockall = 6
        Else
            stockall = 7
        End If
        If stockall <> 6 Then CNT = 0
        ReDim cost(partarayENDI + 2)

        If printselect = vbYes Then
            For Each Q In Listall.SelectedIndices
                If parttemp0(Q + 1).AddValInStock0 = "Y" Or stockall = 6 Then
                    cost(Val(parttemp0(Q + 1).recordNum0)) = 1
                End If
            Next
        Else
            Q = 1
            Do While Q <= temparayENDI
                If parttemp0(Q).AddValInStock0 = "Y" Or stockall = 6 Then
                    cost(Val(parttemp0(Q).recordNum0)) = 1
                End If
                Q = Q + 1
            Loop
        End If
        ReDim salearay0(2)
        Call LOADListSalesTotals(FILENAME & ".Pbr", 4, partarayENDI, 448, taxyear)
        Dim TEMPtaxyearSTR As String = Trim(Str(Val(taxyear) - 1))
        Call LOADListSalesTotals(FILENAME & ".Pbr", 4, partarayENDI, 448, TEMPtaxyearSTR)
        TEMPtaxyearSTR = Trim(Str(Val(taxyear) - 2))
        Call LOADListSalesTotals(FILENAME & ".Pbr", 4, partarayENDI, 448, TEMPtaxyearSTR)

        landPort = 0
        doctype = 22
        printtype()
        Me.Activate()
        Me.BringToFront()
        Listall.Focus()
    End Sub
    ''' <summary>
    ''' Parts sales listing (doctype 10). Here the stock filter comes from the stockheld answer
    ''' rather than priceform: Yes (6) keeps only parts with AddValInStock0 = "Y", and No (7) takes
    ''' every part.
    ''' </summary>
    Private Sub PartsSalesBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PartsSalesBut.Click
        If Listall.Items.Count = 0 Then MsgBox("No Items In List ") : Exit Sub
        CNT = 0
        If Listall.SelectedIndices.Count > 1 Then
            printselect = MsgBox("Press YES to print Selected Items Only" + Chr(13) + "Press NO to print All items.", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "More than one Item was selected")
            If printselect = vbCancel Then Exit Sub
            If printselect <> vbYes Then printselect = 0
        Else
            printselect = 0
        End If
        stockheld = MsgBox("Press Yes to print only if tagged as 'Stock Held Items'" + Chr(13) + "else press No", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, " PRINT LIST ")
        If stockheld = vbCancel Then Exit Sub
        ' Print0 records whether parts without sales are wanted. Cancel on either question exits
        ' before cost is touched.
        Print0 = MsgBox("Press Yes to include Items with no sales" + Chr(13) + "Press No for Only with Sales ", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, " PRINT LIST ")
        If Print0 = vbCancel Then Exit Sub
        ReDim cost(partarayENDI + 2)
        If printselect = vbYes Then
            For Each Q In Listall.SelectedIndices
                If parttemp0(Q + 1).AddValInStock0 = "Y" Or stockheld = 7 Then
                    cost(Val(parttemp0(Q + 1).recordNum0)) = 1
                End If
            Next
        Else
            Q = 1
            Do While Q <= temparayENDI
                If parttemp0(Q).AddValInStock0 = "Y" Or stockheld = 7 Then
                    cost(Val(parttemp0(Q).recordNum0)) = 1
                End If
                Q = Q + 1
            Loop
        End If

        ' Years are loaded in mode 2, one load per checked year option, as in the supplier graph.
        If YearOPT1.Checked = True Then
            Call LOADListSalesTotals(FILENAME & ".Pbr", 2, partarayENDI, 448, taxyear)
        End If
        Dim TEMPtaxyearSTR As String
        TEMPtaxyearSTR = Trim(Str(Val(taxyear) - 1))
        If YearOPT2.Checked = True Then
            Call LOADListSalesTotals(FILENAME & ".Pbr", 2, partarayENDI, 448, TEMPtaxyearSTR)
        End If
        TEMPtaxyearSTR = Trim(Str(Val(taxyear) - 2))
        If YearOPT3.Checked = True Then
            Call LOADListSalesTotals(FILENAME & ".Pbr", 2, partarayENDI, 448, TEMPtaxyearSTR)
        End If
        landPort = 0
        doctype = 10
        printtype()
        Me.Activate()
        Me.BringToFront()
        Listall.Focus()
    End Sub
    ''' <summary>
    ''' Category listing (doctype 11), built like the category graph except that salearay0 has 152
    ''' entries (0 to 151) instead of 151.
    ''' </summary>
    Private Sub printCatGpBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles printCatGpBut.Click
        If Listall.Items.Count = 0 Then MsgBox("No Items In List ") : Exit Sub

        CNT = 0

        If Listall.SelectedIndices.Count > 1 Then
            printselect = MsgBox("Press YES to print Selected Items Only" + Chr(13) + "Press NO to print All items.", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "More than one Item was selected")
            If printselect = vbCancel Then Exit Sub
            If printselect <> vbYes Then printselect = 0
        Else
            printselect = 0
        End If

        If priceform.nonStockCk.Checked = True Then
            stockall = 6
        Else
            stockall = 7
        End If
        If stockall <> 6 Then CNT = 0
        ReDim cost(partarayENDI + 2)
        ReDim cost2(partarayENDI + 2)
        ReDim salearay0(151)
        H = 0
        Do While H <= 151
            ReDim salearay0(H).salemonth0(12)
            H = H + 1
        Loop

        If printselect = vbYes Then
            For Each Q In Listall.SelectedIndices
                If parttemp0(Q + 1).AddValInStock0 = "Y" Or stockall = 6 Then
                    cost(Val(parttemp0(Q + 1).recordNum0)) = 1
                    cost2(Val(parttemp0(Q + 1).recordNum0)) = CInt(Val(parttemp0(Q + 1).categoryNum0))
                End If
            Next
        Else
            Q = 1
            Do While Q <= temparayENDI
                If parttemp0(Q).AddValInStock0 = "Y" Or stockall = 6 Then
                    cost(Val(parttemp0(Q).recordNum0)) = 1
                    cost2(Val(parttemp0(Q).recordNum0)) = CInt(Val(parttemp0(Q).categoryNum0))
                End If
                Q = Q + 1
            Loop
        End If
        Call LOADListSalesTotals(FILENAME & ".Pbr", 3, partarayENDI, 448, taxyear)
        Dim TEMPtaxyearSTR As String = Trim(Str(Val(taxyear) - 1))
        Call LOADListSalesTotals(FILENAME & ".Pbr", 3, partarayENDI, 448, TEMPtaxyearSTR)
        TEMPtaxyearSTR = Trim(Str(Val(taxyear) - 2))
        Call LOADListSalesTotals(FILENAME & ".Pbr", 3, partarayENDI, 448, TEMPtaxyearSTR)

        landPort = 0
        doctype = 11
        printtype()
        Me.Activate()
        Me.BringToFront()
        Listall.Focus()
    End Sub
    ''' <summary>
    ''' Report for salesSpredBut (doctype 12). Its preparation matches salesAllGraphBut step for
    ''' step, including the three-entry salearay0 and the three mode 4 loads; only doctype differs.
    ''' </summary>
    Private Sub salesSpredBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles salesSpredBut.Click
        If Listall.Items.Count = 0 Then MsgBox("No Items In List ") : Exit Sub
        CNT = 0
        If Listall.SelectedIndices.Count > 1 Then
            printselect = MsgBox("Press YES to print Selected Items Only" + Chr(13) + "Press NO to print All items.", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "More than one Item was selected")
            If printselect = vbCancel Then Exit Sub
            If printselect <> vbYes Then printselect = 0
        Else
            printselect = 0
        End If

        If priceform.nonStockCk.Checked = True Then
            stockall = 6
        Else
            stockall = 7
        End If
        If stockall <> 6 Then CNT = 0
        ReDim cost(partarayENDI + 2)

        If printselect = vbYes Then
            For Each Q In Listall.SelectedIndices
                If parttemp0(Q + 1).AddValInStock0 = "Y" Or stockall = 6 Then
                    cost(Val(parttemp0(Q + 1).recordNum0)) = 1
                End If
            Next
        Else
            Q = 1
            Do While Q <= temparayENDI
                If parttemp0(Q).AddValInStock0 = "Y" Or stockall = 6 Then
                    cost(Val(parttemp0(Q).recordNum0)) = 1
                End If
                Q = Q + 1
            Loop
        End If
        ReDim salearay0(2)
        Call LOADListSalesTotals(FILENAME & ".Pbr", 4, partarayENDI, 448, taxyear)
        Dim TEMPtaxyearSTR As String = Trim(Str(Val(taxyear) - 1))
        Call LOADListSalesTotals(FILENAME & ".Pbr", 4, partarayENDI, 448, TEMPtaxyearSTR)
        TEMPtaxyearSTR = Trim(Str(Val(taxyear) - 2))
        Call LOADListSalesTotals(FILENAME & ".Pbr", 4, partarayENDI, 448, TEMPtaxyearSTR)

        landPort = 0
        doctype = 12
        printtype()
        Me.Activate()
        Me.BringToFront()
        Listall.Focus()
    End Sub
End Class
End Namespace
