' Namespace-level overview: the listForm partial bulk-edits one chosen field across every selected
' row of Listall and writes each changed record back to the random-access .Pbr file, and it starts
' several list printouts. The edit handler works out which field from the clicking control's name,
' gets the new value from a prompt or picker dialog, then reads, changes and rewrites each
' selected record while keeping part0 and parttemp0 in step. The print handlers only set the
' shared values printselect, stockall, stockheld, landPort and doctype (and clear CNT) before
' calling printtype, so those values must be assigned before that call.
Namespace pricebook
Partial Public Class listForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One handler serves every field label and the supplier, group and category buttons. The
    ''' sender's Name decides which record field is overwritten, and its Text is offered as the
    ''' prompt's default value.
    ''' </summary>
    Private Sub PricelistBoxs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles messageLabel.Click, taxLabel.Click, tradeLabel.Click, bulkLabel.Click, NormLabel.Click, OrderLabel.Click, PackLabel.Click, wsaleLabel.Click, costLabel.Click, ReorderLabel.Click, retailLabel.Click,
            BuyLabel.Click, bkorderLabel.Click, WeightLabel.Click, HeightLabel.Click, WidthLabel.Click, DepthLabel.Click, ChSuppBut.Click, ChGroupBut.Click, ChCatBut.Click

        Dim su As Decimal
        ' A nonzero stock-change pin forces the password dialog. password is set to 16 before the
        ' dialog and read back afterwards, and a result of 0 cancels the whole edit.
        If Not Val(pinSetup0.pinChangeSk0) = 0 Then

            PasswordForm.Label2.Text = "Stock Change Pin"

            password = 16
            PasswordForm.ShowDialog()
            Me.Activate()
            Me.BringToFront()
            If password = 0 Then
                Exit Sub
            End If
        End If

        If Listall.Items.Count = 0 Then
            MsgBox("No Items In List ")
            Exit Sub

        End If

        If Listall.SelectedIndices.Count = 0 Then
            MsgBox("No Record Was Not Selected")
            Exit Sub
        End If

        ' The focused row must also be selected. Its record also supplies the default in the
        ' re-order prompt.
        listindex = Listall.FocusedItem.Index
        If Listall.Items(listindex).Selected = False Then
            MsgBox("The last Record selected is not highlight.  Please Re-Select!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' CNT encodes the target field by range: 1-7 are prices and tax (these also restamp
        ' PartDate0), 8-11 are stock quantities, 12-13 are free text, 14-17 are dimensions, 18 is
        ' stock, and 19-21 are supplier, group and category. The range checks below depend on this
        ' numbering.
        CNT = 0
        If sender.name.ToString = "BuyLabel" Then CNT = 1 : D = "Buy Price"
        If sender.name.ToString = "costLabel" Then CNT = 2 : D = "Cost Price"
        If sender.name.ToString = "wsaleLabel" Then CNT = 3 : D = "Wholesale Price"

        If sender.name.ToString = "bulkLabel" Then CNT = 4 : D = "Bulk Price"
        If sender.name.ToString = "tradeLabel" Then CNT = 5 : D = "Trade Price"
        If sender.name.ToString = "retailLabel" Then CNT = 6 : D = "Retail Price"

        If sender.name.ToString = "taxLabel" Then CNT = 7 : D = "Tax Rate"

        If sender.name.ToString = "OrderLabel" Then CNT = 8 : D = "On Order"
        If sender.name.ToString = "NormLabel" Then CNT = 9 : D = "Normally Held"
        If sender.name.ToString = "bkorderLabel" Then CNT = 10 : D = "Back Order"
        If sender.name.ToString = "ReorderLabel" Then CNT = 11 : D = "Re-Order At"
        If sender.name.ToString = "PackLabel" Then CNT = 12 : D = "Per Pack"
        If sender.name.ToString = "messageLabel" Then CNT = 13 : D = "Notes"
        If sender.name.ToString = "WeightLabel" Then CNT = 14 : D = "Weight Kg"
        If sender.name.ToString = "HeightLabel" Then CNT = 15 : D = "Height mm"
        If sender.name.ToString = "WidthLabel" Then CNT = 16 : D = "Width mm"
        If sender.name.ToString = "DepthLabel" Then CNT = 17 : D = "Depth mm"

        If sender.name.ToString = "qutstockbut" Then CNT = 18 : D = "Stock"
        If sender.name.ToString = "ChSuppBut" Then CNT = 19 : D = "Supplier"
        If sender.name.ToString = "ChGroupBut" Then CNT = 20 : D = "Group"
        If sender.name.ToString = "ChCatBut" Then CNT = 21 : D = "Category"

        ' Val reads only the leading number, so "12.5kg" gives 12.5 and text with no leading
        ' number gives 0. Blank or cancelled input leaves the records untouched.
        If CNT > 0 And CNT < 8 Then
            Rub = InputBox("Input New Amount For " & D & vbCr & "Press OK to Change Selected Items Only", "  " & Listall.SelectedIndices.Count.ToString & " Items were selected to change " & D, sender.text.ToString)
            If Rub.Trim = "" Then Exit Sub
            su = Val(Rub)
        End If

        If CNT > 7 And CNT < 11 Then
            Rub = InputBox("Input Stock Amount For " & D & vbCr & "Press OK to Change Selected Items Only", "  " & Listall.SelectedIndices.Count.ToString & " Items were selected to change " & D, sender.text.ToString)
            If Rub.Trim = "" Then Exit Sub
            su = Val(Rub)
        End If

        If CNT > 10 And CNT < 12 Then

            ' parttemp0 is indexed one above the list row, so the focused row's current ReOrderAt0
            ' becomes the default value.
            Rub = InputBox("THIS BOX SHOWS PARTS THAT NEED TO BE RE-ORDERED and CAN NOT BE CHANGED. " & vbCr & _
                    "HOWEVER you can change the [Reorder At] Amount Here!" & vbCr & "Press OK to Change Selected Items Only", _
            "  " & Listall.SelectedIndices.Count.ToString & " Items were selected to change " & D, parttemp0(Listall.FocusedItem.Index + 1).ReOrderAt0)

            If Rub.Trim = "" Then Exit Sub
            su = Val(Rub)
        End If

        ' Text fields keep Rub as the value and add a trailing space. su stays 0 on this path.
        If CNT > 11 And CNT < 14 Then
            Rub = InputBox("Input Text For " & D & vbCr & "Press OK to Change Selected Items Only", "  " & Listall.SelectedIndices.Count.ToString & " Items were selected to change " & D, sender.text.ToString)
            If Rub.Trim = "" Then Exit Sub
            If CNT = 11 Then Rub = Rub.Trim.ToUpper
            Rub = Rub & " "
        End If

        If CNT > 13 And CNT < 18 Then
            Rub = InputBox("Input size Amount For " & D & vbCr & "Press OK to Change Selected Items Only", "  " & Listall.SelectedIndices.Count.ToString & " Items were selected to change " & D, sender.text.ToString)
            If Rub.Trim = "" Then Exit Sub
            su = Val(Rub)
        End If

        If CNT = 18 Then
            Rub = InputBox("Input New Amount of " & D & vbCr & "Press OK to Change Selected Items Only", "  " & Listall.SelectedIndices.Count.ToString & " Items were selected to change " & D, "")
            If Rub.Trim = "" Then Exit Sub

            su = Val(Rub)


        End If

        ' catlistType 0 makes catsuppform work with suppliers. A positive custnum afterwards is
        ' stored as the supplier value, and zero means nothing was picked.
        If CNT = 19 Then '''VENDOR
            catlistType = 0

            catsuppform.ShowDialog()
            Me.Activate()
            Me.BringToFront()
            If custnum > 0 Then
                Dim rnam As String = "Snamedata.bw3"
                Dim K As Integer
                loadone(rnam, K, custnum, 10, custln)

                su = Val(custnum)

            Else
                Exit Sub
            End If
        End If
        ' The group name is taken from Rub after groupForm closes. A blank Rub ends the edit.
        If CNT = 20 Then '''GROUP
            groupForm.ShowDialog()
            Me.Activate()
            Me.BringToFront()
            If Rub.Trim = "" Then Exit Sub
        End If

        ' catlistType 1 switches the same picker to categories. catnum must be positive to
        ' continue.
        If CNT = 21 Then '''category
            catlistType = 1
            catsuppform.ShowDialog()
            Me.Activate()
            Me.BringToFront()

            If catnum > 0 Then
                su = Val(catnum)
            Else
                Exit Sub
            End If
        End If

        ' J is 1-based: row J-1 of Listall pairs with parttemp0(J), and temparayENDI is the last
        ' index.
        J = 1
        Dim Rettry As Integer = 0
        ' Set before FileOpen, so a lock held by another user is retried as well.
        On Error GoTo GetitErr
        ' Records are 448 bytes long. LockReadWrite stops other users from opening the file until
        ' FileClose, which is why a lock taken by someone else is retried in GetitErr.
        FileOpen(1, NetPath & FILENAME & ".Pbr", OpenMode.Random, OpenAccess.Default, OpenShare.LockReadWrite, 448)
        Do Until J > temparayENDI
            If Listall.Items(J - 1).Selected = True Then

                ' The record is re-read from disk using its stored record number, so only the
                ' chosen field is replaced and every other field keeps what the file holds.
                partrecnum = Val(parttemp0(J).recordNum0)

                FileGet(1, partrec0, partrecnum)

                ' "0.00##" keeps two to four decimals, so 12.5 becomes "12.50" and 1.23456 becomes
                ' "1.2346".
                If CNT = 1 Then partrec0.buy0 = Format(Val(su), "0.00##")
                If CNT = 2 Then partrec0.cost0 = Format(Val(su), "0.00##")

                If CNT = 3 Then partrec0.wholeSale0 = Format(Val(su), "0.00##")

                If CNT = 4 Then partrec0.Bulk0 = Format(Val(su), "0.00##")
                If CNT = 5 Then partrec0.Trade0 = Format(Val(su), "0.00##")
                If CNT = 6 Then partrec0.Retail0 = Format(Val(su), "0.00##")

                ' "0.##" keeps at most two decimals, so 0.333 becomes "0.33".
                If CNT = 7 Then partrec0.tax0 = Format(Val(su), "0.##")

                ' Price and tax changes restamp PartDate0 as a two-digit month, a dash and the
                ' year's last two digits. Str adds a leading space, which Trim removes before Mid
                ' takes characters 3-4 of the four-digit year.
                If CNT < 8 Then partrec0.PartDate0 = Format(Month(Now), "00") & "-" & Mid(Trim(Str(Year(Now))), 3, 2)

                If CNT = 8 Then partrec0.OnOrder0 = Format(Val(su), "0.##")
                If CNT = 9 Then partrec0.NormHeld0 = Format(Val(su), "0.##")
                If CNT = 10 Then partrec0.backord0 = Format(Val(su), "0.##")
                If CNT = 11 Then partrec0.ReOrderAt0 = Format(Val(su), "0.##")

                If CNT = 12 Then partrec0.PerPack0 = Rub
                If CNT = 13 Then partrec0.partnote0 = Rub
                If CNT = 14 Then partrec0.Weight0 = su.ToString
                If CNT = 15 Then partrec0.Height0 = su.ToString
                If CNT = 16 Then partrec0.Width0 = su.ToString
                If CNT = 17 Then partrec0.Thick0 = su.ToString

                If CNT = 18 Then partrec0.Stock0 = Format(Val(su), "0.####")
                If CNT = 19 Then partrec0.SuppAct0 = su.ToString
                If CNT = 20 Then partrec0.groupNam0 = Rub
                If CNT = 21 Then partrec0.categoryNum0 = su.ToString


                ' The record number is written back as plain digits, and both in-memory arrays
                ' receive the same record as the file. This keeps the list rebuilt by resetlistall
                ' consistent with disk.
                partrec0.recordNum0 = Format(partrecnum, "####0")
                part0(partrecnum) = partrec0
                parttemp0(J) = partrec0
                FilePut(1, partrec0, partrecnum)

            End If
            J = J + 1
        Loop
        ' The file is closed before the list is rebuilt so the lock is released as early as
        ' possible.
        FileClose(1)
        Me.Activate()
        Me.BringToFront()
        resetlistall()
        Listall.Focus()
        Exit Sub
