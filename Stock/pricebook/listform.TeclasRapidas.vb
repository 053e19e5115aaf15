' Runs the hot key, menu key and list navigation buttons of the stock list form. A left click on
' one of the 40 hot key buttons loads that key's stored search text. Depending on the key's mode,
' it then jumps to the first part number that starts with that text, or it runs a find routine. A
' right click opens the key for editing. The menu buttons set the page offset in hotmenu, which is
' added to a button's tag to pick its hotkey0 record. The arrow and page buttons send keystrokes
' to Listall, and key repeat is stopped by clearing keyrept on mouse up or leave.
Imports RareFind.DigitalDocumentCreation

Namespace pricebook
Partial Public Class listForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles every hot key button. The record index is the button's tag plus the page offset. A
    ''' right click edits that record and then re-runs the click of the menu for the current page. A
    ''' left click searches with the stored text and then puts the search checkboxes back to the
    ''' company defaults.
    ''' </summary>
    Private Sub b1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles b1.MouseDown,
            b2.MouseDown, b3.MouseDown, b4.MouseDown, b5.MouseDown, b6.MouseDown, b7.MouseDown, b8.MouseDown, b9.MouseDown, b10.MouseDown,
            b11.MouseDown, b12.MouseDown, b13.MouseDown, b14.MouseDown, b15.MouseDown, b16.MouseDown, b17.MouseDown, b18.MouseDown,
            b19.MouseDown, b20.MouseDown, b21.MouseDown, b22.MouseDown, b23.MouseDown, b24.MouseDown, b25.MouseDown, b26.MouseDown,
            b27.MouseDown, b28.MouseDown, b29.MouseDown, b30.MouseDown, b31.MouseDown, b32.MouseDown, b33.MouseDown, b34.MouseDown,
            b35.MouseDown, b36.MouseDown, b37.MouseDown, b38.MouseDown, b39.MouseDown, b40.MouseDown
        Dim hotnum As Integer
        ' For example, tag "5" on the page with hotmenu = 40 gives record 45.
        hotnum = Val(sender.tag) + hotmenu

        If e.Button = MouseButtons.Right Then
            HotKeyEditForm.hotindex = hotnum

            HotKeyEditForm.ShowDialog()
            Me.Activate()
            Me.BringToFront()
            ' The only page offsets handled here are 0, 40, 80 and 120, one for each of m1 to m4.
            If hotmenu = 0 Then m1_Click(sender, e)
            If hotmenu = 40 Then m2_Click(sender, e)
            If hotmenu = 80 Then m3_Click(sender, e)
            If hotmenu = 120 Then m4_Click(sender, e)
            Exit Sub
        End If

        ' When exstend0 is 1, the text is added to what was typed before, so "AB" followed by "12"
        ' gives "AB12". Otherwise the new text replaces the old.
        If Val(hotkey0(hotnum).exstend0) = 1 Then
            keysfind = keysfind & Trim(hotkey0(hotnum).finddata0)
            findLabel.Text = keysfind
        Else
            keysfind = Trim(hotkey0(hotnum).finddata0)
            findLabel.Text = keysfind
        End If
        'SEARCH ONLY
        If Val(hotkey0(hotnum).hotmode0) = 1 And Val(hotkey0(hotnum).Precode0) = 0 Then
            ' If the list is in a type above 1, it is reset to type 1 and rebuilt through
            ' VisibleChanged before searching, and the exit button's colour and caption are
            ' restored.
            If listtype > 1 Then
                listtype = 1
                listForm_VisibleChanged(0, e)
                exitbut.BackColor = Color.Transparent
                toplabel.BackColor = Color.Transparent
                exitbut.Text = "E&xit"
            End If
            ' A key with no stored text stops here, after keysfind and the label have already been
            ' updated.
            If Trim(hotkey0(hotnum).finddata0) = "" Then Exit Sub
            ' Finds the first part in parttemp0 whose number starts with keysfind, ignoring case.
            ' For example, "ab" matches "ABC100".
            For I = 1 To temparayENDI
                If Mid(UCase(parttemp0(I).partnum0), 1, Len(keysfind)) = UCase(keysfind) Then
                    listnum = I
                    Exit For
                End If
            Next I
            If I = temparayENDI + 1 Then
                Beep()
                MsgBox("Not found")
                keysfind = ""
                Exit Sub
            End If

            ' listnum counts from 1 in parttemp0, while the ListView items count from 0.
            listindex = listnum - 1
            Listall.MultiSelect = False
            Listall.Items(listindex).Focused = True
            Listall.Items(listindex).Selected = True
            Listall.EnsureVisible(listindex)
            Listall.MultiSelect = True

            ' Turning the timer off before turning it on restarts its 400 ms countdown from this
            ' moment.
            Timer1.Enabled = False
            Timer1.Interval = 400
            Timer1.Enabled = True

            Listall.Select()
            'SCAN BUTTON PRESSED
            If Val(hotkey0(hotnum).Precode0) = 0 Then 'precode says a CATALOG file.
                ' Only an exact, trimmed and case-blind match confirms the part through
                ' okbut_Click. A prefix match, such as "ABC" against "ABC100", only selects the
                ' item.
                If UCase(Trim(parttemp0(listnum).partnum0)) = UCase(Trim(keysfind)) Then
                    okbut_Click(0, e)
                End If
            End If
        End If

        'SEND VALUES TO SCREEN
        If hotkey0(hotnum).fullList0 = "1" Then
            ' A key flagged fullList0 hides the hot key panel and brings back the list panel.
            HotkeyExit_Click(sender, e)
            Listall.Select()
        End If
        ' The key's own field flags set which fields the find at modes 2 and 3 looks in.
        If hotkey0(hotnum).findpartnum0 = "1" Then partnumCk.Checked = True Else partnumCk.Checked = False
        If hotkey0(hotnum).findpartdes0 = "1" Then descripCk.Checked = True Else descripCk.Checked = False
        If hotkey0(hotnum).findpartcatalog0 = "1" Then catalogCk.Checked = True Else catalogCk.Checked = False
        If hotkey0(hotnum).findpartgroup0 = "1" Then groupCk.Checked = True Else groupCk.Checked = False
        If hotkey0(hotnum).findpartnote0 = "1" Then noteCk.Checked = True Else noteCk.Checked = False

        ' The remaining filters are cleared so the find uses only the key's text and fields.
        suppck.Checked = False
        catck.Checked = False
        BackOrderCk.Checked = False
        reordCk.Checked = False
        linkCk.Checked = False
        BuildCk.Checked = False
        findBox.Text = keysfind

        ' Mode 1 was handled above. Modes 2 and 3 run their find routines, and any other mode runs
        ' no search.
        If Val(hotkey0(hotnum).hotmode0) = 2 Then Findallbut_Click(0, e)
        If Val(hotkey0(hotnum).hotmode0) = 3 Then listFindbut_Click(0, e)

        ' Right after the search, the field checkboxes go back to the CompSetup0 defaults, so a
        ' key's field choice lasts for one search only. binCk is reset here even though no hot key
        ' sets it.
        If CompSetup0.findpnum0 = "1" Then partnumCk.Checked = True Else partnumCk.Checked = False
        If CompSetup0.findDes0 = "1" Then descripCk.Checked = True Else descripCk.Checked = False
        If CompSetup0.findCatalog0 = "1" Then catalogCk.Checked = True Else catalogCk.Checked = False
        If CompSetup0.findGroup0 = "1" Then groupCk.Checked = True Else groupCk.Checked = False
        If CompSetup0.findNote0 = "1" Then noteCk.Checked = True Else noteCk.Checked = False
        If CompSetup0.findbin0 = "1" Then binCk.Checked = True Else binCk.Checked = False


        Listall.Select()
    End Sub
    Private Sub b40_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b1.MouseEnter,
            b2.MouseEnter, b3.MouseEnter, b4.MouseEnter, b5.MouseEnter, b6.MouseEnter, b7.MouseEnter, b8.MouseEnter, b9.MouseEnter, b10.MouseEnter,
            b11.MouseEnter, b12.MouseEnter, b13.MouseEnter, b14.MouseEnter, b15.MouseEnter, b16.MouseEnter, b17.MouseEnter, b18.MouseEnter,
            b19.MouseEnter, b20.MouseEnter, b21.MouseEnter, b22.MouseEnter, b23.MouseEnter, b24.MouseEnter, b25.MouseEnter, b26.MouseEnter,
            b27.MouseEnter, b28.MouseEnter, b29.MouseEnter, b30.MouseEnter, b31.MouseEnter, b32.MouseEnter, b33.MouseEnter, b34.MouseEnter,
            b35.MouseEnter, b36.MouseEnter, b37.MouseEnter, b38.MouseEnter, b39.MouseEnter, b40.MouseEnter

        ' The same help text is shown for all 40 hot key buttons.
        helpbox.Text = "To program Hot Keys right click on the button you wish to setup."

    End Sub
    Private Sub m1_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m1.MouseEnter, m2.MouseEnter, m3.MouseEnter, m4.MouseEnter
        helpbox.Text = "To program Menu Keys right click on the button you wish to setup."
    End Sub
    Private Sub HotkeyExit_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HotkeyExit.MouseEnter
        helpbox.Text = "Click to hide Hot Keys"
    End Sub


    ''' <summary>
    ''' A right click on a menu button edits record 160 plus its tag, which comes after the 160
    ''' button records (4 pages of 40). For example, tag 2 gives record 162.
    ''' </summary>
    Private Sub m1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles m1.MouseDown, m2.MouseDown, m3.MouseDown, m4.MouseDown
        If e.Button = MouseButtons.Right Then
            CNT = 160 + Val(sender.tag)
            ' Pressing Cancel stores a single space instead of the current stock file name.
            If MsgBox("Press OK to set this menu to Find or Scan ONLY on the '" & UCase(FILENAME) & "' Stock file." & vbCr & "To use a different stock file select the file before changing the menu button." & vbCr & "Press CANCEL to not Specify a file just use the selected one.", MsgBoxStyle.Information + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, " ") = vbCancel Then
                hotkey0(CNT).finddata0 = " "
            Else
                hotkey0(CNT).finddata0 = Trim(FILENAME)
            End If
            hotkey0(CNT).caption0 = (InputBox("Enter the Caption for this menu button", "HotKey Menu Button Change ", Trim(hotkey0(CNT).caption0)))

            ' Writes only record CNT back to hotkeys.fil.
            saveone("hotkeys.fil", 0, CNT, 25, hotln)
            ' The new caption is shown on the button at once, through a late-bound call on sender.
            sender.text = Trim(hotkey0(CNT).caption0)
            Exit Sub
        End If

    End Sub

    Private Sub HotkeyExit_Click(sender As Object, e As EventArgs) Handles HotkeyExit.Click
        ' Swaps the hot key panel for the list panel.
        HotKeyPanel.Visible = False
        listPanel.Visible = True
    End Sub

    Private Sub openSBarBut_Click(sender As Object, e As EventArgs) Handles openSBarBut.Click, openBut.Click
        ' openSBarBut is visible only while the scroll panel is hidden, so it works as the way to
        ' reopen the panel. openBut toggles the panel either way.
        If scrollPanel.Visible Then
            scrollPanel.Visible = False
            openSBarBut.Visible = True
        Else
            scrollPanel.Visible = True
            openSBarBut.Visible = False
        End If
    End Sub
    Private Sub PTopBut_Click(sender As Object, e As EventArgs) Handles PTopBut.Click
        ' The list is focused first so that the sent key reaches Listall. HOME moves to the first
        ' item.
        Listall.Focus()
        My.Computer.Keyboard.SendKeys("{HOME}", True)
    End Sub

    Private Sub PBotBut_Click(sender As Object, e As EventArgs) Handles PBotBut.Click
        ' END moves to the last item in the list.
        Listall.Focus()
        My.Computer.Keyboard.SendKeys("{END}", True)
    End Sub

    Private Sub upBut_MouseDown(sender As Object, e As MouseEventArgs) Handles upBut.MouseDown
        ' The key name, the list and Timer1 are handed to keyRepeat, and each direction button
        ' does the same with its own key.
        keyRepeat("{UP}", Listall, Timer1)
    End Sub

    Private Sub DnBut_MouseDown(sender As Object, e As MouseEventArgs) Handles DnBut.MouseDown
        keyRepeat("{DOWN}", Listall, Timer1)
    End Sub
    Private Sub PUpBut_MouseDown(sender As Object, e As EventArgs) Handles PUpBut.MouseDown
        keyRepeat("{PGUP}", Listall, Timer1)
    End Sub

    Private Sub PDnBut_MouseDown(sender As Object, e As EventArgs) Handles PDnBut.MouseDown
        keyRepeat("{PGDN}", Listall, Timer1)
    End Sub

    Private Sub upBut_MouseUp(sender As Object, e As MouseEventArgs) Handles upBut.MouseUp, DnBut.MouseUp, PUpBut.MouseUp, PDnBut.MouseUp,
                            LeftBut.MouseUp, RighBut.MouseUp
        ' Clearing keyrept on release, and also on leave, means that dragging off a held button
        ' ends the repeat just like letting go of it. Focus then goes back to the list.
        keyrept = 0
        Listall.Focus()

    End Sub
    Private Sub upBut_MouseLeave(sender As Object, e As EventArgs) Handles upBut.MouseLeave, DnBut.MouseLeave, PUpBut.MouseLeave, PDnBut.MouseLeave,
                            LeftBut.MouseLeave, RighBut.MouseLeave
        keyrept = 0
        Listall.Focus()
    End Sub

    Private Sub LeftBut_MouseDown(sender As Object, e As MouseEventArgs) Handles LeftBut.MouseDown
        keyRepeat("{LEFT}", Listall, Timer1)
    End Sub
    Private Sub RighBut_MouseDown(sender As Object, e As MouseEventArgs) Handles RighBut.MouseDown
        keyRepeat("{RIGHT}", Listall, Timer1)
    End Sub


    Private Sub qutstockbut_Click(sender As Object, e As EventArgs) Handles qutstockbut.Click
        ' The quote stock button does the same thing as a click on the price list boxes.
        PricelistBoxs_Click(sender, e)
    End Sub

End Class

End Namespace
