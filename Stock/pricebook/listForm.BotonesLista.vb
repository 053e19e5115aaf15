' Handles the buttons and keyboard on the parts list of the price book: type-ahead search by part
' number, Enter to accept, add, change, delete and one-step undelete of parts, and opening the
' find, print and barcode views. Most actions turn the list row into a record through the same
' chain: the ListView item index plus one gives listnum, parttemp0(listnum) gives the record
' number partrecnum, and loadone reads that record. The search text keysfind is shared across the
' key handlers and Timer1. Delete saves the part and three years of sales so that undelete can
' write them back to the same slot.
Namespace pricebook
Partial Public Class listForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clears the typed search and restarts Timer1 at 100 ms; switching it off and on again
    ''' restarts its countdown.
    ''' </summary>
    Private Sub Listall_Click(sender As Object, e As EventArgs) Handles Listall.Click
        keysfind = ""
        Timer1.Enabled = False
        Timer1.Interval = 100
        Timer1.Enabled = True
    End Sub
    ''' <summary>
    ''' Errors in this handler are ignored and execution carries on at the next line.
    ''' </summary>
    Private Sub Listall_KeyDown(sender As Object, e As KeyEventArgs) Handles Listall.KeyDown

        On Error Resume Next

        ' When barcode checking is on (barcodechk0 = "1") and something was typed, Enter accepts
        ' only if the typed text matches the current row's part number, ignoring case. A match
        ' plays a tick and accepts the row; a mismatch clears the text and plays the reject sound.
        ' With no typed text, Enter accepts the row at once.
        If e.KeyData = Keys.Enter And listPanel.Enabled Then
            If CompSetup0.barcodechk0 = "1" And keysfind <> "" Then
                If UCase(keysfind) = Trim(UCase(parttemp0(listnum).partnum0)) Then
                    If CompSetup0.soundoff0 <> "1" Then
                        Dim Player As New System.Media.SoundPlayer("postick.wav")
                        Player.Play()
                    End If
                    okbut_Click(0, e)
                Else
                    keysfind = ""
                    If CompSetup0.soundoff0 <> "1" Then
                        Dim Player As New System.Media.SoundPlayer("POSnot.WAV")
                        Player.Play()
                    End If
                End If
            Else
                If listPanel.Enabled Then
                    okbut_Click(0, e)
                End If
            End If
        Else
            ' Any other key hides the picture panel, resets the two button colours and restarts
            ' Timer1 at the slower 500 ms interval.
            picturePanel.Visible = False
            Timer1.Enabled = False
            docBut.BackColor = Color.Transparent
            viewPicCk.BackColor = Color.Transparent
            Timer1.Interval = 500
            Timer1.Enabled = True

        End If
    End Sub
    ''' <summary>
    ''' Incremental search on part number, which first forces the list onto sort column 1.
    ''' </summary>
    Private Sub Listall_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Listall.KeyPress
again:
        ' Control and non-ASCII characters end the search and clear the typed text.
        If Asc(e.KeyChar) < 32 Or Asc(e.KeyChar) > 126 Then
            keysfind = ""
            Exit Sub
        End If
        ' The active sort column's header carries a leading "*". Mid$ from position 2 removes it
        ' from the old column, and column 1 gets it instead. The focused record is noted before
        ' resetlistall is called.
        If sort <> 1 Then
            Listall.Columns(sort).Text = Mid$(Listall.Columns(sort).Text, 2, Len(Listall.Columns(sort).Text) - 1)
            sort = 1
            Listall.Columns(sort).Text = "*" + Listall.Columns(sort).Text
            If Listall.FocusedItem IsNot Nothing Then
                listindex = Listall.FocusedItem.Index
                listnum = listindex + 1
                partrecnum = Val(parttemp0(listnum).recordNum0)
            End If
            resetlistall()
            Listall.Focus()
        End If
        keysfind = keysfind + e.KeyChar
        ' Fast path: if the last match at Ipos still fits the longer prefix, the search stays on
        ' that row without scanning again.
        If Ipos >= 1 AndAlso Ipos <= temparayENDI AndAlso Mid$(UCase(parttemp0(Ipos).partnum0), 1, Len(keysfind)) = UCase(keysfind) Then
            listnum = Ipos
            GoTo finded
        End If

        For Ipos = 1 To temparayENDI

            If Mid$(UCase(parttemp0(Ipos).partnum0), 1, Len(keysfind)) = UCase(keysfind) Then
                listnum = Ipos
                repeat = 0
                GoTo finded
            End If
        Next
        ' If the scan finds nothing, the first miss beeps and restarts the search with only this
        ' character (repeat = 1). For example, "ABX" with no match is retried as "X". If that also
        ' fails, the code beeps again, resets repeat and leaves keysfind holding the single
        ' character.
        If Ipos = temparayENDI + 1 Then
            If repeat = 1 Then
                Beep()
                repeat = 0
                Exit Sub
            Else
                Beep()
                keysfind = ""
                repeat = 1
                GoTo again
            End If
        End If