GetitErr:

        ' Errors 70 (permission denied) and 75 (path/file access) are treated as a lock. Each one
        ' waits through timedelay and then Resume re-runs the failing statement, whether that is
        ' FileOpen, FileGet or FilePut. On the sixth attempt in a row the user is asked, and
        ' choosing Retry resets the count.
        If Err.Number = 70 Or Err.Number = 75 Then
            timedelay(1)
            Rettry = Rettry + 1
            If Rettry = 6 Then
                If MsgBox(FILENAME & ".Pbr is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.OkCancel Or MsgBoxStyle.RetryCancel Or MsgBoxStyle.SystemModal, "File locked") = MsgBoxResult.Retry Then
                    Rettry = 0
                    Resume
                End If
            Else
                Resume
            End If
        End If
        ' Any other error, or declining the retry, closes the file and reports the failure.
        ' Records written before the error stay written.
        FileClose(1)
        MsgBox(FILENAME & ".Pbr Record could not be saved " & Str(Err.Number) & " - " & Err.Description)
    End Sub
    ''' <summary>
    ''' Sets up the doctype 2 printout.
    ''' </summary>
    Private Sub printlistbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Listall.Items.Count = 0 Then
            MsgBox("No Items In List ")
            Exit Sub
        Else
            CNT = 0

            ' The MsgBox results are 6 for Yes, 7 for No and 2 for Cancel. Only Yes keeps
            ' printselect at 6 (selected rows only), and No becomes 0 (all rows). With zero or one
            ' row selected, all rows are printed.
            If Listall.SelectedIndices.Count > 1 Then
                printselect = MsgBox("Press YES to print Selected Items Only" & vbCr & "Press NO to print All items.", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "More than one Item was selected")
                If printselect = 2 Then Exit Sub
                If Not printselect = 6 Then printselect = 0
            Else
                printselect = 0
            End If

            ' stockall mirrors priceform's nonStockCk checkbox: 6 when it is checked, 7 when it is
            ' not.
            If priceform.nonStockCk.Checked = True Then
                stockall = 6
            Else
                stockall = 7
            End If

            If Not stockall = 6 Then CNT = 0


            landPort = 0
            ' The shared values must be set before printtype reads them.
            doctype = 2
            printtype()
            Me.Activate()
            Me.BringToFront()
            Listall.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Sets up the doctype 3 printout, with the same selection and nonStockCk rules as
    ''' printlistbut_Click.
    ''' </summary>
    Private Sub StkValueBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Listall.Items.Count = 0 Then
            MsgBox("No Items In List ")
            Exit Sub
        Else
            CNT = 0
            If Listall.SelectedIndices.Count > 1 Then
                printselect = MsgBox("Press YES to print Selected Items Only" & vbCr & "Press NO to print All items.", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "More than one Item was selected")
                If printselect = 2 Then Exit Sub
                If Not printselect = 6 Then printselect = 0
            Else
                printselect = 0
            End If
            ' stockheld keeps the raw answer: 6 limits the list to parts with nonzero stock and 7
            ' includes every listed or selected stock item. Cancel (2) stops here.
            stockheld = MsgBox("Press YES to print parts with stock <> 0 " & vbCr & _
                      "Press NO to print all Stock Items listed or selected'.", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, " PRINT LIST ")

            If stockheld = 2 Then Exit Sub
            If priceform.nonStockCk.Checked = True Then
                stockall = 6
            Else
                stockall = 7
            End If

            If Not stockall = 6 Then CNT = 0
            landPort = 0

            doctype = 3
            printtype()
            Me.Activate()
            Me.BringToFront()
            Listall.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Sets up the doctype 4 printout, which uses the same selection rule as the other print
    ''' handlers.
    ''' </summary>
    Private Sub PrintNoteBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Listall.Items.Count = 0 Then
            MsgBox("No Items In List ")
            Exit Sub
        Else
            CNT = 0
            If Listall.SelectedIndices.Count > 1 Then
                printselect = MsgBox("Press YES to print Selected Items Only" & vbCr & "Press NO to print All items.", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "More than one Item was selected")
                If printselect = 2 Then Exit Sub
                If Not printselect = 6 Then printselect = 0
            Else
                printselect = 0
            End If

            ' Here stockall holds the MsgBox answer instead of the checkbox value: 6 prints all
            ' parts, 7 prints only items with notes, and 2 cancels.
            stockall = MsgBox("Press YES to print all parts" & vbCr & _
                      "Press NO to print only items with Notes.", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, " PRINT LIST ")

            If stockall = 2 Then Exit Sub

            If Not stockall = 6 Then CNT = 0
            landPort = 0
            doctype = 4
            printtype()
            Me.Activate()
            Me.BringToFront()
            Listall.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Sets up the doctype 5 printout. The empty-list check exits early, and the rest runs outside
    ''' the Else block.
    ''' </summary>
    Private Sub printmarkBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Listall.Items.Count = 0 Then
            MsgBox("No Items In List ")
            Exit Sub
        Else
            CNT = 0
        End If
        If Listall.SelectedIndices.Count > 1 Then
            printselect = MsgBox("Press YES to print Selected Items Only" & vbCr & "Press NO to print All items.", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "More than one Item was selected")
            If printselect = 2 Then Exit Sub
            If Not printselect = 6 Then printselect = 0

        Else
            printselect = 0
        End If
        If priceform.nonStockCk.Checked = True Then


            stockall = 6

        Else
            stockall = 7

        End If
        If Not stockall = 6 Then CNT = 0
        landPort = 0
        doctype = 5
        printtype()
        Me.Activate()
        Me.BringToFront()
        Listall.Focus()
    End Sub

    ''' <summary>
    ''' Sets up the doctype 6 printout. Unlike the other print handlers, it also sets stockheld to 6
    ''' or 7 from priceform's notheldCk checkbox, alongside stockall.
    ''' </summary>
    Private Sub orderbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Listall.Items.Count = 0 Then
            MsgBox("No Items In List ")
            Exit Sub
        Else
            CNT = 0
        End If
        If Listall.SelectedIndices.Count > 1 Then
            printselect = MsgBox("Press YES to print Selected Items Only" & vbCr & "Press NO to print All items.", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "More than one Item was selected")
            If printselect = 2 Then Exit Sub
            If Not printselect = 6 Then printselect = 0
        Else
            printselect = 0
        End If
        If priceform.nonStockCk.Checked = True Then
            stockall = 6
        Else
            stockall = 7
        End If
        If priceform.notheldCk.Checked = True Then
            stockheld = 6
        Else
            stockheld = 7
        End If
        landPort = 0
        doctype = 6
        printtype()
        Me.Activate()
        Me.BringToFront()
        Listall.Focus()
    End Sub
End Class
End Namespace
