Imports System.IO

Namespace pricebook
Partial Public Class partInputForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows partrec0 in the boxes each time the form is shown, the reverse of okbut_Click: the part
    ''' listForm hands in, the blank part of a new one (partnew 1), or the copy that OkCOPYBut keeps.
    ''' stopCk holds back the recalculations that the check boxes would start while they are set.
    ''' The quantity box is open only for the stock jobs (setToQut 2 adds, 3 replaces).
    ''' </summary>
    Private Sub partinputform_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then Exit Sub
        stopCk = 1
        PartBox.Text = Trim(partrec0.partnum0)
        Catologbox.Text = Trim(partrec0.catalogNum0)
        groupComboBox.Text = Trim(partrec0.groupNam0)
        Desbox.Text = Trim(partrec0.partname0)
        LinkPartnumBox.Text = Trim(partrec0.LinkPartNum0)
        LinkrecnumBox.Text = Trim(partrec0.LinkPartrecnum0)
        LinkQtyBox.Text = Trim(partrec0.LinkPartQut0)
        buyBox.Text = Trim(partrec0.buy0)
        Pricebox.Text = Trim(partrec0.cost0)
        Taxbox.Text = Trim(partrec0.tax0)
        GSTCk.Checked = partrec0.TaxBeforMarkup0 = "0"
        pointsBox.Text = Trim(partrec0.Points0)
        WSalebox.Text = Trim(partrec0.wholeSale0)
        bulkBox.Text = Trim(partrec0.Bulk0)
        Tradebox.Text = Trim(partrec0.Trade0)
        Retailbox.Text = Trim(partrec0.Retail0)
        Buy2 = Val(partrec0.buy20) : Price2 = Val(partrec0.cost20) : Points2 = Val(partrec0.RBPoints0)
        wSale2 = Val(partrec0.wholeSale20) : bulk2 = Val(partrec0.bulk20) : Trade2 = Val(partrec0.Trade20) : Retail2 = Val(partrec0.Retail20)
        RBackNum.Text = Trim(partrec0.RollBackCode0)
        RollbackCk.Checked = Trim(partrec0.RollBackCode0) <> ""
        HeightBox.Text = Trim(partrec0.Height0)
        WidthBox.Text = Trim(partrec0.Width0)
        DepthBox.Text = Trim(partrec0.Thick0)
        WeightBox.Text = Trim(partrec0.Weight0)
        dateBox.Text = Trim(partrec0.PartDate0)
        MustHaveCk.Checked = partrec0.Musthave0 = "1"
        AskQutCk.Checked = partrec0.AskQut0 = "1"
        AskPriceCk.Checked = partrec0.AskPrice0 = "1"
        AskDisCk.Checked = partrec0.AskDiscount0 = "1"
        AskCostCk.Checked = partrec0.AskCostAt0 = "1"
        Stockbox.Text = Trim(partrec0.Stock0)
        Normbox.Text = Trim(partrec0.NormHeld0)
        ReOrderBox.Text = Trim(partrec0.ReOrderAt0)
        PackBox.Text = Trim(partrec0.PerPack0)
        bOrdBox.Text = Trim(partrec0.backord0)
        OnOrderBox.Text = Trim(partrec0.OnOrder0)
        BinBox.Text = Trim(partrec0.bin0)
        addvaluebox.Text = If(Trim(partrec0.AddValInStock0) = "N", "N", "Y")
        minStkCk.Checked = partrec0.minstk0 = "1"
        BuildCk.Checked = partrec0.Build0 = "1"
        DontPrnRetailCk.Checked = partrec0.NoPrint0 = "1"
        HireCk.Checked = partrec0.Hire0 = "1"
        OnHireCk.Checked = partrec0.Hire0 = "2"
        TempTagCk.Checked = partrec0.TempTag0 = "1"
        supplierbox.Text = Trim(partrec0.SuppAct0)
        Catbox.Text = Trim(partrec0.categoryNum0)
        If Val(Catbox.Text) >= 101 And Val(Catbox.Text) <= 150 Then catLabel.Text = Trim(cat0(CInt(Val(Catbox.Text))).catnam0) Else catLabel.Text = ""
        ' The note's first character is its flag: * ticked, - not.
        noteCk.Checked = Mid(partrec0.partnote0, 1, 1) = "*"
        NoteBox.Text = Trim(Mid(partrec0.partnote0, 2))
        PictureBox.Text = Trim(partrec0.partpict0)
        If Trim(partrec0.partpict0) <> "" AndAlso File.Exists(NetPath & "Pictures\" & Trim(partrec0.partpict0)) Then
            Pictureview.ImageLocation = NetPath & "Pictures\" & Trim(partrec0.partpict0)
        Else
            Pictureview.Image = Nothing
        End If
        If Val(partrec0.Documents0) <> 0 Then Docbut.BackColor = Color.DeepSkyBlue Else Docbut.BackColor = Color.Transparent
        addQutBox.Text = ""
        addQutBox.Enabled = setToQut > 1
        instocklabel.Enabled = setToQut > 1
        OLDBUY = Val(buyBox.Text)
        OLDCOST = Val(Pricebox.Text)
        CALCbox_Leave(sender, e)
        stopCk = 0
    End Sub

    ''' <summary>
    ''' Finds the part's picture. A picture from another folder is copied into the Pictures folder
    ''' of the data, where the lists and prints look for it by name.
    ''' </summary>
    Private Sub PictBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictBut.Click
        Using dialog As New OpenFileDialog()
            dialog.Filter = "Pictures|*.jpg;*.jpeg;*.bmp;*.gif;*.png|All files|*.*"
            dialog.InitialDirectory = NetPath & "Pictures"
            If dialog.ShowDialog() <> DialogResult.OK Then Exit Sub
            Dim name As String = Path.GetFileName(dialog.FileName)
            Directory.CreateDirectory(NetPath & "Pictures")
            If Not File.Exists(NetPath & "Pictures\" & name) Then File.Copy(dialog.FileName, NetPath & "Pictures\" & name)
            PictureBox.Text = name
            Pictureview.ImageLocation = NetPath & "Pictures\" & name
        End Using
    End Sub
End Class
End Namespace
