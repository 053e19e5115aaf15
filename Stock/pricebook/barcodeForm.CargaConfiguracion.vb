Namespace pricebook
Partial Public Class barcodeForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads this computer's saved sticker setup (StkSetup&lt;computer&gt;.fil) into the boxes, the
    ''' reverse of SaveBut_Click, and draws the sample sticker again.
    ''' </summary>
    Private Sub loadfile()
        loadone("StkSetup" & computer & ".fil", 0, 1, 7, compsetupln)
        VgapBox.Text = Trim(CompSetup0.Vgap0)
        WidthBox.Text = Trim(CompSetup0.stkWidth0)
        NumColumnsBox.Text = Trim(CompSetup0.colAcross0)
        pagealineBox.Text = Trim(CompSetup0.pagetop0)
        LeftpageBox.Text = Trim(CompSetup0.pageleft0)
        If Val(CompSetup0.barcodeType0) >= 0 And Val(CompSetup0.barcodeType0) < ComboBox_Symbology.Items.Count Then ComboBox_Symbology.SelectedIndex = CInt(Val(CompSetup0.barcodeType0))
        BarWidthBox.Text = Trim(CompSetup0.BarWidth0)
        barHeightBox.Text = Trim(CompSetup0.Barcodeheight0)
        noteBox.Text = Trim(CompSetup0.NoteOnBarcode0)
        binCk.Checked = CompSetup0.AddBin0 = "1"
        catlogCk.Checked = CompSetup0.catOnBarcode0 = "1"
        bnoteCk.Checked = CompSetup0.hidenote0 = "1"
        bNameCk.Checked = CompSetup0.ShowBusName0 = "1"
        PriceCk.Checked = CompSetup0.showPrice0 = "1"
        DescripCk.Checked = CompSetup0.showDescription0 = "1"
        priceRightJustCk.Checked = CompSetup0.priceRightJust0 = "1"
        addchecksumCk.Checked = CompSetup0.Addchecksum0 = "1"
        extaxCk.Checked = CompSetup0.priceextax0 = "1"
        leftMarginBox.Text = Trim(CompSetup0.LeftMargin0)
        RightMarginBox.Text = Trim(CompSetup0.RightMargin0)
        ' The up/down values are distances from the sticker's bottom; setsetings puts back any that
        ' the sticker's height does not allow.
        SetUpDown(NoteUpDown, CompSetup0.TopBNote0)
        SetUpDown(BNameUpDown, CompSetup0.TopBusName0)
        SetUpDown(barcodeUpDown, CompSetup0.TopBarcode0)
        SetUpDown(PriceUpDown, CompSetup0.TopPrice0)
        SetUpDown(DescriptionUpDown, CompSetup0.TopDescription0)
        noteFontcombo.Text = Trim(CompSetup0.fontBNote0)
        bNameCombo.Text = Trim(CompSetup0.fontBusName0)
        PriceCombo.Text = Trim(CompSetup0.fontPrice0)
        DescriptionCombo.Text = Trim(CompSetup0.fontDescription0)
        pagelenBox.Text = Trim(CompSetup0.PageLenAdj0)
        lcfBox.Text = Trim(CompSetup0.lcfmod0)
        settingsLoaded = 1
        setsetings()
    End Sub

    Private Sub SetUpDown(ByVal box As NumericUpDown, ByVal value As String)
        box.Maximum = Math.Max(box.Maximum, CDec(Val(value)))
        box.Value = Math.Max(box.Minimum, CDec(Val(value)))
    End Sub
End Class
End Namespace
