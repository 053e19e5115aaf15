Namespace pricebook
Partial Class priceform
    Inherits System.Windows.Forms.Form

    Friend WithEvents commaOpt As System.Windows.Forms.RadioButton
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents exportButton As System.Windows.Forms.Button
    Friend WithEvents C1Spell1 As C1.Win.C1Spell.C1Spell
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents EditMarkupBUT As System.Windows.Forms.Button
    Friend WithEvents MarkPanel As System.Windows.Forms.Panel
    Friend WithEvents WmarkBut As System.Windows.Forms.Button
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents RmarkBut As System.Windows.Forms.Button
    Friend WithEvents TmarkBut As System.Windows.Forms.Button
    Friend WithEvents BmarkBut As System.Windows.Forms.Button
    Friend WithEvents markexitBut As System.Windows.Forms.Button
    Friend WithEvents addMBox As System.Windows.Forms.TextBox
    Friend WithEvents fromMBox As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents notheldCk As System.Windows.Forms.CheckBox
    Friend WithEvents nonStockCk As System.Windows.Forms.CheckBox
    Friend WithEvents menuBut As System.Windows.Forms.Button
    Friend WithEvents memoBut As System.Windows.Forms.Button
    Friend WithEvents chDatePriceCk As System.Windows.Forms.CheckBox
    Friend WithEvents chDateQTYCk As System.Windows.Forms.CheckBox
    Friend WithEvents groupComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents groupCk As System.Windows.Forms.CheckBox
    Friend WithEvents optGrpCombo As System.Windows.Forms.ComboBox
    Friend WithEvents optGrpCk As System.Windows.Forms.CheckBox
    Friend WithEvents markbutPanel As System.Windows.Forms.Panel
    Friend WithEvents upBuyBut As System.Windows.Forms.Button
    Friend WithEvents fileBuyButPanel As System.Windows.Forms.Panel
    Friend WithEvents upBuyBox As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents keepsellCk As System.Windows.Forms.CheckBox
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents hotkeyCk As System.Windows.Forms.CheckBox
    Friend WithEvents Plus5Ck As System.Windows.Forms.CheckBox
    Friend WithEvents roundCk As System.Windows.Forms.CheckBox
    Friend WithEvents up1By1But As System.Windows.Forms.Button
    Friend WithEvents howtoLabel As System.Windows.Forms.Label
    Friend WithEvents PDABut As Button
    Friend WithEvents OpenFileDialog As OpenFileDialog
    Friend WithEvents mergeckBox9 As CheckBox
    Friend WithEvents mergeckBox8 As CheckBox
    Friend WithEvents RmPriceCk As CheckBox
    Friend WithEvents countbox As System.Windows.Forms.Label
    Friend WithEvents biznamelabel As System.Windows.Forms.Label
    Friend WithEvents filenoteLabel As System.Windows.Forms.Label
    Friend WithEvents NewfileBox As System.Windows.Forms.TextBox
    Friend WithEvents newexitbut As System.Windows.Forms.Button
    Friend WithEvents opt1 As System.Windows.Forms.RadioButton
    Friend WithEvents opt2 As System.Windows.Forms.RadioButton
    Friend WithEvents opt3 As System.Windows.Forms.RadioButton
    Friend WithEvents Opt4 As System.Windows.Forms.RadioButton
    Friend WithEvents Opt5 As System.Windows.Forms.RadioButton
    Friend WithEvents Opt6 As System.Windows.Forms.RadioButton
    Friend WithEvents Opt7 As System.Windows.Forms.RadioButton
    Friend WithEvents Opt8 As System.Windows.Forms.RadioButton
    Friend WithEvents opt9 As System.Windows.Forms.RadioButton
    Friend WithEvents opt10 As System.Windows.Forms.RadioButton
    Friend WithEvents taxfromBox As System.Windows.Forms.TextBox
    Friend WithEvents TaxToBox As System.Windows.Forms.TextBox
    Friend WithEvents catfromBox As System.Windows.Forms.TextBox
    Friend WithEvents catToBox As System.Windows.Forms.TextBox
    Friend WithEvents supFrombox As System.Windows.Forms.TextBox
    Friend WithEvents supToBox As System.Windows.Forms.TextBox
    Friend WithEvents rollbackBox As System.Windows.Forms.TextBox
    Friend WithEvents saletaxck As System.Windows.Forms.CheckBox
    Friend WithEvents gstck As System.Windows.Forms.CheckBox
    Friend WithEvents exportPanel As System.Windows.Forms.Panel
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents filebox As System.Windows.Forms.TextBox
    Friend WithEvents headck As System.Windows.Forms.CheckBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.countbox = New System.Windows.Forms.Label()
        Me.biznamelabel = New System.Windows.Forms.Label()
        Me.filenoteLabel = New System.Windows.Forms.Label()
        Me.NewfileBox = New System.Windows.Forms.TextBox()
        Me.newexitbut = New System.Windows.Forms.Button()
        Me.opt1 = New System.Windows.Forms.RadioButton()
        Me.opt2 = New System.Windows.Forms.RadioButton()
        Me.opt3 = New System.Windows.Forms.RadioButton()
        Me.Opt4 = New System.Windows.Forms.RadioButton()
        Me.Opt5 = New System.Windows.Forms.RadioButton()
        Me.Opt6 = New System.Windows.Forms.RadioButton()
        Me.Opt7 = New System.Windows.Forms.RadioButton()
        Me.Opt8 = New System.Windows.Forms.RadioButton()
        Me.opt9 = New System.Windows.Forms.RadioButton()
        Me.opt10 = New System.Windows.Forms.RadioButton()
        Me.taxfromBox = New System.Windows.Forms.TextBox()
        Me.TaxToBox = New System.Windows.Forms.TextBox()
        Me.catfromBox = New System.Windows.Forms.TextBox()
        Me.catToBox = New System.Windows.Forms.TextBox()
        Me.supFrombox = New System.Windows.Forms.TextBox()
        Me.supToBox = New System.Windows.Forms.TextBox()
        Me.rollbackBox = New System.Windows.Forms.TextBox()
        Me.saletaxck = New System.Windows.Forms.CheckBox()
        Me.gstck = New System.Windows.Forms.CheckBox()
        Me.exportPanel = New System.Windows.Forms.Panel()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.filebox = New System.Windows.Forms.TextBox()
        Me.headck = New System.Windows.Forms.CheckBox()
        Me.rollBkBut = New Button()
        Me.rollBkBox = New TextBox()
        Me.Label60 = New Label()
        Me.CheckBox1 = New CheckBox()
        Me.Label55 = New Label()
        Me.fileListBx1 = New ListBox()
        Me.FiletoBox1 = New ListBox()
        Me.Label61 = New Label()
        Me.optCHgroup = New RadioButton()
        Me.GroupTOCombo = New ComboBox()
        Me.updatepartbut = New System.Windows.Forms.Button()
        Me.countlabel = New System.Windows.Forms.Label()
        Me.helpbox = New System.Windows.Forms.Label()
        Me.mergeckBox1 = New System.Windows.Forms.CheckBox()
        Me.mergeckBox4 = New System.Windows.Forms.CheckBox()
        Me.mergeckBox3 = New System.Windows.Forms.CheckBox()
        Me.mergeckBox2 = New System.Windows.Forms.CheckBox()
        Me.commaOpt = New System.Windows.Forms.RadioButton()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.exportButton = New System.Windows.Forms.Button()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.EditMarkupBUT = New System.Windows.Forms.Button()
        Me.MarkPanel = New System.Windows.Forms.Panel()
        Me.WmarkBut = New System.Windows.Forms.Button()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.RmarkBut = New System.Windows.Forms.Button()
        Me.TmarkBut = New System.Windows.Forms.Button()
        Me.BmarkBut = New System.Windows.Forms.Button()
        Me.markexitBut = New System.Windows.Forms.Button()
        Me.addMBox = New System.Windows.Forms.TextBox()
        Me.fromMBox = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.notheldCk = New System.Windows.Forms.CheckBox()
        Me.nonStockCk = New System.Windows.Forms.CheckBox()
        Me.menuBut = New System.Windows.Forms.Button()
        Me.memoBut = New System.Windows.Forms.Button()
        Me.chDatePriceCk = New System.Windows.Forms.CheckBox()
        Me.chDateQTYCk = New System.Windows.Forms.CheckBox()
        Me.groupComboBox = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.groupCk = New System.Windows.Forms.CheckBox()
        Me.optGrpCombo = New System.Windows.Forms.ComboBox()
        Me.optGrpCk = New System.Windows.Forms.CheckBox()
        Me.markbutPanel = New System.Windows.Forms.Panel()
        Me.upBuyBut = New System.Windows.Forms.Button()
        Me.fileBuyButPanel = New System.Windows.Forms.Panel()
        Me.upBuyBox = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.keepsellCk = New System.Windows.Forms.CheckBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.hotkeyCk = New System.Windows.Forms.CheckBox()
        Me.Plus5Ck = New System.Windows.Forms.CheckBox()
        Me.roundCk = New System.Windows.Forms.CheckBox()
        Me.up1By1But = New System.Windows.Forms.Button()
        Me.howtoLabel = New System.Windows.Forms.Label()
        Me.PDABut = New Button()
        Me.mergeckBox9 = New CheckBox()
        Me.mergeckBox8 = New CheckBox()
        Me.RmPriceCk = New CheckBox()
        Me.asetupPanel = New System.Windows.Forms.Panel()
        Me.BarcodeCk = New System.Windows.Forms.CheckBox()
        Me.alineleftbox = New System.Windows.Forms.TextBox()
        Me.alinetopbox = New System.Windows.Forms.TextBox()
        Me.noteBox2 = New System.Windows.Forms.TextBox()
        Me.fileNameLabel = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.soundCk = New System.Windows.Forms.CheckBox()
        Me.botdatepan = New System.Windows.Forms.Label()
        Me.amainpanel = New System.Windows.Forms.Panel()
        Me.buttonPanel = New System.Windows.Forms.Panel()
        Me.acopypanel = New System.Windows.Forms.Panel()
        Me.newfilepanel = New System.Windows.Forms.Panel()
        Me.newOkBut = New System.Windows.Forms.Button()
        Me.newlabel = New System.Windows.Forms.Label()
        Me.renameBut = New System.Windows.Forms.Button()
        Me.OPT0 = New System.Windows.Forms.RadioButton()
        Me.quantityCk = New System.Windows.Forms.CheckBox()
        Me.loadnote = New System.Windows.Forms.Label()
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog = New OpenFileDialog()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'rollBkBut
        '
        Me.rollBkBut.Location = New System.Drawing.Point(12, 12)
        Me.rollBkBut.Name = "rollBkBut"
        Me.rollBkBut.Size = New System.Drawing.Size(120, 22)
        Me.rollBkBut.TabIndex = 0
        Me.rollBkBut.Text = "rollBkBut"
        '
        'rollBkBox
        '
        Me.rollBkBox.Location = New System.Drawing.Point(142, 12)
        Me.rollBkBox.Name = "rollBkBox"
        Me.rollBkBox.Size = New System.Drawing.Size(120, 22)
        Me.rollBkBox.TabIndex = 1
        '
        'Label60
        '
        Me.Label60.Location = New System.Drawing.Point(272, 12)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(120, 22)
        Me.Label60.TabIndex = 2
        Me.Label60.Text = "Label60"
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(402, 12)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox1.TabIndex = 3
        Me.CheckBox1.Text = "CheckBox1"
        '
        'Label55
        '
        Me.Label55.Location = New System.Drawing.Point(532, 12)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(120, 22)
        Me.Label55.TabIndex = 4
        Me.Label55.Text = "Label55"
        '
        'Label61
        '
        Me.Label61.Location = New System.Drawing.Point(662, 12)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(120, 22)
        Me.Label61.TabIndex = 5
        Me.Label61.Text = "Label61"
        '
        'optCHgroup
        '
        Me.optCHgroup.Location = New System.Drawing.Point(12, 40)
        Me.optCHgroup.Name = "optCHgroup"
        Me.optCHgroup.Size = New System.Drawing.Size(120, 22)
        Me.optCHgroup.TabIndex = 6
        Me.optCHgroup.Text = "optCHgroup"
        '
        'GroupTOCombo
        '
        Me.GroupTOCombo.Location = New System.Drawing.Point(142, 40)
        Me.GroupTOCombo.Name = "GroupTOCombo"
        Me.GroupTOCombo.Size = New System.Drawing.Size(120, 22)
        Me.GroupTOCombo.TabIndex = 7
        '
        'updatepartbut
        '
        Me.updatepartbut.Location = New System.Drawing.Point(272, 40)
        Me.updatepartbut.Name = "updatepartbut"
        Me.updatepartbut.Size = New System.Drawing.Size(120, 22)
        Me.updatepartbut.TabIndex = 8
        Me.updatepartbut.Text = "updatepartbut"
        '
        'countlabel
        '
        Me.countlabel.Location = New System.Drawing.Point(402, 40)
        Me.countlabel.Name = "countlabel"
        Me.countlabel.Size = New System.Drawing.Size(120, 22)
        Me.countlabel.TabIndex = 9
        Me.countlabel.Text = "countlabel"
        '
        'helpbox
        '
        Me.helpbox.Location = New System.Drawing.Point(532, 40)
        Me.helpbox.Name = "helpbox"
        Me.helpbox.Size = New System.Drawing.Size(120, 22)
        Me.helpbox.TabIndex = 10
        Me.helpbox.Text = "helpbox"
        '
        'mergeckBox1
        '
        Me.mergeckBox1.Location = New System.Drawing.Point(662, 40)
        Me.mergeckBox1.Name = "mergeckBox1"
        Me.mergeckBox1.Size = New System.Drawing.Size(120, 22)
        Me.mergeckBox1.TabIndex = 11
        Me.mergeckBox1.Text = "mergeckBox1"
        '
        'mergeckBox4
        '
        Me.mergeckBox4.Location = New System.Drawing.Point(12, 68)
        Me.mergeckBox4.Name = "mergeckBox4"
        Me.mergeckBox4.Size = New System.Drawing.Size(120, 22)
        Me.mergeckBox4.TabIndex = 12
        Me.mergeckBox4.Text = "mergeckBox4"
        '
        'mergeckBox3
        '
        Me.mergeckBox3.Location = New System.Drawing.Point(142, 68)
        Me.mergeckBox3.Name = "mergeckBox3"
        Me.mergeckBox3.Size = New System.Drawing.Size(120, 22)
        Me.mergeckBox3.TabIndex = 13
        Me.mergeckBox3.Text = "mergeckBox3"
        '
        'mergeckBox2
        '
        Me.mergeckBox2.Location = New System.Drawing.Point(272, 68)
        Me.mergeckBox2.Name = "mergeckBox2"
        Me.mergeckBox2.Size = New System.Drawing.Size(120, 22)
        Me.mergeckBox2.TabIndex = 14
        Me.mergeckBox2.Text = "mergeckBox2"
        '
        'commaOpt
        '
        Me.commaOpt.Location = New System.Drawing.Point(402, 68)
        Me.commaOpt.Name = "commaOpt"
        Me.commaOpt.Size = New System.Drawing.Size(120, 22)
        Me.commaOpt.TabIndex = 15
        Me.commaOpt.Text = "commaOpt"
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(532, 68)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(120, 22)
        Me.Label39.TabIndex = 16
        Me.Label39.Text = "Label39"
        '
        'exportButton
        '
        Me.exportButton.Location = New System.Drawing.Point(662, 68)
        Me.exportButton.Name = "exportButton"
        Me.exportButton.Size = New System.Drawing.Size(120, 22)
        Me.exportButton.TabIndex = 17
        Me.exportButton.Text = "exportButton"
        '
        'Label52
        '
        Me.Label52.Location = New System.Drawing.Point(12, 96)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(120, 22)
        Me.Label52.TabIndex = 18
        Me.Label52.Text = "Label52"
        '
        'EditMarkupBUT
        '
        Me.EditMarkupBUT.Location = New System.Drawing.Point(142, 96)
        Me.EditMarkupBUT.Name = "EditMarkupBUT"
        Me.EditMarkupBUT.Size = New System.Drawing.Size(120, 22)
        Me.EditMarkupBUT.TabIndex = 19
        Me.EditMarkupBUT.Text = "EditMarkupBUT"
        '
        'WmarkBut
        '
        Me.WmarkBut.Location = New System.Drawing.Point(272, 96)
        Me.WmarkBut.Name = "WmarkBut"
        Me.WmarkBut.Size = New System.Drawing.Size(120, 22)
        Me.WmarkBut.TabIndex = 20
        Me.WmarkBut.Text = "WmarkBut"
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(402, 96)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(120, 22)
        Me.Label47.TabIndex = 21
        Me.Label47.Text = "Label47"
        '
        'Label48
        '
        Me.Label48.Location = New System.Drawing.Point(532, 96)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(120, 22)
        Me.Label48.TabIndex = 22
        Me.Label48.Text = "Label48"
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(662, 96)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(120, 22)
        Me.Label49.TabIndex = 23
        Me.Label49.Text = "Label49"
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(12, 124)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(120, 22)
        Me.Label50.TabIndex = 24
        Me.Label50.Text = "Label50"
        '
        'RmarkBut
        '
        Me.RmarkBut.Location = New System.Drawing.Point(142, 124)
        Me.RmarkBut.Name = "RmarkBut"
        Me.RmarkBut.Size = New System.Drawing.Size(120, 22)
        Me.RmarkBut.TabIndex = 25
        Me.RmarkBut.Text = "RmarkBut"
        '
        'TmarkBut
        '
        Me.TmarkBut.Location = New System.Drawing.Point(272, 124)
        Me.TmarkBut.Name = "TmarkBut"
        Me.TmarkBut.Size = New System.Drawing.Size(120, 22)
        Me.TmarkBut.TabIndex = 26
        Me.TmarkBut.Text = "TmarkBut"
        '
        'BmarkBut
        '
        Me.BmarkBut.Location = New System.Drawing.Point(402, 124)
        Me.BmarkBut.Name = "BmarkBut"
        Me.BmarkBut.Size = New System.Drawing.Size(120, 22)
        Me.BmarkBut.TabIndex = 27
        Me.BmarkBut.Text = "BmarkBut"
        '
        'markexitBut
        '
        Me.markexitBut.Location = New System.Drawing.Point(532, 124)
        Me.markexitBut.Name = "markexitBut"
        Me.markexitBut.Size = New System.Drawing.Size(120, 22)
        Me.markexitBut.TabIndex = 28
        Me.markexitBut.Text = "markexitBut"
        '
        'addMBox
        '
        Me.addMBox.Location = New System.Drawing.Point(662, 124)
        Me.addMBox.Name = "addMBox"
        Me.addMBox.Size = New System.Drawing.Size(120, 22)
        Me.addMBox.TabIndex = 29
        '
        'fromMBox
        '
        Me.fromMBox.Location = New System.Drawing.Point(12, 152)
        Me.fromMBox.Name = "fromMBox"
        Me.fromMBox.Size = New System.Drawing.Size(120, 22)
        Me.fromMBox.TabIndex = 30
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(142, 152)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(120, 22)
        Me.Label51.TabIndex = 31
        Me.Label51.Text = "Label51"
        '
        'Label54
        '
        Me.Label54.Location = New System.Drawing.Point(272, 152)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(120, 22)
        Me.Label54.TabIndex = 32
        Me.Label54.Text = "Label54"
        '
        'Label53
        '
        Me.Label53.Location = New System.Drawing.Point(402, 152)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(120, 22)
        Me.Label53.TabIndex = 33
        Me.Label53.Text = "Label53"
        '
        'Label56
        '
        Me.Label56.Location = New System.Drawing.Point(532, 152)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(120, 22)
        Me.Label56.TabIndex = 34
        Me.Label56.Text = "Label56"
        '
        'Label57
        '
        Me.Label57.Location = New System.Drawing.Point(662, 152)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(120, 22)
        Me.Label57.TabIndex = 35
        Me.Label57.Text = "Label57"
        '
        'Label58
        '
        Me.Label58.Location = New System.Drawing.Point(12, 180)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(120, 22)
        Me.Label58.TabIndex = 36
        Me.Label58.Text = "Label58"
        '
        'notheldCk
        '
        Me.notheldCk.Location = New System.Drawing.Point(142, 180)
        Me.notheldCk.Name = "notheldCk"
        Me.notheldCk.Size = New System.Drawing.Size(120, 22)
        Me.notheldCk.TabIndex = 37
        Me.notheldCk.Text = "notheldCk"
        '
        'nonStockCk
        '
        Me.nonStockCk.Location = New System.Drawing.Point(272, 180)
        Me.nonStockCk.Name = "nonStockCk"
        Me.nonStockCk.Size = New System.Drawing.Size(120, 22)
        Me.nonStockCk.TabIndex = 38
        Me.nonStockCk.Text = "nonStockCk"
        '
        'menuBut
        '
        Me.menuBut.Location = New System.Drawing.Point(402, 180)
        Me.menuBut.Name = "menuBut"
        Me.menuBut.Size = New System.Drawing.Size(120, 22)
        Me.menuBut.TabIndex = 39
        Me.menuBut.Text = "menuBut"
        '
        'memoBut
        '
        Me.memoBut.Location = New System.Drawing.Point(532, 180)
        Me.memoBut.Name = "memoBut"
        Me.memoBut.Size = New System.Drawing.Size(120, 22)
        Me.memoBut.TabIndex = 40
        Me.memoBut.Text = "memoBut"
        '
        'chDatePriceCk
        '
        Me.chDatePriceCk.Location = New System.Drawing.Point(662, 180)
        Me.chDatePriceCk.Name = "chDatePriceCk"
        Me.chDatePriceCk.Size = New System.Drawing.Size(120, 22)
        Me.chDatePriceCk.TabIndex = 41
        Me.chDatePriceCk.Text = "chDatePriceCk"
        '
        'chDateQTYCk
        '
        Me.chDateQTYCk.Location = New System.Drawing.Point(12, 208)
        Me.chDateQTYCk.Name = "chDateQTYCk"
        Me.chDateQTYCk.Size = New System.Drawing.Size(120, 22)
        Me.chDateQTYCk.TabIndex = 42
        Me.chDateQTYCk.Text = "chDateQTYCk"
        '
        'groupComboBox
        '
        Me.groupComboBox.Location = New System.Drawing.Point(142, 208)
        Me.groupComboBox.Name = "groupComboBox"
        Me.groupComboBox.Size = New System.Drawing.Size(120, 22)
        Me.groupComboBox.TabIndex = 43
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(272, 208)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(120, 22)
        Me.Label16.TabIndex = 44
        Me.Label16.Text = "Label16"
        '
        'groupCk
        '
        Me.groupCk.Location = New System.Drawing.Point(402, 208)
        Me.groupCk.Name = "groupCk"
        Me.groupCk.Size = New System.Drawing.Size(120, 22)
        Me.groupCk.TabIndex = 45
        Me.groupCk.Text = "groupCk"
        '
        'optGrpCombo
        '
        Me.optGrpCombo.Location = New System.Drawing.Point(532, 208)
        Me.optGrpCombo.Name = "optGrpCombo"
        Me.optGrpCombo.Size = New System.Drawing.Size(120, 22)
        Me.optGrpCombo.TabIndex = 46
        '
        'optGrpCk
        '
        Me.optGrpCk.Location = New System.Drawing.Point(662, 208)
        Me.optGrpCk.Name = "optGrpCk"
        Me.optGrpCk.Size = New System.Drawing.Size(120, 22)
        Me.optGrpCk.TabIndex = 47
        Me.optGrpCk.Text = "optGrpCk"
        '
        'upBuyBut
        '
        Me.upBuyBut.Location = New System.Drawing.Point(12, 236)
        Me.upBuyBut.Name = "upBuyBut"
        Me.upBuyBut.Size = New System.Drawing.Size(120, 22)
        Me.upBuyBut.TabIndex = 48
        Me.upBuyBut.Text = "upBuyBut"
        '
        'upBuyBox
        '
        Me.upBuyBox.Location = New System.Drawing.Point(142, 236)
        Me.upBuyBox.Name = "upBuyBox"
        Me.upBuyBox.Size = New System.Drawing.Size(120, 22)
        Me.upBuyBox.TabIndex = 49
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(272, 236)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(120, 22)
        Me.Label26.TabIndex = 50
        Me.Label26.Text = "Label26"
        '
        'keepsellCk
        '
        Me.keepsellCk.Location = New System.Drawing.Point(402, 236)
        Me.keepsellCk.Name = "keepsellCk"
        Me.keepsellCk.Size = New System.Drawing.Size(120, 22)
        Me.keepsellCk.TabIndex = 51
        Me.keepsellCk.Text = "keepsellCk"
        '
        'Label59
        '
        Me.Label59.Location = New System.Drawing.Point(532, 236)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(120, 22)
        Me.Label59.TabIndex = 52
        Me.Label59.Text = "Label59"
        '
        'hotkeyCk
        '
        Me.hotkeyCk.Location = New System.Drawing.Point(662, 236)
        Me.hotkeyCk.Name = "hotkeyCk"
        Me.hotkeyCk.Size = New System.Drawing.Size(120, 22)
        Me.hotkeyCk.TabIndex = 53
        Me.hotkeyCk.Text = "hotkeyCk"
        '
        'Plus5Ck
        '
        Me.Plus5Ck.Location = New System.Drawing.Point(12, 264)
        Me.Plus5Ck.Name = "Plus5Ck"
        Me.Plus5Ck.Size = New System.Drawing.Size(120, 22)
        Me.Plus5Ck.TabIndex = 54
        Me.Plus5Ck.Text = "Plus5Ck"
        '
        'roundCk
        '
        Me.roundCk.Location = New System.Drawing.Point(142, 264)
        Me.roundCk.Name = "roundCk"
        Me.roundCk.Size = New System.Drawing.Size(120, 22)
        Me.roundCk.TabIndex = 55
        Me.roundCk.Text = "roundCk"
        '
        'up1By1But
        '
        Me.up1By1But.Location = New System.Drawing.Point(272, 264)
        Me.up1By1But.Name = "up1By1But"
        Me.up1By1But.Size = New System.Drawing.Size(120, 22)
        Me.up1By1But.TabIndex = 56
        Me.up1By1But.Text = "up1By1But"
        '
        'howtoLabel
        '
        Me.howtoLabel.Location = New System.Drawing.Point(402, 264)
        Me.howtoLabel.Name = "howtoLabel"
        Me.howtoLabel.Size = New System.Drawing.Size(120, 22)
        Me.howtoLabel.TabIndex = 57
        Me.howtoLabel.Text = "howtoLabel"
        '
        'PDABut
        '
        Me.PDABut.Location = New System.Drawing.Point(532, 264)
        Me.PDABut.Name = "PDABut"
        Me.PDABut.Size = New System.Drawing.Size(120, 22)
        Me.PDABut.TabIndex = 58
        Me.PDABut.Text = "PDABut"
        '
        'mergeckBox9
        '
        Me.mergeckBox9.Location = New System.Drawing.Point(662, 264)
        Me.mergeckBox9.Name = "mergeckBox9"
        Me.mergeckBox9.Size = New System.Drawing.Size(120, 22)
        Me.mergeckBox9.TabIndex = 59
        Me.mergeckBox9.Text = "mergeckBox9"
        '
        'mergeckBox8
        '
        Me.mergeckBox8.Location = New System.Drawing.Point(12, 292)
        Me.mergeckBox8.Name = "mergeckBox8"
        Me.mergeckBox8.Size = New System.Drawing.Size(120, 22)
        Me.mergeckBox8.TabIndex = 60
        Me.mergeckBox8.Text = "mergeckBox8"
        '
        'RmPriceCk
        '
        Me.RmPriceCk.Location = New System.Drawing.Point(142, 292)
        Me.RmPriceCk.Name = "RmPriceCk"
        Me.RmPriceCk.Size = New System.Drawing.Size(120, 22)
        Me.RmPriceCk.TabIndex = 61
        Me.RmPriceCk.Text = "RmPriceCk"
        '
        'BarcodeCk
        '
        Me.BarcodeCk.Location = New System.Drawing.Point(272, 292)
        Me.BarcodeCk.Name = "BarcodeCk"
        Me.BarcodeCk.Size = New System.Drawing.Size(120, 22)
        Me.BarcodeCk.TabIndex = 62
        Me.BarcodeCk.Text = "BarcodeCk"
        '
        'alineleftbox
        '
        Me.alineleftbox.Location = New System.Drawing.Point(402, 292)
        Me.alineleftbox.Name = "alineleftbox"
        Me.alineleftbox.Size = New System.Drawing.Size(120, 22)
        Me.alineleftbox.TabIndex = 63
        '
        'alinetopbox
        '
        Me.alinetopbox.Location = New System.Drawing.Point(532, 292)
        Me.alinetopbox.Name = "alinetopbox"
        Me.alinetopbox.Size = New System.Drawing.Size(120, 22)
        Me.alinetopbox.TabIndex = 64
        '
        'noteBox2
        '
        Me.noteBox2.Location = New System.Drawing.Point(662, 292)
        Me.noteBox2.Name = "noteBox2"
        Me.noteBox2.Size = New System.Drawing.Size(120, 22)
        Me.noteBox2.TabIndex = 65
        '
        'fileNameLabel
        '
        Me.fileNameLabel.Location = New System.Drawing.Point(12, 320)
        Me.fileNameLabel.Name = "fileNameLabel"
        Me.fileNameLabel.Size = New System.Drawing.Size(120, 22)
        Me.fileNameLabel.TabIndex = 66
        Me.fileNameLabel.Text = "fileNameLabel"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(142, 320)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 22)
        Me.Label2.TabIndex = 67
        Me.Label2.Text = "Label2"
        '
        'soundCk
        '
        Me.soundCk.Location = New System.Drawing.Point(272, 320)
        Me.soundCk.Name = "soundCk"
        Me.soundCk.Size = New System.Drawing.Size(120, 22)
        Me.soundCk.TabIndex = 68
        Me.soundCk.Text = "soundCk"
        '
        'botdatepan
        '
        Me.botdatepan.Location = New System.Drawing.Point(402, 320)
        Me.botdatepan.Name = "botdatepan"
        Me.botdatepan.Size = New System.Drawing.Size(120, 22)
        Me.botdatepan.TabIndex = 69
        Me.botdatepan.Text = "botdatepan"
        '
        'newOkBut
        '
        Me.newOkBut.Location = New System.Drawing.Point(532, 320)
        Me.newOkBut.Name = "newOkBut"
        Me.newOkBut.Size = New System.Drawing.Size(120, 22)
        Me.newOkBut.TabIndex = 70
        Me.newOkBut.Text = "newOkBut"
        '
        'newlabel
        '
        Me.newlabel.Location = New System.Drawing.Point(662, 320)
        Me.newlabel.Name = "newlabel"
        Me.newlabel.Size = New System.Drawing.Size(120, 22)
        Me.newlabel.TabIndex = 71
        Me.newlabel.Text = "newlabel"
        '
        'renameBut
        '
        Me.renameBut.Location = New System.Drawing.Point(12, 348)
        Me.renameBut.Name = "renameBut"
        Me.renameBut.Size = New System.Drawing.Size(120, 22)
        Me.renameBut.TabIndex = 72
        Me.renameBut.Text = "renameBut"
        '
        'OPT0
        '
        Me.OPT0.Location = New System.Drawing.Point(142, 348)
        Me.OPT0.Name = "OPT0"
        Me.OPT0.Size = New System.Drawing.Size(120, 22)
        Me.OPT0.TabIndex = 73
        Me.OPT0.Text = "OPT0"
        '
        'quantityCk
        '
        Me.quantityCk.Location = New System.Drawing.Point(272, 348)
        Me.quantityCk.Name = "quantityCk"
        Me.quantityCk.Size = New System.Drawing.Size(120, 22)
        Me.quantityCk.TabIndex = 74
        Me.quantityCk.Text = "quantityCk"
        '
        'loadnote
        '
        Me.loadnote.Location = New System.Drawing.Point(402, 348)
        Me.loadnote.Name = "loadnote"
        Me.loadnote.Size = New System.Drawing.Size(120, 22)
        Me.loadnote.TabIndex = 75
        Me.loadnote.Text = "loadnote"
        '
        'fileListBx1
        '
        Me.fileListBx1.Location = New System.Drawing.Point(12, 382)
        Me.fileListBx1.Name = "fileListBx1"
        Me.fileListBx1.Size = New System.Drawing.Size(770, 160)
        Me.fileListBx1.TabIndex = 76
        '
        'FiletoBox1
        '
        Me.FiletoBox1.Location = New System.Drawing.Point(12, 548)
        Me.FiletoBox1.Name = "FiletoBox1"
        Me.FiletoBox1.Size = New System.Drawing.Size(770, 160)
        Me.FiletoBox1.TabIndex = 77
        '
        'MarkPanel
        '
        Me.MarkPanel.Location = New System.Drawing.Point(12, 714)
        Me.MarkPanel.Name = "MarkPanel"
        Me.MarkPanel.Size = New System.Drawing.Size(770, 160)
        Me.MarkPanel.TabIndex = 78
        '
        'markbutPanel
        '
        Me.markbutPanel.Location = New System.Drawing.Point(12, 880)
        Me.markbutPanel.Name = "markbutPanel"
        Me.markbutPanel.Size = New System.Drawing.Size(770, 160)
        Me.markbutPanel.TabIndex = 79
        '
        'fileBuyButPanel
        '
        Me.fileBuyButPanel.Location = New System.Drawing.Point(12, 1046)
        Me.fileBuyButPanel.Name = "fileBuyButPanel"
        Me.fileBuyButPanel.Size = New System.Drawing.Size(770, 160)
        Me.fileBuyButPanel.TabIndex = 80
        '
        'asetupPanel
        '
        Me.asetupPanel.Location = New System.Drawing.Point(12, 1212)
        Me.asetupPanel.Name = "asetupPanel"
        Me.asetupPanel.Size = New System.Drawing.Size(770, 160)
        Me.asetupPanel.TabIndex = 81
        '
        'amainpanel
        '
        Me.amainpanel.Location = New System.Drawing.Point(12, 1378)
        Me.amainpanel.Name = "amainpanel"
        Me.amainpanel.Size = New System.Drawing.Size(770, 160)
        Me.amainpanel.TabIndex = 82
        '
        'buttonPanel
        '
        Me.buttonPanel.Location = New System.Drawing.Point(12, 1544)
        Me.buttonPanel.Name = "buttonPanel"
        Me.buttonPanel.Size = New System.Drawing.Size(770, 160)
        Me.buttonPanel.TabIndex = 83
        '
        'acopypanel
        '
        Me.acopypanel.Location = New System.Drawing.Point(12, 1710)
        Me.acopypanel.Name = "acopypanel"
        Me.acopypanel.Size = New System.Drawing.Size(770, 160)
        Me.acopypanel.TabIndex = 84
        '
        'newfilepanel
        '
        Me.newfilepanel.Location = New System.Drawing.Point(12, 1876)
        Me.newfilepanel.Name = "newfilepanel"
        Me.newfilepanel.Size = New System.Drawing.Size(770, 160)
        Me.newfilepanel.TabIndex = 85
        '
        'countbox
        '
        Me.countbox.Location = New System.Drawing.Point(12, 2042)
        Me.countbox.Name = "countbox"
        Me.countbox.Size = New System.Drawing.Size(120, 22)
        Me.countbox.TabIndex = 86
        Me.countbox.Text = "countbox"
        '
        'biznamelabel
        '
        Me.biznamelabel.Location = New System.Drawing.Point(142, 2042)
        Me.biznamelabel.Name = "biznamelabel"
        Me.biznamelabel.Size = New System.Drawing.Size(120, 22)
        Me.biznamelabel.TabIndex = 87
        Me.biznamelabel.Text = "biznamelabel"
        '
        'filenoteLabel
        '
        Me.filenoteLabel.Location = New System.Drawing.Point(272, 2042)
        Me.filenoteLabel.Name = "filenoteLabel"
        Me.filenoteLabel.Size = New System.Drawing.Size(120, 22)
        Me.filenoteLabel.TabIndex = 88
        Me.filenoteLabel.Text = "filenoteLabel"
        '
        'NewfileBox
        '
        Me.NewfileBox.Location = New System.Drawing.Point(402, 2042)
        Me.NewfileBox.Name = "NewfileBox"
        Me.NewfileBox.Size = New System.Drawing.Size(120, 22)
        Me.NewfileBox.TabIndex = 89
        '
        'newexitbut
        '
        Me.newexitbut.Location = New System.Drawing.Point(532, 2042)
        Me.newexitbut.Name = "newexitbut"
        Me.newexitbut.Size = New System.Drawing.Size(120, 22)
        Me.newexitbut.TabIndex = 90
        Me.newexitbut.Text = "newexitbut"
        '
        'opt1
        '
        Me.opt1.Location = New System.Drawing.Point(12, 2070)
        Me.opt1.Name = "opt1"
        Me.opt1.Size = New System.Drawing.Size(120, 22)
        Me.opt1.TabIndex = 91
        Me.opt1.Text = "opt1"
        '
        'opt2
        '
        Me.opt2.Location = New System.Drawing.Point(142, 2070)
        Me.opt2.Name = "opt2"
        Me.opt2.Size = New System.Drawing.Size(120, 22)
        Me.opt2.TabIndex = 92
        Me.opt2.Text = "opt2"
        '
        'opt3
        '
        Me.opt3.Location = New System.Drawing.Point(272, 2070)
        Me.opt3.Name = "opt3"
        Me.opt3.Size = New System.Drawing.Size(120, 22)
        Me.opt3.TabIndex = 93
        Me.opt3.Text = "opt3"
        '
        'Opt4
        '
        Me.Opt4.Location = New System.Drawing.Point(402, 2070)
        Me.Opt4.Name = "Opt4"
        Me.Opt4.Size = New System.Drawing.Size(120, 22)
        Me.Opt4.TabIndex = 94
        Me.Opt4.Text = "Opt4"
        '
        'Opt5
        '
        Me.Opt5.Location = New System.Drawing.Point(532, 2070)
        Me.Opt5.Name = "Opt5"
        Me.Opt5.Size = New System.Drawing.Size(120, 22)
        Me.Opt5.TabIndex = 95
        Me.Opt5.Text = "Opt5"
        '
        'Opt6
        '
        Me.Opt6.Location = New System.Drawing.Point(12, 2098)
        Me.Opt6.Name = "Opt6"
        Me.Opt6.Size = New System.Drawing.Size(120, 22)
        Me.Opt6.TabIndex = 96
        Me.Opt6.Text = "Opt6"
        '
        'Opt7
        '
        Me.Opt7.Location = New System.Drawing.Point(142, 2098)
        Me.Opt7.Name = "Opt7"
        Me.Opt7.Size = New System.Drawing.Size(120, 22)
        Me.Opt7.TabIndex = 97
        Me.Opt7.Text = "Opt7"
        '
        'Opt8
        '
        Me.Opt8.Location = New System.Drawing.Point(272, 2098)
        Me.Opt8.Name = "Opt8"
        Me.Opt8.Size = New System.Drawing.Size(120, 22)
        Me.Opt8.TabIndex = 98
        Me.Opt8.Text = "Opt8"
        '
        'opt9
        '
        Me.opt9.Location = New System.Drawing.Point(402, 2098)
        Me.opt9.Name = "opt9"
        Me.opt9.Size = New System.Drawing.Size(120, 22)
        Me.opt9.TabIndex = 99
        Me.opt9.Text = "opt9"
        '
        'opt10
        '
        Me.opt10.Location = New System.Drawing.Point(532, 2098)
        Me.opt10.Name = "opt10"
        Me.opt10.Size = New System.Drawing.Size(120, 22)
        Me.opt10.TabIndex = 100
        Me.opt10.Text = "opt10"
        '
        'taxfromBox
        '
        Me.taxfromBox.Location = New System.Drawing.Point(12, 2126)
        Me.taxfromBox.Name = "taxfromBox"
        Me.taxfromBox.Size = New System.Drawing.Size(120, 22)
        Me.taxfromBox.TabIndex = 101
        '
        'TaxToBox
        '
        Me.TaxToBox.Location = New System.Drawing.Point(142, 2126)
        Me.TaxToBox.Name = "TaxToBox"
        Me.TaxToBox.Size = New System.Drawing.Size(120, 22)
        Me.TaxToBox.TabIndex = 102
        '
        'catfromBox
        '
        Me.catfromBox.Location = New System.Drawing.Point(272, 2126)
        Me.catfromBox.Name = "catfromBox"
        Me.catfromBox.Size = New System.Drawing.Size(120, 22)
        Me.catfromBox.TabIndex = 103
        '
        'catToBox
        '
        Me.catToBox.Location = New System.Drawing.Point(402, 2126)
        Me.catToBox.Name = "catToBox"
        Me.catToBox.Size = New System.Drawing.Size(120, 22)
        Me.catToBox.TabIndex = 104
        '
        'supFrombox
        '
        Me.supFrombox.Location = New System.Drawing.Point(532, 2126)
        Me.supFrombox.Name = "supFrombox"
        Me.supFrombox.Size = New System.Drawing.Size(120, 22)
        Me.supFrombox.TabIndex = 105
        '
        'supToBox
        '
        Me.supToBox.Location = New System.Drawing.Point(12, 2154)
        Me.supToBox.Name = "supToBox"
        Me.supToBox.Size = New System.Drawing.Size(120, 22)
        Me.supToBox.TabIndex = 106
        '
        'rollbackBox
        '
        Me.rollbackBox.Location = New System.Drawing.Point(142, 2154)
        Me.rollbackBox.Name = "rollbackBox"
        Me.rollbackBox.Size = New System.Drawing.Size(120, 22)
        Me.rollbackBox.TabIndex = 107
        '
        'saletaxck
        '
        Me.saletaxck.Location = New System.Drawing.Point(272, 2154)
        Me.saletaxck.Name = "saletaxck"
        Me.saletaxck.Size = New System.Drawing.Size(120, 22)
        Me.saletaxck.TabIndex = 108
        Me.saletaxck.Text = "saletaxck"
        '
        'gstck
        '
        Me.gstck.Location = New System.Drawing.Point(402, 2154)
        Me.gstck.Name = "gstck"
        Me.gstck.Size = New System.Drawing.Size(120, 22)
        Me.gstck.TabIndex = 109
        Me.gstck.Text = "gstck"
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(12, 12)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(120, 22)
        Me.Label40.TabIndex = 110
        Me.Label40.Text = "Label40"
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(12, 40)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(120, 22)
        Me.Label41.TabIndex = 111
        Me.Label41.Text = "Label41"
        '
        'filebox
        '
        Me.filebox.Location = New System.Drawing.Point(142, 40)
        Me.filebox.Name = "filebox"
        Me.filebox.Size = New System.Drawing.Size(500, 22)
        Me.filebox.TabIndex = 112
        '
        'headck
        '
        Me.headck.Location = New System.Drawing.Point(12, 68)
        Me.headck.Name = "headck"
        Me.headck.Size = New System.Drawing.Size(120, 22)
        Me.headck.TabIndex = 113
        Me.headck.Text = "headck"
        '
        'exportPanel
        '
        Me.exportPanel.Location = New System.Drawing.Point(12, 2210)
        Me.exportPanel.Name = "exportPanel"
        Me.exportPanel.Size = New System.Drawing.Size(770, 160)
        Me.exportPanel.TabIndex = 114
        Me.exportPanel.Visible = False
        '
        'priceform
        '
        Me.ClientSize = New System.Drawing.Size(792, 2382)
        Me.Controls.Add(Me.rollBkBut)
        Me.Controls.Add(Me.rollBkBox)
        Me.Controls.Add(Me.Label60)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Label55)
        Me.Controls.Add(Me.Label61)
        Me.Controls.Add(Me.optCHgroup)
        Me.Controls.Add(Me.GroupTOCombo)
        Me.Controls.Add(Me.updatepartbut)
        Me.Controls.Add(Me.countlabel)
        Me.Controls.Add(Me.helpbox)
        Me.Controls.Add(Me.mergeckBox1)
        Me.Controls.Add(Me.mergeckBox4)
        Me.Controls.Add(Me.mergeckBox3)
        Me.Controls.Add(Me.mergeckBox2)
        Me.Controls.Add(Me.commaOpt)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.exportButton)
        Me.Controls.Add(Me.Label52)
        Me.Controls.Add(Me.EditMarkupBUT)
        Me.Controls.Add(Me.WmarkBut)
        Me.Controls.Add(Me.Label47)
        Me.Controls.Add(Me.Label48)
        Me.Controls.Add(Me.Label49)
        Me.Controls.Add(Me.Label50)
        Me.Controls.Add(Me.RmarkBut)
        Me.Controls.Add(Me.TmarkBut)
        Me.Controls.Add(Me.BmarkBut)
        Me.Controls.Add(Me.markexitBut)
        Me.Controls.Add(Me.addMBox)
        Me.Controls.Add(Me.fromMBox)
        Me.Controls.Add(Me.Label51)
        Me.Controls.Add(Me.Label54)
        Me.Controls.Add(Me.Label53)
        Me.Controls.Add(Me.Label56)
        Me.Controls.Add(Me.Label57)
        Me.Controls.Add(Me.Label58)
        Me.Controls.Add(Me.notheldCk)
        Me.Controls.Add(Me.nonStockCk)
        Me.Controls.Add(Me.menuBut)
        Me.Controls.Add(Me.memoBut)
        Me.Controls.Add(Me.chDatePriceCk)
        Me.Controls.Add(Me.chDateQTYCk)
        Me.Controls.Add(Me.groupComboBox)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.groupCk)
        Me.Controls.Add(Me.optGrpCombo)
        Me.Controls.Add(Me.optGrpCk)
        Me.Controls.Add(Me.upBuyBut)
        Me.Controls.Add(Me.upBuyBox)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.keepsellCk)
        Me.Controls.Add(Me.Label59)
        Me.Controls.Add(Me.hotkeyCk)
        Me.Controls.Add(Me.Plus5Ck)
        Me.Controls.Add(Me.roundCk)
        Me.Controls.Add(Me.up1By1But)
        Me.Controls.Add(Me.howtoLabel)
        Me.Controls.Add(Me.PDABut)
        Me.Controls.Add(Me.mergeckBox9)
        Me.Controls.Add(Me.mergeckBox8)
        Me.Controls.Add(Me.RmPriceCk)
        Me.Controls.Add(Me.BarcodeCk)
        Me.Controls.Add(Me.alineleftbox)
        Me.Controls.Add(Me.alinetopbox)
        Me.Controls.Add(Me.noteBox2)
        Me.Controls.Add(Me.fileNameLabel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.soundCk)
        Me.Controls.Add(Me.botdatepan)
        Me.Controls.Add(Me.newOkBut)
        Me.Controls.Add(Me.newlabel)
        Me.Controls.Add(Me.renameBut)
        Me.Controls.Add(Me.OPT0)
        Me.Controls.Add(Me.quantityCk)
        Me.Controls.Add(Me.loadnote)
        Me.Controls.Add(Me.fileListBx1)
        Me.Controls.Add(Me.FiletoBox1)
        Me.Controls.Add(Me.MarkPanel)
        Me.Controls.Add(Me.markbutPanel)
        Me.Controls.Add(Me.fileBuyButPanel)
        Me.Controls.Add(Me.asetupPanel)
        Me.Controls.Add(Me.amainpanel)
        Me.Controls.Add(Me.buttonPanel)
        Me.Controls.Add(Me.acopypanel)
        Me.Controls.Add(Me.newfilepanel)
        Me.Controls.Add(Me.countbox)
        Me.Controls.Add(Me.biznamelabel)
        Me.Controls.Add(Me.filenoteLabel)
        Me.Controls.Add(Me.NewfileBox)
        Me.Controls.Add(Me.newexitbut)
        Me.Controls.Add(Me.opt1)
        Me.Controls.Add(Me.opt2)
        Me.Controls.Add(Me.opt3)
        Me.Controls.Add(Me.Opt4)
        Me.Controls.Add(Me.Opt5)
        Me.Controls.Add(Me.Opt6)
        Me.Controls.Add(Me.Opt7)
        Me.Controls.Add(Me.Opt8)
        Me.Controls.Add(Me.opt9)
        Me.Controls.Add(Me.opt10)
        Me.Controls.Add(Me.taxfromBox)
        Me.Controls.Add(Me.TaxToBox)
        Me.Controls.Add(Me.catfromBox)
        Me.Controls.Add(Me.catToBox)
        Me.Controls.Add(Me.supFrombox)
        Me.Controls.Add(Me.supToBox)
        Me.Controls.Add(Me.rollbackBox)
        Me.Controls.Add(Me.saletaxck)
        Me.Controls.Add(Me.gstck)
        Me.exportPanel.Controls.Add(Me.Label40)
        Me.exportPanel.Controls.Add(Me.Label41)
        Me.exportPanel.Controls.Add(Me.filebox)
        Me.exportPanel.Controls.Add(Me.headck)
        Me.Controls.Add(Me.exportPanel)
        Me.Name = "priceform"
        Me.Text = "priceform"
        Me.ResumeLayout(False)
    End Sub
End Class
End Namespace
