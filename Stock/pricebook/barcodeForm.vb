' Lays out one barcode sticker preview from the form's text boxes, check boxes and up-down
' controls, and copies the resulting sizes and positions into shared variables (stkHeight,
' stkWidth, margins, element tops, NumColumns). When the form becomes visible it loads saved
' settings once, resets the start row to 1, and calls setsetings. setsetings first clamps each
' numeric entry into a fixed range, writing a default back into the box when the entry is out of
' range. It then scales the cleaned values by 3.935 and applies them to the preview labels and the
' barcode control. It fills the labels from the part at index listnum in parttemp0.
Imports System.Math
Namespace pricebook
Partial Public Class barcodeForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents bcodeBox As EaseSoftBarcode.EaseWinControl
    Friend WithEvents LeftpageBox As System.Windows.Forms.TextBox
    Friend WithEvents pagealineBox As System.Windows.Forms.TextBox
    Friend WithEvents NumColumnsBox As System.Windows.Forms.TextBox
    Friend WithEvents BarWidthBox As System.Windows.Forms.TextBox
    Friend WithEvents VgapBox As System.Windows.Forms.TextBox
    Friend WithEvents amountBox As System.Windows.Forms.TextBox
    Friend WithEvents StartRowBox As System.Windows.Forms.TextBox
    Friend WithEvents BusNameLabel As System.Windows.Forms.Label
    Friend WithEvents PriceLabel As System.Windows.Forms.Label
    Friend WithEvents DescripionLabel As System.Windows.Forms.Label
    Friend WithEvents stickerPanel As System.Windows.Forms.Panel
    Friend WithEvents PriceCk As System.Windows.Forms.CheckBox
    Friend WithEvents DescripCk As System.Windows.Forms.CheckBox
    Friend WithEvents bNameCk As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents WidthBox As System.Windows.Forms.TextBox
    Friend WithEvents barHeightBox As System.Windows.Forms.TextBox
    Friend WithEvents BNameUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents PriceUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents DescriptionUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents bNameCombo As System.Windows.Forms.ComboBox
    Friend WithEvents PriceCombo As System.Windows.Forms.ComboBox
    Friend WithEvents DescriptionCombo As System.Windows.Forms.ComboBox
    Friend WithEvents barcodeUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents priceRightJustCk As System.Windows.Forms.CheckBox
    Friend WithEvents addchecksumCk As System.Windows.Forms.CheckBox
    Friend WithEvents leftMarginBox As System.Windows.Forms.TextBox
    Friend WithEvents RightMarginBox As System.Windows.Forms.TextBox
    Friend WithEvents pendingLabel As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents pagelenBox As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents extaxCk As System.Windows.Forms.CheckBox
    Friend WithEvents noteLabel As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents noteBox As System.Windows.Forms.TextBox
    Friend WithEvents NoteUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents noteFontcombo As System.Windows.Forms.ComboBox
    Friend WithEvents bnoteCk As System.Windows.Forms.CheckBox
    Friend WithEvents binCk As System.Windows.Forms.CheckBox
    Friend WithEvents lcfBox As System.Windows.Forms.TextBox
    Friend WithEvents catlogCk As System.Windows.Forms.CheckBox

    Private Sub barcodeForm_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Text = CurDir() + "\ Stock - " + bizName
        startrow = 1
    End Sub

    Private Sub newexitbut_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.Visible Then

            Me.amountBox.Focus()
            ' loadfile runs only while settingsLoaded is 0, so saved settings are read once rather
            ' than on every show.
            If settingsLoaded = 0 Then
                loadfile()
            End If
            StartRowBox.Text = "1"
            setsetings()
            ' ReDim without Preserve clears barcode0 to 1001 empty slots (0 to 1000), but only
            ' when no stickers are pending, so a queued batch survives the form being hidden and
            ' shown again.
            If stickercount = 0 Then
                ReDim barcode0(1000)
            End If
        End If
    End Sub
    Sub setsetings()
        pendingLabel.Text = stickercount.ToString()
        ' The company alignment offsets are scaled by the same 3.935 factor as every other length
        ' here, so they can be subtracted from the page offsets further down.
        Printing.alinex = Val(CompSetup0.LEFTaline0) * 3.935
        Printing.aliney = Val(CompSetup0.TOPaline0) * 3.935
        Try
            ' A width outside 1 to 4 is reset to 2, so NarrowBarWidth is 6 times 1 to 4; the
            ' default gives 12.
            If Val(Me.BarWidthBox.Text) < 1 Or Val(Me.BarWidthBox.Text) > 4 Then Me.BarWidthBox.Text = "2"
            bcodeBox.NarrowBarWidth = CInt(6 * Val(Me.BarWidthBox.Text))
        Catch
        End Try
        If catlogCk.Checked Then
            ' When the note is blank or hidden, only the catalog number is shown; otherwise the
            ' note and the catalog number are joined with " / ".
            If Trim(Me.noteBox.Text) = "" Or bnoteCk.Checked Then
                noteLabel.Text = Trim(parttemp0(listnum).catalogNum0)
            Else
                noteLabel.Text = BCaseF(Trim(Me.noteBox.Text), 0, 0) + " / " + Trim(parttemp0(listnum).catalogNum0)
            End If
        Else
            noteLabel.Text = BCaseF(Trim(Me.noteBox.Text), 0, 0) + " "
        End If
        Me.BusNameLabel.Text = BCaseF(Trim(HEAD0(1).textdata0), 0, 0)
        bcodeBox.TextToEncode = Trim(parttemp0(listnum).partnum0)
        If extaxCk.Checked Then
            Dim retprice As Decimal = Val(parttemp0(listnum).Retail0)
            ' In ex-tax mode the displayed price is retail minus the amount GetTaxF returns,
            ' formatted with the cy prefix and 2 to 4 decimals plus " ex". For example, retail 11
            ' with 1 returned gives 10.00 ex.
            Dim taxPaid As Decimal = GetTaxF(Val(parttemp0(listnum).cost0), Val(parttemp0(listnum).Retail0), Val(parttemp0(listnum).tax0), Val(parttemp0(listnum).TaxBeforMarkup0))
            retprice = retprice - taxPaid
            PriceLabel.Text = Format(retprice, cy & "0.00##") + " ex"
        Else
            PriceLabel.Text = Format(Val(parttemp0(listnum).Retail0), "C")
        End If

        If binCk.Checked Then
            DescripionLabel.Text = Trim(parttemp0(listnum).partname0) + " # " + Trim(parttemp0(listnum).bin0)

        Else
            DescripionLabel.Text = Trim(parttemp0(listnum).partname0)

        End If
        ' The description spans the sticker width less both margins, so a 50 wide sticker with
        ' margins of 2 and 3 gives 3.935 * 45, about 177.
        Me.DescripionLabel.Width = 3.935 * (Val(WidthBox.Text) - Val(leftMarginBox.Text) - Val(RightMarginBox.Text))
        Me.DescripionLabel.Height = Val(DescriptionCombo.Text) * 3
        If Val(barHeightBox.Text) < 2 Or Val(barHeightBox.Text) > 15 Then barHeightBox.Text = "8"
        ' The bar height is clamped to 2 to 15, default 8, and then scaled by 3.935 and 13; the
        ' default gives CInt(409.24) = 409.
        bcodeBox.BarHeight = CInt(Val(barHeightBox.Text) * 3.935 * 13)
        If Val(NumColumnsBox.Text) < 1 Or Val(NumColumnsBox.Text) > 5 Then NumColumnsBox.Text = "2"
        NumColumns = Val(NumColumnsBox.Text)

        ' The page offsets are the entered values less the company alignment, so alignment shifts
        ' every sticker on the page.
        stkPageTop = CInt(Val(pagealineBox.Text) * 3.935) - Printing.aliney
        stkPageLeft = CInt(Val(LeftpageBox.Text) * 3.935) - Printing.alinex

        ' The sticker height is clamped to 10 to 60, with 25.4 used below 10. The default makes
        ' stkHeight 25.4 * 3.935, about 99.9.
        If Val(VgapBox.Text) < 10 Then VgapBox.Text = "25.4"
        If Val(VgapBox.Text) > 60 Then VgapBox.Text = "60"
        stickerPanel.Height = Val(Me.VgapBox.Text) * 3.935
        stkHeight = Val(Me.VgapBox.Text) * 3.935
        If Val(Me.WidthBox.Text) < 20 Then WidthBox.Text = "20"
        If Val(Me.WidthBox.Text) > 105 Then WidthBox.Text = "105"
        stickerPanel.Width = Val(WidthBox.Text) * 3.935
        stkWidth = Val(WidthBox.Text) * 3.935
        LeftMargin = Val(leftMarginBox.Text) * 3.935
        rightMargin = Val(RightMarginBox.Text) * 3.935
        stkPageLenAdj = Val(pagelenBox.Text) * 3.935
        ' The note label is hidden only when the hide box is ticked and catalog mode is off,
        ' because in catalog mode it still carries the catalog number.
        If Me.bnoteCk.Checked And Not Me.catlogCk.Checked Then
            noteLabel.Visible = False
        Else
            noteLabel.Visible = True
        End If
        If bNameCk.Checked Then
            BusNameLabel.Visible = False
        Else
            BusNameLabel.Visible = True
        End If
        If PriceCk.Checked Then
            PriceLabel.Visible = False
        Else
            PriceLabel.Visible = True
        End If

        If DescripCk.Checked Then
            DescripionLabel.Visible = False
        Else
            DescripionLabel.Visible = True
        End If
        Try
            bcodeBox.AddCheckDigit = addchecksumCk.Checked
        Catch
        End Try
        Try
            bcodeBox.AddCheckDigitToText = bcodeBox.AddCheckDigit
        Catch
        End Try
        ' Any exception from setting AddCheckDigit is ignored, so the check box is re-read from
        ' the control to match what the control actually kept.
        addchecksumCk.Checked = bcodeBox.AddCheckDigit
        ' Each up-down value counts upward from the sticker's bottom edge. The maxima are set to
        ' stkHeight - 1 before the checks below, so each reset value stays within range.
        NoteUpDown.Maximum = stkHeight - 1
        BNameUpDown.Maximum = stkHeight - 1
        barcodeUpDown.Maximum = stkHeight - 1
        PriceUpDown.Maximum = stkHeight - 1
        DescriptionUpDown.Maximum = stkHeight - 1
        ' A value is accepted only if it lies between 12 and stkHeight - 1. Otherwise the note is
        ' placed near the top; with stkHeight 100 and value 5, it resets to 99 and notetop becomes
        ' 1.
        If stkHeight - NoteUpDown.Value < 1 Or stkHeight - NoteUpDown.Value > stkHeight - 12 Then NoteUpDown.Value = stkHeight - 1
        notetop = stkHeight - NoteUpDown.Value
        noteLabel.Top = notetop - 2
        If stkHeight - BNameUpDown.Value < 1 Or stkHeight - BNameUpDown.Value > stkHeight - 12 Then BNameUpDown.Value = stkHeight - 1
        BusNameTop = stkHeight - BNameUpDown.Value
        BusNameLabel.Top = BusNameTop - 2
        ' An out-of-range barcode value resets so that the barcode's top lands 14 units below the
        ' sticker top.
        If stkHeight - barcodeUpDown.Value < 1 Or stkHeight - barcodeUpDown.Value > stkHeight - 12 Then barcodeUpDown.Value = stkHeight - 14
        BarcodeTop = stkHeight - barcodeUpDown.Value
        PictureBox1.Top = BarcodeTop - 2
        ' An out-of-range price value resets so that the price sits 67 from the top when the
        ' sticker is taller than 79. On shorter stickers it resets to 12, which places the price
        ' 12 above the bottom.
        If stkHeight - PriceUpDown.Value < 1 Or stkHeight - PriceUpDown.Value > stkHeight - 12 Then If stkHeight - 12 > 67 Then PriceUpDown.Value = stkHeight - 67 Else PriceUpDown.Value = 12
        PriceTop = stkHeight - PriceUpDown.Value
        PriceLabel.Top = PriceTop - 2
        ' An out-of-range description value resets to 14, which places the description 14 units
        ' above the bottom.
        If stkHeight - DescriptionUpDown.Value < 1 Or stkHeight - DescriptionUpDown.Value > stkHeight - 12 Then DescriptionUpDown.Value = 14
        DescriptionTop = stkHeight - DescriptionUpDown.Value
        DescripionLabel.Top = DescriptionTop - 2
        ' Font sizes outside 6 to 20 fall back to a default: 8 for the note, business name and
        ' description, and 12 for the price.
        If Val(noteFontcombo.Text) < 6 Or Val(noteFontcombo.Text) > 20 Then noteFontcombo.Text = "8"
        noteLabel.Font = New Font("Times new Roman", CInt(Val(noteFontcombo.Text)))
        If Val(bNameCombo.Text) < 6 Or Val(bNameCombo.Text) > 20 Then bNameCombo.Text = "8"
        Me.BusNameLabel.Font = New Font("Times new Roman", CInt(Val(bNameCombo.Text)))
        If Val(PriceCombo.Text) < 6 Or Val(PriceCombo.Text) > 20 Then PriceCombo.Text = "12"
        Me.PriceLabel.Font = New Font("Arial", CInt(Val(PriceCombo.Text)))
        If Val(DescriptionCombo.Text) < 6 Or Val(DescriptionCombo.Text) > 20 Then DescriptionCombo.Text = "8"
        Me.DescripionLabel.Font = New Font("Times new Roman", CInt(Val(DescriptionCombo.Text)))
        LeftMargin = Val(leftMarginBox.Text) * 3.935
        rightMargin = Val(RightMarginBox.Text) * 3.935
        ' Right justification uses the price label's current width, so this step must come after
        ' the price font is applied on the line above it. Otherwise the price aligns to a stale
        ' size.
        If priceRightJustCk.Checked Then PriceLeft = stkWidth - (PriceLabel.Size.Width + rightMargin) Else PriceLeft = LeftMargin
        PriceLabel.Left = PriceLeft
        DescripionLabel.Left = LeftMargin
        noteLabel.Left = LeftMargin
        BusNameLabel.Left = LeftMargin
        ' The barcode picture is placed 5 units inside the left margin, and Refresh redraws it at
        ' its new position.
        PictureBox1.Left = LeftMargin + 5
        PictureBox1.Refresh()
    End Sub


End Class
End Namespace
