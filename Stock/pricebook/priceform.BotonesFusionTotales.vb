' Merges, totals and graphs price-book stock files chosen in the form's list boxes. The merge
' handler finds each file's record count from the size of its .Pbr file (448-byte records). It
' loads the target into partcopy0 and each source into parttemp0, sorts both the same way, and
' walks them with a forward-only cursor so that matches go to mergepart and unmatched parts can go
' to copypart. The report handlers call LOADpartTotal for each selected file or tax year and
' collect results from shared module-level variables. They then set doctype and call
' listForm.printtype.
Option Explicit On

Imports System.IO
Imports RareFind
Imports EaseWinControl
Imports System.Drawing.Printing
Imports pricebook.pricelistmod.WeeklyReportMod
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports C1.Win.C1Spell

Namespace pricebook
Partial Public Class priceform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Label whose text the hover and enter handlers at the bottom replace with the Tag of the
    ''' control under the pointer.
    ''' </summary>
    Friend WithEvents helpbox As System.Windows.Forms.Label
    ''' <summary>
    ''' When checked, the merge matches parts on catalogNum0 and sorts both arrays in the matching
    ''' mode; otherwise it matches on partnum0.
    ''' </summary>
    Friend WithEvents mergeckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents mergeckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents mergeckBox3 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' When checked, source parts with no match in the target are passed to copypart(0) instead of
    ''' being skipped.
    ''' </summary>
    Friend WithEvents mergeckBox2 As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Set by the merge prompt: 1 if the user chose to keep markups, otherwise reset to 0 on every
    ''' merge click.
    ''' </summary>
    Dim keepmarkups As Integer
    ''' <summary>
    ''' Holds C2 or C4, chosen by the two-decimal prompt; it is only assigned when keepmarkups
    ''' becomes 1.
    ''' </summary>
    Dim formatdol As String
    ''' <summary>
    ''' Validates that sources and exactly one target are selected, then merges each selected source
    ''' file into the target one at a time.
    ''' </summary>
    Private Sub mergebut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim fileTemp As String
        fileListBx1.Focus()

        If (fileListBx1.SelectedIndex = -1) Or (Trim(fileListBx1.Text) = "") Then
            MsgBox("No File was selected", 16)
            Exit Sub
        End If

        ' The target list may allow several selections, so the count is checked before its Text is
        ' trusted as the single target name.
        FiletoBox1.Focus()

        If FiletoBox1.SelectedItems.Count > 1 Then
            MsgBox("More than One 'TO' stock file was selected please select only One! ", 48, "Selected File")
            Exit Sub
        End If

        If (FiletoBox1.SelectedIndex = -1) Or (Trim(FiletoBox1.Text) = "") Then
            MsgBox("No File was selected", 16)
            Exit Sub
        End If


        TOFILENAME = Trim(FiletoBox1.Text)
        ' Strips the last four characters, so "SHOP.Pbr" becomes "SHOP", and ".Pbr" is appended
        ' again wherever the file is opened.
        TOFILENAME = BCaseF(Mid(TOFILENAME, 1, Len(TOFILENAME) - 4), 0, 0)

        ' check if same as stock file 
        For Each I In fileListBx1.SelectedIndices()


            fileTemp = fileListBx1.Items.Item(I).ToString()


            fileTemp = BCaseF(Mid(fileTemp, 1, Len(fileTemp) - 4), 0, 0)
            FILENAME = BCaseF(fileTemp, 0, 0)

            ' Every source is checked before anything is written, so a clash with any one of them
            ' aborts the whole merge.
            If (TOFILENAME = FILENAME) Then
                MsgBox("You can not copy to the same stock file! ", MsgBoxStyle.Critical, " BAD SELECTION ")
                Exit Sub

            End If

        Next

        keepmarkups = 0

        ' The markup question is asked only when mergeckBox3 is checked and mergeckBox4 is not.
        ' MsgBox style 36 is Yes/No with a question icon, and a return of 6 means Yes.
        If mergeckBox3.Checked = True And mergeckBox4.Checked = False Then
            If MsgBox("Do you wish to keep Markups and set new sell price from old markups", 36, " ") = 6 Then

                keepmarkups = 1
                If MsgBox("Do you wish to set sell prices to two decimal places? " + Chr(13) + "This may change markups a little bit.", 36, " ") = 6 Then
                    formatdol = C2

                Else
                    formatdol = C4
                End If

            End If
        End If

        For Each Q In fileListBx1.SelectedIndices()
            fileTemp = fileListBx1.Items.Item(Q).ToString()

            fileTemp = BCaseF(Mid(fileTemp, 1, Len(fileTemp) - 4), 0, 0)

            FILENAME = BCaseF(fileTemp, 0, 0)

            ' The file is opened only to measure it. For example, a 44,800-byte file divided by
            ' 448 gives 100 records, and Format "0" rounds any partial record.
            FileOpen(2, NetPath & FILENAME & ".Pbr", OpenMode.Random, , OpenShare.LockReadWrite, 448)

            partarayENDI = CInt(Format(LOF(2) / 448, "0"))
            FileClose(2)


            FileOpen(2, NetPath & TOFILENAME & ".Pbr", OpenMode.Random, , OpenShare.LockReadWrite, 448)

            copyarayENDI = CInt(Format(LOF(2) / 448, "0"))
            FileClose(2)

            ' Sized to hold both files' records plus ten spare slots.
            ReDim partcopy0(partarayENDI + copyarayENDI + 10)
            Me.Cursor = Cursors.WaitCursor

            ' The target is loaded first and copied out of part0 below, because the next
            ' LOADpartFile call for the source reuses part0.
            LOADpartFile(TOFILENAME & ".Pbr", copyarayENDI, 448)

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Dim pinfo As New FileInfo(NetPath & TOFILENAME & taxyear & ".Pbs")

            ' If the target has no sales file for the current tax year, resetsalesFile is called
            ' to start one before any part is merged into it.
            If pinfo.Exists = False Then
                MsgBox("Starting new sales file", 64)
                resetsalesFile(TOFILENAME & ".Pbr", TOFILENAME & taxyear & ".Pbs", 0, 0, saleLn)

            End If


            pinfo = Nothing

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            For I = 1 To copyarayENDI
                partcopy0(I) = part0(I)
            Next I
            '''''''''''''''''''''''''''''''''''''''''''''''''''
            If mergeckBox1.CheckState = CheckState.Checked Then

                ' Both arrays must be sorted in the same mode as the key compared below. The
                ' forward scan from H relies on matching keys appearing in the same order in both
                ' arrays.
                If copyarayENDI > 1 Then ArraySort(partcopy0, 2, 1, copyarayENDI)
            Else

                If copyarayENDI > 1 Then ArraySort(partcopy0, 1, 1, copyarayENDI)
            End If

            Me.Cursor = Cursors.WaitCursor

            LOADpartFile(FILENAME & ".Pbr", partarayENDI, 448)

            ' From here the source records are read through parttemp0 and sorted with the same key
            ' mode as the target copy.
            parttemp0 = part0

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '''''''''''''''''''''''''''''''''''''''''''''''''''
            If mergeckBox1.CheckState = CheckState.Checked Then

                If partarayENDI > 1 Then ArraySort(parttemp0, 2, 1, partarayENDI)
            Else

                If partarayENDI > 1 Then ArraySort(parttemp0, 1, 1, partarayENDI)
            End If

            Dim sinfo As New FileInfo(NetPath & FILENAME & taxyear & ".Pbs")

            If sinfo.Exists = False Then
                MsgBox("Starting new sales file", 64)
                resetsalesFile(FILENAME & ".Pbr", FILENAME & taxyear & ".Pbs", 0, 0, saleLn)

            End If

            sinfo = Nothing

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''
            H = 1
            Dim firstLoop As Integer = 1

            Me.Cursor = Cursors.Default
            ' The form stays disabled during the loop so that clicks queued while DoEvents runs
            ' cannot start another operation.
            Me.Enabled = False

            If mergeckBox1.CheckState = CheckState.Checked Then


                For J = 1 To partarayENDI
                    I = I + 1
                    If I > 10 Then
                        countlabel.Text = J.ToString
                        I = 0
                        Application.DoEvents()
                    End If

                    ' A blank key resets the scan cursor H to the first target record, so the next
                    ' real part is searched from the start.
                    If (Trim(parttemp0(J).catalogNum0) = "") Then
                        H = 1
                        Continue For
                    End If

                    ' With an empty target there is nothing to match, so each source part either
                    ' goes straight to copypart or is skipped.
                    If copyarayENDI < 1 Then
                        presetsales = 6
                        presetcopy = 6
                        If mergeckBox2.CheckState = CheckState.Checked Then copypart(0)
                        Continue For
                    End If
                    ' The scan starts at H, the last matched position, instead of at 1. For
                    ' example, after a match at P = 40 the next source part is searched from 40
                    ' onward, which is valid only because both arrays are sorted.
                    For P = H To copyarayENDI

                        If (UCase(Trim(partcopy0(P).catalogNum0)) = UCase(Trim(parttemp0(J).catalogNum0))) Then
                            ' On a match, H and firstLoop both move to P, so later source parts
                            ' resume scanning from this record.
                            mergepart(P)
                            H = P
                            firstLoop = P
                            Exit For
                        End If

                        ' Reaching the last target record without a match means the part is new. H
                        ' falls back to firstLoop, the last match, so the next search does not
                        ' start at the end of the array.
                        If (P = copyarayENDI) Then
                            presetsales = 6
                            presetcopy = 6
                            If mergeckBox2.CheckState = CheckState.Checked Then copypart(0)
                            H = firstLoop
                            P = firstLoop
                            Exit For

                        End If

                    Next P

                Next J
            Else


                For J = 1 To partarayENDI
                    I = I + 1
                    If I > 10 Then
                        countlabel.Text = J.ToString
                        I = 0
                        Application.DoEvents()
                    End If

                    ' Besides blank part numbers, entries that begin with Chr(0) and the
                    ' "-LABOUR-" entry are never merged or copied.
                    If (Trim(parttemp0(J).partnum0)) = "" Or Mid(Trim(parttemp0(J).partnum0), 1, 1) = Chr(0) Or Trim(parttemp0(J).partnum0) = "-LABOUR-" Then
                        H = 1
                        Continue For
                    End If


                    If copyarayENDI < 1 Then
                        presetsales = 6
                        presetcopy = 6
                        If mergeckBox2.CheckState = CheckState.Checked Then copypart(0)
                        Continue For
                    End If
                    For P = H To copyarayENDI

                        If (UCase(Trim(partcopy0(P).partnum0)) = UCase(Trim(parttemp0(J).partnum0))) Then
                            mergepart(P)
                            H = P
                            firstLoop = P
                            Exit For
                        End If

                        If (P = copyarayENDI) Then
                            presetsales = 6
                            presetcopy = 6
                            If mergeckBox2.CheckState = CheckState.Checked Then copypart(0)
                            H = firstLoop
                            P = firstLoop
                            Exit For

                        End If
                    Next P

                Next J
            End If
        Next Q

        ' The form is re-enabled only after every selected source has been processed.
        Me.Enabled = True

        countlabel.Text = Str(J - 1)
        MsgBox("File copy all done", 48, " COPY FILE ")
    End Sub

    ''' <summary>
    ''' Enter and Down move focus to the next control and Up moves it to the previous one.
    ''' SuppressKeyPress stops the key from also reaching the box itself.
    ''' </summary>
    Private Sub noteBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        If (e.KeyData = Keys.Enter) Or (e.KeyData = Keys.Down) Then
            SelectNextControl(CType(sender, Control), True, True, True, True)

            e.SuppressKeyPress = True
            Return
        End If

        If (e.KeyData = Keys.Up) Then
            SelectNextControl(CType(sender, Control), False, True, True, True)

            e.SuppressKeyPress = True
            Return
        End If
    End Sub


    ''' <summary>
    ''' Totals each selected stock file through LOADpartTotal mode 1 and prints them as report
    ''' doctype 8.
    ''' </summary>
    Private Sub totalsBut_Click(sender As Object, e As EventArgs)
        Dim fname1 As String
        fileListBx1.Focus()
        If (fileListBx1.SelectedIndex = -1) Or (Trim(fileListBx1.Text) = "") Then
            MsgBox("No File was selected", 16)
            Exit Sub
        End If

        ' The checkbox sets stockall to 6. An unchecked box gives 7, which the next test turns
        ' into 0, so only 6 and 0 reach LOADpartTotal.
        If nonStockCk.Checked = True Then
            stockall = 6
        Else
            stockall = 7

        End If


        If stockall = 6 Then
        Else
            stockall = 0
        End If


        selec = fileListBx1.SelectedItems.Count

        ReDim fname(selec)

        ' These arrays are indexed from 1 to selec by J, so element 0 is left unused.
        ReDim stk(selec), Held(selec), retal(selec), whole(selec)
        fileListBx1.Focus()

        Me.Cursor = Cursors.WaitCursor
        loadnote.Visible = True
        Me.Enabled = False

        negtot = 0
        postot = 0
        tot = 0
        subtot = 0
        Gtot = 0
        stktot = 0
        heldTot = 0
        retot = 0
        J = 0
        wtot = 0
        wgtot = 0
        For Each Q In fileListBx1.SelectedIndices()

            fname1 = fileListBx1.Items.Item(Q).ToString()


            fname1 = BCaseF(Mid(fname1, 1, Len(fname1) - 4), 0, 0)
            FILENAME = BCaseF(fname1, 0, 0)


            ' Mode 1 leaves the file's totals in subtot, negtot, wtot and Gtot. They are read
            ' right after the call, before the next file overwrites them.
            LOADpartTotal(FILENAME & ".Pbr", 1, partarayENDI, 448, taxyear)
            J = J + 1


            fname(J) = FILENAME & ".Pbr"
            stk(J) = subtot
            Held(J) = negtot
            whole(J) = wtot
            retal(J) = Gtot
            ' The per-file values are kept for the report lines, and running sums build the grand
            ' totals for its footer.
            retot = retot + Gtot
            stktot = stktot + subtot
            heldTot = heldTot + negtot
            wgtot = wgtot + wtot

        Next Q


        Me.Enabled = True
        loadnote.Visible = False
        landPort = 0

        doctype = 8


        listForm.printtype()
        FILENAME = ""

        Activate()
        BringToFront()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Prints cost and ex-tax sales for each selected file over three tax years, as report doctype
    ''' 9.
    ''' </summary>
    Private Sub printSalesBut_Click(sender As Object, e As EventArgs)
        Dim fname1, taxyear1 As String
        fileListBx1.Focus()
        If (fileListBx1.SelectedIndex = -1) Or (Trim(fileListBx1.Text) = "") Then
            MsgBox("No File was selected", 16)
            Exit Sub
        End If

        ' Style 35 is Yes/No/Cancel. Cancel (2) leaves, Yes (6) is kept, and No (7) becomes 0
        ' below.
        stockall = MsgBox("Press YES to Total sales for all parts" & Chr(13) & "Press NO to Total sales only for Parts tagged as 'Stock Held Item'.", 35, " PRINT LIST ")
        If stockall = 2 Then
            Exit Sub
        End If


        If stockall = 6 Then
        Else
            stockall = 0
        End If


        selec = fileListBx1.SelectedItems.Count

        ReDim fname(selec), cost(selec), cost2(selec), cost3(selec), exsold(selec), exsold2(selec), exsold3(selec)


        costtot = 0
        exsoldtot = 0

        costtot2 = 0
        exsoldtot2 = 0

        costtot3 = 0
        exsoldtot3 = 0


        ' Three slots, one per year. The code reads the current year from slot 0, the prior year
        ' from slot 1 and the year before that from slot 2.
        ReDim salearay0(2)
        FiletoBox1.Focus()
        Me.Cursor = Cursors.WaitCursor
        loadnote.Visible = True
        Me.Enabled = False

        J = 0

        For Each Q In fileListBx1.SelectedIndices()

            fname1 = fileListBx1.Items.Item(Q).ToString()


            fname1 = BCaseF(Mid(fname1, 1, Len(fname1) - 4), 0, 0)
            FILENAME = BCaseF(fname1, 0, 0)

            LOADpartTotal(FILENAME & ".Pbr", 4, partarayENDI, 448, taxyear)
            J = J + 1

            fname(J) = FILENAME & ".Pbr"
            cost(J) = salearay0(0).salemonth0(0).cost
            exsold(J) = salearay0(0).salemonth0(0).SoldEx

            costtot = costtot + salearay0(0).salemonth0(0).cost
            exsoldtot = exsoldtot + salearay0(0).salemonth0(0).SoldEx


            ' Str gives a leading space for positive numbers, which Trim removes. For example, a
            ' taxyear of "15" gives " 14" and then "14".
            taxyear1 = Trim(Str(Val(taxyear) - 1))

            LOADpartTotal(FILENAME & ".Pbr", 4, partarayENDI, 448, taxyear1)

            cost2(J) = salearay0(1).salemonth0(0).cost
            exsold2(J) = salearay0(1).salemonth0(0).SoldEx

            costtot2 = costtot2 + salearay0(1).salemonth0(0).cost
            exsoldtot2 = exsoldtot2 + salearay0(1).salemonth0(0).SoldEx


            taxyear1 = Trim(Str(Val(taxyear) - 2))
            LOADpartTotal(FILENAME & ".Pbr", 4, partarayENDI, 448, taxyear1)

            cost3(J) = salearay0(2).salemonth0(0).cost
            exsold3(J) = salearay0(2).salemonth0(0).SoldEx

            costtot3 = costtot3 + salearay0(2).salemonth0(0).cost
            exsoldtot3 = exsoldtot3 + salearay0(2).salemonth0(0).SoldEx
        Next Q

        Me.Enabled = True
        loadnote.Visible = False
        landPort = 0

        doctype = 9


        listForm.printtype()
        FILENAME = ""

        Activate()
        BringToFront()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Loads three years of mode 4 sales totals for a single stock file and prints them as report
    ''' doctype 20.
    ''' </summary>
    Private Sub filesalesgrphbut_Click(sender As Object, e As EventArgs)
        Dim fname1, taxyear1 As String
        fileListBx1.Focus()
        If (fileListBx1.SelectedIndex = -1) Or (Trim(fileListBx1.Text) = "") Then
            MsgBox("No File was selected", 16)
            Exit Sub
        End If

        FiletoBox1.Focus()

        ' Only one file may be graphed, so the source list's selection count is checked here, not
        ' the target list's.
        If fileListBx1.SelectedItems.Count > 1 Then
            MsgBox("More than One stock file was selected please select only One! ", 48, "Selected File")
            Exit Sub
        End If

        stockall = MsgBox("Press YES to Total all parts" & Chr(13) & "Press NO to Total only if tagged as 'Stock Held Item'.", 35, " PRINT LIST ")
        If stockall = 2 Then
            Exit Sub
        End If


        If stockall = 6 Then
        Else
            stockall = 0
        End If

        FiletoBox1.Focus()
        Me.Cursor = Cursors.WaitCursor
        loadnote.Visible = True
        Me.Enabled = False

        negtot = 0
        postot = 0
        tot = 0
        subtot = 0
        Gtot = 0

        fname1 = Trim(fileListBx1.Text)


        fname1 = BCaseF(Mid(fname1, 1, Len(fname1) - 4), 0, 0)
        FILENAME = BCaseF(fname1, 0, 0)

        ReDim salearay0(2)

        LOADpartTotal(FILENAME & ".Pbr", 4, partarayENDI, 448, taxyear)

        taxyear1 = Trim(Str(Val(taxyear) - 1))
        LOADpartTotal(FILENAME & ".Pbr", 4, partarayENDI, 448, taxyear1)

        taxyear1 = Trim(Str(Val(taxyear) - 2))
        LOADpartTotal(FILENAME & ".Pbr", 4, partarayENDI, 448, taxyear1)

        Me.Enabled = True
        loadnote.Visible = False
        landPort = 0

        doctype = 20


        listForm.printtype()
        Activate()
        BringToFront()
        FILENAME = ""
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Loads three years of mode 3 totals for a single stock file and prints them as report doctype
    ''' 21.
    ''' </summary>
    Private Sub fileCatGraphBut_Click(sender As Object, e As EventArgs)
        Dim fname1, taxyear1 As String
        fileListBx1.Focus()
        If (fileListBx1.SelectedIndex = -1) Or (Trim(fileListBx1.Text) = "") Then
            MsgBox("No File was selected", 16)
            Exit Sub
        End If

        FiletoBox1.Focus()

        If fileListBx1.SelectedItems.Count > 1 Then
            MsgBox("More than One stock file was selected please select only One! ", 48, "Selected File")
            Exit Sub
        End If

        stockall = MsgBox("Press YES to Total all parts" & Chr(13) & "Press NO to Total only if tagged as 'Stock Held Item'.", 35, " PRINT LIST ")
        If stockall = 2 Then
            Exit Sub
        End If


        If stockall = 6 Then
        Else
            stockall = 0
        End If

        FiletoBox1.Focus()
        Me.Cursor = Cursors.WaitCursor
        loadnote.Visible = True
        Me.Enabled = False

        negtot = 0
        postot = 0
        tot = 0
        subtot = 0
        Gtot = 0

        fname1 = Trim(fileListBx1.Text)


        fname1 = BCaseF(Mid(fname1, 1, Len(fname1) - 4), 0, 0)
        FILENAME = BCaseF(fname1, 0, 0)

        ' Gives 151 entries, 0 to 150, each with thirteen monthly slots, 0 to 12. They are
        ' allocated before loading so that LOADpartTotal can fill them by index.
        ReDim salearay0(150)
        For H = 0 To 150
            ReDim salearay0(H).salemonth0(12)
        Next H

        LOADpartTotal(FILENAME & ".Pbr", 3, partarayENDI, 448, taxyear)

        taxyear1 = Trim(Str(Val(taxyear) - 1))
        LOADpartTotal(FILENAME & ".Pbr", 3, partarayENDI, 448, taxyear1)

        taxyear1 = Trim(Str(Val(taxyear) - 2))
        LOADpartTotal(FILENAME & ".Pbr", 3, partarayENDI, 448, taxyear1)

        Me.Enabled = True
        loadnote.Visible = False
        landPort = 0

        doctype = 21

        listForm.printtype()
        FILENAME = ""

        Activate()
        BringToFront()
        Me.Cursor = Cursors.Default

    End Sub


    ''' <summary>
    ''' Shows the hovered or focused control's Tag in helpbox. sender.tag is resolved at run time
    ''' because sender is typed Object.
    ''' </summary>
    Private Sub copyExitBut_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mergeckBox9.MouseEnter, mergeckBox8.MouseEnter, fileListBx1.MouseEnter, fileListBx1.Enter, FiletoBox1.MouseEnter, FiletoBox1.Enter
        helpbox.Text = sender.tag

    End Sub

    Private Sub savesetupBut_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles notheldCk.MouseEnter, nonStockCk.MouseEnter, PDABut.MouseEnter
        helpbox.Text = sender.tag
    End Sub

    Private Sub taxfromBox_Enter(sender As Object, e As EventArgs)
        helpbox.Text = sender.tag

    End Sub

End Class
End Namespace
