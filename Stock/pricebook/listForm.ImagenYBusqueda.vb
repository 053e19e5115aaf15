' Shows and edits the detail of the part focused in Listall, and drives the find, picture and
' setup controls around that list. Timer1's tick reloads the focused part with loadone into
' partrec0, copies it into the list cache parttemp0, then fills the price, stock and reorder
' labels and optionally shows the part's picture. The document and build buttons load the same
' record and open modal dialogs. The find buttons set finddata and listtype and then rerun
' listForm_VisibleChanged to rebuild the list. Setup toggles are written into CompSetup0 and saved
' to the per-computer StkSetup file through saveone.
Namespace pricebook
Partial Public Class listForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the document manager for the single focused part, then copies the record, which the
    ''' dialog may have changed, back into both the list cache and the full part array.
    ''' </summary>
    Private Sub docBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles docBut.Click
        If Me.Listall.Items.Count = 0 Then
            MsgBox("No Items In List ")
            Exit Sub
        End If

        If Me.Listall.SelectedIndices.Count = 0 Then
            MsgBox("A Reccord Was Not Selected")
            Exit Sub
        End If

        ' The focused row must also be the only selected row. For example, focus on row 3 with row
        ' 5 selected fails because Items(3).Selected is False, and two selected rows fail the
        ' count test.
        listindex = Me.Listall.FocusedItem.Index
        If Me.Listall.Items(listindex).Selected = False Or Me.Listall.SelectedIndices.Count > 1 Then
            MsgBox("Record is not selected with Focus or More than one was selected.  Please Re-Select!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' parttemp0 is indexed from 1 while ListView rows start at 0, so row 0 maps to
        ' parttemp0(1). recordNum0 is read with Val, so non-numeric text yields record 0.
        listnum = listindex + 1
        partrecnum = Val(parttemp0(listnum).recordNum0)
        ' Fills partrec0, which the label and the write-back below read.
        loadone(FILENAME & ".Pbr", partarayENDI, partrecnum, 1, 448)
        docmanform.listNameLabel.Text = "For " & partrec0.partnum0
        docmanform.showdialog()

        ' Writes partrec0 back to both arrays after the dialog closes, so the list row and the
        ' part array agree.
        parttemp0(listnum) = partrec0
        part0(partrecnum) = partrec0
        If Val(partrec0.Documents0) = 1 Then
            docbut.backcolor = Color.DeepSkyBlue
        Else : docbut.backcolor = Color.Transparent
        End If
        Activate()
        Me.BringToFront()
        listall.Focus()

    End Sub

    ''' <summary>
    ''' Each listed control carries its help text in Tag. sender is Object, so reading .tag is
    ''' late-bound.
    ''' </summary>
    Private Sub exitbut_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles okbut.Enter, findBut.Enter, barcodebut.Enter, printBut.Enter, undeletebut.Enter, deletebut.Enter, changebut.Enter, addbut.Enter, exitbut.Enter, tmaxbut.Enter, texitbut.Enter, Tminbut.Enter, helpBut.Enter, docBut.Enter, TaxCk.MouseEnter, TaxCk.Enter, upPicBut.MouseEnter, maxpicBut.MouseEnter, dnpicbut.MouseEnter, exPicbut.MouseEnter, exPicbut.Enter, viewPicCk.MouseEnter, viewPicCk.Enter
        helpbox.Text = sender.tag
    End Sub

    Private Sub packLabel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles totalPanel.MouseEnter, wsaleLabel.MouseEnter, costLabel.MouseEnter, bulkLabel.MouseEnter, NormLabel.MouseEnter, OrderLabel.MouseEnter, PackLabel.MouseEnter, taxLabel.MouseEnter, tradeLabel.MouseEnter, messbut.MouseEnter, messbut.Enter, ReorderLabel.MouseEnter, messageLabel.MouseEnter, retailLabel.MouseEnter
        helpbox.Text = sender.tag
    End Sub

    ''' <summary>
    ''' Acts as a one-shot refresh: it disables itself at once, so it runs once each time another
    ''' handler enables it. On Error Resume Next makes any failing statement continue with the next
    ''' one instead of stopping the refresh.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        On Error Resume Next
        Timer1.Enabled = False
        If Me.Listall.SelectedIndices.Count <= 0 Then GoTo lastout
        listindex = Me.Listall.FocusedItem.Index
        listnum = listindex + 1
        partrecnum = Val(parttemp0(listnum).recordNum0)
        ' Rereads the record from disk rather than trusting the cached row, then replaces the
        ' cached row with it.
        loadone(FILENAME & ".Pbr", partarayENDI, partrecnum, 1, 448)
        parttemp0(listnum) = partrec0
        Me.BuyLabel.Text = Format(Val(parttemp0(listnum).buy0), "0.00##")
        Me.costLabel.Text = Format(Val(parttemp0(listnum).cost0), "0.00##")
        Dim tax As Decimal

        ' Unchecked shows the stored prices in dark grey. Checked subtracts the tax from each
        ' price and shows the result in red. GetTaxF is given the cost, the price being shown, the
        ' tax value and the TaxBeforMarkup0 field.
        If TaxCk.Checked = False Then
            Me.wsaleLabel.Text = Format(Val(parttemp0(listnum).wholeSale0), "0.00##")
            wsaleLabel.ForeColor = RGB(64, 64, 64)

            Me.bulkLabel.Text = Format(Val(parttemp0(listnum).Bulk0), "0.00##")
            bulkLabel.ForeColor = RGB(64, 64, 64)

            Me.tradeLabel.Text = Format(Val(parttemp0(listnum).Trade0), "0.00##")
            tradeLabel.ForeColor = RGB(64, 64, 64)

            Me.retailLabel.Text = Format(Val(parttemp0(listnum).Retail0), "0.00##")
            retailLabel.ForeColor = RGB(64, 64, 64)
        Else
            tax = GetTaxF(Val(parttemp0(listnum).cost0), Val(parttemp0(listnum).wholeSale0), Val(parttemp0(listnum).tax0), Val(parttemp0(listnum).TaxBeforMarkup0))
            Me.wsaleLabel.Text = Format(Val(parttemp0(listnum).wholeSale0) - tax, "0.00##")
            wsaleLabel.ForeColor = Color.Red

            tax = GetTaxF(Val(parttemp0(listnum).cost0), Val(parttemp0(listnum).Bulk0), Val(parttemp0(listnum).tax0), Val(parttemp0(listnum).TaxBeforMarkup0))
            Me.bulkLabel.Text = Format(Val(parttemp0(listnum).Bulk0) - tax, "0.00##")
            bulkLabel.ForeColor = Color.Red

            tax = GetTaxF(Val(parttemp0(listnum).cost0), Val(parttemp0(listnum).Trade0), Val(parttemp0(listnum).tax0), Val(parttemp0(listnum).TaxBeforMarkup0))
            Me.tradeLabel.Text = Format(Val(parttemp0(listnum).Trade0) - tax, "0.00##")
            tradeLabel.ForeColor = Color.Red

            tax = GetTaxF(Val(parttemp0(listnum).cost0), Val(parttemp0(listnum).Retail0), Val(parttemp0(listnum).tax0), Val(parttemp0(listnum).TaxBeforMarkup0))
            Me.retailLabel.Text = Format(Val(parttemp0(listnum).Retail0) - tax, "0.00##")
            retailLabel.ForeColor = Color.Red
        End If
        Me.taxLabel.Text = parttemp0(listnum).tax0
        Me.PackLabel.Text = parttemp0(listnum).PerPack0
        ' Any back-order quantity above zero prefixes the on-order figure with an asterisk and
        ' colours it red.
        If Val(parttemp0(listnum).backord0) > 0 Then
            Me.OrderLabel.ForeColor = Color.Red
            Me.OrderLabel.Text = "*" & parttemp0(listnum).OnOrder0
        Else
            Me.OrderLabel.ForeColor = RGB(64, 64, 64)
            Me.OrderLabel.Text = parttemp0(listnum).OnOrder0
        End If
        Me.NormLabel.Text = parttemp0(listnum).NormHeld0
        Me.messageLabel.Text = parttemp0(listnum).partnote0
        Me.WeightLabel.Text = parttemp0(listnum).Weight0
        Me.HeightLabel.Text = parttemp0(listnum).Height0
        Me.WidthLabel.Text = parttemp0(listnum).Width0
        Me.DepthLabel.Text = parttemp0(listnum).Thick0
        Dim reord As Decimal
        ' Available = on order − back ordered + in stock. For example, 2 − 1 + 3 = 4. If 4 is
        ' above ReOrderAt0, nothing is suggested. Otherwise the suggestion is NormHeld0 − 4, so a
        ' NormHeld0 of 10 gives 6.
        reord = Val(parttemp0(listnum).OnOrder0) - Val(parttemp0(listnum).backord0) + Val(parttemp0(listnum).Stock0)
        If reord > Val(parttemp0(listnum).ReOrderAt0) Then
            reord = 0
        Else : reord = Val(parttemp0(listnum).NormHeld0) - reord
        End If

        ' A normal holding below the available figure gives a negative suggestion, which shows as
        ' "0". Str gives positive numbers a leading space, so 6 appears as " 6".
        If reord < 0 Then
            ReorderLabel.Text = "0"
        Else : Me.ReorderLabel.Text = Str(reord)
        End If
        Me.bkorderLabel.Text = Val(parttemp0(listnum).backord0).ToString
        ' A Documents0 value of exactly 1 marks the part as having documents, and a Build0 value
        ' of exactly 1 marks it as a build, each by button colour.
        If Val(parttemp0(listnum).Documents0) = 1 Then
            Me.docBut.BackColor = Color.DeepSkyBlue
        Else : Me.docBut.BackColor = Color.Transparent
        End If
        If Val(parttemp0(listnum).Build0) = 1 Then
            Me.BuildBut.BackColor = Color.LawnGreen
        Else : Me.BuildBut.BackColor = Color.Transparent
        End If

        ' The picture panel is hidden first. It becomes visible again only through ShowPict, which
        ' runs only when the part has a picture name and viewPicCk is checked.
        Me.picturePanel.Visible = False

        ' Gold on viewPicCk means a picture name is stored, even when pictures are not being
        ' shown.
        If Trim(parttemp0(listnum).partpict0) <> "" _
        Then
            Me.viewPicCk.BackColor = Color.Gold
            If viewPicCk.Checked = True Then
                Call showPict()
            End If
        Else
            Me.viewPicCk.BackColor = Color.Transparent

        End If

lastout:
        Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' Loads the picture named in the cached row from the Pictures folder under NetPath. Load reads
    ''' it synchronously, so a missing or bad file raises the error here.
    ''' </summary>
    Private Sub ShowPict()
        On Error GoTo trynot
        Me.picturePanel.Visible = False

        Me.PictureBox1.ImageLocation = NetPath & "Pictures\" & Trim(parttemp0(listnum).partpict0)
        PictureBox1.Load()
        Me.picturePanel.Visible = True

        Me.picturePanel.BringToFront()
        Exit Sub
' On a load error the image location is pointed at no.bmp in the current directory and the gold
' mark is cleared. Execution then falls through to NoPict, so the panel ends hidden whenever the
' load fails.
trynot:
        On Error GoTo NoPict
        PictureBox1.ImageLocation = CurDir() & "\no.bmp"
        Me.viewPicCk.BackColor = Color.Transparent
NoPict:
        On Error Resume Next
        Me.picturePanel.Visible = False
    End Sub
    ''' <summary>
    ''' A right click first resets the panel to its small size and hides it. Any click then moves
    ''' the panel between the two top positions: a Top below 70 goes to 313, anything else goes to
    ''' 66.
    ''' </summary>
    Private Sub PictureBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseClick

        If e.Button = Windows.Forms.MouseButtons.Right Then
            Me.picturePanel.Height = 210
            Me.picturePanel.Width = 245
            Me.picturePanel.Visible = False
        End If
        If picturePanel.Top < 70 Then
            Me.picturePanel.Top = 313
        Else : picturePanel.Top = 66
        End If
        Me.picturePanel.Left = 740
        Me.picturePanel.Height = 210
        Me.picturePanel.Width = 245


    End Sub

    Private Sub upPicBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upPicBut.Click
        Me.picturePanel.Top = 66
        Me.picturePanel.Left = 740
        Me.picturePanel.Height = 210
        Me.picturePanel.Width = 245

    End Sub

    Private Sub dnpicBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dnpicbut.Click
        Me.picturePanel.Height = 210
        Me.picturePanel.Width = 245
        Me.picturePanel.Top = 313
        Me.picturePanel.Left = 740

    End Sub

    ''' <summary>
    ''' Width above 400 identifies the enlarged panel. The button toggles between 245×210 at
    ''' (740,66) and 566×450 at (420,66).
    ''' </summary>
    Private Sub maxpicBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles maxpicBut.Click
        If picturePanel.Width > 400 Then
            Me.picturePanel.Height = 210
            Me.picturePanel.Width = 245
            Me.picturePanel.Top = 66
            Me.picturePanel.Left = 740
        Else
            Me.picturePanel.Top = 66
            Me.picturePanel.Left = 420
            Me.picturePanel.Height = 450
            Me.picturePanel.Width = 566


        End If
    End Sub

    ''' <summary>
    ''' Unchecking viewPicCk raises its CheckedChanged handler, which arms Timer1. The tick then
    ''' reloads the record with the panel hidden.
    ''' </summary>
    Private Sub exPicbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles exPicbut.Click
        Me.viewPicCk.Checked = False
        Me.picturePanel.Left = 740
        Me.picturePanel.Height = 210
        Me.picturePanel.Width = 245
        Me.picturePanel.Visible = False
    End Sub

    ''' <summary>
    ''' Reuses the maximise toggle. Its arguments are not read.
    ''' </summary>
    Private Sub Panel2_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel2.MouseDoubleClick
        maxpicBut_Click(sender, Nothing)
    End Sub

    Private Sub viewPicCk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Not viewPicCk.Checked Then
            picturePanel.Visible = False
            Exit Sub


        Else : Timer1.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' While ckexit is 1 a change is ignored, so nothing is saved and no refresh is scheduled.
    ''' </summary>
    Private Sub TaxCk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TaxCk.CheckedChanged

        If ckexit = 1 Then Exit Sub

        If TaxCk.Checked Then
            CompSetup0.showExTax0 = "1"
        Else : CompSetup0.showExTax0 = "0"
        End If

        ' Persists the choice so it is restored from this computer's StkSetup file.
        saveone("StkSetup" & computer & ".fil", 0, 1, 7, compsetupln)
        Listall.Focus()
        ' Disabling before enabling restarts the 100 ms countdown, so the labels are redrawn once
        ' with or without tax.
        Timer1.Enabled = False
        Timer1.Interval = 100
        Timer1.Enabled = True
    End Sub
    ''' <summary>
    ''' When a stock change PIN is configured, PasswordForm runs with password set to 16. A password
    ''' of 0 after the dialog closes abandons the change.
    ''' </summary>
    Private Sub messbut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles messbut.Click

        If Val(pinSetup0.pinChangeSk0) <> 0 Then
            PasswordForm.Label2.Text = "Stock Change Pin"
            password = 16
            PasswordForm.showdialog()
            Activate()
            Me.BringToFront()
            If password = 0 Then Exit Sub
        End If

        Dim j As Integer

        ' Cycles the message label through six widths, stepping down by one each click:
        ' 6→5→4→3→2→1→6. A stored value of 0, a non-numeric value or a value above 6 all lead to
        ' 6, which is 550 wide.
        j = Val(CompSetup0.hidePrices0)
        j = j - 1
        If j <= 0 Then j = 6
        If j = 1 Then messageLabel.Width = 69
        If j = 2 Then messageLabel.Width = 165
        If j = 3 Then messageLabel.Width = 262
        If j = 4 Then messageLabel.Width = 358
        If j = 5 Then messageLabel.Width = 454
        If j > 5 Then
            j = 6
            messageLabel.Width = 550
        End If

        ' Stored as trimmed text, so the next click reads back the same step.
        CompSetup0.hidePrices0 = Trim(Str(j))
        saveone("StkSetup" & computer & ".fil", 0, 1, 7, compsetupln)

    End Sub

    ''' <summary>
    ''' Listall gets focus back, and the 200 ms tick reloads the record and shows or hides the
    ''' picture to match the checkbox.
    ''' </summary>
    Private Sub viewPicCk_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles viewPicCk.CheckedChanged
        Listall.Focus()
        Timer1.Interval = 200
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Saves each search-field checkbox as "1" or "0" in the setup record and writes it to this
    ''' computer's setup file.
    ''' </summary>
    Private Sub savebut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles savebut.Click
        If partnumCk.Checked Then CompSetup0.findpnum0 = "1" Else CompSetup0.findpnum0 = "0"
        If descripCk.Checked Then CompSetup0.findDes0 = "1" Else CompSetup0.findDes0 = "0"
        If catalogCk.Checked Then CompSetup0.findCatalog0 = "1" Else CompSetup0.findCatalog0 = "0"
        If groupCk.Checked Then CompSetup0.findGroup0 = "1" Else CompSetup0.findGroup0 = "0"
        If noteCk.Checked Then CompSetup0.findNote0 = "1" Else CompSetup0.findNote0 = "0"
        If binCk.Checked Then CompSetup0.findbin0 = "1" Else CompSetup0.findbin0 = "0"


        saveone("StkSetup" & computer & ".fil", 0, 1, 7, compsetupln)
    End Sub

    ''' <summary>
    ''' catsuppform runs in supplier mode (catlistType 0), starting from the current supplier. Only
    ''' a custnum above 0 after the dialog replaces the find supplier and loads its name from
    ''' Snamedata.bw3.
    ''' </summary>
    Private Sub suppbut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles suppbut.Click
        catlistType = 0
        custnum = findSuppNum
        catsuppform.ShowDialog()
        Activate()
        Me.BringToFront()
        If custnum > 0 Then
            findSuppNum = custnum
            loadone("Snamedata.bw3", 0, custnum, 10, custln)
            Me.suppLabel.Text = custrec0.name0

        End If
    End Sub

    ''' <summary>
    ''' Same dialog in category mode (catlistType 1). The chosen catnum indexes cat0 directly for
    ''' its name, and 0 or below keeps the previous category.
    ''' </summary>
    Private Sub catbut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles catbut.Click
        catlistType = 1
        catnum = findcatnum
        catsuppform.ShowDialog()
        Activate()
        Me.BringToFront()
        If catnum > 0 Then
            findcatnum = catnum
            catlabel.Text = cat0(catnum).catnam0
        End If
    End Sub

    ''' <summary>
    ''' Re-enables the panels and list that are disabled while the find panel is open.
    ''' </summary>
    Private Sub exitfindbut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles exitfindbut.Click
        findPanel.Visible = False
        listPanel.Enabled = True
        toppanel.Enabled = True
        Listall.Enabled = True
        totalPanel.Enabled = True
        Listall.Focus()
    End Sub

    ''' <summary>
    ''' Find-in-list mode (listtype 3). The text is trimmed and upper-cased, the exit button is
    ''' recoloured and relabelled to show a find is active, and the list is rebuilt through
    ''' listForm_VisibleChanged.
    ''' </summary>
    Private Sub listFindbut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles listFindbut.Click
        finddata = Trim(UCase(findBox.Text))
        findPanel.Visible = False
        listPanel.Enabled = True
        toppanel.Enabled = True
        Listall.Enabled = True
        totalPanel.Enabled = True
        exitbut.BackColor = Color.OrangeRed
        toplabel.BackColor = Color.Tomato
        Me.exitbut.Text = "E&xit Find"
        listtype = 3
        listForm_VisibleChanged(0, e)
    End Sub

    ''' <summary>
    ''' Same as the list find except that it uses listtype 2.
    ''' </summary>
    Private Sub Findallbut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Findallbut.Click
        finddata = UCase(Trim(findBox.Text))
        findPanel.Visible = False
        listPanel.Enabled = True
        toppanel.Enabled = True
        Listall.Enabled = True
        totalPanel.Enabled = True
        exitbut.BackColor = Color.OrangeRed
        toplabel.BackColor = Color.Tomato
        Me.exitbut.Text = "E&xit Find"
        listtype = 2
        listForm_VisibleChanged(0, e)
    End Sub

    Private Sub suppck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If suppck.Checked Then
            catck.Checked = False
            catck.Enabled = False
            catbut.Enabled = False
        Else
            catck.Enabled = True
            catbut.Enabled = True
        End If
    End Sub

    Private Sub catck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If catck.Checked Then
            suppck.Checked = False
            suppck.Enabled = False
            suppbut.Enabled = False
        Else
            suppck.Enabled = True
            suppbut.Enabled = True
        End If
    End Sub

    Private Sub findBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles findBox.Enter
        findBox.SelectAll()
        helpbox.Text = sender.tag
    End Sub

    ''' <summary>
    ''' Enter moves focus to Find All rather than running it, and SuppressKeyPress keeps the key out
    ''' of the box. Key value 178 runs Find All directly, and 187 or 107 runs the list find. Both
    ''' handlers are called with Nothing arguments.
    ''' </summary>
    Private Sub findBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles findBox.KeyDown
        If e.KeyData = Keys.Enter Then
            Findallbut.Focus()
            e.SuppressKeyPress = True
        End If
        If e.KeyValue = 178 Then
            e.SuppressKeyPress = True
            Findallbut_Click(Nothing, Nothing)
        End If
        If e.KeyValue = 187 Or e.KeyValue = 107 Then
            e.SuppressKeyPress = True
            listFindbut_Click(Nothing, Nothing)
        End If

        ' Down moves to Find All. Up moves to the next control in tab order, not the previous one.
        If e.KeyData = Keys.Down Then Findallbut.Focus()
        If e.KeyData = Keys.Up Then Me.GetNextControl(findBox, True).Focus()
    End Sub

    ''' <summary>
    ''' The reorder, link, build and back-order filters are mutually exclusive. Checking one clears
    ''' the other three, and unchecking one changes nothing else.
    ''' </summary>
    Private Sub reordCk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles reordCk.CheckedChanged
        If reordCk.CheckState = CheckState.Checked Then
            linkCk.Checked = False
            BuildCk.Checked = False
            BackOrderCk.Checked = False
        End If
    End Sub

    Private Sub linkCk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If linkCk.CheckState = CheckState.Checked Then
            reordCk.Checked = False
            BuildCk.Checked = False
            BackOrderCk.Checked = False
        End If
    End Sub

    Private Sub BuildCk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If BuildCk.CheckState = CheckState.Checked Then
            reordCk.Checked = False
            linkCk.Checked = False
            BackOrderCk.Checked = False
        End If
    End Sub
    Private Sub BackOrderCk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If BackOrderCk.CheckState = CheckState.Checked Then
            linkCk.Checked = False
            BuildCk.Checked = False
            reordCk.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' The month selection is usable only while the year option is unchecked.
    ''' </summary>
    Private Sub yearck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If yearCK.Checked = False Then
            monthPanel.Enabled = True

        Else : monthPanel.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Opens the build dialog for the single focused part. The same selection checks as the
    ''' document button apply.
    ''' </summary>
    Sub BuildBut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        caption = toplabel.Text
        If Me.Listall.Items.Count = 0 Then
            MsgBox("No Items In List ")
            Exit Sub
        End If

        If Me.Listall.SelectedIndices.Count = 0 Then
            MsgBox("A Reccord Was Not Selected")
            Exit Sub
        End If

        listindex = Me.Listall.FocusedItem.Index
        If Me.Listall.Items(listindex).Selected = False Or Me.Listall.SelectedIndices.Count > 1 Then
            MsgBox("Record is not selected with Focus or More than one was selected.  Please Re-Select!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' The list actions are disabled and exit is relabelled "&Return" before the dialog opens.
        ' This method does not restore them afterwards.
        Me.exitbut.Text = "&Return"
        addbut.Enabled = False
        changebut.Enabled = False
        deletebut.Enabled = False
        undeletebut.Enabled = False
        barcodebut.Enabled = False
        printBut.Enabled = False
        BuildBut.Enabled = False
        docBut.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        listnum = listindex + 1
        listnumber = listnum
        partrecnum = Val(parttemp0(listnum).recordNum0)
        ' Passes 0 where the document button passes partarayENDI. The loaded record is copied into
        ' BldPartRec0, and listnumber, partnew, setToQut and buildtag are set before buildform
        ' opens.
        loadone(FILENAME & ".Pbr", 0, partrecnum, 1, 448)
        BldPartRec0 = partrec0
        partnew = 0
        setToQut = 0
        buildtag = 1
        buildform.showdialog()
        Me.Show()
        Activate()
        Me.BringToFront()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Closes the print panel and re-enables the list and panels around it.
    ''' </summary>
    Private Sub exitprintbut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.PrintPanel.Visible = False
        listPanel.Enabled = True
        toppanel.Enabled = True
        Listall.Enabled = True
        totalPanel.Enabled = True
        Listall.Focus()
    End Sub


End Class
End Namespace
