' Handles the option buttons of the price list form. Each print button checks the list's
' selection, sets shared globals such as landPort, doctype, printselect, stockall and CNT, calls
' printtype, and then returns focus to Listall. The part sales report first fills salearay0 with
' three years of monthly sales for one part. The dead stock report marks the chosen parts in cost
' and loads yearly sales totals before printing. Check boxes copy their state onto partInputForm,
' enter and hover events show each control's Tag in helpbox, and the m1 to m4 buttons page the 40
' hot key buttons through hotkey0 and may switch the stock file.
Namespace pricebook
Partial Public Class listForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints yearly sales for the single focused part. Three guards run in turn: an empty list, no
    ''' selection, and a focused item that is not selected or a multiple selection each stop with a
    ''' message. The loads therefore run only for exactly one selected, focused row.
    ''' </summary>
    Sub partSalesBut_Click(sender As Object, e As EventArgs) Handles partSalesBut.Click

        If Listall.Items.Count = 0 Then

            MsgBox("No Items In List ")
            Exit Sub

        End If

        If Listall.SelectedIndices.Count = 0 Then

            MsgBox("A Reccord Was Not Selected")
            Exit Sub

        End If

        listindex = Listall.FocusedItem.Index
        If Listall.Items(listindex).Selected = False Or Listall.SelectedIndices.Count > 1 Then

            MsgBox("Record is not selected with Focus or More than one was selected.  Please Re-Select!", MsgBoxStyle.Exclamation)

        Else

            ' Listall is zero based but parttemp0 is read from 1, so list row 0 maps to
            ' parttemp0(1). That entry's recordNum0 text, through Val, becomes the record number
            ' passed to each load.
            listnum = listindex + 1
            partrecnum = Val(parttemp0(listnum).recordNum0)

            ' This gives three rows of 13 month slots (0 to 12). Row 0 is taxyear, row 1 the year
            ' before, and row 2 two years before. ReDim of the outer array leaves each row's month
            ' array unsized, so each one is sized here before the copy loops write to it.
            ReDim salearay0(2)
            ReDim salearay0(0).salemonth0(12)
            ReDim salearay0(1).salemonth0(12)
            ReDim salearay0(2).salemonth0(12)

            Dim filetowrk As String
            filetowrk = FILENAME & taxyear & ".Pbs"
            Dim recnum As Integer = 0

            ' Each copy loop reads salefileRec0 right after its loadone call, so a load and its
            ' loop must stay paired and in this order. The text fields go through Val, so a blank
            ' field becomes 0.
            loadone(filetowrk, recnum, partrecnum, 8, saleLn)

            For I = 0 To 12
                salearay0(0).salemonth0(I).cost = Val(salefileRec0.salesmonth0(I).partcost0)
                salearay0(0).salemonth0(I).SoldEx = Val(salefileRec0.salesmonth0(I).partSoldEx0)
                salearay0(0).salemonth0(I).sold = Val(salefileRec0.salesmonth0(I).partsold0)
                salearay0(0).salemonth0(I).soldQut = Val(salefileRec0.salesmonth0(I).partsoldQut0)
            Next

            ' Str puts a leading space before a positive number, so Trim is needed to build the
            ' file name. With taxyear "15", this gives FILENAME & "14" & ".Pbs", and the next load
            ' gives "13".
            filetowrk = FILENAME & Trim(Str(Val(taxyear) - 1)) & ".Pbs"
            ' recnum is set back to 0 so each year's load starts from the same value.
            recnum = 0
            loadone(filetowrk, recnum, partrecnum, 8, saleLn)

            For I = 0 To 12
                salearay0(1).salemonth0(I).cost = Val(salefileRec0.salesmonth0(I).partcost0)
                salearay0(1).salemonth0(I).SoldEx = Val(salefileRec0.salesmonth0(I).partSoldEx0)
                salearay0(1).salemonth0(I).sold = Val(salefileRec0.salesmonth0(I).partsold0)
                salearay0(1).salemonth0(I).soldQut = Val(salefileRec0.salesmonth0(I).partsoldQut0)
            Next

            filetowrk = FILENAME & Trim(Str(Val(taxyear) - 2)) & ".Pbs"
            recnum = 0
            loadone(filetowrk, recnum, partrecnum, 8, saleLn)

            For I = 0 To 12
                salearay0(2).salemonth0(I).cost = Val(salefileRec0.salesmonth0(I).partcost0)
                salearay0(2).salemonth0(I).SoldEx = Val(salefileRec0.salesmonth0(I).partSoldEx0)
                salearay0(2).salemonth0(I).sold = Val(salefileRec0.salesmonth0(I).partsold0)
                salearay0(2).salemonth0(I).soldQut = Val(salefileRec0.salesmonth0(I).partsoldQut0)
            Next

            ' printtype takes no arguments; landPort and doctype are set just before it. Activate,
            ' BringToFront and Focus then return the user to the list.
            landPort = 0 'portrait
            doctype = 24 'part sales for year
            printtype()
            Me.Activate()
            Me.BringToFront()
            Listall.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Prints the client item list. With more than one row selected, the user chooses selected only
    ''' or all items; with zero or one row selected, all items print.
    ''' </summary>
    Private Sub clientbut_Click(sender As Object, e As EventArgs) Handles clientbut.Click


        If Listall.Items.Count = 0 Then

            MsgBox("No Items In List ")
            Exit Sub

        End If

        CNT = 0

        If Listall.SelectedIndices.Count > 1 Then

            ' The style flags add up: AbortRetryIgnore (2) plus OkCancel (1) gives 3, the
            ' Yes/No/Cancel set, plus Question (32). The answer is Cancel = 2, which exits; Yes =
            ' 6, which keeps selected only; or No = 7, which is turned into 0 for all items.
            printselect = MsgBox("Press YES to print Selected Items Only" & Chr(13) & "Press NO to print All items.", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton1 + MsgBoxStyle.Question + MsgBoxStyle.OkCancel, "More than one Item was selected")

            If printselect = 2 Then

                Exit Sub

            ElseIf printselect <> 6 Then

                printselect = 0

            End If

        Else
            printselect = 0
        End If

        ' stockall takes the same codes as a message box answer. It is 6 when the non stock box on
        ' priceform is checked and 7 otherwise, matching the Yes and No codes that diffBut and
        ' deadBut store from their prompts.
        If priceform.nonStockCk.Checked = True Then stockall = 6 Else stockall = 7

        If stockall <> 6 Then CNT = 0

        landPort = 0 'portrait
        doctype = 13 'Stock Client Item  List
        printtype()
        Me.Activate()
        Me.BringToFront()
        Listall.Focus()

    End Sub

    ''' <summary>
    ''' Prints the stock difference list. It uses the same selection prompt as clientbut, then a
    ''' second prompt that decides which parts to include.
    ''' </summary>
    Private Sub diffBut_Click(sender As Object, e As EventArgs) Handles diffBut.Click

        If Listall.Items.Count = 0 Then

            MsgBox("No Items In List ")
            Exit Sub

        End If

        CNT = 0

        If Listall.SelectedIndices.Count > 1 Then

            printselect = MsgBox("Press YES to print Selected Items Only" & Chr(13) & "Press NO to print All items.", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton1 + MsgBoxStyle.Question + MsgBoxStyle.OkCancel, "More than one Item was selected")

            If printselect = 2 Then

                Exit Sub

            ElseIf printselect <> 6 Then

                printselect = 0

            End If

        Else
            printselect = 0
        End If

        ' The same style value of 35 as above applies. Cancel (2) leaves without printing, Yes (6)
        ' keeps every item with a difference, and No (7) limits the list to stock held items; CNT
        ' is cleared for the No case.
        stockall = MsgBox("Press YES to print all items with stock difference >< 0." & Chr(13) & Chr(13) & "Press NO to print parts tagged as 'Stock held Item'" & Chr(13) & " with a stock difference >< 0 ", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton1 + MsgBoxStyle.Question + MsgBoxStyle.OkCancel, " PRINT STOCK DIFFERENCE TO LAST RESET ")

        If stockall = 2 Then Exit Sub

        If stockall <> 6 Then CNT = 0

        landPort = 0 'portrait
        doctype = 14 'StockDiffList

        printtype()
        Me.Activate()
        Me.BringToFront()
        Listall.Focus()

    End Sub

    ''' <summary>
    ''' Keeps partInputForm's letterhead box in step with this one, so the option set here holds on
    ''' both forms. bulkCk, TradeCk, wholesaleCk and RetailCk below do the same for their boxes.
    ''' </summary>
    Private Sub letterheadCk_Click(sender As Object, e As EventArgs) Handles letterheadCk.Click

        If letterheadCk.Checked = True Then

            partInputForm.letterheadCk.Checked = True

        Else

            partInputForm.letterheadCk.Checked = False

        End If

    End Sub

    Private Sub bulkCk_Click(sender As Object, e As EventArgs) Handles bulkCk.Click

        If bulkCk.Checked = True Then

            partInputForm.bulkCk.Checked = True

        Else

            partInputForm.bulkCk.Checked = False

        End If

    End Sub

    Private Sub TradeCk_Click(sender As Object, e As EventArgs) Handles TradeCk.Click

        If TradeCk.Checked = True Then

            partInputForm.TradeCk.Checked = True

        Else

            partInputForm.TradeCk.Checked = False

        End If

    End Sub

    Private Sub wholesaleCk_Click(sender As Object, e As EventArgs) Handles wholesaleCk.Click

        If wholesaleCk.Checked = True Then

            partInputForm.wholesaleCk.Checked = True

        Else

            partInputForm.wholesaleCk.Checked = False

        End If

    End Sub

    ''' <summary>
    ''' Prints the single focused part. It applies the same three guards as partSalesBut, then
    ''' copies the part's parttemp0 entry into partrec0 before printtype runs with document type 25.
    ''' </summary>
    Private Sub partprnBut_Click(sender As Object, e As EventArgs) Handles partprnBut.Click

        If Listall.Items.Count = 0 Then

            MsgBox("No Items In List ")
            Exit Sub

        End If

        If Listall.SelectedIndices.Count = 0 Then

            MsgBox("A Reccord Was Not Selected")
            Exit Sub

        End If

        listindex = Listall.FocusedItem.Index

        If Listall.Items(listindex).Selected = False Or Listall.SelectedIndices.Count > 1 Then

            MsgBox("Record is not selected with Focus or More than one was selected.  Please Re-Select!", MsgBoxStyle.Exclamation)

        Else

            listnum = listindex + 1
            partrecnum = Val(parttemp0(listnum).recordNum0)
            partrec0 = parttemp0(listnum)

            landPort = 0 'portrait
            doctype = 25
            printtype()
            Me.Activate()
            Me.BringToFront()
            Listall.Focus()

        End If

    End Sub

    ''' <summary>
    ''' The four handlers below all put the Tag of the control that gained focus or the mouse into
    ''' helpbox as a hover help line. sender is Object, so sender.tag is resolved late bound at run
    ''' time.
    ''' </summary>
    Private Sub printlistbut_Enter(sender As Object, e As EventArgs) Handles diffBut.Enter, grafhsalescatBut.Enter, diffBut.MouseEnter, grafhsalescatBut.MouseEnter,
            printlistbut.Enter, printlistbut.MouseEnter, printmarkBut.Enter, printmarkBut.MouseEnter, PrintNoteBut.Enter, PrintNoteBut.MouseEnter, StkValueBut.Enter, StkValueBut.MouseEnter,
            salesAllGraphBut.Enter, salesAllGraphBut.MouseEnter, salesSpredBut.Enter, salesSpredBut.MouseEnter, totvalueBut.Enter, totvalueBut.MouseEnter, orderbut.Enter, orderbut.MouseEnter,
            deadBut.Enter, deadBut.MouseEnter, exitprintbut.Enter, exitprintbut.MouseEnter, grafhsalessupplierBut.MouseEnter, YearOPT3.Enter, YearOPT3.MouseEnter, yearCK.Enter, yearCK.MouseEnter, monthPanel.MouseEnter

        helpbox.Text = sender.tag

    End Sub

    Private Sub PartsSalesBut_Enter(sender As Object, e As EventArgs) Handles PartsSalesBut.Enter, printCatGpBut.Enter, YearOPT1.Enter, YearOPT2.Enter, clientbut.Enter, bulkCk.Enter, TradeCk.Enter, wholesaleCk.Enter, letterheadCk.Enter, partprnBut.Enter, PartsSalesBut.MouseEnter, printCatGpBut.MouseEnter, YearOPT1.MouseEnter, YearOPT2.MouseEnter, clientbut.MouseEnter, bulkCk.MouseEnter, TradeCk.MouseEnter, wholesaleCk.MouseEnter, letterheadCk.MouseEnter, partprnBut.MouseEnter

        helpbox.Text = sender.tag

    End Sub

    Private Sub savebut_Enter(sender As Object, e As EventArgs) Handles savebut.Enter, partnumCk.Enter, descripCk.Enter, catalogCk.Enter, groupCk.Enter, savebut.MouseEnter, partnumCk.MouseEnter, descripCk.MouseEnter, catalogCk.MouseEnter, groupCk.MouseEnter, findBox.MouseEnter,
            BackOrderCk.Enter, BackOrderCk.MouseEnter, BuildCk.Enter, BuildCk.MouseEnter, linkCk.Enter, linkCk.MouseEnter, noteCk.Enter, noteCk.MouseEnter

        helpbox.Text = sender.tag

    End Sub

    Private Sub suppbut_Enter(sender As Object, e As EventArgs) Handles suppbut.Enter, catbut.Enter, Findallbut.Enter, listFindbut.Enter, reordCk.Enter, exitfindbut.Enter, suppbut.MouseEnter, catbut.MouseEnter, Findallbut.MouseEnter, listFindbut.MouseEnter, reordCk.MouseEnter, exitfindbut.MouseEnter

        helpbox.Text = sender.tag

    End Sub

    ''' <summary>
    ''' Enlarges picturePanel to cover the form from its top left corner, 20 pixels narrower and 40
    ''' pixels shorter than the form.
    ''' </summary>
    Private Sub picBut_Click(sender As Object, e As EventArgs) Handles picBut.Click

        picturePanel.Top = 0
        picturePanel.Left = 0
        picturePanel.Width = Me.Width - 20
        picturePanel.Height = Me.Height - 40

    End Sub

    ''' <summary>
    ''' Prints the dead stock list. After the selection and stock held prompts, it reads a minimum
    ''' sales level, marks the chosen parts in cost, loads sales totals for each checked year, and
    ''' prints document 16.
    ''' </summary>
    Private Sub deadBut_Click(sender As Object, e As EventArgs) Handles deadBut.Click

        Dim Yr0 As String

        If Listall.Items.Count = 0 Then

            MsgBox("No Items In List ")
            Exit Sub

        End If

        CNT = 0

        If Listall.SelectedIndices.Count > 1 Then

            printselect = MsgBox("Press YES to print Selected Items Only" & Chr(13) & "Press NO to print All items.", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton1 + MsgBoxStyle.Question + MsgBoxStyle.OkCancel, "More than one Item was selected")

            If printselect = 2 Then

                Exit Sub

            ElseIf printselect <> 6 Then

                printselect = 0

            End If

        Else
            printselect = 0
        End If

        stockall = MsgBox("Press YES to print all parts" & Chr(13) & "Press NO to print only if tagged as 'Stock Held Item'.", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton1 + MsgBoxStyle.Question + MsgBoxStyle.OkCancel, " PRINT LIST ")

        If stockall = 2 Then Exit Sub

        If stockall <> 6 Then CNT = 0

        ' Val turns blank or non numeric input into 0, and so does a cancelled box, which returns
        ' an empty string.
        deadmin = Val(InputBox("Input the min. Sales level for dead stock", "Dead Stock List", "0"))

        ' cost is indexed by record number rather than list position and holds slots 0 to
        ' partarayENDI + 2. A 1 marks a part to include; every other slot stays 0 from the ReDim.
        ReDim cost(partarayENDI + 2)

        If printselect = 6 Then

            ' SelectedIndices are zero based, hence Q + 1 into parttemp0. A part is marked if
            ' AddValInStock0 is "Y" or the user chose all parts (6).
            For Each Q In Listall.SelectedIndices

                If parttemp0(Q + 1).AddValInStock0 = "Y" Or stockall = 6 Then cost(Val(parttemp0(Q + 1).recordNum0)) = 1

            Next Q

        Else

            ' All items mode walks parttemp0 from 1 to temparayENDI, the same one based range that
            ' the list rows map to.
            Q = 1

            Do While Q <= temparayENDI

                If parttemp0(Q).AddValInStock0 = "Y" Or stockall = 6 Then cost(Val(parttemp0(Q).recordNum0)) = 1

                Q = Q + 1

            Loop

        End If

        ' Each year option is tested separately, so checking more than one box loads totals for
        ' each of those years in turn, taxyear first. Yr0 is rebuilt with Trim(Str(...)) to drop
        ' the leading space that Str gives.
        If YearOPT1.Checked = True Then

            LOADListSalesTotals(FILENAME & ".Pbr", 2, partarayENDI, 448, taxyear)

        End If

        Yr0 = Trim(Str(Val(taxyear) - 1))

        If YearOPT2.Checked = True Then

            LOADListSalesTotals(FILENAME & ".Pbr", 2, partarayENDI, 448, Yr0)

        End If

        Yr0 = Trim(Str(Val(taxyear) - 2))

        If YearOPT3.Checked = True Then

            LOADListSalesTotals(FILENAME & ".Pbr", 2, partarayENDI, 448, Yr0)

        End If

        landPort = 0 'portrait

        doctype = 16
        printtype()
        Me.Activate()
        Me.BringToFront()
        Listall.Focus()

    End Sub

    Private Sub RetailCk_Click(sender As Object, e As EventArgs) Handles RetailCk.Click

        If RetailCk.Checked = True Then

            partInputForm.RetailCk.Checked = True

        Else

            partInputForm.RetailCk.Checked = False

        End If

    End Sub

    ''' <summary>
    ''' Reloads the part file for the current FILENAME, then rebuilds the list by calling the
    ''' VisibleChanged handler directly with no sender or event args.
    ''' </summary>
    Private Sub refreshBut_Click(sender As Object, e As EventArgs) Handles refreshBut.Click

        rwmod.LOADpartFile(FILENAME + ".Pbr", partarayENDI, 448)
        listForm_VisibleChanged(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Shows hot key page 1: hotmenu 0 maps hotkey0(1 to 40) onto hotbut(1 to 40), each border
    ''' colour taken from colorbut by the entry's color0 index. m2, m3 and m4 use offsets 40, 80 and
    ''' 120, so I - hotmenu always lands on 1 to 40. For m3, hotkey0(81) goes to hotbut(1) and
    ''' hotkey0(120) to hotbut(40).
    ''' </summary>
    Private Sub m1_Click(sender As Object, e As EventArgs) Handles m1.Click
        hotmenu = 0
        For I = 1 To 40
            hotbut(I).Text = Trim(hotkey0(I).caption0)
            hotbut(I).FlatAppearance.BorderColor = colorbut(Val(hotkey0(I).color0))
        Next

        ' hotkey0(161) to (164) hold an optional stock file name for pages 1 to 4. When the entry
        ' is set and differs from FILENAME, ignoring case and outer spaces, the user is warned,
        ' FILENAME is switched, the part file is reloaded and the list is rebuilt. A blank entry
        ' leaves the current file in use.
        If Trim(hotkey0(161).finddata0) <> "" Then

            If UCase(Trim(FILENAME)) <> UCase(Trim(hotkey0(161).finddata0)) Then

                MsgBox(Trim(m1.Text) & " button has changed the Stock file to " & UCase(Trim(hotkey0(161).finddata0)) & ChrW(13) & ChrW(13) & "To remove the preset Right click on " & Trim(m1.Text), , "Warning Stock File Change")

                FILENAME = Trim(hotkey0(161).finddata0)
                rwmod.LOADpartFile(FILENAME + ".Pbr", partarayENDI, 448)

                listForm_VisibleChanged(Nothing, Nothing)

            End If

        End If

        ' Gold marks the active page button and the other three are cleared, here and in m2 to m4.
        m1.BackColor = Color.Gold
        m2.BackColor = Color.Transparent
        m3.BackColor = Color.Transparent
        m4.BackColor = Color.Transparent
        Listall.Select()

    End Sub

    Private Sub m2_Click(sender As Object, e As EventArgs) Handles m2.Click
        hotmenu = 40
        For I = 41 To 80
            hotbut(I - hotmenu).Text = Trim(hotkey0(I).caption0)
            hotbut(I - hotmenu).FlatAppearance.BorderColor = colorbut(Val(hotkey0(I).color0))
        Next

        If Trim(hotkey0(162).finddata0) <> "" Then

            If UCase(Trim(FILENAME)) <> UCase(Trim(hotkey0(162).finddata0)) Then

                MsgBox(Trim(m2.Text) & " button has changed the Stock file to " & UCase(Trim(hotkey0(162).finddata0)) & ChrW(13) & ChrW(13) & "To remove the preset Right click on " & Trim(m2.Text), , "Warning Stock File Change")

                FILENAME = Trim(hotkey0(162).finddata0)
                rwmod.LOADpartFile(FILENAME + ".Pbr", partarayENDI, 448)

                listForm_VisibleChanged(Nothing, Nothing)

            End If

        End If

        m1.BackColor = Color.Transparent
        m2.BackColor = Color.Gold
        m3.BackColor = Color.Transparent
        m4.BackColor = Color.Transparent
        Listall.Select()

    End Sub

    Private Sub m3_Click(sender As Object, e As EventArgs) Handles m3.Click
        hotmenu = 80
        For I = 81 To 120
            hotbut(I - hotmenu).Text = Trim(hotkey0(I).caption0)
            hotbut(I - hotmenu).FlatAppearance.BorderColor = colorbut(Val(hotkey0(I).color0))
        Next

        If Trim(hotkey0(163).finddata0) <> "" Then

            If UCase(Trim(FILENAME)) <> UCase(Trim(hotkey0(163).finddata0)) Then

                MsgBox(Trim(m3.Text) & " button has changed the Stock file to " & UCase(Trim(hotkey0(163).finddata0)) & ChrW(13) & ChrW(13) & "To remove the preset Right click on " & Trim(m3.Text), , "Warning Stock File Change")

                FILENAME = Trim(hotkey0(163).finddata0)
                rwmod.LOADpartFile(FILENAME + ".Pbr", partarayENDI, 448)

                listForm_VisibleChanged(Nothing, Nothing)

            End If

        End If

        m1.BackColor = Color.Transparent
        m2.BackColor = Color.Transparent
        m3.BackColor = Color.Gold
        m4.BackColor = Color.Transparent
        Listall.Select()

    End Sub

    Private Sub m4_Click(sender As Object, e As EventArgs) Handles m4.Click
        hotmenu = 120
        For I = 121 To 160
            hotbut(I - hotmenu).Text = Trim(hotkey0(I).caption0)
            hotbut(I - hotmenu).FlatAppearance.BorderColor = colorbut(Val(hotkey0(I).color0))
        Next

        If Trim(hotkey0(164).finddata0) <> "" Then

            If UCase(Trim(FILENAME)) <> UCase(Trim(hotkey0(164).finddata0)) Then

                MsgBox(Trim(m4.Text) & " button has changed the Stock file to " & UCase(Trim(hotkey0(164).finddata0)) & ChrW(13) & ChrW(13) & "To remove the preset Right click on " & Trim(m4.Text), , "Warning Stock File Change")

                FILENAME = Trim(hotkey0(164).finddata0)
                rwmod.LOADpartFile(FILENAME + ".Pbr", partarayENDI, 448)

                listForm_VisibleChanged(Nothing, Nothing)

            End If

        End If

        m1.BackColor = Color.Transparent
        m2.BackColor = Color.Transparent
        m3.BackColor = Color.Transparent
        m4.BackColor = Color.Gold
        Listall.Select()

    End Sub

    ''' <summary>
    ''' Toggles the hot key panel. When opening on a form shorter than 750 pixels, listPanel is
    ''' hidden to make room for the panel placed at top 460. Opening always shows page 1 through
    ''' m1_Click, which may switch the stock file; closing goes through HotkeyExit_Click.
    ''' </summary>
    Private Sub hotkeyBut_Click(sender As Object, e As EventArgs) Handles hotkeyBut.Click

        If HotKeyPanel.Visible = False Then

            If Me.Height < 750 Then

                listPanel.Visible = False

            End If

            HotKeyPanel.Visible = True
            HotKeyPanel.Top = 460
            HotKeyPanel.Left = 0

            m1_Click(Nothing, Nothing)
            Listall.Select()

        Else

            HotkeyExit_Click(sender, e)
            Listall.Select()

        End If

    End Sub
End Class
End Namespace