finded:
        ' The character is replaced so it is not handled again after this search.
        e.KeyChar = ""
        ' parttemp0 is 1-based and the ListView is 0-based, so listnum 5 selects item 4.
        listindex = listnum - 1
        Listall.MultiSelect = False
        Listall.Items(listindex).Focused = True
        Listall.Items(listindex).Selected = True
        Listall.EnsureVisible(listindex)
        Listall.MultiSelect = True
        Listall.Focus()
    End Sub

    ''' <summary>
    ''' Shows the search text in upper case after each key.
    ''' </summary>
    Private Sub Listall_KeyUp(sender As Object, e As KeyEventArgs) Handles Listall.KeyUp

        findLabel.Text = UCase(keysfind)
    End Sub

    ''' <summary>
    ''' partnew = 1 with a cleared partrec0 opens the input dialog for a new part. The list is
    ''' rebuilt after the dialog closes.
    ''' </summary>
    Private Sub addbut_Click(sender As Object, e As EventArgs) Handles addbut.Click
        clearpart(partrec0)
        partnew = 1
        setToQut = 0
        partInputForm.ShowDialog()
        Activate()
        BringToFront()
        resetlistall()
    End Sub

    Private Sub changebut_Click(sender As Object, e As EventArgs) Handles changebut.Click

        ' A non-zero pin setting asks for the stock change pin first. PasswordForm leaves password
        ' at 0 when access is not given, and then nothing happens.
        If Val(pinSetup0.pinChangeSk0) <> 0 Then
            PasswordForm.Label2.Text = "Stock Change Pin"
            password = 16
            PasswordForm.ShowDialog()
            Activate()
            BringToFront()
            If password = 0 Then
                Exit Sub
            End If
        End If
        If Listall.Items.Count = 0 Then
            MsgBox("No Items In List ")
            Exit Sub
        End If
        If Listall.SelectedIndices.Count = 0 Then
            MsgBox("A Reccord Was Not Selected (Note click on text not blank spaces)")
            Exit Sub
        End If
        listindex = Listall.FocusedItem.Index

        ' The focused row must also be the only selected one, so the record edited is the one the
        ' user sees highlighted.
        If Listall.Items(listindex).Selected = False Or Listall.SelectedIndices.Count > 1 Then
            MsgBox("Record is not selected with Focus or More than one was selected.  Please Re-Select!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        listnum = listindex + 1
        partrecnum = Val(parttemp0(listnum).recordNum0)
        ' loadone reads record partrecnum from the .Pbr file before the dialog opens. partnew = 0
        ' marks it as an edit.
        Call loadone(FILENAME + ".Pbr", partarayENDI, partrecnum, 1, 448)
        partnew = 0
        setToQut = 0
        partInputForm.ShowDialog()
        Activate()
        BringToFront()
        resetlistall()

    End Sub

    Private Sub deletebut_Click(sender As Object, e As EventArgs) Handles deletebut.Click

        If Val(pinSetup0.pinChangeSk0) <> 0 Then
            PasswordForm.Label2.Text = "Stock Change Pin"
            password = 16
            PasswordForm.ShowDialog()
            Activate()
            BringToFront()
            If password = 0 Then
                Exit Sub
            End If
        End If
        Listall.Focus()
        If Listall.Items.Count = 0 Then
            MsgBox("No Items In List ")
            Exit Sub
        End If
        If Listall.SelectedIndices.Count = 0 Then
            MsgBox("A Record Was Not Selected")
            Exit Sub
        End If
        listindex = Listall.FocusedItem.Index

        If Listall.Items(listindex).Selected = False Or Listall.SelectedIndices.Count > 1 Then
            MsgBox("Record is not selected with Focus or More than one was selected.  Please Re-Select!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        listnum = listindex + 1
        partrecnum = Val(parttemp0(listnum).recordNum0)
        Call loadone(FILENAME + ".Pbr", partarayENDI, partrecnum, 1, 448)
        H = 0
        ' The confirmation is skipped when delpartwarn is 6. A result of 2 is Cancel and stops the
        ' delete.
        If delpartwarn <> 6 Then H = MsgBox("Do you wish to delete " + Trim(partrec0.partnum0) + Chr(13) + partrec0.partname0 + Chr(13) + "PLEASE NOTE all sales amounts for this part will also be deleted!", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel + MsgBoxStyle.Question, " DELETE TRANSACTION ")
        If H = 2 Then Exit Sub
        If Val(partrec0.Documents0) = 1 Then
            If MsgBox("This Part Has Document attached!            " + Chr(13) + " Do you wish to delete them ?" + Chr(13) + "NOTE : You can not Undelete Documents ", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                docmanform.listNameLabel.Text = "For " + partrec0.partnum0
                docmanform.ShowDialog()
                Activate()
                BringToFront()
            End If
        End If
        ' Keeps the part and its slot number for undeletebut_Click. Only the latest delete can be
        ' undone.
        UNDELETE0 = partrec0
        delnum = partrecnum
        ' Loads sales for the current tax year and the two before it. Each year's months are
        ' cloned into their own slot of salefileDEL0 before the next load reuses salefileRec0.
        Call loadone(FILENAME + taxyear + ".Pbs", 0, partrecnum, 8, saleLn)
        salefileDEL0(0).salesmonth0 = salefileRec0.salesmonth0.Clone()
        Call loadone(FILENAME + Trim(Str(Val(taxyear) - 1)) + ".Pbs", 0, partrecnum, 8, saleLn)
        salefileDEL0(1).salesmonth0 = salefileRec0.salesmonth0.Clone()
        Call loadone(FILENAME + Trim(Str(Val(taxyear) - 2)) + ".Pbs", 0, partrecnum, 8, saleLn)
        salefileDEL0(2).salesmonth0 = salefileRec0.salesmonth0.Clone()
        ' Writes the cleared part record back to the same slot of the .Pbr file.
        clearpart(partrec0)
        part0(partrecnum) = partrec0
        Call saveone(FILENAME + ".Pbr", partarayENDI, partrecnum, 1, 448)
        ' Sets all 13 month entries (0 to 12) to "0" padded to 12 characters, then saves the
        ' zeroed record into each of the three year files.
        I = 0
        Do
            salefileRec0.salesmonth0(I).partcost0 = "0" + Space(11)
            salefileRec0.salesmonth0(I).partSoldEx0 = "0" + Space(11)
            salefileRec0.salesmonth0(I).partsold0 = "0" + Space(11)
            salefileRec0.salesmonth0(I).partsoldQut0 = "0" + Space(11)
            I = I + 1
        Loop Until I > 12
        Call saveone(FILENAME + taxyear + ".Pbs", 0, partrecnum, 8, saleLn)
        Call saveone(FILENAME + Trim(Str(Val(taxyear) - 1)) + ".Pbs", 0, partrecnum, 8, saleLn)
        Call saveone(FILENAME + Trim(Str(Val(taxyear) - 2)) + ".Pbs", 0, partrecnum, 8, saleLn)
        ' Only the in-memory part number is set to "["; the file keeps the cleared record.
        part0(partrecnum).partnum0 = "["
        ' If the last row was deleted, partrecnum moves to the row above before the list is
        ' refreshed.
        If (listindex + 1) = Listall.Items.Count Then
            partrecnum = Val(parttemp0(listnum - 1).recordNum0)
        End If
        listForm_VisibleChanged(0, e)
    End Sub
    Private Sub undeletebut_Click(sender As Object, e As EventArgs) Handles undeletebut.Click

        Listall.Focus()
        ' delnum = 0 means there is nothing to restore.
        If delnum = 0 Then
            Beep()
            Exit Sub
        End If
        partrecnum = delnum
        Call loadone(FILENAME + ".Pbr", partarayENDI, partrecnum, 1, 448)
        ' A non-blank part number means the slot now holds another part, so undelete is refused
        ' and the saved copy is dropped.
        If Trim(partrec0.partnum0) <> "" Then
            MsgBox("CAN NOT UNDELETE AS RECORD PLACE HAS BEEN RE-FILLED", MsgBoxStyle.Critical)
            delnum = 0
            Exit Sub
        End If
        part0(partrecnum) = UNDELETE0
        partrec0 = UNDELETE0

        Call saveone(FILENAME + ".Pbr", partarayENDI, partrecnum, 1, 448)
        ' Sets the in-memory record number from the slot, e.g. 42 becomes "42".
        part0(partrecnum).recordNum0 = Format(partrecnum, "####0")

        ' Restores the three saved years of sales in the same order they were taken: current year,
        ' then one and two years back.
        salefileRec0.salesmonth0 = salefileDEL0(0).salesmonth0
        Call saveone(FILENAME + taxyear + ".Pbs", 0, partrecnum, 8, saleLn)
        salefileRec0.salesmonth0 = salefileDEL0(1).salesmonth0
        Call saveone(FILENAME + Trim(Str(Val(taxyear) - 1)) + ".Pbs", 0, partrecnum, 8, saleLn)
        salefileRec0.salesmonth0 = salefileDEL0(2).salesmonth0
        Call saveone(FILENAME + Trim(Str(Val(taxyear) - 2)) + ".Pbs", 0, partrecnum, 8, saleLn)
        listForm_VisibleChanged(0, e)
    End Sub

    ''' <summary>
    ''' Shows the find panel with the current supplier and category filter names. It disables the
    ''' list and top panels so input stays in the panel until it is closed.
    ''' </summary>
    Private Sub findBut_Click(sender As Object, e As EventArgs) Handles findBut.Click

        suppLabel.Text = custaray0(findSuppNum).name0
        catLabel.Text = cat0(findcatnum).catnam0
        findPanel.Visible = True
        listPanel.Enabled = False
        toppanel.Enabled = False
        findBox.Focus()
    End Sub

    ''' <summary>
    ''' Same pattern as find: the print panel takes over input while the list panels are disabled.
    ''' </summary>
    Private Sub printBut_Click(sender As Object, e As EventArgs) Handles printBut.Click

        PrintPanel.Visible = True
        listPanel.Enabled = False
        toppanel.Enabled = False
        printlistbut.Focus()
    End Sub

    ''' <summary>
    ''' Uses the focused row for the barcode form. It checks for an empty list or no selection, but
    ''' not for a single focused selection as change and delete do.
    ''' </summary>
    Private Sub barcodebut_Click(sender As Object, e As EventArgs) Handles barcodebut.Click

        Listall.Focus()
        If Listall.Items.Count = 0 Then
            MsgBox("No Items In List ")
            Exit Sub
        End If
        If Listall.SelectedIndices.Count = 0 Then
            MsgBox("A Record Was Not Selected")
            Exit Sub
        End If
        listindex = Listall.FocusedItem.Index
        listnum = listindex + 1
        partrecnum = Val(parttemp0(listnum).recordNum0)

        barcodeForm.ShowDialog()
        Activate()
        BringToFront()

    End Sub

    Private Sub Tminbut_Click(sender As Object, e As EventArgs) Handles Tminbut.Click
        WindowState = FormWindowState.Minimized
    End Sub
    ''' <summary>
    ''' A shared hover handler shows each control's Tag text in helpbox. sender.tag is resolved at
    ''' run time.
    ''' </summary>
    Private Sub exitbut_MouseEnter(sender As Object, e As EventArgs) Handles exitbut.MouseEnter, _
       Tminbut.MouseEnter, texitbut.MouseEnter, tmaxbut.MouseEnter, printBut.MouseEnter, _
       barcodebut.MouseEnter, hotkeyBut.MouseEnter, helpBut.MouseEnter, helpbox.MouseEnter, docBut.MouseEnter, _
       addbut.MouseEnter, changebut.MouseEnter, deletebut.MouseEnter, undeletebut.MouseEnter, _
       findBut.MouseEnter, okbut.MouseEnter
        helpbox.Text = sender.tag
    End Sub

End Class
End Namespace
