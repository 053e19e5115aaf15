' Lists stock parts for the user to choose from, filter, search and edit, using shared part arrays
' and mode flags. On becoming visible, the form copies matching records from part0 into parttemp0
' (1-based, count in temparayENDI), then calls resetlistall to fill the Listall view. listtype
' picks the list: 1 is all parts, 2 is a filtered full list, 3 re-filters the current list. Clicks
' and key handlers turn a row into partrecnum through parttemp0(index + 1).recordNum0 before
' reopening other forms. The exit button either drops back to the full list or hands control to
' priceform or buildform.
Namespace pricebook
Partial Public Class listForm
    Inherits System.Windows.Forms.Form

    '***************************************************************
    Public Sub listForm_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The handler does nothing when the form is hidden, so each Show rebuilds the list from
        ' the current flags.
        If Not Me.Visible Then Exit Sub
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        If selectOpt = 0 Then Me.Text = CurDir() & "\ Stock ----- PART SELECTION MODE"
        If selectOpt = 0 Then toplabel.Text = "PART SELECTION MODE - All parts in '" & FILENAME & "' file"
        If selectOpt = 1 Then Me.Text = CurDir() & "\ Stock ----- UPDATE PART BUY PRICES MODE"
        If selectOpt = 1 Then toplabel.Text = "UPDATE PART BUY PRICES MODE - All parts in '" & FILENAME & "' file"
        If selectOpt = 2 Then Me.Text = CurDir() & "\ Stock ----- ADD TO STOCK QUANTITIES MODE"
        If selectOpt = 2 Then toplabel.Text = "ADD TO STOCK QUANTITIES MODE - All parts in '" & FILENAME & "' file"
        If selectOpt = 3 Then Me.Text = CurDir() & "\ Stock ----- CHANGE STOCK QUANTITIES MODE"
        If selectOpt = 3 Then toplabel.Text = "CHANGE STOCK QUANTITIES MODE - All parts in '" & FILENAME & "' file"
        If selectOpt = 4 Then Me.Text = CurDir() & "\ Stock ----- COPY PARTS MODE - From " & FILENAME & " To " & TOFILENAME
        If selectOpt = 4 Then toplabel.Text = "COPY PARTS MODE - From " & FILENAME & " (listed)  To " & TOFILENAME
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        listPanel.Enabled = False
        ' The list panel stays disabled while parttemp0 is rebuilt and is enabled again after
        ' resetlistall in each handled case.
        totalPanel.Visible = True

        ' Only listtypes 1, 2 and 3 build a list, so a value of 0 shows this message and leaves
        ' parttemp0 and temparayENDI as they were.
        If listtype = 0 Then MsgBox("listtype@ = 0 you must fix this bug")
        Select Case listtype
            Case 1
                ' The array gets 500 spare slots beyond the part count, so the copy loop can never
                ' exceed it.
                ReDim parttemp0(partarayENDI + 500)
                temparayENDI = 0
                For I = 1 To partarayENDI
                    ' Records with an empty number, a leading null character, or the number "["
                    ' are left out of every list built here.
                    If Trim$(part0(I).partnum0) <> "" And _
                       Mid$(Trim$(part0(I).partnum0), 1, 1) <> vbNullChar And _
                       Trim$(part0(I).partnum0) <> "[" Then
                        temparayENDI = temparayENDI + 1
                        parttemp0(temparayENDI) = part0(I)
                    End If
                Next I
                resetlistall()
                listPanel.Enabled = True
            Case 2
                ' Each later header check overwrites the earlier one, so BuildCk wins over linkCk,
                ' and linkCk wins over reordCk.
                toplabel.Text = "All parts "
                If reordCk.Checked Then toplabel.Text = "To be Re-Ordered "
                If linkCk.Checked Then toplabel.Text = "Linked Parts "
                If BuildCk.Checked Then toplabel.Text = "With Build "
                If suppck.Checked Then toplabel.Text = toplabel.Text & "for Supplier " & Trim$(Str$(findSuppNum)) & " in '" & FILENAME & "' file"
                If catck.Checked Then toplabel.Text = toplabel.Text & "in Category " & Trim$(Str$(findcatnum)) & " in '" & FILENAME & "' file"
                If Trim$(finddata) <> "" Then toplabel.Text = toplabel.Text & " with " & finddata
                ReDim parttemp0(partarayENDI + 500)
                temparayENDI = 0
                ' With no search text, finddata becomes "-". Because findin always starts with
                ' "-", every record that passes the other filters then matches.
                If Trim$(finddata) = "" Then finddata = "-"
                For I = 1 To partarayENDI
                    If Trim$(part0(I).partnum0) <> "" And _
                       Mid$(Trim$(part0(I).partnum0), 1, 1) <> vbNullChar And _
                       Trim$(part0(I).partnum0) <> "[" Then
                        ' Each failed filter jumps to nxt, which sits on Next I, so the record is
                        ' skipped and the loop goes on.
                        If suppck.Checked Then If Val(part0(I).SuppAct0) <> findSuppNum Then GoTo nxt
                        If catck.Checked Then If Val(part0(I).categoryNum0) <> findcatnum Then GoTo nxt
                        If BackOrderCk.Checked Then If Val(part0(I).backord0) = 0.0# Then GoTo nxt
                        If reordCk.Checked Then
                            ' Unless the not-held box on priceform is ticked, parts that are
                            ' neither normally held nor on back order are never listed for
                            ' reorder.
                            If priceform.notheldCk.Checked = False Then
                                If Val(part0(I).NormHeld0) < 1 And _
                                   Val(part0(I).backord0) < 1 Then GoTo nxt
                            End If
                            ' For a part with negative stock and minstk0 "1", the stock figure is
                            ' ignored and only on-order minus back-order counts as available.
                            If Val(part0(I).Stock0) < 0 And part0(I).minstk0 = "1" Then
                                If (Val(part0(I).OnOrder0) - Val(part0(I).backord0)) = 0.0# And _
                                   Val(part0(I).NormHeld0) = 0.0# Then GoTo nxt
                                If (Val(part0(I).OnOrder0) - Val(part0(I).backord0)) > _
                                    Val(part0(I).ReOrderAt0) Then GoTo nxt
                            Else
                                ' Available here is on-order minus back-order plus stock. For
                                ' example, 5 on order, 2 back-ordered and 3 in stock gives 6,
                                ' which is skipped at ReOrderAt 4 but listed at ReOrderAt 10.
                                If (Val(part0(I).OnOrder0) - Val(part0(I).backord0) + _
                                   Val(part0(I).Stock0)) = 0.0# And _
                                   Val(part0(I).NormHeld0) = 0.0# Then GoTo nxt
                                If (Val(part0(I).OnOrder0) - Val(part0(I).backord0) + _
                                   Val(part0(I).Stock0)) > _
                                    Val(part0(I).ReOrderAt0) Then GoTo nxt
                            End If
                        End If
                        ' A part counts as linked if it has a link part number or its name starts
                        ' with "%".
                        If linkCk.Checked Then If Trim$(part0(I).LinkPartNum0) = "" And _
                                                  Mid$(Trim$(part0(I).partname0), 1, 1) <> "%" Then GoTo nxt
                        If BuildCk.Checked Then If Val(part0(I).Build0) <> 1 Then GoTo nxt
                        findin = "-"
                        ' Searching linked parts also ticks descripCk, so the description is added
                        ' to the searched text from then on.
                        If linkCk.Checked Then findin = findin & Trim$(part0(I).LinkPartNum0) : descripCk.Checked = True
                        If partnumCk.Checked Then findin = findin & Trim$(part0(I).partnum0)
                        If descripCk.Checked Then findin = findin & Trim$(part0(I).partname0)
                        If catalogCk.Checked Then findin = findin & Trim$(part0(I).catalogNum0)
                        If groupCk.Checked Then findin = findin & Trim$(part0(I).groupNam0)
                        If binCk.Checked Then findin = findin & Trim$(part0(I).bin0)
                        If noteCk.Checked Then findin = findin & Trim$(part0(I).partnote0)
                        findin = findin & " "
                        ' A record is listed when finddata appears anywhere in the upper-cased
                        ' concatenation of the ticked fields.
                        If InStr(UCase$(findin), finddata) > 0 Then
                            temparayENDI = temparayENDI + 1
                            parttemp0(temparayENDI) = part0(I)
                        End If
                    End If
