' Lets the user map the columns of a tab- or comma-delimited import file onto stock fields, and
' save that mapping as a named .pbi record. The mapping lives in the shared record importsetup0:
' loadsettings copies it into the controls, and savesettings writes the controls back as
' fixed-width strings. okbut_Click checks the inputs, calls savesettings, then passes the record
' to saveone under the typed name. loadListBut_Click reads the chosen file's fields into
' fieldlist, which the virtual ListView fieldsList then draws one row at a time. Several shared
' handlers show the Tag of the control under the mouse or focus in helpbox.
Namespace pricebook
Partial Public Class Importform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hidden list of saved .pbi setups; FindBut_Click shows it over a disabled mainpanel.
    ''' </summary>
    Friend WithEvents fileListBox1 As ListBox

    ''' <summary>
    ''' Builds the caption from the current directory and bizName, and fills the hidden file list
    ''' before placing it at fixed coordinates over the panel.
    ''' </summary>
    Private Sub Importform_Load(sender As System.Object, e As System.EventArgs)
        Me.Text = CurDir() & "\ Stock - " & bizName
        mainpanel.Dock = DockStyle.Fill
        fileListBox1.Visible = False

        ' FindBut_Click uses this list's item count to decide whether any saved setups exist.
        FillList(fileListBox1, NetPath, "*.pbi")

        fileListBox1.Top = 112
        fileListBox1.Left = 224
    End Sub
    ''' <summary>
    ''' Hides rather than closes, so this instance and its control values are kept for the next time
    ''' it is shown; the cursor is reset first in case a busy cursor was left set.
    ''' </summary>
    Private Sub exitbut_Click(sender As System.Object, e As System.EventArgs) Handles exitbut.Click
        Me.Cursor = Cursors.Default
        priceform.Show()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Delegates to exitbut_Click so both exits behave identically.
    ''' </summary>
    Private Sub texitbut_Click(sender As System.Object, e As System.EventArgs)
        exitbut_Click(sender, e)

    End Sub

    ''' <summary>
    ''' With no saved files, only a message is shown and the panel stays usable. Otherwise mainpanel
    ''' is disabled so input goes to the revealed list, and it is still disabled when this handler
    ''' returns.
    ''' </summary>
    Private Sub FindBut_Click(sender As System.Object, e As System.EventArgs) Handles FindBut.Click
        If fileListBox1.Items.Count = 0 Then MsgBox("No Import file have been saved Just type in a name for a new file.", , "No Files") : Exit Sub
        mainpanel.Enabled = False
        fileListBox1.Visible = True
    End Sub
    ''' <summary>
    ''' Shared Enter handler; sender is typed Object, so .tag is resolved by late binding, which
    ''' needs Option Strict Off.
    ''' </summary>
    Private Sub bwNameBox_Enter(sender As System.Object, e As System.EventArgs) Handles buyBox.Enter, BulkPerBox.Enter, bulkBox.Enter, BinBox.Enter, PackBox.Enter, RetailPerBox.Enter, TradePerBox.Enter, WSalePerBox.Enter, NoteBox.Enter, pointsBox.Enter, PictureBox.Enter, OnOrderBox.Enter, ReOrderBox.Enter, Retailbox.Enter, Tradebox.Enter, dfStockbox.Enter, dfTaxBox.Enter, dfBinBox.Enter, dfGroupBox.Enter, FromFileBox.Enter, bwNameBox.Enter, bwNameBox.MouseEnter, FieldsBox.Enter, FindBut.MouseEnter, FindBut.Enter

        helpbox.Text = sender.tag

    End Sub
    ''' <summary>
    ''' Focusing PartBox first makes bwNameBox lose focus, so its Leave name check runs before these
    ''' checks. Val returns 0 for blank or non-numeric text, so "abc" in FieldsBox fails the
    ''' field-count check.
    ''' </summary>
    Private Sub loadListBut_Click(sender As System.Object, e As System.EventArgs) Handles loadListBut.Click
        PartBox.Focus()
        If Trim(bwNameBox.Text) = "" Then Beep() : MsgBox("A Stock File Name has not been entered", MsgBoxStyle.Critical) : Exit Sub
        If Val(FieldsBox.Text) < 1 Then Beep() : MsgBox("Number of fields has not been entered", MsgBoxStyle.Critical) : Exit Sub
        If Trim(FromFileBox.Text) = "" Then Beep() : MsgBox("A file to import has not been Selected", MsgBoxStyle.Critical) : Exit Sub


        Dim delimit As Integer
        ' 9 and 44 are the character codes for tab and comma; the option buttons pick which one
        ' splits each line.
        If TabOpt.Checked = True Then delimit = 9 Else delimit = 44
        LoadImportfields(Trim(FromFileBox.Text), I, Val(FieldsBox.Text), delimit)

        resetlistall()
    End Sub

    ''' <summary>
    ''' Repeats the loadListBut checks before saving anything, so an incomplete setup is never
    ''' written.
    ''' </summary>
    Private Sub okbut_Click(sender As System.Object, e As System.EventArgs)

        If Trim(bwNameBox.Text) = "" Then Beep() : MsgBox("A Stock File Name has not been entered", MsgBoxStyle.Critical) : Exit Sub
        If Val(FieldsBox.Text) < 1 Then Beep() : MsgBox("Number of fields has not been entered", MsgBoxStyle.Critical) : Exit Sub
        If Trim(FromFileBox.Text) = "" Then Beep() : MsgBox("A file to import has not been Selected", MsgBoxStyle.Critical) : Exit Sub
        ' Must run before saveone so the record holds the current control values, not the ones
        ' last loaded.
        savesettings()

        ' For example, "WIDGETS" typed in bwNameBox gives "WIDGETS.pbi".
        Dim FNameB As [String] = Trim(bwNameBox.Text) & ".pbi"

        ' save one file
        saveone(FNameB, 0, 1, 14, importLN)
    End Sub

    ''' <summary>
    ''' The ListView index starts at 0 but fieldlist is read from 1, so row 0 shows "1 - " followed
    ''' by fieldlist(1).
    ''' </summary>
    Private Sub fieldsList_RetrieveVirtualItem(sender As System.Object, e As RetrieveVirtualItemEventArgs) Handles fieldsList.RetrieveVirtualItem
        'create new listviewitem
        e.Item = New ListViewItem(e.ItemIndex + 1 & " - " & fieldlist(e.ItemIndex + 1))

        e.Item.ForeColor = RGB(0, 64, 0)

        ' Entries whose first four characters are "CR -" are drawn blue instead of dark green.
        If Mid$(fieldlist(e.ItemIndex + 1), 1, 4) = "CR -" Then
            e.Item.ForeColor = Color.Blue
        End If

        ' Banding uses the 1-based number, so the second, fourth and later even rows get the green
        ' tint.
        If (e.ItemIndex + 1) Mod 2 = 0 Then
            ' List item even, assign some color:
            e.Item.BackColor = Color.FromArgb(239, 250, 218)

        Else
            e.Item.BackColor = Color.FromArgb(255, 250, 240)
        End If
    End Sub

    ''' <summary>
    ''' Reverse of savesettings: Trim removes the padding that savesettings adds, so text fields
    ''' return to their typed values.
    ''' </summary>
    Private Sub loadsettings()
        FieldsBox.Text = Trim(importsetup0.fields0)
        ' A stored field count of 99 ticks CrCk; any other count clears it.
        If Val(FieldsBox.Text) = 99 Then CrCk.Checked = True Else CrCk.Checked = False


        FromFileBox.Text = Trim(importsetup0.csvFile0)
        ' comma0 "1" selects comma and "0" selects tab; any other stored value leaves both options
        ' unchecked.
        commaOpt.Checked = Val(importsetup0.comma0) = 1
        TabOpt.Checked = Val(importsetup0.comma0) = 0

        PartBox.Text = Trim(importsetup0.partnum0)
        Catologbox.Text = Trim(importsetup0.catalog0)
        Desbox.Text = Trim(importsetup0.des0)
        buyBox.Text = Trim(importsetup0.buy0)
        Pricebox.Text = Trim(importsetup0.cost0)

        ' Val is used here, so a padded flag such as "1 " still counts as set.
        costTaxCK.Checked = Val(importsetup0.costtax0) = 1
        Taxbox.Text = Trim(importsetup0.tax0)
        dfTaxBox.Text = Trim(importsetup0.dftax0)
        GSTCk.Checked = Val(importsetup0.gst0) = 1
        sellTaxCk.Checked = Val(importsetup0.sellTax0) = 1
        WSalebox.Text = Trim(importsetup0.Wsale0)
        WSalePerBox.Text = Trim(importsetup0.dfWsalePer0)
        bulkBox.Text = Trim(importsetup0.bulk0)
        BulkPerBox.Text = Trim(importsetup0.dfBulkPer0)
        Tradebox.Text = Trim(importsetup0.trade0)
        TradePerBox.Text = Trim(importsetup0.dfTradePer0)
        Retailbox.Text = Trim(importsetup0.retail0)
        RetailPerBox.Text = Trim(importsetup0.dfRetailPer0)
        pointsBox.Text = Trim(importsetup0.points0)
        dfPointsBox.Text = Trim(importsetup0.dfPoints0)
        GroupBox.Text = Trim(importsetup0.group0)
        dfGroupBox.Text = Trim(importsetup0.dfGroup0)
        Stockbox.Text = Trim(importsetup0.stock0)
        dfStockbox.Text = Trim(importsetup0.dfStock0)
        OnOrderBox.Text = Trim(importsetup0.order0)
        dfOnOrderBox.Text = Trim(importsetup0.dfOrder0)
        PackBox.Text = Trim(importsetup0.pack0)
        dfPackBox.Text = Trim(importsetup0.dfPack0)
        Normbox.Text = Trim(importsetup0.held0)
        dfNormbox.Text = Trim(importsetup0.dfHeld0)
        ReOrderBox.Text = Trim(importsetup0.reOrd0)
        dfReOrderBox.Text = Trim(importsetup0.dfReOrd0)
        BinBox.Text = Trim(importsetup0.bin0)
        dfBinBox.Text = Trim(importsetup0.dfBin0)

        supplierbox.Text = Trim(importsetup0.supp0)
        supLabel.Text = Trim(importsetup0.dfSupp0)
        Catbox.Text = Trim(importsetup0.cat0)
        catLabel.Text = Trim(importsetup0.dfCat0)
        PictureBox.Text = Trim(importsetup0.picture0)
        NoteBox.Text = Trim(importsetup0.note0)
        dfNoteBox.Text = Trim(importsetup0.dfNote0)


        ' These flags are compared as exact strings with no Trim, so only the single character "1"
        ' that savesettings writes ticks the box.
        AskQutCk.Checked = importsetup0.askQty0 = "1"
        MustHaveCk.Checked = importsetup0.MHStock0 = "1"
        AskPriceCk.Checked = importsetup0.askPrice0 = "1"
        AskDisCk.Checked = importsetup0.askDis0 = "1"
        AskCostAtCk.Checked = importsetup0.askCostAT0 = "1"
        stockAddCk.Checked = importsetup0.StockAdd0 = "1"
        minStockCk.Checked = importsetup0.MinStock00 = "1"
        TempTagCk.Checked = importsetup0.Temp0 = "1"
        HireCk.Checked = importsetup0.hire0 = "1"

        WeightCk.Checked = importsetup0.WeightCk0 = "1"
        HeightCk.Checked = importsetup0.HeightCk0 = "1"
        WidthCk.Checked = importsetup0.WidthCk0 = "1"
        DepthCk.Checked = importsetup0.DepthCk0 = "1"

        WeightBox.Text = Trim(importsetup0.WeightN0)
        HeightBox.Text = Trim(importsetup0.HeightN0)
        WidthBox.Text = Trim(importsetup0.WidthN0)
        DepthBox.Text = Trim(importsetup0.DepthN0)
    End Sub
    ''' <summary>
    ''' PadRight only pads to a minimum width and never truncates. Column numbers are padded to 2,
    ''' so "7" becomes "7 ", but "123" stays three characters and the record grows.
    ''' </summary>
    Private Sub savesettings()
        importsetup0.fields0 = Trim(FieldsBox.Text).PadRight(2)

        ' The source file path is padded to 100 characters; a longer path is kept in full.
        importsetup0.csvFile0 = Trim(FromFileBox.Text).PadRight(100)
        ' Flags are written as single characters "1" or "0", which is the exact form loadsettings
        ' tests for.
        If commaOpt.Checked = True Then importsetup0.comma0 = "1" Else importsetup0.comma0 = "0"
        importsetup0.partnum0 = Trim(PartBox.Text).PadRight(2)
        importsetup0.catalog0 = Trim(Catologbox.Text).PadRight(2)
        importsetup0.des0 = Trim(Desbox.Text).PadRight(2)
        importsetup0.buy0 = Trim(buyBox.Text).PadRight(2)
        importsetup0.cost0 = Trim(Pricebox.Text).PadRight(2)
        If costTaxCK.Checked = True Then importsetup0.costtax0 = "1" Else importsetup0.costtax0 = "0"

        importsetup0.tax0 = Trim(Taxbox.Text).PadRight(2)
        importsetup0.dftax0 = Trim(dfTaxBox.Text).PadRight(4)
        If GSTCk.Checked = True Then importsetup0.gst0 = "1" Else importsetup0.gst0 = "0"
        If sellTaxCk.Checked = True Then importsetup0.sellTax0 = "1" Else importsetup0.sellTax0 = "0"
        importsetup0.Wsale0 = Trim(WSalebox.Text).PadRight(2)
        importsetup0.dfWsalePer0 = Trim(WSalePerBox.Text).PadRight(10)
        importsetup0.bulk0 = Trim(bulkBox.Text).PadRight(2)
        importsetup0.dfBulkPer0 = Trim(BulkPerBox.Text).PadRight(10)
        importsetup0.trade0 = Trim(Tradebox.Text).PadRight(2)
        importsetup0.dfTradePer0 = Trim(TradePerBox.Text).PadRight(10)
        importsetup0.retail0 = Trim(Retailbox.Text).PadRight(2)
        importsetup0.dfRetailPer0 = Trim(RetailPerBox.Text).PadRight(10)
        importsetup0.points0 = Trim(pointsBox.Text).PadRight(2)
        ' Padded to width 1, so an empty points default is stored as a single space.
        importsetup0.dfPoints0 = Trim(dfPointsBox.Text).PadRight(1)
        importsetup0.group0 = Trim(GroupBox.Text).PadRight(2)
        importsetup0.dfGroup0 = Trim(dfGroupBox.Text).PadRight(15)
        importsetup0.stock0 = Trim(Stockbox.Text).PadRight(2)
        importsetup0.dfStock0 = Trim(dfStockbox.Text).PadRight(8)
        importsetup0.order0 = Trim(OnOrderBox.Text).PadRight(2)
        importsetup0.dfOrder0 = Trim(dfOnOrderBox.Text).PadRight(6)
        importsetup0.pack0 = Trim(PackBox.Text).PadRight(2)
        importsetup0.dfPack0 = Trim(dfPackBox.Text).PadRight(6)
        importsetup0.held0 = Trim(Normbox.Text).PadRight(2)
        importsetup0.dfHeld0 = Trim(dfNormbox.Text).PadRight(6)
        importsetup0.reOrd0 = Trim(ReOrderBox.Text).PadRight(2)
        importsetup0.dfReOrd0 = Trim(dfReOrderBox.Text).PadRight(6)
        importsetup0.bin0 = Trim(BinBox.Text).PadRight(2)
        importsetup0.dfBin0 = Trim(dfBinBox.Text).PadRight(6)

        importsetup0.supp0 = Trim(supplierbox.Text).PadRight(2)
        ' The supplier default comes from supLabel, which listsuppBut_Click fills, not from
        ' supplierbox.
        importsetup0.dfSupp0 = Trim(supLabel.Text).PadRight(5)
        importsetup0.cat0 = Trim(Catbox.Text).PadRight(2)
        importsetup0.dfCat0 = Trim(catLabel.Text).PadRight(3)
        importsetup0.picture0 = Trim(PictureBox.Text).PadRight(2)
        importsetup0.note0 = Trim(NoteBox.Text).PadRight(2)
        importsetup0.dfNote0 = Trim(dfNoteBox.Text).PadRight(50)

        importsetup0.WeightN0 = Trim(WeightBox.Text).PadRight(2)
        importsetup0.HeightN0 = Trim(HeightBox.Text).PadRight(2)
        importsetup0.WidthN0 = Trim(WidthBox.Text).PadRight(2)
        importsetup0.DepthN0 = Trim(DepthBox.Text).PadRight(2)

        If WeightCk.Checked = True Then importsetup0.WeightCk0 = "1" Else importsetup0.WeightCk0 = "0"
        If HeightCk.Checked = True Then importsetup0.HeightCk0 = "1" Else importsetup0.HeightCk0 = "0"
        If WidthCk.Checked = True Then importsetup0.WidthCk0 = "1" Else importsetup0.WidthCk0 = "0"
        If DepthCk.Checked = True Then importsetup0.DepthCk0 = "1" Else importsetup0.DepthCk0 = "0"

        If AskQutCk.Checked = True Then importsetup0.askQty0 = "1" Else importsetup0.askQty0 = "0"
        If MustHaveCk.Checked = True Then importsetup0.MHStock0 = "1" Else importsetup0.MHStock0 = "0"
        If AskPriceCk.Checked = True Then importsetup0.askPrice0 = "1" Else importsetup0.askPrice0 = "0"
        If AskDisCk.Checked = True Then importsetup0.askDis0 = "1" Else importsetup0.askDis0 = "0"
        If AskCostAtCk.Checked = True Then importsetup0.askCostAT0 = "1" Else importsetup0.askCostAT0 = "0"
        If stockAddCk.Checked = True Then importsetup0.StockAdd0 = "1" Else importsetup0.StockAdd0 = "0"
        If minStockCk.Checked = True Then importsetup0.MinStock00 = "1" Else importsetup0.MinStock00 = "0"
        If TempTagCk.Checked = True Then importsetup0.Temp0 = "1" Else importsetup0.Temp0 = "0"
        If HireCk.Checked = True Then importsetup0.hire0 = "1" Else importsetup0.hire0 = "0"
    End Sub



    ''' <summary>
    ''' catlistType 1 and the number in Catbox are set before the modal catsuppform opens, and
    ''' catnum is read back after it closes. Str puts a leading space before positive numbers, so 12
    ''' gives " 12" and Trim makes it "12". A result of 0 or less leaves catLabel unchanged.
    ''' </summary>
    Private Sub listCatBut_Click(sender As System.Object, e As System.EventArgs) Handles listCatBut.Click

        catlistType = 1
        catnum = Val(Catbox.Text)
        catsuppform.ShowDialog()
        Activate()
        BringToFront()
        If catnum > 0 Then catLabel.Text = Trim(Str(catnum))

    End Sub

    ''' <summary>
    ''' Same pattern as the category lookup, but with catlistType 0 and custnum, and the result goes
    ''' to supLabel.
    ''' </summary>
    Private Sub listsuppBut_Click(sender As System.Object, e As System.EventArgs) Handles listsuppBut.Click
        catlistType = 0
        custnum = Val(supplierbox.Text)
        catsuppform.ShowDialog()
        Activate()
        BringToFront()
        If custnum > 0 Then supLabel.Text = Trim(Str(custnum))

    End Sub

    ''' <summary>
    ''' Upper-casing first means only A to Z, 0 to 9, "-" and "_" pass. At the first other character
    ''' the message is shown, focus returns to the box and the scan stops. For example, "my file"
    ''' fails on the space at position 3.
    ''' </summary>
    Private Sub bwNameBox_Leave(sender As System.Object, e As System.EventArgs) Handles bwNameBox.Leave
        ' valid file name
        Rub = UCase(Trim(bwNameBox.Text))

        If Rub = "" Then Exit Sub

        Dim flen As Integer
        flen = Len(Rub)
        I = 1
        While I <= flen
            ' A character is rejected only when it is outside all three allowed groups, which is
            ' why the tests are nested.
            If Mid(Rub, I, 1) < "A" Or Mid(Rub, I, 1) > "Z" Then
                If Mid(Rub, I, 1) < "0" Or Mid(Rub, I, 1) > "9" Then
                    If Mid(Rub, I, 1) <> "-" And Mid(Rub, I, 1) <> "_" Then
                        MsgBox("This File Name has Punchuation or Spaces in it, please remove in new file name!", MsgBoxStyle.Critical, "BAD FILE NAME")
                        Beep()
                        bwNameBox.Focus()
                        Exit While
                    End If
                End If
            End If
            I = I + 1
        End While

    End Sub



    ''' <summary>
    ''' Enter on the file list reuses the double-click handler, passing Nothing for its event
    ''' arguments.
    ''' </summary>
    Private Sub FileListBox_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles fileListBox1.KeyDown
        If e.KeyData = Keys.Enter Then
            FileListBox_MouseDoubleClick(sender, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Enter and Down move forward and Up moves back, in tab order, including nested controls and
    ''' wrapping at the ends. SuppressKeyPress stops the key from also reaching the box, so Enter
    ''' adds no beep or new line. Other keys are left alone.
    ''' </summary>
    Private Sub bwNameBox_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles bwNameBox.KeyDown, NoteBox.KeyDown, dfNoteBox.KeyDown, FieldsBox.KeyDown, FromFileBox.KeyDown, dfGroupBox.KeyDown, dfBinBox.KeyDown, dfStockbox.KeyDown, dfTaxBox.KeyDown, BinBox.KeyDown, PackBox.KeyDown, bulkBox.KeyDown, buyBox.KeyDown, Tradebox.KeyDown, Retailbox.KeyDown, pointsBox.KeyDown, WSalePerBox.KeyDown, RetailPerBox.KeyDown, TradePerBox.KeyDown, BulkPerBox.KeyDown, PictureBox.KeyDown, OnOrderBox.KeyDown, ReOrderBox.KeyDown

        If e.KeyData = Keys.Enter Or e.KeyData = Keys.Down Then
            Me.SelectNextControl(sender, True, True, True, True)
            e.SuppressKeyPress = True
        End If
        If e.KeyData = Keys.Up Then
            Me.SelectNextControl(sender, False, True, True, True)
            e.SuppressKeyPress = True
        End If
    End Sub


    ''' <summary>
    ''' Mouse-over version of the Enter help handler, for text boxes and CrCk.
    ''' </summary>
    Private Sub bwNameBox_mouseEnter(sender As System.Object, e As System.EventArgs) Handles buyBox.MouseEnter, BulkPerBox.MouseEnter, bulkBox.MouseEnter, BinBox.MouseEnter, PackBox.MouseEnter, RetailPerBox.MouseEnter, TradePerBox.MouseEnter, WSalePerBox.MouseEnter, NoteBox.MouseEnter, pointsBox.MouseEnter, PictureBox.MouseEnter, OnOrderBox.MouseEnter, ReOrderBox.MouseEnter, Retailbox.MouseEnter, Tradebox.MouseEnter, dfStockbox.MouseEnter, dfTaxBox.MouseEnter, dfNoteBox.MouseEnter, dfBinBox.MouseEnter, dfGroupBox.MouseEnter, FromFileBox.MouseEnter, FieldsBox.MouseEnter, CrCk.MouseEnter
        helpbox.Text = sender.tag
    End Sub
    ''' <summary>
    ''' Same help display for the check boxes and the two delimiter options.
    ''' </summary>
    Private Sub commaOpt_MouseEnter(sender As System.Object, e As System.EventArgs) Handles minStockCk.MouseEnter, MustHaveCk.MouseEnter, HireCk.MouseEnter, TempTagCk.MouseEnter, AskCostAtCk.MouseEnter, AskDisCk.MouseEnter, AskPriceCk.MouseEnter, AskQutCk.MouseEnter, GSTCk.MouseEnter, costTaxCK.MouseEnter, sellTaxCk.MouseEnter, commaOpt.MouseEnter, TabOpt.MouseEnter
        helpbox.Text = sender.tag
    End Sub
    ''' <summary>
    ''' Same help display for buttons, the lists and the dimension controls, on both mouse-over and
    ''' focus.
    ''' </summary>
    Private Sub exitbut_Enter(sender As System.Object, e As System.EventArgs) Handles listsuppBut.MouseEnter, listsuppBut.Enter, listCatBut.MouseEnter, listCatBut.Enter, ImportBut.MouseEnter, ImportBut.Enter, exitbut.Enter, exitbut.MouseEnter, BrowseBut.MouseEnter, BrowseBut.Enter, loadListBut.MouseEnter, loadListBut.Enter, fieldsList.MouseEnter, fieldsList.Enter, DepthCk.MouseEnter, WidthCk.MouseEnter, HeightCk.MouseEnter, WeightCk.MouseEnter, DepthBox.MouseEnter, WidthBox.MouseEnter, WeightBox.MouseEnter, HeightBox.MouseEnter, fileListBox1.MouseEnter, fileListBox1.Enter
        helpbox.Text = sender.tag
    End Sub

End Class
End Namespace
