' Builds one fixed-width part record in the shared partrec0 from a row of imported values in
' fielddata, using column numbers the user typed into this form's mapping boxes. Each field is
' taken from its mapped column when that box holds a positive number, and otherwise from a default
' box, a label or a constant. Prices are cleaned, optionally stripped of included tax, and sell
' levels are either read from columns or derived from cost with GetSellF. MakeImportrec must be
' called once per row after fielddata is loaded, and the caller then uses partrec0. The event
' handlers warn about conflicting tax settings, lock the fields count, start spell checking,
' resize the window, and map Escape and F1.
Namespace pricebook
Partial Public Class Importform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Counts calls to MakeImportrec between progress updates. It persists across calls and is
    ''' reset to 0 at each 50th record.
    ''' </summary>
    Private j1 As Integer
    ''' <summary>
    ''' Mapping boxes hold a column index into fielddata; blank or zero text gives Val 0, which
    ''' selects the default path.
    ''' </summary>
    Friend WithEvents GroupBox As System.Windows.Forms.TextBox
    Friend WithEvents Catbox As System.Windows.Forms.TextBox
    Friend WithEvents supplierbox As System.Windows.Forms.TextBox
    Friend WithEvents Normbox As System.Windows.Forms.TextBox
    Friend WithEvents Stockbox As System.Windows.Forms.TextBox
    Friend WithEvents Desbox As System.Windows.Forms.TextBox
    Friend WithEvents Taxbox As System.Windows.Forms.TextBox
    Friend WithEvents WSalebox As System.Windows.Forms.TextBox
    Friend WithEvents Pricebox As System.Windows.Forms.TextBox
    Friend WithEvents Catologbox As System.Windows.Forms.TextBox
    Friend WithEvents PartBox As System.Windows.Forms.TextBox
    Friend WithEvents stockAddCk As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' The df boxes supply values used when the matching mapping box is 0 or blank.
    ''' </summary>
    Friend WithEvents dfPointsBox As System.Windows.Forms.TextBox
    Friend WithEvents dfReOrderBox As System.Windows.Forms.TextBox
    Friend WithEvents dfOnOrderBox As System.Windows.Forms.TextBox
    Friend WithEvents dfNormbox As System.Windows.Forms.TextBox
    Friend WithEvents dfPackBox As System.Windows.Forms.TextBox

    Sub MakeImportrec(ByVal rcnum As Integer)

        ' Every field is forced to an exact width by padding then cutting, e.g. 42 becomes "42   "
        ' and 123456 becomes "12345".
        partrec0.recordNum0 = Mid((rcnum.ToString & Space(5)), 1, 5)


        If Val(GroupBox.Text) > 0 Then
            partrec0.groupNam0 = BCaseF(Mid(Trim(fielddata(Val(GroupBox.Text))).PadRight(15), 1, 15), 0, 0)
        Else
            partrec0.groupNam0 = BCaseF(Mid(Trim(dfGroupBox.Text).PadRight(15), 1, 15), 0, 0)
        End If

        ' Part number, description and catalogue number have no default path, so a blank mapping
        ' box reads fielddata(0).
        partrec0.partnum0 = UCase(Mid(Trim(fielddata(Val(PartBox.Text))).PadRight(15), 1, 15))
        partrec0.partname0 = BCaseF(Mid(Trim(fielddata(Val(Desbox.Text))).PadRight(45), 1, 45), 0, 1)
        partrec0.catalogNum0 = Mid(Trim(fielddata(Val(Catologbox.Text))).PadRight(20), 1, 20)
        partrec0.LinkPartNum0 = Space(15)
        partrec0.LinkPartQut0 = Space(6)
        partrec0.LinkPartrecnum0 = Space(5)
        If minStockCk.Checked = True Then partrec0.minstk0 = "1" Else partrec0.minstk0 = "0"
        If Val(pointsBox.Text) > 0 Then
            partrec0.Points0 = Mid(Trim(fielddata(Val(pointsBox.Text))).PadRight(1), 1, 1)
        Else
            partrec0.Points0 = Mid(Trim(dfPointsBox.Text).PadRight(1), 1, 1)
        End If

        If MustHaveCk.Checked = True Then partrec0.Musthave0 = "1" Else partrec0.Musthave0 = "0"

        partrec0.Build0 = " "

        If AskQutCk.Checked = True Then partrec0.AskQut0 = "1" Else partrec0.AskQut0 = "0"
        If AskPriceCk.Checked = True Then partrec0.AskPrice0 = "1" Else partrec0.AskPrice0 = "0"
        If AskDisCk.Checked = True Then partrec0.AskDiscount0 = "1" Else partrec0.AskDiscount0 = "0"
        If AskCostAtCk.Checked = True Then partrec0.AskCostAt0 = "1" Else partrec0.AskCostAt0 = "0"

        If Val(Taxbox.Text) > 0 Then
            partrec0.tax0 = Mid((Trim(fielddata(Val(Taxbox.Text))).PadRight(4)), 1, 4)
        Else
            partrec0.tax0 = Mid((Trim(dfTaxBox.Text).PadRight(4)), 1, 4)

        End If
        ' Val stops at the first non-numeric character, so "12.50" gives "12.5 " and "$12" gives
        ' "0 ".
        partrec0.buy0 = Val(fielddata(Val(buyBox.Text))).ToString & " "
        partrec0.cost0 = Val(fielddata(Val(Pricebox.Text))).ToString & " "

        ' Cost is raised to at least buy. When buy is 0 this test is false and the next line
        ' copies cost into buy, so a row with only one price fills both.
        If Val(partrec0.cost0) < Val(partrec0.buy0) Then partrec0.cost0 = partrec0.buy0
        If Val(partrec0.buy0) = 0 Then partrec0.buy0 = partrec0.cost0

        ' Treats both prices as tax-inclusive and removes the tax part price/(100+rate)*rate, e.g.
        ' 110 at rate 10 loses 10 and becomes 100.
        If costTaxCK.Checked = True And GSTCk.Checked = True Then
            tax = Val(partrec0.tax0)
            tax = (Val(partrec0.buy0) / (100 + tax)) * tax

            partrec0.buy0 = (Val(partrec0.buy0) - tax).ToString & " "
            tax = Val(partrec0.tax0)
            tax = (Val(partrec0.cost0) / (100 + tax)) * tax
            partrec0.cost0 = (Val(partrec0.cost0) - tax).ToString & " "

        End If

        ' fred is 0 for GST and 1 otherwise, and it is passed to every GetSellF call below.
        ' TaxBeforMarkup0 stores the same choice as "0" or "1".
        Dim fred As Decimal = 0
        If GSTCk.Checked = True Then fred = 0 Else fred = 1
        tax = Val(partrec0.tax0)


        ' Each sell level tries three sources in order: a mapped column, a percentage box fed to
        ' GetSellF with cost and tax, then plain cost.
        If Val(WSalebox.Text) > 0 Then
            partrec0.wholeSale0 = Trim(fielddata(Val(WSalebox.Text))).PadRight(10)
            ' Adds tax to a file price, e.g. 100 at rate 10 gives 110, then cuts it to 10
            ' characters.
            If sellTaxCk.Checked = True Then partrec0.wholeSale0 = Mid((Val(partrec0.wholeSale0) + Val(partrec0.wholeSale0) * (tax / 100)).ToString.PadRight(10), 1, 10)
        Else
            If Val(WSalePerBox.Text) > 0 Then
                temp = GetSellF(Val(partrec0.cost0), Val(WSalePerBox.Text), tax, fred)
                partrec0.wholeSale0 = Mid(temp.ToString.PadRight(10), 1, 10)
            Else
                partrec0.wholeSale0 = Mid((Trim(partrec0.cost0)).PadRight(10), 1, 10)
            End If
        End If

        If Val(bulkBox.Text) > 0 Then
            partrec0.Bulk0 = Trim(fielddata(Val(bulkBox.Text))).PadRight(10)
            If sellTaxCk.Checked = True Then partrec0.Bulk0 = Mid((Val(partrec0.Bulk0) + Val(partrec0.Bulk0) * (tax / 100)).ToString.PadRight(10), 1, 10)
        Else
            If Val(BulkPerBox.Text) > 0 Then
                temp = GetSellF(Val(partrec0.cost0), Val(BulkPerBox.Text), tax, fred)
                partrec0.Bulk0 = Mid(temp.ToString.PadRight(10), 1, 10)
            Else
                partrec0.Bulk0 = Mid((Trim(partrec0.cost0)).PadRight(10), 1, 10)
            End If
        End If

        If Val(Tradebox.Text) > 0 Then
            partrec0.Trade0 = Trim(fielddata(Val(Tradebox.Text))).PadRight(10)
            If sellTaxCk.Checked = True Then partrec0.Trade0 = Mid((Val(partrec0.Trade0) + Val(partrec0.Trade0) * (tax / 100)).ToString.PadRight(10), 1, 10)
        Else
            If Val(TradePerBox.Text) > 0 Then
                temp = GetSellF(Val(partrec0.cost0), Val(TradePerBox.Text), tax, fred)
                partrec0.Trade0 = Mid(temp.ToString.PadRight(10), 1, 10)
            Else
                partrec0.Trade0 = Mid((Trim(partrec0.cost0)).PadRight(10), 1, 10)
            End If
        End If

        If Val(Retailbox.Text) > 0 Then
            partrec0.Retail0 = Trim(fielddata(Val(Retailbox.Text))).PadRight(10)
            If sellTaxCk.Checked = True Then partrec0.Retail0 = Mid((Val(partrec0.Retail0) + Val(partrec0.Retail0) * (tax / 100)).ToString.PadRight(10), 1, 10)
        Else
            If Val(RetailPerBox.Text) > 0 Then
                temp = GetSellF(Val(partrec0.cost0), Val(RetailPerBox.Text), tax, fred)
                partrec0.Retail0 = Mid(temp.ToString.PadRight(10), 1, 10)
            Else
                partrec0.Retail0 = Mid((Trim(partrec0.cost0)).PadRight(10), 1, 10)
            End If
        End If

        ' The second-price and rollback fields are always written as blanks of their fixed width.
        partrec0.RollBackCode0 = Space(3)
        partrec0.RBPoints0 = " "
        partrec0.buy20 = Space(10)
        partrec0.cost20 = Space(10)
        partrec0.wholeSale20 = Space(10)
        partrec0.bulk20 = Space(10)
        partrec0.Trade20 = Space(10)
        partrec0.Retail20 = Space(10)

        If Val(PackBox.Text) > 0 Then
            partrec0.PerPack0 = Mid((Trim(fielddata(Val(PackBox.Text))).PadRight(6)), 1, 6)
        Else
            ' Default quantities pass through Val, so non-numeric default text is stored as "0".
            partrec0.PerPack0 = Mid((Val(dfPackBox.Text).ToString.PadRight(6)), 1, 6)
        End If

        If Val(Normbox.Text) > 0 Then
            partrec0.NormHeld0 = Mid((Trim(fielddata(Val(Normbox.Text))).PadRight(6)), 1, 6)
        Else
            partrec0.NormHeld0 = Mid((Val(dfNormbox.Text).ToString.PadRight(6)), 1, 6)
        End If

        If Val(ReOrderBox.Text) > 0 Then
            partrec0.ReOrderAt0 = Mid((Trim(fielddata(Val(ReOrderBox.Text))).PadRight(6)), 1, 6)
        Else
            partrec0.ReOrderAt0 = Mid((Val(dfReOrderBox.Text).ToString.PadRight(6)), 1, 6)
        End If

        If Val(Stockbox.Text) > 0 Then
            partrec0.Stock0 = Mid((Trim(fielddata(Val(Stockbox.Text))).PadRight(8)), 1, 8)
        Else
            partrec0.Stock0 = Mid((Val(dfStockbox.Text).ToString.PadRight(8)), 1, 8)
        End If

        If Val(OnOrderBox.Text) > 0 Then
            partrec0.OnOrder0 = Mid((Trim(fielddata(Val(OnOrderBox.Text))).PadRight(6)), 1, 6)
        Else
            partrec0.OnOrder0 = Mid((Val(dfOnOrderBox.Text).ToString.PadRight(6)), 1, 6)
        End If

        ' Stored as two-digit month, a dash and the last two year digits. Trim removes the leading
        ' space that Str puts on positive numbers, so Mid(...,3,2) picks the year's last two
        ' digits.
        partrec0.PartDate0 = Format(Month(Now), "00") & "-" & Mid((Trim(Str(Year(Now)))), 3, 2)

        If Val(supplierbox.Text) > 0 Then
            partrec0.SuppAct0 = Mid((Trim(fielddata(Val(supplierbox.Text))).PadRight(5)), 1, 5)
        Else
            partrec0.SuppAct0 = Mid((Val(supLabel.Text).ToString.PadRight(5)), 1, 5)
        End If
        ' Any supplier value below 1, including blank or non-numeric, becomes account 1.
        If Val(partrec0.SuppAct0) < 1 Then partrec0.SuppAct0 = "1    "
        If stockAddCk.Checked = True Then partrec0.AddValInStock0 = "Y" Else partrec0.AddValInStock0 = "N"
        If GSTCk.Checked = True Then partrec0.TaxBeforMarkup0 = "0" Else partrec0.TaxBeforMarkup0 = "1"

        If Val(Catbox.Text) > 0 Then
            partrec0.categoryNum0 = Mid((Trim(fielddata(Val(Catbox.Text))).PadRight(3)), 1, 3)
        Else
            partrec0.categoryNum0 = Mid((Val(catLabel.Text).ToString.PadRight(3)), 1, 3)
        End If


        ' Categories outside 100 to 150, including 0 from blank input, are replaced with 101.
        If Val(partrec0.categoryNum0) < 100 Or Val(partrec0.categoryNum0) > 150 Then partrec0.categoryNum0 = "101"

        If TempTagCk.Checked = True Then partrec0.TempTag0 = "1" Else partrec0.TempTag0 = "0"
        partrec0.NoPrint0 = "0"
        partrec0.Documents0 = "0"
        ' Picture has no default box; without a mapped column it is 35 spaces.
        If Val(PictureBox.Text) > 0 Then
            partrec0.partpict0 = Mid((Trim(fielddata(Val(PictureBox.Text))).PadRight(35)), 1, 35)
        Else
            partrec0.partpict0 = Space(35)
        End If

        If Val(BinBox.Text) > 0 Then
            partrec0.bin0 = Mid((Trim(fielddata(Val(BinBox.Text))).PadRight(6)), 1, 6)
        Else
            partrec0.bin0 = Mid((Trim(dfBinBox.Text).PadRight(6)), 1, 6)
        End If

        ' With WeightCk checked the file value is divided by 1000, e.g. 2500 becomes 2.5.
        If Val(WeightBox.Text) > 0 Then 'change weight vals field to metric
            tot = 0
            tot = Val(fielddata(Val(WeightBox.Text)))
            If WeightCk.Checked = True Then tot = tot / 1000

            partrec0.Weight0 = (tot.ToString.PadRight(8))
        Else
            partrec0.Weight0 = Space(8)
        End If

        ' With the matching check box set, dimensions are multiplied by 1000, e.g. 0.25 becomes
        ' 250.
        If Val(HeightBox.Text) > 0 Then
            tot = (Val(fielddata(Val(HeightBox.Text))))
            If HeightCk.Checked = True Then tot = tot * 1000
            partrec0.Height0 = (tot.ToString.PadRight(4))
        Else
            partrec0.Height0 = Space(4)
        End If

        If Val(WidthBox.Text) > 0 Then
            tot = (Val(fielddata(Val(WidthBox.Text))))
            If WidthCk.Checked = True Then tot = tot * 1000
            partrec0.Width0 = (tot.ToString.PadRight(4))
        Else
            partrec0.Width0 = Space(4)
        End If

        If Val(DepthBox.Text) > 0 Then
            tot = (Val(fielddata(Val(DepthBox.Text))))
            If DepthCk.Checked = True Then tot = tot * 1000
            partrec0.Thick0 = (tot.ToString.PadRight(4))
        Else
            partrec0.Thick0 = Space(4)
        End If

        If HireCk.Checked = True Then partrec0.Hire0 = "1" Else partrec0.Hire0 = "0"
        partrec0.backord0 = Space(6)
        partrec0.oldStock0 = Space(6)


        If Val(NoteBox.Text) > 0 Then
            partrec0.partnote0 = Mid((Trim(fielddata(Val(NoteBox.Text))).PadRight(50)), 1, 50)
        Else
            partrec0.partnote0 = Mid((Trim(dfNoteBox.Text).PadRight(50)), 1, 50)
        End If
        ' Every 50th record shows the record number in countbox and lets the form process pending
        ' messages, keeping the window responsive during a long import without repainting on every
        ' row.
        j1 = j1 + 1
        If j1 = 50 Then
            countbox.Text = rcnum.ToString
            Application.DoEvents()
            j1 = 0
        End If

    End Sub

    ''' <summary>
    ''' Warns when tax-inclusive cost is chosen without GST. MakeImportrec only strips tax when both
    ''' boxes are checked.
    ''' </summary>
    Private Sub costTaxCK_CheckedChanged(sender As Object, e As EventArgs) Handles costTaxCK.CheckedChanged
        If costTaxCK.Checked = True And GSTCk.Checked = False Then
            MsgBox("If You are using sales tax you must have have extax Buy Prices. OR set tax type to GST.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
        End If
    End Sub

    ''' <summary>
    ''' Runs the same check as costTaxCK_CheckedChanged, so the warning appears whichever box makes
    ''' the combination true.
    ''' </summary>
    Private Sub GSTCk_CheckedChanged(sender As Object, e As EventArgs) Handles GSTCk.CheckedChanged
        If costTaxCK.Checked = True And GSTCk.Checked = False Then
            MsgBox("If You are using sales tax you must have have extax Buy Prices. OR set tax type to GST.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
        End If
    End Sub

    Private Sub dfNoteBox_Enter(sender As Object, e As EventArgs) Handles dfNoteBox.Enter
        ' Starts as-you-type checking on the default note box through priceform's C1Spell1
        ' component each time the box gains focus.
        priceform.C1Spell1.CheckTyping(dfNoteBox)
    End Sub

    Private Sub tmaxbut_Click(sender As Object, e As EventArgs)

        ' Sets a fixed window size of 1000 by 698.
        Height = 698
        Width = 1000
    End Sub

    Private Sub Tminbut_Click(sender As Object, e As EventArgs)
        WindowState = System.Windows.Forms.FormWindowState.Minimized
    End Sub


    ''' <summary>
    ''' When checked, FieldsBox is fixed at "99" and locked. Unchecking only unlocks it, so the "99"
    ''' stays until the user changes it.
    ''' </summary>
    Private Sub CrCk_CheckStateChanged(sender As Object, e As EventArgs) Handles CrCk.CheckStateChanged
        If CrCk.Checked = True Then
            FieldsBox.Enabled = False
            FieldsBox.Text = "99"
        Else
            FieldsBox.Enabled = True
        End If
    End Sub


    Private Sub helpBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Opens the import help page stimport.htm through loadhelp.
        loadhelp("stimport.htm")
    End Sub

    ''' <summary>
    ''' KeyData includes modifier keys, so only unmodified Escape and F1 match. Suppressing the key
    ''' press stops the focused control from also receiving the key.
    ''' </summary>
    Private Sub Importform_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        If e.KeyData = Keys.Escape Then
            texitbut_Click(0, e)
            e.SuppressKeyPress = True
        End If
        If e.KeyData = Keys.F1 Then
            helpBut_Click(0, e)
            e.SuppressKeyPress = True
        Else

        End If
    End Sub

End Class
End Namespace