nxt:            Next I
                resetlistall()
                listPanel.Enabled = True
            Case 3
                toplabel.Text = "Sub-List parts "
                If reordCk.Checked Then toplabel.Text = "To be Re-Ordered "
                If linkCk.Checked Then toplabel.Text = "Linked Parts "
                If BuildCk.Checked Then toplabel.Text = "With Build "
                If suppck.Checked Then toplabel.Text = toplabel.Text & "for Supplier " & Trim$(Str$(findSuppNum)) & " in '" & FILENAME & "' file "
                If catck.Checked Then toplabel.Text = toplabel.Text & "in Category " & Trim$(Str$(findcatnum)) & " in '" & FILENAME & "' file "
                If finddata <> "" Then toplabel.Text = toplabel.Text & "with " & finddata
                ' Case 3 filters the current list in place. Writes go to index temparayENDI, which
                ' never passes the read index I, so no unread record is overwritten.
                Dim lastListed As Integer = temparayENDI
                temparayENDI = 0
                If finddata = "" Then finddata = "-"
                For I = 1 To lastListed
                    If Trim$(parttemp0(I).partnum0) <> "" And _
                       Mid$(Trim$(parttemp0(I).partnum0), 1, 1) <> vbNullChar And _
                       Trim$(parttemp0(I).partnum0) <> "[" Then
                        If suppck.Checked Then If Val(parttemp0(I).SuppAct0) <> findSuppNum Then GoTo nxt1
                        If catck.Checked Then If Val(parttemp0(I).categoryNum0) <> findcatnum Then GoTo nxt1
                        If BackOrderCk.Checked Then If Val(parttemp0(I).backord0) = 0.0# Then GoTo nxt1
                        If reordCk.Checked Then
                            If priceform.notheldCk.Checked = False Then
                                If Val(parttemp0(I).NormHeld0) < 1 And _
                                   Val(parttemp0(I).backord0) < 1 Then GoTo nxt1
                            End If
                            If Val(parttemp0(I).Stock0) < 0 And parttemp0(I).minstk0 = "1" Then
                                If (Val(parttemp0(I).OnOrder0) - Val(parttemp0(I).backord0)) = 0.0# And _
                                   Val(parttemp0(I).NormHeld0) = 0.0# Then GoTo nxt1
                                If (Val(parttemp0(I).OnOrder0) - Val(parttemp0(I).backord0)) > _
                                    Val(parttemp0(I).ReOrderAt0) Then GoTo nxt1
                            Else
                                If (Val(parttemp0(I).OnOrder0) - Val(parttemp0(I).backord0) + _
                                   Val(parttemp0(I).Stock0)) = 0.0# And _
                                   Val(parttemp0(I).NormHeld0) = 0.0# Then GoTo nxt1
                                If (Val(parttemp0(I).OnOrder0) - Val(parttemp0(I).backord0) + _
                                   Val(parttemp0(I).Stock0)) > _
                                    Val(parttemp0(I).ReOrderAt0) Then GoTo nxt1
                            End If
                        End If
                        If linkCk.Checked Then If Trim$(parttemp0(I).LinkPartNum0) = "" And _
                                                  Mid$(Trim$(parttemp0(I).partname0), 1, 1) <> "%" Then GoTo nxt1
                        If BuildCk.Checked Then If Val(parttemp0(I).Build0) <> 1 Then GoTo nxt1
                        findin = "-"
                        If partnumCk.Checked Then findin = findin & Trim$(parttemp0(I).partnum0)
                        If descripCk.Checked Then findin = findin & Trim$(parttemp0(I).partname0)
                        If catalogCk.Checked Then findin = findin & Trim$(parttemp0(I).catalogNum0)
                        If groupCk.Checked Then findin = findin & Trim$(parttemp0(I).groupNam0)
                        If noteCk.Checked Then findin = findin & Trim$(parttemp0(I).partnote0)
                        If binCk.Checked Then findin = findin & Trim$(parttemp0(I).bin0)
                        If linkCk.Checked Then findin = findin & Trim$(parttemp0(I).LinkPartNum0)
                        If InStr(UCase$(findin), finddata) > 0 Then
                            temparayENDI = temparayENDI + 1
                            parttemp0(temparayENDI) = parttemp0(I)
                        End If
                    End If
