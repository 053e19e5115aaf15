' Event handlers and print helpers for the stock list form, all working through shared
' module-level state rather than return values. Selection handlers turn the focused list row into
' a one-based index into parttemp0, load the matching part record with rwmod.loadone, and hand it
' to a modal form. Find, print and option handlers set flags such as listtype, doctype,
' printselect and stockall before calling listForm_VisibleChanged or printtype, which read those
' flags. Setup changes go into CompSetup0 and are written back to the per-computer StkSetup file.
' The letterhead and image routines draw onto a late-bound print-event object using font settings
' held in shared P* variables.
Imports System.Drawing.Printing
Imports System.Math
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Namespace pricebook
Partial Public Class listForm
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "


    ''' <summary>
    ''' Draws the logo from HEAD0 entry 17, then the text lines from entries 1 to 8, then a framed
    ''' heading holding Rub; any runtime error jumps to err1, which reports Err.Number and
    ''' Err.Description instead of stopping the print.
    ''' </summary>
    Private Sub PrintLetterhead(ByVal e As Object)
        Err.Clear()
        Dim pn As Integer
        Dim tox As Integer
        On Error GoTo err1
        ' A logo width or height below 1 is replaced with 5, so an empty or zero setting still
        ' gives a small visible image. Val("") is 0, so a blank field falls into this branch.
        If Val(HEAD0(17).width0) < 1 Then HEAD0(17).width0 = "5"
        If Val(HEAD0(17).height0) < 1 Then HEAD0(17).height0 = "5"
        PrintImage(e, LogoImage, Val(Trim(HEAD0(17).leftpos0)), Val(Trim(HEAD0(17).toppos0)), Val(Trim(HEAD0(17).width0)), Val(Trim(HEAD0(17).height0)))
        ' Each pass loads the shared font and colour variables from one header entry before
        ' PrintText runs, so every line uses its own style. A size of 0 falls back to 8, and bold,
        ' italic and underline are on only when the stored field is exactly 1.
        For x = 1 To 8
            PFontName = Trim(HEAD0(x).fontname0)
            PFontSize = Val(Trim(HEAD0(x).sizenum0))
            If PFontSize = 0 Then PFontSize = 8
            PFontBold = (Val(Trim(HEAD0(x).boldtype0)) = 1)
            PFontItalic = (Val(Trim(HEAD0(x).ittype0)) = 1)
            PFontUnderline = (Val(Trim(HEAD0(x).underline0)) = 1)
            PForeColor = Color.FromName(Trim(HEAD0(x).colorname0))
            PrintText(e, Trim(HEAD0(x).textdata0), Val(HEAD0(x).leftpos0), Val(HEAD0(x).toppos0), True)
        Next x
        ' The heading box and its caption take their position from header entry 1's width0 and
        ' height0 fields, not from its leftpos0 and toppos0. The text sits 20 units right and 6
        ' down from that corner.
        PDrawWidth = 0.8
        PForeColor = Color.Black
        PrintRectangle(e, Val(HEAD0(1).width0), Val(HEAD0(1).height0), 255, 34, 0, 5)
        PDrawWidth = 0.5
        ' The font is reset explicitly here, because the loop leaves the style of entry 8 in the
        ' shared variables.
        PFontName = "Times New Roman"
        PFontSize = 14
        PFontBold = True
        PFontItalic = False
        PFontUnderline = False
        PForeColor = Color.Black
        PrintText(e, Rub, Val(HEAD0(1).width0) + 20, Val(HEAD0(1).height0) + 6, True)
        Exit Sub
err1:   MsgBox(" Error in document " & Str(Err.Number) & Err.Description)
    End Sub
    ''' <summary>
    ''' PrintArgs is late-bound, so any object with a Graphics member that has a matching DrawImage
    ''' works. The alinex and aliney offsets are added to both coordinates, so the whole page layout
    ''' can be shifted without editing the stored positions.
    ''' </summary>
    Sub PrintImage(ByRef PrintArgs As Object, ByRef Image As Image, ByVal LeftPos As Integer, ByVal TopPos As Integer, ByVal Width As Integer, ByVal Height As Integer)
        ' -----------------------------------------------------------------------
        '
        '   Description:
        '       Draws the specified image in the forms specified area. 
        '   
        '   Arguments:
        '       PrintArgs:  Print arguments.
        '       Image:      Image object.
        '       LeftPOs:    Left position (from margin).
        '       TopPos:     Top position (from margin).
        '       Width:      Image width.
        '       Height:     Image height.
        '
        '   Returns;
        '       Nothing
        '   
        ' -----------------------------------------------------------------------
        PrintArgs.Graphics.DrawImage(Image, LeftPos + alinex, TopPos + aliney, Width, Height)

    End Sub
    ''' <summary>
    ''' A double-click acts like the OK button, but only while the list panel is enabled. This keeps
    ''' it from firing while the find or print panels are open and the panel is disabled.
    ''' </summary>
    Private Sub Listall_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If listPanel.Enabled = False Then Exit Sub
        okbut_Click(" ", e)
    End Sub

    ''' <summary>
    ''' Records the focused row in Ipos and clears the typed-ahead search text on any click. A
    ''' right-click opens the change dialog, unless the list panel is disabled.
    ''' </summary>
    Private Sub Listall_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs)
        Ipos = Listall.FocusedItem.Index
        keysfind = ""
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If listPanel.Enabled = False Then Exit Sub
            changebut_Click(" ", e)
        End If

    End Sub

    Private Sub helpBut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        loadhelp("stlist.htm")

    End Sub

    ''' <summary>
    ''' Escape acts as the exit button and F1 opens help. SuppressKeyPress stops the key from also
    ''' reaching the focused control.
    ''' </summary>
    Private Sub listForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyData = Keys.Escape Then
            texitbut_Click(0, e)
            e.SuppressKeyPress = True
        End If
        If e.KeyData = Keys.F1 Then
            helpBut_Click(0, e)
            e.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' rf becomes 1 when the pointer leaves the list, and returns to 0 when it enters the total
    ''' panel or the top label.
    ''' </summary>
    Private Sub Listall_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        rf = 1
    End Sub

    Private Sub totalPanel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        rf = 0
    End Sub
    Private Sub toplabel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        rf = 0
    End Sub
    ''' <summary>
    ''' Needs exactly one selected row, and it must also be the focused one. The focused index alone
    ''' is not enough, because with several rows selected it could point at an unselected row.
    ''' </summary>
    Private Sub docBut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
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
            Exit Sub
        End If
        ' parttemp0 is one-based while list indices start at 0, so row 0 maps to parttemp0(1). Its
        ' recordNum0 gives the record number in the .Pbr file.
        listnum = listindex + 1
        partrecnum = Val(parttemp0(listnum).recordNum0)
        rwmod.loadone((FILENAME & ".Pbr"), partarayENDI, partrecnum, 1, 448)
        docmanform.listNameLabel.Text = "For " & partrec0.partnum0
        ' After the modal document manager closes, the possibly changed partrec0 is copied into
        ' both the list cache and the full part array. The button turns blue when Documents0 is 1
        ' and clear otherwise.
        docmanform.ShowDialog()
        parttemp0(listnum) = partrec0
        part0(partrecnum) = partrec0
        If Val(partrec0.Documents0) = 1 Then
            docBut.BackColor = Color.DeepSkyBlue
        Else
            docBut.BackColor = Color.Transparent
        End If
        Me.Activate()
        Me.BringToFront()
        Listall.Focus()
    End Sub
    ''' <summary>
    ''' Shows the hovered or focused control's Tag text in the help box. Tag is read late-bound from
    ''' sender.
    ''' </summary>
    Private Sub exitbut_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles findLabel.MouseEnter, CountLabel.MouseEnter, BuildBut.MouseEnter, BuildBut.Enter, partSalesBut.MouseEnter, partSalesBut.Enter, ChCatBut.Enter, ChGroupBut.Enter, ChSuppBut.Enter
        helpbox.Text = sender.tag
    End Sub

    Private Sub packLabel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles bkorderLabel.MouseEnter, BuyLabel.MouseEnter, DepthLabel.MouseEnter, WidthLabel.MouseEnter, HeightLabel.MouseEnter, WeightLabel.MouseEnter, qutstockbut.MouseEnter
        helpbox.Text = sender.tag
    End Sub

    ''' <summary>
    ''' A right-click first hides the picture panel and resets it to its small 245 by 210 size. Any
    ''' click then flips its top between 66 and 313, using 70 as the threshold; for example, a top
    ''' of 66 becomes 313 and a top of 313 becomes 66.
    ''' </summary>
    Private Sub PictureBox1_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            picturePanel.Height = 210
            picturePanel.Width = 245
            picturePanel.Visible = False
        End If

        If picturePanel.Top < 70 Then
            picturePanel.Top = 313
        Else
            picturePanel.Top = 66
        End If
        picturePanel.Left = 740
        picturePanel.Height = 210
        picturePanel.Width = 245
        Exit Sub

    End Sub

    Private Sub upPicBut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        picturePanel.Top = 66
        picturePanel.Left = 740
        picturePanel.Height = 210
        picturePanel.Width = 245
    End Sub

    Private Sub dnpicBut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        picturePanel.Height = 210
        picturePanel.Width = 245
        picturePanel.Top = 313
        picturePanel.Left = 740
    End Sub

    ''' <summary>
    ''' Toggles size by width: a panel wider than 400 returns to 245 by 210 at left 740, and
    ''' otherwise it grows to 566 by 450 at left 420. Both cases put the top at 66.
    ''' </summary>
    Private Sub maxpicBut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If picturePanel.Width > 400 Then
            picturePanel.Height = 210
            picturePanel.Width = 245
            picturePanel.Top = 66
            picturePanel.Left = 740
        Else
            picturePanel.Top = 66
            picturePanel.Left = 420
            picturePanel.Height = 450
            picturePanel.Width = 566
        End If
    End Sub

    ''' <summary>
    ''' Unchecks viewPicCk as well as hiding the panel, so the checkbox stays in step with what is
    ''' shown.
    ''' </summary>
    Private Sub exPicbut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        viewPicCk.Checked = False
        picturePanel.Left = 740
        picturePanel.Height = 210
        picturePanel.Width = 245
        picturePanel.Visible = False
    End Sub

    Private Sub Panel2_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        maxpicBut_Click(sender, Nothing)

    End Sub

    ''' <summary>
    ''' Unchecking hides the picture at once, while checking only starts Timer1 and does not show
    ''' the panel directly here.
    ''' </summary>
    Private Sub viewPicCk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If viewPicCk.Checked = False Then
            picturePanel.Visible = False
        Else
            Timer1.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Does nothing while ckexit is 1, so code that sets the box with that flag raised does not
    ''' write the setup file. Otherwise the choice is stored as "1" or "0" in showExTax0 and saved.
    ''' </summary>
    Private Sub TaxCk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If ckexit = 1 Then Exit Sub
        If TaxCk.Checked Then
            CompSetup0.showExTax0 = "1"
        Else
            CompSetup0.showExTax0 = "0"
        End If
        rwmod.saveone(("StkSetup" & computer & ".fil"), 0, 1, 7, compsetupln)
        Listall.Focus()
        ' Disabling and re-enabling Timer1 restarts its countdown, now set to 100 ms, even if it
        ' was already running.
        Timer1.Enabled = False
        Timer1.Interval = 100
        Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' When a stock change pin is set, the password form must clear password to a non-zero value,
    ''' or the change is abandoned.
    ''' </summary>
    Private Sub messbut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Val(pinSetup0.pinChangeSk0) <> 0 Then

            PasswordForm.Label2.Text = "Stock Change Pin"
            password = 16
            PasswordForm.ShowDialog()

            Activate()
            Me.BringToFront()
            If password = 0 Then Exit Sub
        End If
        ' Steps hidePrices0 down by one and wraps below 1 to 6, sizing messageLabel for each
        ' level. For example, a stored 1 becomes 0, wraps to 6 and gives width 550; a stored 4
        ' becomes 3 and gives width 262. Any value above 5 is clamped to 6.
        Dim tmp As Integer
        tmp = Val(CompSetup0.hidePrices0)
        tmp -= 1
        If tmp < 1 Then tmp = 6
        If tmp = 1 Then messageLabel.Width = 69
        If tmp = 2 Then messageLabel.Width = 165
        If tmp = 3 Then messageLabel.Width = 262
        If tmp = 4 Then messageLabel.Width = 358
        If tmp = 5 Then messageLabel.Width = 454
        If tmp > 5 Then
            tmp = 6
            messageLabel.Width = 550
        End If

        ' Stored as trimmed text because Str puts a leading space before positive numbers.
        CompSetup0.hidePrices0 = Trim(Str(tmp))
        rwmod.saveone(("StkSetup" & computer & ".fil"), 0, 1, 7, compsetupln)
    End Sub



    ''' <summary>
    ''' Returns focus to the list and starts Timer1 with a 200 ms interval.
    ''' </summary>
    Private Sub viewPicCk_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Listall.Focus()
        Timer1.Interval = 200
        Timer1.Enabled = True

    End Sub


    ''' <summary>
    ''' Each search-field checkbox is saved as "1" or "0" in the matching find setting, and then the
    ''' setup record is written once.
    ''' </summary>
    Private Sub savebut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If partnumCk.Checked Then CompSetup0.findpnum0 = "1" Else CompSetup0.findpnum0 = "0"
        If descripCk.Checked Then CompSetup0.findDes0 = "1" Else CompSetup0.findDes0 = "0"
        If catalogCk.Checked Then CompSetup0.findCatalog0 = "1" Else CompSetup0.findCatalog0 = "0"
        If groupCk.Checked Then CompSetup0.findGroup0 = "1" Else CompSetup0.findGroup0 = "0"
        If noteCk.Checked Then CompSetup0.findNote0 = "1" Else CompSetup0.findNote0 = "0"
        If binCk.Checked Then CompSetup0.findbin0 = "1" Else CompSetup0.findbin0 = "0"
        rwmod.saveone(("StkSetup" & computer & ".fil"), 0, 1, 7, compsetupln)
    End Sub

    ''' <summary>
    ''' catlistType 0 opens the shared picker in supplier mode, seeded with the current supplier
    ''' through custnum. A result of 0 or less after the dialog means nothing was picked, and the
    ''' previous supplier is kept.
    ''' </summary>
    Private Sub suppbut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        catlistType = 0
        custnum = findSuppNum
        catsuppform.ShowDialog()
        Activate()
        Me.BringToFront()
        If custnum <= 0 Then
            Exit Sub
        End If
        findSuppNum = custnum
        ' Loads the chosen supplier record from Snamedata.bw3 into custrec0 so its name can be
        ' shown.
        rwmod.loadone(("Snamedata.bw3"), 0, custnum, 10, custln)
        suppLabel.Text = custrec0.name0
    End Sub
    ''' <summary>
    ''' Works the same way as the supplier picker, but with catlistType 1 and catnum. The name comes
    ''' from the in-memory cat0 array, so no file is read.
    ''' </summary>
    Private Sub catbut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        catlistType = 1
        catnum = findcatnum
        catsuppform.ShowDialog()
        Activate()
        Me.BringToFront()
        If catnum <= 0 Then
            Exit Sub
        End If
        findcatnum = catnum
        catLabel.Text = cat0(catnum).catnam0

    End Sub

    ''' <summary>
    ''' Closes the find panel and re-enables the panels that were disabled while it was open.
    ''' </summary>
    Private Sub exitfindbut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        findPanel.Visible = False
        listPanel.Enabled = True
        toppanel.Enabled = True
        Listall.Enabled = True
        totalPanel.Enabled = True
        Listall.Focus()
    End Sub

    ''' <summary>
    ''' Runs a search with the uppercased, trimmed text as listtype 3, then rebuilds the list
    ''' through listForm_VisibleChanged. The exit button and top label turn red, and the exit
    ''' caption becomes "E&amp;xit Find" with Alt+X as its shortcut.
    ''' </summary>
    Private Sub listFindbut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        finddata = Trim(UCase(findBox.Text))
        findPanel.Visible = False
        listPanel.Enabled = True
        toppanel.Enabled = True
        Listall.Enabled = True
        totalPanel.Enabled = True
        exitbut.BackColor = Color.OrangeRed
        toplabel.BackColor = Color.Tomato
        exitbut.Text = "E&xit Find"
        listtype = 3
        listForm_VisibleChanged(0, e)

    End Sub
    ''' <summary>
    ''' Works like listFindbut_Click, but sets listtype 2 before the list is rebuilt.
    ''' </summary>
    Private Sub Findallbut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        finddata = UCase(Trim(findBox.Text))
        findPanel.Visible = False
        listPanel.Enabled = True
        toppanel.Enabled = True
        Listall.Enabled = True
        totalPanel.Enabled = True
        exitbut.BackColor = Color.OrangeRed
        toplabel.BackColor = Color.Tomato
        exitbut.Text = "E&xit Find"
        listtype = 2
        listForm_VisibleChanged(0, e)

    End Sub

    ''' <summary>
    ''' The supplier and catalogue filters cannot both be on: checking one clears and disables the
    ''' other, along with its picker button. Unchecking re-enables them.
    ''' </summary>
    Private Sub suppck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles suppck.CheckedChanged
        If suppck.Checked = True Then
            catck.Checked = False
            catck.Enabled = False
            catbut.Enabled = False
        Else
            catck.Enabled = True
            catbut.Enabled = True
        End If
    End Sub

    Private Sub catck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles catck.CheckedChanged
        If catck.Checked = True Then
            suppck.Checked = False
            suppck.Enabled = False
            suppbut.Enabled = False
        Else
            suppck.Enabled = True
            suppbut.Enabled = True
        End If
    End Sub

    Private Sub findBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        findBox.SelectAll()
        helpbox.Text = sender.tag
    End Sub

    ''' <summary>
    ''' Enter moves focus to the Find All button and does not search. Key value 178 runs Find All at
    ''' once, and key values 187 or 107 run the list find. Up moves focus to the control after
    ''' findBox in tab order.
    ''' </summary>
    Private Sub findBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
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
        If e.KeyData = Keys.Down Then Findallbut.Focus()
        If e.KeyData = Keys.Up Then Me.GetNextControl(findBox, True).Focus()
    End Sub

    ''' <summary>
    ''' Reorder, link, build and back-order filters exclude one another. Clearing the others fires
    ''' their handlers, but those only act when their own box becomes checked, so the changes do not
    ''' loop.
    ''' </summary>
    Private Sub reordCk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If reordCk.CheckState = CheckState.Checked Then
            linkCk.Checked = False
            BuildCk.Checked = False
            BackOrderCk.Checked = False
        End If
    End Sub
    Private Sub linkCk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles linkCk.CheckedChanged
        If linkCk.CheckState = CheckState.Checked Then
            reordCk.Checked = False
            BuildCk.Checked = False
            BackOrderCk.Checked = False
        End If
    End Sub
    Private Sub BuildCk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BuildCk.CheckedChanged
        If BuildCk.CheckState = CheckState.Checked Then
            reordCk.Checked = False
            linkCk.Checked = False
            BackOrderCk.Checked = False
        End If
    End Sub
    Private Sub BackOrderCk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackOrderCk.CheckedChanged
        If BackOrderCk.CheckState = CheckState.Checked Then
            linkCk.Checked = False
            BuildCk.Checked = False
            reordCk.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Month choices are available only when the whole-year option is off.
    ''' </summary>
    Private Sub yearck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles yearCK.CheckedChanged
        If yearCK.Checked = False Then
            monthPanel.Enabled = True
        Else
            monthPanel.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Saves the caption, relabels exit as Return and disables the editing and printing buttons
    ''' before the selection is checked.
    ''' </summary>
    Sub BuildBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BuildBut.Click
        caption = toplabel.Text
        exitbut.Text = "&Return"
        addbut.Enabled = False
        changebut.Enabled = False
        deletebut.Enabled = False
        undeletebut.Enabled = False
        barcodebut.Enabled = False
        printBut.Enabled = False
        BuildBut.Enabled = False
        docBut.Enabled = False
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
            Exit Sub
        End If
        ' Loads the selected part into partrec0 and copies it to BldPartRec0 for the build form.
        ' partnew 0, setToQut 0 and buildtag 1 are set before the modal dialog opens.
        Me.Cursor = Cursors.WaitCursor
        listnum = listindex + 1
        listnumber = listnum
        partrecnum = Val(parttemp0(listnum).recordNum0)
        rwmod.loadone((FILENAME & ".Pbr"), 0, partrecnum, 1, 448)
        BldPartRec0 = partrec0
        partnew = 0
        setToQut = 0
        buildtag = 1
        buildform.ShowDialog()
        Me.Show()
        Me.Activate()
        Me.BringToFront()
        Me.Cursor = Cursors.Default
    End Sub


    Private Sub exitprintbut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles exitprintbut.Click
        PrintPanel.Visible = False
        listPanel.Enabled = True
        toppanel.Enabled = True
        Listall.Enabled = True
        totalPanel.Enabled = True
        Listall.Focus()
    End Sub
    ''' <summary>
    ''' With more than one row selected, the user chooses: Cancel (2) aborts, Yes (6) leaves
    ''' printselect at 6, and No becomes 0. With one or no rows selected, printselect is left as it
    ''' was.
    ''' </summary>
    Private Sub printlistbut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles printlistbut.Click
        If Listall.Items.Count = 0 Then
            MsgBox("No Items In List ")
            Exit Sub
        End If
        CNT = 0
        If Listall.SelectedIndices.Count > 1 Then
            printselect = MsgBox("Press YES to print Selected Items Only" & vbCr & "Press NO to print All items.", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "More than one Item was selected")
            If printselect = 2 Then Exit Sub
            If printselect <> 6 Then printselect = 0
        End If

        ' stockall takes 6 or 7, the same values MsgBox returns for Yes and No, depending on the
        ' price form's non-stock checkbox. doctype 2 then selects this report in printtype.
        If priceform.nonStockCk.Checked = True Then stockall = 6 Else stockall = 7
        If stockall <> 6 Then CNT = 0
        landPort = 0
        doctype = 2
        printtype()
        Me.Activate()
        Me.BringToFront()
        Listall.Focus()
    End Sub

    Private Sub StkValueBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StkValueBut.Click
        If Listall.Items.Count = 0 Then
            MsgBox("No Items In List ")
            Exit Sub
        End If
        CNT = 0
        If Listall.SelectedIndices.Count > 1 Then
            printselect = MsgBox("Press YES to print Selected Items Only" & vbCr & "Press NO to print All items.", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "More than one Item was selected")
            If printselect = 2 Then Exit Sub
            If printselect <> 6 Then printselect = 0
        End If
        ' Adds a second question, stored in stockheld, about whether to print only parts with
        ' non-zero stock. Cancel aborts, and doctype 3 is used.
        stockheld = MsgBox("Press YES to print parts with stock <> 0 " & vbCr & "Press NO to print all Stock Items listed or selected'.", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, " PRINT LIST ")
        If stockheld = 2 Then Exit Sub

        If priceform.nonStockCk.Checked = True Then stockall = 6 Else stockall = 7
        If stockall <> 6 Then CNT = 0
        landPort = 0
        doctype = 3
        printtype()
        Me.Activate()
        Me.BringToFront()
        Listall.Focus()
    End Sub

    Private Sub PrintNoteBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintNoteBut.Click
        If Listall.Items.Count = 0 Then
            MsgBox("No Items In List ")
            Exit Sub
        End If
        CNT = 0
        If Listall.SelectedIndices.Count > 1 Then
            printselect = MsgBox("Press YES to print Selected Items Only" & vbCr & "Press NO to print All items.", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "More than one Item was selected")
            If printselect = 2 Then Exit Sub
            If printselect <> 6 Then printselect = 0
        End If
        ' Here stockall comes from the user's answer rather than the checkbox: Yes (6) prints all
        ' parts, No (7) prints only parts with notes, and Cancel aborts. doctype is 4.
        stockall = MsgBox("Press YES to print all parts" & vbCr & "Press NO to print only items with Notes.", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, " PRINT LIST ")
        If stockall = 2 Then Exit Sub

        If stockall <> 6 Then CNT = 0
        landPort = 0
        doctype = 4
        printtype()
        Me.Activate()
        Me.BringToFront()
        Listall.Focus()
    End Sub

    Private Sub printmarkBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles printmarkBut.Click
        If Listall.Items.Count = 0 Then
            MsgBox("No Items In List ")
            Exit Sub
        End If
        CNT = 0
        If Listall.SelectedIndices.Count > 1 Then
            printselect = MsgBox("Press YES to print Selected Items Only" & vbCr & "Press NO to print All items.", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "More than one Item was selected")
            If printselect = 2 Then Exit Sub
            If printselect <> 6 Then printselect = 0
        End If

        ' Uses the same selection prompt and non-stock flag as the list print, but with doctype 5.
        If priceform.nonStockCk.Checked = True Then stockall = 6 Else stockall = 7
        If stockall <> 6 Then CNT = 0
        landPort = 0
        doctype = 5
        printtype()
        Me.Activate()
        Me.BringToFront()
        Listall.Focus()
    End Sub
    Private Sub orderbut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles orderbut.Click
        If Listall.Items.Count = 0 Then
            MsgBox("No Items In List ")
            Exit Sub
        End If
        CNT = 0
        If Listall.SelectedIndices.Count > 1 Then
            printselect = MsgBox("Press YES to print Selected Items Only" & vbCr & "Press NO to print All items.", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "More than one Item was selected")
            If printselect = 2 Then Exit Sub
            If printselect <> 6 Then printselect = 0
        End If

        ' Both stockall and stockheld are taken from price form checkboxes, as 6 when checked and
        ' 7 when not, and no question is asked. doctype is 6.
        If priceform.nonStockCk.Checked = True Then stockall = 6 Else stockall = 7
        If priceform.notheldCk.Checked = True Then stockheld = 6 Else stockheld = 7

        landPort = 0
        doctype = 6
        printtype()
        Me.Activate()
        Me.BringToFront()
        Listall.Focus()

    End Sub

#End Region

End Class
End Namespace
