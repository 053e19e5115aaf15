' Runs the price form's secondary buttons and panels. It shows hover help, opens the export/PDA
' panel and the markup panel, launches companion programs through loadprogram, and sends markup,
' buy-price and roll-back jobs to OptimisepartFile with an operation code and options read from
' the form's checkboxes. setexport writes one parttemp0 record into the shared ExportData0
' structure as fixed-width, delimited fields. Each panel that opens disables buttonPanel and the
' other panels, and only its exit handler turns them back on. Export and PDA import share
' exportPanel, so the labels, headck text and filebox are reset each time it opens.
Imports System.Data.OleDb
Imports System.IO
Namespace pricebook
Partial Public Class priceform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hover help shared by many controls: the sender is read late-bound and its Tag is copied into
    ''' helpbox. This works for any control type that has a Tag.
    ''' </summary>
    Private Sub OPT0_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        helpbox.Text = sender.tag
    End Sub
    Private Sub Selectbut_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        helpbox.Text = sender.tag
    End Sub
    Private Sub NewfileBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles chDatePriceCk.MouseEnter, chDateQTYCk.MouseEnter, groupComboBox.MouseEnter, groupCk.MouseEnter, optGrpCombo.MouseEnter, optGrpCk.MouseEnter, hotkeyCk.MouseEnter, Plus5Ck.MouseEnter, roundCk.MouseEnter, RmPriceCk.MouseEnter, CheckBox1.MouseEnter, optCHgroup.MouseEnter, GroupTOCombo.MouseEnter
        helpbox.Text = sender.tag
    End Sub
    ''' <summary>
    ''' gstck and saletaxck exclude each other. Clearing the other box raises its handler, but that
    ''' handler only acts when its box is checked, so the two handlers do not loop.
    ''' </summary>
    Private Sub gstck_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If gstck.Checked Then saletaxck.Checked = False
    End Sub
    Private Sub saletaxck_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If saletaxck.Checked Then gstck.Checked = False
    End Sub
    ''' <summary>
    ''' Resets the import count and runs mainbut_Click. It then shows Importform and hides this form
    ''' rather than closing it, so the form's state stays in place for when it is shown again.
    ''' </summary>
    Private Sub importButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Importform.countbox.Text = "0"
        Cursor = Cursors.Default
        mainbut_Click(sender, e)
        Importform.Show()
        Hide()
    End Sub
    Private Sub calcubut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' calc.exe is the only launch in this class that passes 1 as loadprogram's second
        ' argument; every other launcher passes 0.
        loadprogram("calc.exe", 1, " ")
    End Sub
    ''' <summary>
    ''' Closes the shared export/PDA panel. It also re-enables asetupPanel, which PDABut disables
    ''' but exportButton leaves enabled.
    ''' </summary>
    Private Sub exportExitBut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        exportPanel.Visible = False
        buttonPanel.Enabled = True
        amainpanel.Enabled = True
        asetupPanel.Enabled = True
    End Sub
    ''' <summary>
    ''' Fills ExportData0 from parttemp0(j). Each field is padded on the right to a fixed width, cut
    ''' to exactly that width with Mid, and then given Chr(delimit). Example: partnum0 "AB,12"
    ''' becomes "AB-12" followed by 10 spaces (15 characters), then the delimiter. With delimit 44
    ''' (a comma), free-text fields have their own commas changed to "-" or "." so they cannot split
    ''' a record. Numeric fields are not scanned for commas.
    ''' </summary>
    Private Sub setexport(ByVal j As Integer, ByVal delimit As Integer)
        ' If any step fails, for example PadRight on a Nothing field, control jumps to nextrec.
        ' The message names the index and part number, and ExportData0 keeps whatever fields were
        ' already set for this record.
        On Error GoTo nextrec

        ' Rub is set before any formatting so that the error message can name the failing part.
        Rub = "   " & parttemp0(j).partnum0
        ExportData0.partnum0 = Mid(parttemp0(j).partnum0.PadRight(15), 1, 15)
        ExportData0.partnum0 = Replace(ExportData0.partnum0, ",", "-") & Chr(delimit)
        ExportData0.catalog0 = Mid(parttemp0(j).catalogNum0.PadRight(20), 1, 20)
        ExportData0.catalog0 = Replace(ExportData0.catalog0, ",", "-") & Chr(delimit)
        ExportData0.group0 = Mid(parttemp0(j).groupNam0.PadRight(15), 1, 15)
        ExportData0.group0 = Replace(ExportData0.group0, ",", ".") & Chr(delimit)
        ExportData0.des0 = Mid(parttemp0(j).partname0.PadRight(45), 1, 45)
        ExportData0.des0 = Replace(ExportData0.des0, ",", ".") & Chr(delimit)
        ExportData0.buy0 = Mid(parttemp0(j).buy0.PadRight(10), 1, 10) & Chr(delimit)
        ExportData0.cost0 = Mid(parttemp0(j).cost0.PadRight(10), 1, 10) & Chr(delimit)
        ExportData0.tax0 = Mid(parttemp0(j).tax0.PadRight(4), 1, 4) & Chr(delimit)
        ' Val gives 0 for blank or non-numeric text, so those records are exported as "GST". Only
        ' a nonzero TaxBeforMarkup0 gives "NO ".
        If Val(parttemp0(j).TaxBeforMarkup0) = 0 Then
            ExportData0.gst0 = "GST" & Chr(delimit)
        Else
            ExportData0.gst0 = "NO " & Chr(delimit)
        End If
        ExportData0.Wsale0 = Mid(parttemp0(j).wholeSale0.PadRight(10), 1, 10) & Chr(delimit)
        ExportData0.bulk0 = Mid(parttemp0(j).Bulk0.PadRight(10), 1, 10) & Chr(delimit)
        ExportData0.trade0 = Mid(parttemp0(j).Trade0.PadRight(10), 1, 10) & Chr(delimit)
        ExportData0.retail0 = Mid(parttemp0(j).Retail0.PadRight(10), 1, 10) & Chr(delimit)
        ExportData0.points0 = Mid(parttemp0(j).Points0.PadRight(6), 1, 6) & Chr(delimit)
        ExportData0.stock0 = Mid(parttemp0(j).Stock0.PadRight(8), 1, 8) & Chr(delimit)
        ExportData0.order0 = Mid(parttemp0(j).OnOrder0.PadRight(6), 1, 6) & Chr(delimit)
        ExportData0.pack0 = Mid(parttemp0(j).PerPack0.PadRight(6), 1, 6) & Chr(delimit)
        ExportData0.held0 = Mid(parttemp0(j).NormHeld0.PadRight(6), 1, 6) & Chr(delimit)
        ExportData0.reOrd0 = Mid(parttemp0(j).ReOrderAt0.PadRight(6), 1, 6) & Chr(delimit)
        ' bin0 is cut to 6 characters before commas are replaced, so the replacement never changes
        ' the width.
        ExportData0.bin0 = Mid(parttemp0(j).bin0.PadRight(6), 1, 6)
        ExportData0.bin0 = Replace(ExportData0.bin0, ",", ".") & Chr(delimit)
        ExportData0.supp0 = Mid(parttemp0(j).SuppAct0.PadRight(5), 1, 5) & Chr(delimit)
        ExportData0.cat0 = Mid(parttemp0(j).categoryNum0.PadRight(3), 1, 3) & Chr(delimit)
        ExportData0.weight0 = Mid(parttemp0(j).Weight0.PadRight(8), 1, 8) & Chr(delimit)
        ExportData0.Height0 = Mid(parttemp0(j).Height0.PadRight(4), 1, 4) & Chr(delimit)
        ExportData0.Width0 = Mid(parttemp0(j).Width0.PadRight(4), 1, 4) & Chr(delimit)
        ExportData0.depth0 = Mid(parttemp0(j).Thick0.PadRight(4), 1, 4) & Chr(delimit)
        ExportData0.picture0 = Replace(Mid(parttemp0(j).partpict0.PadRight(35), 1, 35), ",", ".") & Chr(delimit)
        ExportData0.note0 = Mid(parttemp0(j).partnote0.PadRight(50), 1, 50)
        ' The note is the last field and ends with vbCrLf instead of the delimiter, which puts one
        ' record on each line.
        ExportData0.note0 = Replace(ExportData0.note0, ",", ".") & vbCrLf
        Exit Sub
nextrec:
        MsgBox("error in setexport" & j.ToString & Rub)
    End Sub
    Private Sub doExportBut_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles commaOpt.MouseEnter, commaOpt.Enter
        helpbox.Text = sender.tag
    End Sub
    Private Sub Credbut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        loadprogram("creditors.exe", 0, " ")
    End Sub
    Private Sub abkbut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        loadprogram("Ledger.exe", 0, " ")
    End Sub
    Private Sub lettbut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        loadprogram("Designer.exe", 0, " ")
    End Sub
    Private Sub invbut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        loadprogram("Invoice.exe", 0, " ")
    End Sub
    Private Sub ordbut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        loadprogram("Order.exe", 0, " ")
    End Sub
    Private Sub phonebut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        loadprogram("Phone.exe", 0, " ")
    End Sub
    Private Sub amainpanel_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If amainpanel.Visible Then fileListBx1.Height = 315
    End Sub
    ''' <summary>
    ''' If a stock-change pin is set, password is set to 16 and the modal PasswordForm is shown. The
    ''' export goes ahead only if password is nonzero after the dialog closes. Activate and
    ''' BringToFront return focus to this form once the modal dialog closes.
    ''' </summary>
    Private Sub exportButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles exportButton.Click
        If Val(pinSetup0.pinChangeSk0) <> 0 Then
            'changed stock password
            PasswordForm.Label2.Text = "Stock Change Pin"
            password = 16
            PasswordForm.ShowDialog()
            Activate()
            BringToFront()
            If password = 0 Then Exit Sub
        End If
        ' Default export target is Stock.Txt under NetPath. The labels and headck text are
        ' rewritten here because PDABut reuses the same panel with different wording.
        filebox.Text = NetPath & "Stock.Txt"
        Label40.Text = "Export Price Files"
        Label41.Text = "Export to file name"
        headck.Text = "Include Headers"
        exportPanel.Top = 130
        exportPanel.Left = 210
        exportPanel.Visible = True
        buttonPanel.Enabled = False
        amainpanel.Enabled = False
        exportPanel.BringToFront()
    End Sub
    Private Sub noteBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        C1Spell1.CheckTyping(noteBox2)
    End Sub
    Private Sub helpBut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        loadhelp("stmain.htm")
    End Sub
    ''' <summary>
    ''' Escape runs the main button handler and F1 opens help. SuppressKeyPress stops the key from
    ''' also reaching the focused control. A literal 0 is passed as the sender because neither
    ''' handler is given a control.
    ''' </summary>
    Private Sub priceform_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyData = Keys.Escape Then
            mainbut_Click(0, e)
            e.SuppressKeyPress = True
        End If
        If e.KeyData = Keys.F1 Then
            helpBut_Click(0, e)
            e.SuppressKeyPress = True
        Else
        End If
    End Sub
    Private Sub diraybut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        loadprogram("Diary.exe", 0, " ")
    End Sub
    Private Sub pointbut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        loadprogram("point.exe", 0, " ")
    End Sub
    ''' <summary>
    ''' Undoes EditMarkupBUT: hides MarkPanel and re-enables the two panels it disabled.
    ''' </summary>
    Private Sub markexitbut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles markexitBut.Click
        MarkPanel.Visible = False
        asetupPanel.Enabled = True
        buttonPanel.Enabled = True
    End Sub
    ''' <summary>
    ''' Puts MarkPanel into markup mode by hiding the buy-price button panel and showing the markup
    ''' buttons. groupCk is enabled so the change can be limited to one group.
    ''' </summary>
    Private Sub EditMarkupBUT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditMarkupBUT.Click
        Label56.Text = "Update Markups"
        fileBuyButPanel.Visible = False
        markbutPanel.Visible = True
        buttonPanel.Enabled = False
        MarkPanel.Top = 160
        MarkPanel.Left = 20
        MarkPanel.Visible = True
        MarkPanel.BringToFront()
        groupCk.Enabled = True
        asetupPanel.Enabled = False
    End Sub
    ''' <summary>
    ''' Applies the markup change to one price level as operation 12; B, T and R do the same with
    ''' codes 13, 14 and 15. mark is the new markup, and mark0 is the existing markup to match, with
    ''' "#" meaning -10000. rd is 0, 6 (round) or 8 (plus 5). grp is a single space when no group
    ''' filter is set.
    ''' </summary>
    Private Sub WmarkBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WmarkBut.Click
        Cursor = Cursors.WaitCursor
        OPT0.Checked = True
        ' Val returns 0 for text that is not a number, so input is rejected when it reads as zero
        ' but is not literally "0". Example: "abc" or "0.0" both give 0, and neither equals "0",
        ' so the handler beeps and exits.
        If CDec(Val(addMBox.Text)) = 0 And Trim(addMBox.Text) <> "0" Then
            Beep()
            Cursor = Cursors.Default
            Exit Sub
        End If
        Dim mark As Decimal = Val(addMBox.Text)
        Dim mark0 As Decimal = Val(fromMBox.Text)
        If Trim(fromMBox.Text) = "#" Then mark0 = -10000
        Dim rd As Integer = 0
        If roundCk.Checked = True Then rd = 6
        ' Plus5Ck is checked after roundCk, so if both are ticked rd ends as 8.
        If Plus5Ck.Checked = True Then rd = 8
        Dim remPrice As Integer
        If RmPriceCk.Checked = True Then remPrice = 1 Else remPrice = 0
        Dim grp As String
        If groupCk.Checked = False Then grp = " " Else grp = UCase(Trim(groupComboBox.Text))
        ' 448 is passed unchanged by every OptimisepartFile call in this class. Only the operation
        ' code and options differ.
        OptimisepartFile(FILENAME & ".Pbr", partarayENDI, 12, 448, mark0, mark, remPrice, rd, grp, "")
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Same steps as WmarkBut_Click with operation code 13.
    ''' </summary>
    Private Sub BmarkBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BmarkBut.Click
        Cursor = Cursors.WaitCursor
        OPT0.Checked = True
        If CDec(Val(addMBox.Text)) = 0 And Trim(addMBox.Text) <> "0" Then
            Beep()
            Cursor = Cursors.Default
            Exit Sub
        End If
        Dim mark As Decimal = Val(addMBox.Text)
        Dim mark0 As Decimal = Val(fromMBox.Text)
        If Trim(fromMBox.Text) = "#" Then mark0 = -10000
        Dim rd As Integer = 0
        If roundCk.Checked = True Then rd = 6
        If Plus5Ck.Checked = True Then rd = 8
        Dim remPrice As Integer
        If RmPriceCk.Checked = True Then remPrice = 1 Else remPrice = 0
        Dim grp As String
        If groupCk.Checked = False Then grp = " " Else grp = UCase(Trim(groupComboBox.Text))
        OptimisepartFile(FILENAME & ".Pbr", partarayENDI, 13, 448, mark0, mark, remPrice, rd, grp, "")
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Same steps as WmarkBut_Click with operation code 14.
    ''' </summary>
    Private Sub TmarkBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TmarkBut.Click
        Cursor = Cursors.WaitCursor
        OPT0.Checked = True
        If CDec(Val(addMBox.Text)) = 0 And Trim(addMBox.Text) <> "0" Then
            Beep()
            Cursor = Cursors.Default
            Exit Sub
        End If
        Dim mark As Decimal = Val(addMBox.Text)
        Dim mark0 As Decimal = Val(fromMBox.Text)
        If Trim(fromMBox.Text) = "#" Then mark0 = -10000
        Dim rd As Integer = 0
        If roundCk.Checked = True Then rd = 6
        If Plus5Ck.Checked = True Then rd = 8
        Dim remPrice As Integer
        If RmPriceCk.Checked = True Then remPrice = 1 Else remPrice = 0
        Dim grp As String
        If groupCk.Checked = False Then grp = " " Else grp = UCase(Trim(groupComboBox.Text))
        OptimisepartFile(FILENAME & ".Pbr", partarayENDI, 14, 448, mark0, mark, remPrice, rd, grp, "")
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Same steps as WmarkBut_Click with operation code 15.
    ''' </summary>
    Private Sub RmarkBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RmarkBut.Click
        Cursor = Cursors.WaitCursor
        OPT0.Checked = True
        If CDec(Val(addMBox.Text)) = 0 And Trim(addMBox.Text) <> "0" Then
            Beep()
            Cursor = Cursors.Default
            Exit Sub
        End If
        Dim mark As Decimal = Val(addMBox.Text)
        Dim mark0 As Decimal = Val(fromMBox.Text)
        If Trim(fromMBox.Text) = "#" Then mark0 = -10000
        Dim rd As Integer = 0
        If roundCk.Checked = True Then rd = 6
        If Plus5Ck.Checked = True Then rd = 8
        Dim remPrice As Integer
        If RmPriceCk.Checked = True Then remPrice = 1 Else remPrice = 0
        Dim grp As String
        If groupCk.Checked = False Then grp = " " Else grp = UCase(Trim(groupComboBox.Text))
        OptimisepartFile(FILENAME & ".Pbr", partarayENDI, 15, 448, mark0, mark, remPrice, rd, grp, "")
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Runs a roll-back as operation 16, with mark, remPrice and rd all 0. A blank key defaults to
    ''' month*31+day; for example 5 March gives 3*31+5 = 98. The button stays disabled after each
    ''' run until rollBkBox is entered again.
    ''' </summary>
    Private Sub rollBkBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rollBkBut.Click
        Cursor = Cursors.WaitCursor
        If rollBkBox.Text.Trim = "" Then
            rollBkBox.Text = Trim(Str(Month(Date.Now) * 31 + Microsoft.VisualBasic.DateAndTime.Day(Date.Now))) 'give a default value
        End If
        rollBack = rollBkBox.Text.Trim
        rollBkBut.Enabled = False
        OPT0.Checked = True ' for update routine
        Dim mark0 As Decimal = Val(fromMBox.Text)
        ' The confirmation is checked before the "#" conversion. Val("#") is 0, so "#" skips the
        ' prompt and is then turned into -10000. If the user cancels, rollBack has already been
        ' stored and the button stays disabled.
        If mark0 <> 0 Then
            If MsgBox("Roll back only with set markup of " & Trim(fromMBox.Text) _
                                       & " has been set." & "  This will be matched to the Retail markup only", MsgBoxStyle.Question + MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                Cursor = Cursors.Default
                Exit Sub
            End If
        End If
        If Trim(fromMBox.Text) = "#" Then mark0 = -10000
        Dim grp As String
        If groupCk.Checked = False Then grp = " " Else grp = UCase(Trim(groupComboBox.Text))
        OptimisepartFile(FILENAME & ".Pbr", partarayENDI, 16, 448, mark0, 0, 0, 0, grp, "")
        Cursor = Cursors.Default
    End Sub
    Private Sub markexitBut_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditMarkupBUT.MouseEnter, WmarkBut.MouseEnter, RmarkBut.MouseEnter, TmarkBut.MouseEnter, BmarkBut.MouseEnter, markexitBut.MouseEnter, addMBox.MouseEnter, fromMBox.MouseEnter, upBuyBut.MouseEnter, rollBkBut.MouseEnter, rollBkBox.MouseEnter
        helpbox.Text = sender.tag
    End Sub
    ''' <summary>
    ''' The button rises to Top 1 on hover and drops back to 3 on leave, giving a raised look.
    ''' </summary>
    Private Sub mainbut_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        sender.top = 1
        helpbox.Text = sender.tag
    End Sub
    Private Sub mainbut_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        sender.top = 3
    End Sub
    Private Sub wagesbut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        loadprogram("Wages.exe", 0, " ")
    End Sub
    Private Sub memoBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles memoBut.Click
        loadprogram("MemoMail.exe", 0, " ")
    End Sub
    Private Sub menuBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuBut.Click
        loadprogram("Menu.exe", 0, " ")
    End Sub
    Private Sub menuBut_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuBut.MouseEnter, memoBut.MouseEnter
        helpbox.Text = sender.tag
    End Sub
    ''' <summary>
    ''' The group combo and its label follow groupCk. The markup handlers read the combo only when
    ''' groupCk is checked.
    ''' </summary>
    Private Sub groupCk_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles groupCk.CheckedChanged
        If groupCk.Checked = True Then
            groupComboBox.Enabled = True
            Label16.Enabled = True
        Else
            groupComboBox.Enabled = False
            Label16.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Unchecking also clears optCHgroup, which raises its handler. GroupTOCombo is disabled
    ''' directly as well.
    ''' </summary>
    Private Sub optGrpCk_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optGrpCk.CheckedChanged
        If optGrpCk.Checked = True Then
            optGrpCombo.Enabled = True
            optCHgroup.Enabled = True
        Else
            optGrpCombo.Enabled = False
            GroupTOCombo.Enabled = False
            optCHgroup.Enabled = False
            optCHgroup.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' GroupTOCombo is usable only while both optCHgroup and optGrpCk are checked.
    ''' </summary>
    Private Sub optCHgroup_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optCHgroup.CheckedChanged
        If optCHgroup.Checked = True And optGrpCk.Checked = True Then
            GroupTOCombo.Enabled = True
        Else
            GroupTOCombo.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Updates buy prices as operation 11. The amount from upBuyBox goes in the slot where the
    ''' markup handlers pass mark0. A zero or non-numeric amount puts focus back on the box without
    ''' a beep.
    ''' </summary>
    Private Sub upBuyBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upBuyBut.Click
        Dim Grp As String
        Dim mark As Decimal = CDec(Val(upBuyBox.Text))
        If mark = 0 Then
            upBuyBox.Focus()
            Exit Sub
        End If
        Cursor = Cursors.WaitCursor
        Dim rd As Integer
        If roundCk.Checked = True Then rd = 6
        If Plus5Ck.Checked = True Then rd = 8
        ' keepsellCk is checked last, so it gives rd 9 and overrides round (6) or plus 5 (8).
        If keepsellCk.Checked = True Then rd = 9
        If groupCk.Checked = False Then Grp = " " Else Grp = UCase(Trim(groupComboBox.Text))
        OptimisepartFile(FILENAME & ".Pbr", partarayENDI, 11, 448, mark, 0, 0, rd, Grp, "")

        ' Unlike the markup buttons, this job closes MarkPanel and re-enables the panels when it
        ' finishes.
        MarkPanel.Visible = False
        asetupPanel.Enabled = True
        buttonPanel.Enabled = True
        Cursor = Cursors.Default
        OPT0.Checked = True
    End Sub
    Private Sub soundCk_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' keepsellCk excludes the two rounding options. roundCk and Plus5Ck do not exclude each other,
    ''' so both can be ticked, and then Plus5Ck decides rd.
    ''' </summary>
    Private Sub keepsellCk_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles keepsellCk.CheckedChanged
        If keepsellCk.Checked = True Then
            roundCk.Checked = False
            Plus5Ck.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' One handler serves both rounding boxes. Ticking either one clears keepsellCk, and clearing
    ''' never triggers further changes because each handler acts only when its box is checked.
    ''' </summary>
    Private Sub roundCk_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Plus5Ck.CheckedChanged, roundCk.CheckedChanged
        If sender.Checked = True Then keepsellCk.Checked = False
    End Sub
    ''' <summary>
    ''' Uses the export panel for PDA stock import behind the same pin check as export. filebox is
    ''' filled from the PDA data path, and headck now chooses between adding to stock and
    ''' overwriting it. asetupPanel is disabled here and re-enabled by exportExitBut.
    ''' </summary>
    Private Sub PDABut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PDABut.Click
        If Val(pinSetup0.pinChangeSk0) <> 0 Then
            'changed stock password
            PasswordForm.Label2.Text = "Stock Change Pin"
            password = 16
            PasswordForm.ShowDialog()
            Activate()
            BringToFront()
            If password = 0 Then Exit Sub
        End If
        asetupPanel.Enabled = False
        filebox.Text = Trim(CompSetup0.PDAdataPath0)
        Label40.Text = "Import PDA Stock Data File"
        Label41.Text = "Import from file name"
        headck.Text = "Tick to Add Stock to current totals" & vbCr & "Un-tick to over write Stock."
        exportPanel.Top = 130
        exportPanel.Left = 110
        exportPanel.Visible = True
        buttonPanel.Enabled = False
        amainpanel.Enabled = False
        exportPanel.BringToFront()
    End Sub
    ''' <summary>
    ''' Entering the roll-back box fills in the month*31+day default if the box is blank, stores it
    ''' in rollBack and re-enables rollBkBut, which rollBkBut_Click disables.
    ''' </summary>
    Private Sub rollBkBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles rollBkBox.Enter
        If rollBkBox.Text.Trim = "" Then
            rollBkBox.Text = Trim(Str(Month(Date.Now) * 31 + Microsoft.VisualBasic.DateAndTime.Day(Date.Now))) 'give a default value
        End If
        rollBack = rollBkBox.Text.Trim
        rollBkBut.Enabled = True
    End Sub
End Class
End Namespace