nxt1:           Next I
                resetlistall()
                listPanel.Enabled = True
        End Select
        ' The count shown is the number of records kept for Listall, not the number of records in
        ' the file.
        CountLabel.Text = "Listed =" & Str$(temparayENDI)
        Listall.Focus()
    End Sub
    '***************************************************************
    Private Sub Listall_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs)
        If Listall.Items.Count = 0 Then Exit Sub
        Listall.Columns(sort).Text = Mid$(Listall.Columns(sort).Text, 2, Len(Listall.Columns(sort).Text) - 1)
        sort = e.Column
        Listall.Columns(sort).Text = "*" & Listall.Columns(sort).Text
        ' Listall rows are 0-based and parttemp0 is 1-based, so the focused row maps to
        ' parttemp0(index + 1). Its record number goes into partrecnum before resetlistall
        ' rebuilds the view.
        listindex = Listall.FocusedItem.Index
        listnum = listindex + 1
        partrecnum = Val(parttemp0(listnum).recordNum0)
        resetlistall()
        Listall.Focus()
    End Sub
    Private Sub Listall_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A single Refresh is done when rf is 1 and the Windows XP setting is "1", then rf is
        ' cleared so it is not repeated.
        If rf = 1 And Utilfile0.windowsXP0 = "1" Then
            Listall.Refresh()
            rf = 0
        End If
        If listPanel.Enabled Then Listall.Focus()
        ' The help box shows the Tag of the control the mouse entered.
        helpbox.Text = sender.tag
    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub texitbut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Listall.Focus()
        ' From a filtered list (listtype 2 or 3), exit resets to the full list by running the
        ' visibility handler again, and restores the button and header look.
        If listtype > 1 Then
            listtype = 1
            listForm_VisibleChanged(0, e)
            exitbut.BackColor = Color.Transparent
            toplabel.BackColor = Color.Transparent
            exitbut.Text = "E&xit"
            If buildtag = 1 Then exitbut.Text = "&Return"
        Else
            ' Leaving the full list sets partrecnum from BldPartRec0 before the view is rebuilt.
            partrecnum = Val(BldPartRec0.recordNum0)
            resetlistall()
            ' In build mode, the build form opens modally and this form stays open afterwards.
            If buildtag = 1 Then
                exitbut.Text = "E&xit"
                buildform.ShowDialog()
                Activate()
                BringToFront()
                Return
            ElseIf listreturn = 3 Then
                listreturn = 0
                priceform.Show()
                Me.Hide()
            ElseIf listreturn = 2 Then
                listreturn = 0
                priceform.Show()
                Me.Hide()
            ElseIf listreturn = 1 Then
                listreturn = 0
                priceform.Show()
                Me.Hide()
            Else
                priceform.Show()
                Me.Hide()
            End If
        End If
    End Sub

    Private Sub tmaxbut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Listall.Focus()
        ' A maximized window is restored to the saved topp, Ht and wt.
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
            Me.Top = topp
            Me.Height = Ht
            Me.Width = wt
            Return
        End If
        ' And binds tighter than Or in the ElseIf below. A window smaller than the saved size is
        ' restored, one taller than saved is maximized, and Hgt under 780 always maximizes.
        ' Otherwise the window stretches to Hgt - 20, so with Hgt 1000 and saved height 600 one
        ' click gives 980 and the next click maximizes.
        If Me.Height < Ht - 2 Or Me.Width < wt - 2 Then
            Me.Top = topp
            Me.Height = Ht
            Me.Width = wt
        ElseIf Me.Height > Ht + 1 And Me.WindowState <> FormWindowState.Maximized Or _
               Hgt < 780 Then
            Me.WindowState = FormWindowState.Maximized
        Else
            Me.Top = 5
            Me.Height = Hgt - 20
            Me.Width = wt
        End If
    End Sub
    '************************************************************
    Private Sub exitbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The Exit button runs the same path as texitbut.
        texitbut_Click(0, e)
    End Sub

    Private Sub Listall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' A click clears the typed search prefix. Disabling and re-enabling Timer1 restarts its
        ' 100 ms countdown.
        keysfind = ""
        Timer1.Enabled = False
        Timer1.Interval = 100
        Timer1.Enabled = True
    End Sub

    Private Sub Listall_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Do 'search part#
            ' Any non-printable key, such as Enter or Backspace, ends the current type-ahead
            ' search.
            If Asc(e.KeyChar) < 32 Or Asc(e.KeyChar) > 126 Then
                keysfind = "" : Exit Sub
            End If
            ' Type-ahead only searches part numbers, so the list is first re-sorted on column 1 if
            ' another column is the sort key.
            If sort <> 1 Then
                Listall.Columns(sort).Text = Mid$(Listall.Columns(sort).Text, 2, Len(Listall.Columns(sort).Text) - 1)
                sort = 1
                Listall.Columns(sort).Text = "*" & Listall.Columns(sort).Text
                listindex = Listall.FocusedItem.Index
                listnum = listindex + 1
                partrecnum = Val(parttemp0(listnum).recordNum0)
                resetlistall()
                Listall.Focus()
            End If
            keysfind = keysfind & CStr(e.KeyChar)
            ' If the row already found still matches the longer prefix, the cursor stays there.
            ' AndAlso keeps parttemp0 from being indexed when Ipos is out of range.
            If Ipos >= 1 AndAlso Ipos <= temparayENDI AndAlso _
               Mid$(UCase$(parttemp0(Ipos).partnum0), 1, Len(keysfind)) = _
                                                     UCase$(keysfind) Then listnum = Ipos : Exit Do
            For Ipos = 1 To temparayENDI
                If Mid$(UCase$(parttemp0(Ipos).partnum0), 1, Len(keysfind)) = _
                                                         UCase$(keysfind) Then
                    listnum = Ipos : repeat = 0 : Exit For
                End If
            Next Ipos
            ' After a full loop with no match, Ipos is temparayENDI + 1. On the first miss the
            ' prefix is cleared and the search retried with only the new key. On a second miss in
            ' a row the handler beeps and gives up.
            If Ipos = temparayENDI + 1 Then
                If repeat = 1 Then Beep() : repeat = 0 : Exit Sub
                Beep() : keysfind = "" : repeat = 1
            Else : Exit Do
            End If
        Loop
        ' Setting the key to Chr(0) stops Listall's own key handling from moving the selection.
        e.KeyChar = Chr(0)
        listindex = listnum - 1
        Listall.MultiSelect = False 'deselect highlight on the last item
        Listall.Items(listindex).Focused = True
        Listall.Items(listindex).Selected = True
        Listall.EnsureVisible(listindex)
        ' Turning MultiSelect off and back on leaves only the found row selected.
        Listall.MultiSelect = True
        Listall.Focus()
    End Sub

    Private Sub Listall_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' The label shows the type-ahead prefix built so far in upper case.
        findLabel.Text = UCase$(keysfind)
    End Sub

    Private Sub addbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' partnew = 1 tells partInputForm to treat the cleared partrec0 as a new part. The list is
        ' rebuilt after the modal form closes.
        Call clearpart(partrec0)
        partnew = 1
        setToQut = 0
        partInputForm.ShowDialog()
        Activate()
        BringToFront()
        resetlistall()
    End Sub

    Private Sub changebut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' When the stock change PIN is set, password is set to 16 before the PIN form opens, and a
        ' value of 0 on return cancels the edit.
        If Val(pinSetup0.pinChangeSk0) Then
            PasswordForm.Label2.Text = "Stock Change Pin"
            password = 16
            PasswordForm.ShowDialog()
            Activate()
            BringToFront()
            If password = 0 Then Exit Sub
        End If
        If Listall.Items.Count = 0 Then
            MsgBox("No Items In List ")
        ElseIf Listall.SelectedIndices.Count = 0 Then
            MsgBox("A Reccord Was Not Selected (Note click on text not blank spaces)")
        Else
            listindex = Listall.FocusedItem.Index
            ' Editing goes ahead only when exactly one row is selected and that row is also the
            ' focused one.
            If Listall.Items(listindex).Selected = False Or _
                Listall.SelectedIndices.Count > 1 Then
                MsgBox("Record is not selected with Focus or More than one was selected.  Please Re-Select!", MsgBoxStyle.Exclamation)
            Else
                listnum = listindex + 1
                partrecnum = Val(parttemp0(listnum).recordNum0)
                ' The chosen record is loaded from the .Pbr file by its record number, and partnew
                ' = 0 opens the input form in edit mode.
                loadone(FILENAME & ".Pbr", partarayENDI, partrecnum, 1, 448)
                partnew = 0
                setToQut = 0
                partInputForm.ShowDialog()
                Activate()
                BringToFront()
                resetlistall()
            End If
        End If
    End Sub

End Class
End Namespace
