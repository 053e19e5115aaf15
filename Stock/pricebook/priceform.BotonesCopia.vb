' These handlers on the price book form work on stock part files (".Pbr", fixed 448-byte random
' records) and per-tax-year sales files (".Pbs"). They set shared module state such as FILENAME,
' TOFILENAME, selectOpt, listtype, presetcopy, presetsales and delpart, load the needed part
' files, then show listForm and hide this form so listForm can do the work. The copy handlers load
' the destination file first into a sorted partcopy0 array, then load the source file into part0.
' Copy-all merges the sorted source against that destination and calls copypart with either the
' matching destination index or 0. Exiting saves setup record 1 before closing the application.
Imports System.IO

Namespace pricebook
Partial Public Class priceform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Made visible by up1By1But_Click in place of upBuyBut, so the mark panel's button starts the
    ''' one-by-one buy price update.
    ''' </summary>
    Friend WithEvents updatepartbut As System.Windows.Forms.Button
    ''' <summary>
    ''' Progress counter that copyAllBut_Click refreshes while it walks the source records, and sets
    ''' to the final record count at the end.
    ''' </summary>
    Friend WithEvents countlabel As System.Windows.Forms.Label

#Region "Up Part Price By %"

    ''' <summary>
    ''' Reuses MarkPanel for a one-by-one buy price update: shows the file-buy buttons, hides the
    ''' mark buttons, swaps upBuyBut for updatepartbut and puts the cursor in upBuyBox for the
    ''' percentage.
    ''' </summary>
    Private Sub up1By1But_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles up1By1But.Click


        Label56.Text = "Update Item Buy Prices 1 By 1"

        fileBuyButPanel.Visible = True
        markbutPanel.Visible = False
        ' The main button panel, the setup panel and the group option stay disabled until
        ' updatepartbut_Click turns them back on.
        buttonPanel.Enabled = False
        MarkPanel.Top = 150
        MarkPanel.Left = 60
        MarkPanel.Visible = True
        MarkPanel.BringToFront()
        groupCk.Enabled = False
        ' Group mode is unchecked and locked, because this path works item by item.
        groupCk.Checked = False
        howtoLabel.Visible = True
        updatepartbut.Visible = True
        upBuyBut.Visible = False
        asetupPanel.Enabled = False
        upBuyBox.Focus()

    End Sub

    ''' <summary>
    ''' Restores the controls that up1By1But_Click disabled, then reads the percentage with Val.
    ''' Non-numeric or empty text gives 0 (for example "abc" → 0), so no file is loaded and the form
    ''' stays open.
    ''' </summary>
    Private Sub updatepartbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        MarkPanel.Visible = False
        asetupPanel.Enabled = True
        buttonPanel.Enabled = True
        groupCk.Enabled = True
        OPT0.Checked = True
        PartUpPer = Val(upBuyBox.Text)

        If PartUpPer <> 0 Then

            ' These checks run in order and the last checked box wins: with both round and
            ' keep-sell checked, TwoDesPoints ends as 9. With none checked, it keeps whatever
            ' value it already had.
            If roundCk.Checked = True Then TwoDesPoints = 6
            If Plus5Ck.Checked = True Then TwoDesPoints = 8
            If keepsellCk.Checked = True Then TwoDesPoints = 9
            Me.Cursor = Cursors.WaitCursor
            LOADpartFile(FILENAME & ".Pbr", partarayENDI, 448)
            Dim infim5 As New System.IO.FileInfo(NetPath & FILENAME & taxyear & ".Pbs")
            ' The current tax year's sales file is looked up as NetPath & FILENAME & taxyear &
            ' ".Pbs", and resetsalesFile is called only when that file does not exist yet.
            If infim5.Exists() = False Then
                resetsalesFile(FILENAME & ".Pbr", FILENAME & taxyear & ".Pbs", 0, 0, saleLn)
            End If
            infim5 = Nothing

            amainpanel.Visible = True
            fileListBx1.Visible = True

            acopypanel.Visible = False
            asetupPanel.Visible = False
            ' selectOpt tells listForm which job to run: 1 here for the percentage update, 3 for
            ' stock take and 4 for a single-file copy.
            selectOpt = 1
            listtype = 1
            Me.Cursor = Cursors.Default
            listForm.Show()
            Me.Hide()
        End If


    End Sub

        ''' <summary>
        ''' Writes setup record 1 of "StkSetup.fil" from compsetupln, lets pending window messages
        ''' run, then exits the application and ends the process.
        ''' </summary>
        Private Sub mainExitbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim filename1 As String = "StkSetup.fil"
        Dim txtlen1 As Integer = 0
        Dim recnum1 As Integer = 1
        saveone(filename1, txtlen1, recnum1, 7, compsetupln)
        Application.DoEvents()
        Application.Exit()
        End
    End Sub

    Private Sub StockTakeBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        fileListBx1.Focus()
        ' The pin prompt appears only when a stock-change pin is set. PasswordForm runs in mode
        ' 16, and the handler quits if the form leaves password at 0.
        If Val(pinSetup0.pinChangeSk0) <> 0 Then
            PasswordForm.Label2.Text = "Stock Change Pin"
            password = 16
            PasswordForm.ShowDialog()
            Activate()
            BringToFront()
            If password = 0 Then Exit Sub
        End If
        If fileListBx1.SelectedItems.Count > 1 Then
            MsgBox("More than One stock file was selected, please select only One! ", MsgBoxStyle.Exclamation, "Selected File")
            Exit Sub
        End If
        If fileListBx1.SelectedIndex > -1 And Trim(fileListBx1.Text) <> "" Then
            Dim filename0 As String = Trim(fileListBx1.Text)
            ' Removes the last four characters (the extension) before normalising the case, e.g.
            ' "Tools.Pbr" (9 chars) → "Tools".
            filename0 = BCaseF(Mid(filename0, 1, Len(filename0) - 4), False, False)
            selectOpt = 3
            ' When the selected file is already the current FILENAME, the part and sales files are
            ' not reloaded and listForm opens at once.
            If FILENAME = filename0 Then
                listtype = 1
                listForm.Show()
                Me.Hide()
            Else
                FILENAME = BCaseF(filename0, False, False)
                Me.Cursor = Cursors.WaitCursor
                LOADpartFile(FILENAME & ".Pbr", partarayENDI, 448)
                Dim infim5 As New System.IO.FileInfo(NetPath & FILENAME & taxyear & ".Pbs")
                If infim5.Exists() = False Then
                    MsgBox("Starting new sales file", MsgBoxStyle.Information)
                    resetsalesFile(FILENAME & ".Pbr", FILENAME & taxyear & ".Pbs", 0, 0, saleLn)
                End If
                infim5 = Nothing

                listtype = 1
                listForm.Show()
                Me.Cursor = Cursors.Default
                Me.Hide()
            End If
        Else
            MsgBox("No File was selected", MsgBoxStyle.OkOnly)
        End If

    End Sub

    ''' <summary>
    ''' Copies parts from one source file in fileListBx1 to one destination in FiletoBox1. The
    ''' choices the user makes in the prompts are kept in presetcopy, delpart and presetsales for
    ''' listForm to use.
    ''' </summary>
    Private Sub CopyOneBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' delpart is reset first, so it stays 0 unless the user answers the delete prompt.
        delpart = 0
        fileListBx1.Focus()
        If fileListBx1.SelectedItems.Count > 1 Then
            MsgBox("More than One 'TO' stock file was selected please select only One! ", MsgBoxStyle.Exclamation, "Selected File")
            Exit Sub
        End If
        If fileListBx1.SelectedIndex = -1 Or Trim(fileListBx1.Text) = "" Then
            MsgBox("No File was selected", MsgBoxStyle.Critical)
            Exit Sub
        Else
            Dim filename0 As String = Trim(fileListBx1.Text)
            filename0 = BCaseF(Mid(filename0, 1, Len(filename0) - 4), False, False)
            FILENAME = BCaseF(filename0, False, False)
            FiletoBox1.Focus()
            If FiletoBox1.SelectedItems.Count > 1 Then
                MsgBox("More than One stock file was selected please select only One! ", MsgBoxStyle.Exclamation, "Selected File")
                Exit Sub
            End If
            If FiletoBox1.SelectedIndex = -1 Or Trim(FiletoBox1.Text) = "" Then
                MsgBox("No File was selected", MsgBoxStyle.Critical)
                Exit Sub
            End If
            TOFILENAME = Trim(FiletoBox1.Text)
            TOFILENAME = BCaseF(Mid(TOFILENAME, 1, Len(TOFILENAME) - 4), False, False)
            ' Both names have been normalised the same way, so differences only in the extension
            ' or in letter case still count as the same file here.
            If TOFILENAME = FILENAME Then
                MsgBox("You can not copy to the same stock file! ", MsgBoxStyle.Critical, " BAD SELECTION ")
                Exit Sub
            End If

            If CompSetup0.NoAskQuantity0 = "1" Then
                If MsgBox("The [ Don't ask for Quantity ] option is turned ON in setup, " + _
                          "if you wish to select the number of parts to copy then turn OFF this option!", MsgBoxStyle.Information + MsgBoxStyle.OkCancel, " HELP ") = MsgBoxResult.Cancel Then Exit Sub
            End If

            presetcopy = MsgBox("When copying set the number to copy at" + vbCr + "YES for the total in stock." + vbCr + "NO to copy 1 from stock.", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "DEFAULT QUANTITY")
            ' 6 is MsgBoxResult.Yes. The delete-after-copy question is asked only when the default
            ' is to copy the full stock quantity, and delpart then holds 6 or 7.
            If presetcopy = 6 Then delpart = MsgBox("After Copying Part Delete Part from Source File Only if no stock left" + vbCr + "YES to Delete." + vbCr + "NO to Keep.", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Delete Part after copy")

            presetsales = MsgBox("When copying Sales set to copy as below" + vbCr + "YES to overwrite to new Sales quantity." + vbCr + "NO to keep old Sales quantities.", MsgBoxStyle.Question + MsgBoxStyle.YesNo, " SET SALES ")
            '.............. HOW MANY PARTS ON stock FILE ...................
            FileOpen(2, NetPath & FILENAME & ".Pbr", OpenMode.Random, , OpenShare.LockReadWrite, 448)
            ' The record count is the file length divided by the 448-byte record size, formatted
            ' to a whole number. For example, 44800 bytes gives 100 records.
            partarayENDI = Format(LOF(2) / 448, "0")
            FileClose(2)
            '.............. HOW MANY PARTS ON TO stock FILENAME FILE ...................
            FileOpen(2, NetPath & TOFILENAME & ".Pbr", OpenMode.Random, , OpenShare.LockReadWrite, 448)
            copyarayENDI = Format(LOF(2) / 448, "0")
            FileClose(2)

            ' partcopy0 is sized to hold both files' record counts plus 10.
            ReDim partcopy0(partarayENDI + copyarayENDI + 10)
            Me.Cursor = Cursors.WaitCursor
            ' The destination is loaded first and copied out of part0 into partcopy0, because
            ' loading the source file next fills part0 again.
            LOADpartFile(TOFILENAME & ".Pbr", copyarayENDI, 448)
            Dim infim5 As New System.IO.FileInfo(NetPath & TOFILENAME & taxyear & ".Pbs")
            If infim5.Exists() = False Then
                MsgBox("Starting new sales file", MsgBoxStyle.Information)
                resetsalesFile(TOFILENAME & ".Pbr", TOFILENAME & taxyear & ".Pbs", 0, 0, saleLn)
            End If
            infim5 = Nothing

            For I = 1 To copyarayENDI
                partcopy0(I) = part0(I)
            Next
            ' Entries 1 to copyarayENDI are sorted. The search in copyAllBut_Click depends on them
            ' being in part-number order, and with 0 or 1 records there is nothing to sort.
            If copyarayENDI > 1 Then ArraySort(partcopy0, 1, 1, copyarayENDI)
            Me.Cursor = Cursors.WaitCursor
            LOADpartFile(FILENAME & ".Pbr", partarayENDI, 448)
            Dim infim6 As New System.IO.FileInfo(NetPath & FILENAME & taxyear & ".Pbs")
            If infim6.Exists() = False Then
                MsgBox("Starting new sales file", MsgBoxStyle.Information)
                resetsalesFile(FILENAME & ".Pbr", FILENAME & taxyear & ".Pbs", 0, 0, saleLn)
            End If
            infim6 = Nothing

            selectOpt = 4
            listtype = 1
            listForm.Show()
            Me.Cursor = Cursors.Default
            Me.Hide()
        End If
    End Sub

#Region "Copy all Files to a file"


    ''' <summary>
    ''' A double-click runs the select action only when the copy panel is hidden, so picking files
    ''' while copying does not trigger it.
    ''' </summary>
    Private Sub FileListBox_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fileListBx1.DoubleClick

        If acopypanel.Visible = False Then Selectbut_Click(sender, e)

    End Sub


    ''' <summary>
    ''' Copies every part from one or more selected source files into a single destination file. It
    ''' matches each part against the destination's sorted records and passes the match index, or 0
    ''' for no match, to copypart.
    ''' </summary>
    Private Sub copyAllBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim shoot As String
        fileListBx1.Focus()
        If fileListBx1.SelectedIndex = -1 Or Trim(fileListBx1.Text) = "" Then
            MsgBox("No File was selected", MsgBoxStyle.Critical)
            Exit Sub
        End If

        FiletoBox1.Focus()
        If FiletoBox1.SelectedItems.Count > 1 Then
            MsgBox("More than One 'TO' stock file was selected please select only One! ", MsgBoxStyle.Exclamation, "Selected File")
            Exit Sub
        End If
        If FiletoBox1.SelectedIndex = -1 Or Trim(FiletoBox1.Text) = "" Then
            MsgBox("No File was selected", MsgBoxStyle.Critical)
            Exit Sub
        End If
        TOFILENAME = Trim(FiletoBox1.Text)
        TOFILENAME = BCaseF(Mid(TOFILENAME, 1, Len(TOFILENAME) - 4), False, False)
        ' Every selected source is checked against the destination before anything is loaded, so a
        ' bad selection aborts with nothing copied.
        For Each I In fileListBx1.SelectedIndices
            shoot = fileListBx1.Items(I).ToString
            shoot = BCaseF(Mid(shoot, 1, Len(shoot) - 4), False, False)
            FILENAME = BCaseF(shoot, 0, 0)
            If TOFILENAME = FILENAME Then
                MsgBox("You can not copy to the same stock file! ", MsgBoxStyle.Critical, " BAD SELECTION ")
                Exit Sub
            End If
        Next

        '-----------------------------------------------------------------------------------
        presetcopy = MsgBox("When copying Stock set to copy as below" + vbCr + "YES to overwrite to new stock quantity." + vbCr + "NO to Add to stock quantities." + vbCr + "CANCEL to keep old stock quantities.", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, " SET STOCK QUANTITY ")

        presetsales = MsgBox("When copying Sales set to copy as below" + vbCr + "YES to overwrite to new Sales quantity." + vbCr + "NO to keep old Sales quantities.", MsgBoxStyle.Question + MsgBoxStyle.YesNo, " SET SALES ")

        For Each Q In fileListBx1.SelectedIndices
            shoot = fileListBx1.Items(Q).ToString
            shoot = BCaseF(Mid(shoot, 1, Len(shoot) - 4), False, False)
            FILENAME = BCaseF(shoot, 0, 0)
            '.............. HOW MANY PARTS ON stock FILE ...................
            FileOpen(2, NetPath & FILENAME & ".Pbr", OpenMode.Random, , OpenShare.LockReadWrite, 448)
            partarayENDI = Format(LOF(2) / 448, "0")
            FileClose(2)
            '.............. HOW MANY PARTS ON TO stock FILENAME FILE ...................
            FileOpen(2, NetPath & TOFILENAME & ".Pbr", OpenMode.Random, , OpenShare.LockReadWrite, 448)
            copyarayENDI = Format(LOF(2) / 448, "0")
            FileClose(2)
            ReDim partcopy0(partarayENDI + copyarayENDI + 10)

            Me.Cursor = Cursors.WaitCursor
            LOADpartFile(TOFILENAME & ".Pbr", copyarayENDI, 448)
            Dim infim5 As New System.IO.FileInfo(NetPath & TOFILENAME & taxyear & ".Pbs")
            If infim5.Exists() = False Then
                MsgBox("Starting new sales file", MsgBoxStyle.Information)
                resetsalesFile(TOFILENAME & ".Pbr", TOFILENAME & taxyear & ".Pbs", 0, 0, saleLn)
            End If
            infim5 = Nothing
            For I = 1 To copyarayENDI
                partcopy0(I) = part0(I)
            Next
            If copyarayENDI > 1 Then ArraySort(partcopy0, 1, 1, copyarayENDI)
            Me.Cursor = Cursors.WaitCursor
            LOADpartFile(FILENAME & ".Pbr", partarayENDI, 448)
            ' Arrays are reference types, so parttemp0 and part0 are the same array here, and
            ' sorting parttemp0 also reorders part0.
            parttemp0 = part0
            If partarayENDI > 1 Then ArraySort(parttemp0, 1, 1, partarayENDI)

            Dim infim6 As New System.IO.FileInfo(NetPath & FILENAME & taxyear & ".Pbs")
            If infim6.Exists() = False Then
                MsgBox("Starting new sales file", MsgBoxStyle.Information)
                resetsalesFile(FILENAME & ".Pbr", FILENAME & taxyear & ".Pbs", 0, 0, saleLn)
            End If
            infim6 = Nothing

            ' H is where the next destination search starts. Both lists are sorted, so each search
            ' resumes near where the previous part was placed.
            H = 1
            Me.Cursor = Cursors.Default
            Me.Enabled = False
            For J = 1 To partarayENDI
                I = I + 1
                If I > 10 Then
                    countlabel.Text = J.ToString
                    I = 0
                    Application.DoEvents()
                End If
                ' Records with a blank part number are skipped.
                If Trim(parttemp0(J).partnum0) = "" Then Continue For
                ' When the destination is empty, every source part is passed to copypart with 0.
                If copyarayENDI < 1 Then copypart(0) : Continue For
                For P = H To copyarayENDI
                    ' A match needs the part number, name and catalog number to be equal after
                    ' trimming and upper-casing. If only the part number agrees, the scan moves on
                    ' to the next destination entry.
                    If UCase(Trim(partcopy0(P).partnum0)) = UCase(Trim(parttemp0(J).partnum0)) Then
                        If UCase(Trim(partcopy0(P).partname0)) = UCase(Trim(parttemp0(J).partname0)) And _
                        UCase(Trim(partcopy0(P).catalogNum0)) = UCase(Trim(parttemp0(J).catalogNum0)) Then
                            copypart(P)
                            H = P

                            Exit For
                        End If
                    ElseIf UCase(Trim(partcopy0(P).partnum0)) > UCase(Trim(parttemp0(J).partnum0)) Then
                        copypart(0)

                        H = P - 1
                        Exit For
                    End If
                    ' Reaching the last destination entry without a match or a greater number also
                    ' means no match. The next search then starts again from 1.
                    If P = copyarayENDI Then
                        copypart(0)
                        H = 1
                        Exit For
                    End If
                Next

            Next
        Next
        Me.Enabled = True
        ' After the For loop ends, J is one past its limit, so this shows the record count of the
        ' last source file. For example, 250 records → "250".
        countlabel.Text = Str(J - 1)
        MsgBox("File copy all done", MsgBoxStyle.Exclamation, " COPY FILE ")
    End Sub

#End Region

#End Region

End Class
End Namespace
