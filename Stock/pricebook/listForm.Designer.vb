Namespace pricebook
Partial Class listForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.listPanel = New System.Windows.Forms.Panel()
        Me.Listall = New System.Windows.Forms.ListView()
        Me.recnumCol = New System.Windows.Forms.ColumnHeader()
        Me.Partcol = New System.Windows.Forms.ColumnHeader()
        Me.catlogCol = New System.Windows.Forms.ColumnHeader()
        Me.groupCol = New System.Windows.Forms.ColumnHeader()
        Me.namecol = New System.Windows.Forms.ColumnHeader()
        Me.rolbackCol = New System.Windows.Forms.ColumnHeader()
        Me.catCol = New System.Windows.Forms.ColumnHeader()
        Me.StockCol = New System.Windows.Forms.ColumnHeader()
        Me.priceCol = New System.Windows.Forms.ColumnHeader()
        Me.SuppCol = New System.Windows.Forms.ColumnHeader()
        Me.okbut = New System.Windows.Forms.Button()
        Me.findBut = New System.Windows.Forms.Button()
        Me.barcodebut = New System.Windows.Forms.Button()
        Me.printBut = New System.Windows.Forms.Button()
        Me.undeletebut = New System.Windows.Forms.Button()
        Me.deletebut = New System.Windows.Forms.Button()
        Me.changebut = New System.Windows.Forms.Button()
        Me.addbut = New System.Windows.Forms.Button()
        Me.exitbut = New System.Windows.Forms.Button()
        Me.totalPanel = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.wsaleLabel = New System.Windows.Forms.Label()
        Me.costLabel = New System.Windows.Forms.Label()
        Me.bulkLabel = New System.Windows.Forms.Label()
        Me.toppanel = New System.Windows.Forms.Panel()
        Me.topbutpanel = New System.Windows.Forms.Panel()
        Me.tmaxbut = New System.Windows.Forms.Button()
        Me.texitbut = New System.Windows.Forms.Button()
        Me.Tminbut = New System.Windows.Forms.Button()
        Me.toplabel = New System.Windows.Forms.Label()
        Me.botpanel = New System.Windows.Forms.Panel()
        Me.helpbox = New System.Windows.Forms.Label()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.helpBut = New System.Windows.Forms.Button()
        Me.pointcol = New System.Windows.Forms.ColumnHeader()
        Me.binCol = New System.Windows.Forms.ColumnHeader()
        Me.docBut = New System.Windows.Forms.Button()
        Me.DateCol = New Windows.Forms.ColumnHeader()
        Me.tempCol = New Windows.Forms.ColumnHeader()
        Me.hireCol = New Windows.Forms.ColumnHeader()
        Me.Label2 = New Windows.Forms.Label()
        Me.Label3 = New Windows.Forms.Label()
        Me.Label4 = New Windows.Forms.Label()
        Me.Label8 = New Windows.Forms.Label()
        Me.Label17 = New Windows.Forms.Label()
        Me.NormLabel = New Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.OrderLabel = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.PackLabel = New System.Windows.Forms.Label()
        Me.taxLabel = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tradeLabel = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.messbut = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.ReorderLabel = New System.Windows.Forms.Label()
        Me.messageLabel = New System.Windows.Forms.Label()
        Me.TaxCk = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.retailLabel = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.picturePanel = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.upPicBut = New System.Windows.Forms.Button()
        Me.maxpicBut = New System.Windows.Forms.Button()
        Me.dnpicbut = New System.Windows.Forms.Button()
        Me.exPicbut = New System.Windows.Forms.Button()
        Me.viewPicCk = New System.Windows.Forms.CheckBox()
        Me.findPanel = New System.Windows.Forms.Panel()
        Me.Findallbut = New System.Windows.Forms.Button()
        Me.reordCk = New System.Windows.Forms.CheckBox()
        Me.groupCk = New System.Windows.Forms.CheckBox()
        Me.catalogCk = New System.Windows.Forms.CheckBox()
        Me.descripCk = New System.Windows.Forms.CheckBox()
        Me.partnumCk = New System.Windows.Forms.CheckBox()
        Me.listFindbut = New System.Windows.Forms.Button()
        Me.exitfindbut = New System.Windows.Forms.Button()
        Me.findBox = New System.Windows.Forms.TextBox()
        Me.suppLabel = New System.Windows.Forms.Label()
        Me.catLabel = New System.Windows.Forms.Label()
        Me.suppbut = New System.Windows.Forms.Button()
        Me.catbut = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.savebut = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.PartsSalesBut = New System.Windows.Forms.Button()
        Me.printCatGpBut = New System.Windows.Forms.Button()
        Me.YearOPT2 = New System.Windows.Forms.RadioButton()
        Me.YearOPT1 = New System.Windows.Forms.RadioButton()
        Me.grafhsalescatBut = New System.Windows.Forms.Button()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.clientbut = New System.Windows.Forms.Button()
        Me.bulkCk = New System.Windows.Forms.CheckBox()
        Me.TradeCk = New System.Windows.Forms.CheckBox()
        Me.RetailCk = New System.Windows.Forms.CheckBox()
        Me.wholesaleCk = New System.Windows.Forms.CheckBox()
        Me.letterheadCk = New System.Windows.Forms.CheckBox()
        Me.diffBut = New System.Windows.Forms.Button()
        Me.partprnBut = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.PrintPanel = New System.Windows.Forms.Panel()
        Me.refreshBut = New System.Windows.Forms.Button()
        Me.HotKeyPanel = New System.Windows.Forms.Panel()
        Me.m4 = New System.Windows.Forms.Button()
        Me.m3 = New System.Windows.Forms.Button()
        Me.m2 = New System.Windows.Forms.Button()
        Me.m1 = New System.Windows.Forms.Button()
        Me.HotkeyExit = New System.Windows.Forms.Button()
        Me.b40 = New System.Windows.Forms.Button()
        Me.b39 = New System.Windows.Forms.Button()
        Me.b38 = New System.Windows.Forms.Button()
        Me.b37 = New System.Windows.Forms.Button()
        Me.b36 = New System.Windows.Forms.Button()
        Me.b35 = New System.Windows.Forms.Button()
        Me.b34 = New System.Windows.Forms.Button()
        Me.b32 = New System.Windows.Forms.Button()
        Me.b31 = New System.Windows.Forms.Button()
        Me.b30 = New System.Windows.Forms.Button()
        Me.b29 = New System.Windows.Forms.Button()
        Me.b28 = New System.Windows.Forms.Button()
        Me.b27 = New System.Windows.Forms.Button()
        Me.b26 = New System.Windows.Forms.Button()
        Me.b24 = New System.Windows.Forms.Button()
        Me.b23 = New System.Windows.Forms.Button()
        Me.b22 = New System.Windows.Forms.Button()
        Me.b21 = New System.Windows.Forms.Button()
        Me.b20 = New System.Windows.Forms.Button()
        Me.b19 = New System.Windows.Forms.Button()
        Me.b18 = New System.Windows.Forms.Button()
        Me.b16 = New System.Windows.Forms.Button()
        Me.b15 = New System.Windows.Forms.Button()
        Me.b14 = New System.Windows.Forms.Button()
        Me.b13 = New System.Windows.Forms.Button()
        Me.b12 = New System.Windows.Forms.Button()
        Me.b11 = New System.Windows.Forms.Button()
        Me.b10 = New System.Windows.Forms.Button()
        Me.b8 = New System.Windows.Forms.Button()
        Me.b7 = New System.Windows.Forms.Button()
        Me.b6 = New System.Windows.Forms.Button()
        Me.b5 = New System.Windows.Forms.Button()
        Me.b4 = New System.Windows.Forms.Button()
        Me.b3 = New System.Windows.Forms.Button()
        Me.b2 = New System.Windows.Forms.Button()
        Me.b33 = New System.Windows.Forms.Button()
        Me.b25 = New System.Windows.Forms.Button()
        Me.b17 = New System.Windows.Forms.Button()
        Me.b9 = New System.Windows.Forms.Button()
        Me.b1 = New System.Windows.Forms.Button()
        Me.hotkeyBut = New System.Windows.Forms.Button()
        Me.openSBarBut = New System.Windows.Forms.Button()
        Me.scrollPanel = New System.Windows.Forms.Panel()
        Me.openBut = New Button()
        Me.LeftBut = New System.Windows.Forms.Button()
        Me.PDnBut = New System.Windows.Forms.Button()
        Me.DnBut = New System.Windows.Forms.Button()
        Me.RighBut = New System.Windows.Forms.Button()
        Me.PUpBut = New System.Windows.Forms.Button()
        Me.upBut = New System.Windows.Forms.Button()
        Me.PBotBut = New Button()
        Me.PTopBut = New Button()
        Me.Stkcol = New System.Windows.Forms.ColumnHeader()
        Me.binCk = New System.Windows.Forms.CheckBox()
        Me.noteCk = New Windows.Forms.CheckBox()
        Me.catck = New Windows.Forms.CheckBox()
        Me.suppck = New Windows.Forms.CheckBox()
        Me.Label10 = New Windows.Forms.Label()
        Me.Panel1 = New Windows.Forms.Panel()
        Me.Label12 = New Windows.Forms.Label()
        Me.findLabel = New Windows.Forms.Label()
        Me.CountLabel = New Windows.Forms.Label()
        Me.BuildBut = New Windows.Forms.Button()
        Me.linkCk = New Windows.Forms.CheckBox()
        Me.BuildCk = New Windows.Forms.CheckBox()
        Me.partSalesBut = New Windows.Forms.Button()
        Me.BackOrderCk = New Windows.Forms.CheckBox()
        Me.picBut = New Windows.Forms.Button()
        Me.Label34 = New Windows.Forms.Label()
        Me.Label35 = New Windows.Forms.Label()
        Me.bkorderLabel = New Windows.Forms.Label()
        Me.Label31 = New Windows.Forms.Label()
        Me.Label28 = New Windows.Forms.Label()
        Me.Label26 = New Windows.Forms.Label()
        Me.Label16 = New Windows.Forms.Label()
        Me.exitprintbut = New Windows.Forms.Button()
        Me.orderbut = New Windows.Forms.Button()
        Me.printmarkBut = New Windows.Forms.Button()
        Me.PrintNoteBut = New Windows.Forms.Button()
        Me.printlistbut = New Windows.Forms.Button()
        Me.StkValueBut = New Windows.Forms.Button()
        Me.salesAllGraphBut = New Windows.Forms.Button()
        Me.totvalueBut = New Windows.Forms.Button()
        Me.Label29 = New Windows.Forms.Label()
        Me.PictureBox3 = New Windows.Forms.PictureBox()
        Me.salesSpredBut = New Windows.Forms.Button()
        Me.Label30 = New Windows.Forms.Label()
        Me.Panel4 = New Windows.Forms.Panel()
        Me.deadBut = New Windows.Forms.Button()
        Me.monthPanel = New Windows.Forms.Panel()
        Me.monthOPT12 = New Windows.Forms.RadioButton()
        Me.monthOPT11 = New Windows.Forms.RadioButton()
        Me.monthOPT7 = New Windows.Forms.RadioButton()
        Me.monthOPT10 = New Windows.Forms.RadioButton()
        Me.monthOPT9 = New Windows.Forms.RadioButton()
        Me.monthOPT8 = New Windows.Forms.RadioButton()
        Me.monthOPT6 = New Windows.Forms.RadioButton()
        Me.monthOPT5 = New Windows.Forms.RadioButton()
        Me.monthOPT4 = New Windows.Forms.RadioButton()
        Me.monthOPT3 = New Windows.Forms.RadioButton()
        Me.monthOPT2 = New Windows.Forms.RadioButton()
        Me.monthOPT1 = New Windows.Forms.RadioButton()
        Me.yearCK = New Windows.Forms.CheckBox()
        Me.YearOPT3 = New Windows.Forms.RadioButton()
        Me.Label1 = New Windows.Forms.Label()
        Me.BuyLabel = New Windows.Forms.Label()
        Me.DepLabel = New Windows.Forms.Label()
        Me.DepthLabel = New Windows.Forms.Label()
        Me.WidLabel = New Windows.Forms.Label()
        Me.WidthLabel = New Windows.Forms.Label()
        Me.Label37 = New Windows.Forms.Label()
        Me.HeightLabel = New Windows.Forms.Label()
        Me.Label27 = New Windows.Forms.Label()
        Me.WeightLabel = New Windows.Forms.Label()
        Me.qutstockbut = New Windows.Forms.Button()
        Me.grafhsalessupplierBut = New Windows.Forms.Button()
        Me.sales1suppBut = New Windows.Forms.Button()
        Me.ChCatBut = New Windows.Forms.Button()
        Me.ChGroupBut = New Windows.Forms.Button()
        Me.ChSuppBut = New Windows.Forms.Button()
        Me.Label36 = New Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.listPanel.SuspendLayout()
        Me.picturePanel.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.findPanel.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.totalPanel.SuspendLayout()
        Me.toppanel.SuspendLayout()
        Me.topbutpanel.SuspendLayout()
        Me.botpanel.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.monthPanel.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.PrintPanel.SuspendLayout()
        Me.HotKeyPanel.SuspendLayout()
        Me.scrollPanel.SuspendLayout()
        Me.SuspendLayout()
        Me.Listall.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.recnumCol, Me.Partcol, Me.catlogCol, Me.groupCol, Me.namecol, Me.rolbackCol, Me.catCol, Me.StockCol, Me.priceCol, Me.SuppCol, Me.pointcol, Me.binCol, Me.DateCol, Me.tempCol, Me.hireCol, Me.Stkcol})
        '
        'okbut
        '
        Me.okbut.Location = New System.Drawing.Point(3, 3)
        Me.okbut.Name = "okbut"
        Me.okbut.Text = "okbut"
        Me.listPanel.Controls.Add(Me.okbut)
        '
        'findBut
        '
        Me.findBut.Location = New System.Drawing.Point(93, 3)
        Me.findBut.Name = "findBut"
        Me.findBut.Text = "findBut"
        Me.listPanel.Controls.Add(Me.findBut)
        '
        'barcodebut
        '
        Me.barcodebut.Location = New System.Drawing.Point(3, 29)
        Me.barcodebut.Name = "barcodebut"
        Me.barcodebut.Text = "barcodebut"
        Me.listPanel.Controls.Add(Me.barcodebut)
        '
        'printBut
        '
        Me.printBut.Location = New System.Drawing.Point(93, 29)
        Me.printBut.Name = "printBut"
        Me.printBut.Text = "printBut"
        Me.listPanel.Controls.Add(Me.printBut)
        '
        'undeletebut
        '
        Me.undeletebut.Location = New System.Drawing.Point(3, 55)
        Me.undeletebut.Name = "undeletebut"
        Me.undeletebut.Text = "undeletebut"
        Me.listPanel.Controls.Add(Me.undeletebut)
        '
        'deletebut
        '
        Me.deletebut.Location = New System.Drawing.Point(93, 55)
        Me.deletebut.Name = "deletebut"
        Me.deletebut.Text = "deletebut"
        Me.listPanel.Controls.Add(Me.deletebut)
        '
        'changebut
        '
        Me.changebut.Location = New System.Drawing.Point(3, 81)
        Me.changebut.Name = "changebut"
        Me.changebut.Text = "changebut"
        Me.listPanel.Controls.Add(Me.changebut)
        '
        'addbut
        '
        Me.addbut.Location = New System.Drawing.Point(93, 81)
        Me.addbut.Name = "addbut"
        Me.addbut.Text = "addbut"
        Me.listPanel.Controls.Add(Me.addbut)
        '
        'exitbut
        '
        Me.exitbut.Location = New System.Drawing.Point(3, 107)
        Me.exitbut.Name = "exitbut"
        Me.exitbut.Text = "exitbut"
        Me.listPanel.Controls.Add(Me.exitbut)
        '
        'docBut
        '
        Me.docBut.Location = New System.Drawing.Point(93, 107)
        Me.docBut.Name = "docBut"
        Me.docBut.Text = "docBut"
        Me.listPanel.Controls.Add(Me.docBut)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(3, 133)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Label2"
        Me.listPanel.Controls.Add(Me.Label2)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(93, 133)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Label3"
        Me.listPanel.Controls.Add(Me.Label3)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(3, 159)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Label4"
        Me.listPanel.Controls.Add(Me.Label4)
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(93, 159)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Label8"
        Me.listPanel.Controls.Add(Me.Label8)
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(3, 185)
        Me.Label19.Name = "Label19"
        Me.Label19.Text = "Label19"
        Me.listPanel.Controls.Add(Me.Label19)
        '
        'PictureBox1
        '
        Me.PictureBox1.Name = "PictureBox1"
        Me.picturePanel.Controls.Add(Me.PictureBox1)
        '
        'Panel2
        '
        Me.Panel2.Name = "Panel2"
        Me.picturePanel.Controls.Add(Me.Panel2)
        '
        'upPicBut
        '
        Me.upPicBut.Name = "upPicBut"
        Me.upPicBut.Text = "upPicBut"
        Me.Panel2.Controls.Add(Me.upPicBut)
        '
        'maxpicBut
        '
        Me.maxpicBut.Name = "maxpicBut"
        Me.maxpicBut.Text = "maxpicBut"
        Me.Panel2.Controls.Add(Me.maxpicBut)
        '
        'dnpicbut
        '
        Me.dnpicbut.Name = "dnpicbut"
        Me.dnpicbut.Text = "dnpicbut"
        Me.Panel2.Controls.Add(Me.dnpicbut)
        '
        'exPicbut
        '
        Me.exPicbut.Name = "exPicbut"
        Me.exPicbut.Text = "exPicbut"
        Me.Panel2.Controls.Add(Me.exPicbut)
        Me.findPanel.Controls.Add(Me.Findallbut)
        Me.findPanel.Controls.Add(Me.groupCk)
        Me.findPanel.Controls.Add(Me.catalogCk)
        Me.findPanel.Controls.Add(Me.descripCk)
        Me.findPanel.Controls.Add(Me.partnumCk)
        Me.findPanel.Controls.Add(Me.listFindbut)
        Me.findPanel.Controls.Add(Me.exitfindbut)
        Me.findPanel.Controls.Add(Me.findBox)
        Me.findPanel.Controls.Add(Me.Label14)
        Me.findPanel.Controls.Add(Me.savebut)
        '
        'Label18
        '
        Me.Label18.Name = "Label18"
        Me.Label18.Text = "Label18"
        Me.findPanel.Controls.Add(Me.Label18)
        '
        'PictureBox2
        '
        Me.PictureBox2.Name = "PictureBox2"
        Me.findPanel.Controls.Add(Me.PictureBox2)
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(93, 185)
        Me.Label24.Name = "Label24"
        Me.Label24.Text = "Label24"
        Me.listPanel.Controls.Add(Me.Label24)
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(3, 211)
        Me.Label23.Name = "Label23"
        Me.Label23.Text = "Label23"
        Me.listPanel.Controls.Add(Me.Label23)
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(93, 211)
        Me.Label22.Name = "Label22"
        Me.Label22.Text = "Label22"
        Me.listPanel.Controls.Add(Me.Label22)
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(3, 237)
        Me.Label21.Name = "Label21"
        Me.Label21.Text = "Label21"
        Me.listPanel.Controls.Add(Me.Label21)
        Me.findPanel.Controls.Add(Me.Label25)
        '
        'hotkeyBut
        '
        Me.hotkeyBut.Location = New System.Drawing.Point(93, 237)
        Me.hotkeyBut.Name = "hotkeyBut"
        Me.hotkeyBut.Text = "hotkeyBut"
        Me.listPanel.Controls.Add(Me.hotkeyBut)
        '
        'binCk
        '
        Me.binCk.Location = New System.Drawing.Point(3, 263)
        Me.binCk.Name = "binCk"
        Me.binCk.Text = "binCk"
        Me.listPanel.Controls.Add(Me.binCk)
        '
        'noteCk
        '
        Me.noteCk.Location = New System.Drawing.Point(93, 263)
        Me.noteCk.Name = "noteCk"
        Me.noteCk.Text = "noteCk"
        Me.listPanel.Controls.Add(Me.noteCk)
        Me.findPanel.Controls.Add(Me.Panel1)
        '
        'BuildBut
        '
        Me.BuildBut.Location = New System.Drawing.Point(3, 289)
        Me.BuildBut.Name = "BuildBut"
        Me.BuildBut.Text = "BuildBut"
        Me.listPanel.Controls.Add(Me.BuildBut)
        '
        'partSalesBut
        '
        Me.partSalesBut.Location = New System.Drawing.Point(93, 289)
        Me.partSalesBut.Name = "partSalesBut"
        Me.partSalesBut.Text = "partSalesBut"
        Me.listPanel.Controls.Add(Me.partSalesBut)
        '
        'picBut
        '
        Me.picBut.Location = New System.Drawing.Point(3, 315)
        Me.picBut.Name = "picBut"
        Me.picBut.Text = "picBut"
        Me.listPanel.Controls.Add(Me.picBut)
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(93, 315)
        Me.Label34.Name = "Label34"
        Me.Label34.Text = "Label34"
        Me.listPanel.Controls.Add(Me.Label34)
        '
        'ChCatBut
        '
        Me.ChCatBut.Location = New System.Drawing.Point(3, 341)
        Me.ChCatBut.Name = "ChCatBut"
        Me.ChCatBut.Text = "ChCatBut"
        Me.listPanel.Controls.Add(Me.ChCatBut)
        '
        'ChGroupBut
        '
        Me.ChGroupBut.Location = New System.Drawing.Point(93, 341)
        Me.ChGroupBut.Name = "ChGroupBut"
        Me.ChGroupBut.Text = "ChGroupBut"
        Me.listPanel.Controls.Add(Me.ChGroupBut)
        '
        'ChSuppBut
        '
        Me.ChSuppBut.Location = New System.Drawing.Point(3, 367)
        Me.ChSuppBut.Name = "ChSuppBut"
        Me.ChSuppBut.Text = "ChSuppBut"
        Me.listPanel.Controls.Add(Me.ChSuppBut)
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(listForm))
        Me.Label18.TabIndex = 18
        Me.Label18.Text = "Find Data Box"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'savebut
        '
        Me.savebut.BackColor = System.Drawing.Color.Transparent
        Me.savebut.BackgroundImage = CType(resources.GetObject("savebut.BackgroundImage"), System.Drawing.Image)
        Me.savebut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.savebut.FlatAppearance.BorderColor = System.Drawing.Color.WhiteSmoke
        Me.savebut.FlatAppearance.BorderSize = 0
        Me.savebut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gray
        Me.savebut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.WhiteSmoke
        Me.savebut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.savebut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.savebut.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.savebut.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.savebut.Location = New System.Drawing.Point(361, 19)
        Me.savebut.Name = "savebut"
        Me.savebut.Size = New System.Drawing.Size(66, 43)
        Me.savebut.TabIndex = 9
        Me.savebut.Tag = "Click to save setting on this panel."
        Me.savebut.Text = "Sa&ve Settings"
        Me.savebut.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.savebut.UseVisualStyleBackColor = False
        '
        'findBox
        '
        Me.findBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.findBox.Location = New System.Drawing.Point(176, 170)
        Me.findBox.Name = "findBox"
        Me.findBox.Size = New System.Drawing.Size(256, 26)
        Me.findBox.TabIndex = 0
        Me.findBox.Tag = "Enter the text you wish to find."
        '
        'groupCk
        '
        Me.groupCk.BackColor = System.Drawing.Color.Transparent
        Me.groupCk.Checked = True
        Me.groupCk.CheckState = System.Windows.Forms.CheckState.Checked
        Me.groupCk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groupCk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.groupCk.Location = New System.Drawing.Point(189, 84)
        Me.groupCk.Name = "groupCk"
        Me.groupCk.Size = New System.Drawing.Size(189, 22)
        Me.groupCk.TabIndex = 7
        Me.groupCk.Tag = "Tick to search in the Group Name field for the Entered Text below."
        Me.groupCk.Text = "Search on &Group Name"
        Me.groupCk.UseVisualStyleBackColor = False
        '
        'catalogCk
        '
        Me.catalogCk.BackColor = System.Drawing.Color.Transparent
        Me.catalogCk.Checked = True
        Me.catalogCk.CheckState = System.Windows.Forms.CheckState.Checked
        Me.catalogCk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.catalogCk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.catalogCk.Location = New System.Drawing.Point(189, 62)
        Me.catalogCk.Name = "catalogCk"
        Me.catalogCk.Size = New System.Drawing.Size(189, 22)
        Me.catalogCk.TabIndex = 6
        Me.catalogCk.Tag = "Tick to search in the Catalogue number field for the Entered Text below."
        Me.catalogCk.Text = "Search on Catalogue &Number"
        Me.catalogCk.UseVisualStyleBackColor = False
        '
        'descripCk
        '
        Me.descripCk.BackColor = System.Drawing.Color.Transparent
        Me.descripCk.Checked = True
        Me.descripCk.CheckState = System.Windows.Forms.CheckState.Checked
        Me.descripCk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.descripCk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.descripCk.Location = New System.Drawing.Point(189, 40)
        Me.descripCk.Name = "descripCk"
        Me.descripCk.Size = New System.Drawing.Size(189, 22)
        Me.descripCk.TabIndex = 5
        Me.descripCk.Tag = "Tick to search in the Description field for the Entered Text below."
        Me.descripCk.Text = "Search on &Description"
        Me.descripCk.UseVisualStyleBackColor = False
        '
        'partnumCk
        '
        Me.partnumCk.BackColor = System.Drawing.Color.Transparent
        Me.partnumCk.Checked = True
        Me.partnumCk.CheckState = System.Windows.Forms.CheckState.Checked
        Me.partnumCk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.partnumCk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.partnumCk.Location = New System.Drawing.Point(189, 19)
        Me.partnumCk.Name = "partnumCk"
        Me.partnumCk.Size = New System.Drawing.Size(170, 22)
        Me.partnumCk.TabIndex = 4
        Me.partnumCk.Tag = "Tick to search in the part number field for the Entered Text below."
        Me.partnumCk.Text = "Search on &Part number"
        Me.partnumCk.UseVisualStyleBackColor = False
        '
        'listFindbut
        '
        Me.listFindbut.BackColor = System.Drawing.Color.LightGray
        Me.listFindbut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.listFindbut.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.listFindbut.FlatAppearance.BorderSize = 0
        Me.listFindbut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gray
        Me.listFindbut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.WhiteSmoke
        Me.listFindbut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.listFindbut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.listFindbut.Image = CType(resources.GetObject("listFindbut.Image"), System.Drawing.Image)
        Me.listFindbut.Location = New System.Drawing.Point(171, 370)
        Me.listFindbut.Name = "listFindbut"
        Me.listFindbut.Size = New System.Drawing.Size(107, 55)
        Me.listFindbut.TabIndex = 2
        Me.listFindbut.Tag = "Click to do the find on the list already showing on screen."
        Me.listFindbut.Text = "Find in &List  +"
        Me.listFindbut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.listFindbut.UseVisualStyleBackColor = False
        '
        'exitfindbut
        '
        Me.exitfindbut.BackColor = System.Drawing.Color.LightGray
        Me.exitfindbut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.exitfindbut.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.exitfindbut.FlatAppearance.BorderSize = 0
        Me.exitfindbut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gray
        Me.exitfindbut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.WhiteSmoke
        Me.exitfindbut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.exitfindbut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.exitfindbut.Image = My.Resources.Resources.EXITicon
        Me.exitfindbut.Location = New System.Drawing.Point(15, 370)
        Me.exitfindbut.Name = "exitfindbut"
        Me.exitfindbut.Size = New System.Drawing.Size(107, 55)
        Me.exitfindbut.TabIndex = 3
        Me.exitfindbut.Tag = "Click to exit the find window."
        Me.exitfindbut.Text = "E&xit"
        Me.exitfindbut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.exitfindbut.UseVisualStyleBackColor = False
        '
        'Findallbut
        '
        Me.Findallbut.BackColor = System.Drawing.Color.LightGray
        Me.Findallbut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Findallbut.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.Findallbut.FlatAppearance.BorderSize = 0
        Me.Findallbut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gray
        Me.Findallbut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.WhiteSmoke
        Me.Findallbut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Findallbut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Findallbut.Image = CType(resources.GetObject("Findallbut.Image"), System.Drawing.Image)
        Me.Findallbut.Location = New System.Drawing.Point(325, 370)
        Me.Findallbut.Name = "Findallbut"
        Me.Findallbut.Size = New System.Drawing.Size(107, 55)
        Me.Findallbut.TabIndex = 1
        Me.Findallbut.Tag = "Click to do the find on the Full Stock File."
        Me.Findallbut.Text = "&Find in All  ="
        Me.Findallbut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Findallbut.UseVisualStyleBackColor = False
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label14.Location = New System.Drawing.Point(176, 14)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(256, 147)
        Me.Label14.TabIndex = 15
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label25.Location = New System.Drawing.Point(15, 170)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(168, 22)
        Me.Label25.TabIndex = 24
        Me.Label25.Text = "Type Text to Find"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.BackOrderCk)
        Me.Panel1.Controls.Add(Me.BuildCk)
        Me.Panel1.Controls.Add(Me.linkCk)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.catbut)
        Me.Panel1.Controls.Add(Me.suppbut)
        Me.Panel1.Controls.Add(Me.suppLabel)
        Me.Panel1.Controls.Add(Me.catLabel)
        Me.Panel1.Controls.Add(Me.catck)
        Me.Panel1.Controls.Add(Me.suppck)
        Me.Panel1.Controls.Add(Me.reordCk)
        Me.Panel1.Location = New System.Drawing.Point(15, 210)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(416, 152)
        Me.Panel1.TabIndex = 27
        '
        'BackOrderCk
        '
        Me.BackOrderCk.AutoSize = True
        Me.BackOrderCk.BackColor = System.Drawing.Color.Transparent
        Me.BackOrderCk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BackOrderCk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.BackOrderCk.Location = New System.Drawing.Point(6, 60)
        Me.BackOrderCk.Name = "BackOrderCk"
        Me.BackOrderCk.Size = New System.Drawing.Size(307, 19)
        Me.BackOrderCk.TabIndex = 30
        Me.BackOrderCk.Tag = "Tick to show parts that need to be  Back Orders only with the search text."
        Me.BackOrderCk.Text = "Tick to show parts that need to be Back &Orders Only."
        Me.BackOrderCk.UseVisualStyleBackColor = False
        '
        'BuildCk
        '
        Me.BuildCk.BackColor = System.Drawing.Color.Transparent
        Me.BuildCk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BuildCk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.BuildCk.Location = New System.Drawing.Point(6, 124)
        Me.BuildCk.Name = "BuildCk"
        Me.BuildCk.Size = New System.Drawing.Size(336, 22)
        Me.BuildCk.TabIndex = 29
        Me.BuildCk.Tag = "Tick to show parts with a Build list only with the search text."
        Me.BuildCk.Text = "Tick to show parts which have a &Build list only."
        Me.BuildCk.UseVisualStyleBackColor = False
        '
        'linkCk
        '
        Me.linkCk.AutoSize = True
        Me.linkCk.BackColor = System.Drawing.Color.Transparent
        Me.linkCk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.linkCk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.linkCk.Location = New System.Drawing.Point(6, 102)
        Me.linkCk.Name = "linkCk"
        Me.linkCk.Size = New System.Drawing.Size(409, 19)
        Me.linkCk.TabIndex = 28
        Me.linkCk.Tag = "Tick to show parts which are linked to &Another parts only with the search text. " &
    "Also searchs text in the linked field."
        Me.linkCk.Text = "Tick to show parts which link to &Another part or find number in link field."
        Me.linkCk.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(14, 24)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(16, 13)
        Me.Label12.TabIndex = 27
        Me.Label12.Text = "or"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(11, 24)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(2, 16)
        Me.Label10.TabIndex = 26
        '
        'catbut
        '
        Me.catbut.BackColor = System.Drawing.Color.Transparent
        Me.catbut.BackgroundImage = CType(resources.GetObject("catbut.BackgroundImage"), System.Drawing.Image)
        Me.catbut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.catbut.FlatAppearance.BorderColor = System.Drawing.Color.WhiteSmoke
        Me.catbut.FlatAppearance.BorderSize = 0
        Me.catbut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gray
        Me.catbut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.WhiteSmoke
        Me.catbut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.catbut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.catbut.Location = New System.Drawing.Point(87, 34)
        Me.catbut.Name = "catbut"
        Me.catbut.Size = New System.Drawing.Size(74, 24)
        Me.catbut.TabIndex = 1
        Me.catbut.Tag = "Click to list Categories to select one."
        Me.catbut.Text = "&Category"
        Me.catbut.UseVisualStyleBackColor = False
        '
        'suppbut
        '
        Me.suppbut.BackColor = System.Drawing.Color.Transparent
        Me.suppbut.BackgroundImage = CType(resources.GetObject("suppbut.BackgroundImage"), System.Drawing.Image)
        Me.suppbut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.suppbut.FlatAppearance.BorderColor = System.Drawing.Color.WhiteSmoke
        Me.suppbut.FlatAppearance.BorderSize = 0
        Me.suppbut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gray
        Me.suppbut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.WhiteSmoke
        Me.suppbut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.suppbut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.suppbut.Location = New System.Drawing.Point(87, 6)
        Me.suppbut.Name = "suppbut"
        Me.suppbut.Size = New System.Drawing.Size(74, 24)
        Me.suppbut.TabIndex = 0
        Me.suppbut.Tag = "Click to list Suppliers to select one. "
        Me.suppbut.Text = "&Supplier"
        Me.suppbut.UseVisualStyleBackColor = False
        '
        'suppLabel
        '
        Me.suppLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.suppLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.suppLabel.Location = New System.Drawing.Point(159, 6)
        Me.suppLabel.Name = "suppLabel"
        Me.suppLabel.Padding = New System.Windows.Forms.Padding(10, 0, 0, 4)
        Me.suppLabel.Size = New System.Drawing.Size(240, 23)
        Me.suppLabel.TabIndex = 11
        Me.suppLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'catLabel
        '
        Me.catLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.catLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.catLabel.Location = New System.Drawing.Point(159, 34)
        Me.catLabel.Name = "catLabel"
        Me.catLabel.Padding = New System.Windows.Forms.Padding(10, 0, 0, 4)
        Me.catLabel.Size = New System.Drawing.Size(240, 23)
        Me.catLabel.TabIndex = 12
        Me.catLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'catck
        '
        Me.catck.BackColor = System.Drawing.Color.Transparent
        Me.catck.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.catck.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.catck.Location = New System.Drawing.Point(6, 36)
        Me.catck.Name = "catck"
        Me.catck.Size = New System.Drawing.Size(98, 22)
        Me.catck.TabIndex = 4
        Me.catck.Tag = "Tick to only search on part by Category."
        Me.catck.Text = "Searc&h by"
        Me.catck.UseVisualStyleBackColor = False
        '
        'suppck
        '
        Me.suppck.BackColor = System.Drawing.Color.Transparent
        Me.suppck.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.suppck.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.suppck.Location = New System.Drawing.Point(6, 7)
        Me.suppck.Name = "suppck"
        Me.suppck.Size = New System.Drawing.Size(88, 23)
        Me.suppck.TabIndex = 3
        Me.suppck.Tag = "Tick to only search on part by Supplier."
        Me.suppck.Text = "S&earch by"
        Me.suppck.UseVisualStyleBackColor = False
        '
        'reordCk
        '
        Me.reordCk.BackColor = System.Drawing.Color.Transparent
        Me.reordCk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.reordCk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.reordCk.Location = New System.Drawing.Point(6, 82)
        Me.reordCk.Name = "reordCk"
        Me.reordCk.Size = New System.Drawing.Size(415, 19)
        Me.reordCk.TabIndex = 2
        Me.reordCk.Tag = "Tick to show parts that need to be Re-Ordered only with the search text  and othe" &
    "r options selected. See also main stock file setups as they also apply. "
        Me.reordCk.Text = "Tick to show parts needing to be &Re-Ordered only. (see also file setups)"
        Me.reordCk.UseVisualStyleBackColor = False
        '
        'totalPanel
        '
        Me.totalPanel.AutoScroll = True
        Me.totalPanel.AutoScrollMargin = New System.Drawing.Size(5, 0)
        Me.totalPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.totalPanel.BackgroundImage = CType(resources.GetObject("totalPanel.BackgroundImage"), System.Drawing.Image)
        Me.totalPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.totalPanel.Controls.Add(Me.Label36)
        Me.totalPanel.Controls.Add(Me.qutstockbut)
        Me.totalPanel.Controls.Add(Me.DepLabel)
        Me.totalPanel.Controls.Add(Me.DepthLabel)
        Me.totalPanel.Controls.Add(Me.WidLabel)
        Me.totalPanel.Controls.Add(Me.WidthLabel)
        Me.totalPanel.Controls.Add(Me.Label37)
        Me.totalPanel.Controls.Add(Me.HeightLabel)
        Me.totalPanel.Controls.Add(Me.Label27)
        Me.totalPanel.Controls.Add(Me.WeightLabel)
        Me.totalPanel.Controls.Add(Me.Label35)
        Me.totalPanel.Controls.Add(Me.bkorderLabel)
        Me.totalPanel.Controls.Add(Me.Label11)
        Me.totalPanel.Controls.Add(Me.retailLabel)
        Me.totalPanel.Controls.Add(Me.TaxCk)
        Me.totalPanel.Controls.Add(Me.messageLabel)
        Me.totalPanel.Controls.Add(Me.Label20)
        Me.totalPanel.Controls.Add(Me.ReorderLabel)
        Me.totalPanel.Controls.Add(Me.messbut)
        Me.totalPanel.Controls.Add(Me.Label17)
        Me.totalPanel.Controls.Add(Me.NormLabel)
        Me.totalPanel.Controls.Add(Me.Label15)
        Me.totalPanel.Controls.Add(Me.OrderLabel)
        Me.totalPanel.Controls.Add(Me.Label13)
        Me.totalPanel.Controls.Add(Me.PackLabel)
        Me.totalPanel.Controls.Add(Me.taxLabel)
        Me.totalPanel.Controls.Add(Me.Label9)
        Me.totalPanel.Controls.Add(Me.tradeLabel)
        Me.totalPanel.Controls.Add(Me.Label7)
        Me.totalPanel.Controls.Add(Me.Label6)
        Me.totalPanel.Controls.Add(Me.Label5)
        Me.totalPanel.Controls.Add(Me.wsaleLabel)
        Me.totalPanel.Controls.Add(Me.costLabel)
        Me.totalPanel.Controls.Add(Me.bulkLabel)
        Me.totalPanel.Controls.Add(Me.Label1)
        Me.totalPanel.Controls.Add(Me.BuyLabel)
        Me.totalPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.totalPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.totalPanel.Location = New System.Drawing.Point(0, 310)
        Me.totalPanel.Name = "totalPanel"
        Me.totalPanel.Size = New System.Drawing.Size(1388, 62)
        Me.totalPanel.TabIndex = 3
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label36.Location = New System.Drawing.Point(360, 40)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(250, 13)
        Me.Label36.TabIndex = 69
        Me.Label36.Text = "Click amount boxes to change all highlighted  items "
        '
        'qutstockbut
        '
        Me.qutstockbut.BackColor = System.Drawing.Color.Transparent
        Me.qutstockbut.BackgroundImage = My.Resources.Resources.butbutg5
        Me.qutstockbut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.qutstockbut.FlatAppearance.BorderSize = 0
        Me.qutstockbut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Green
        Me.qutstockbut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Honeydew
        Me.qutstockbut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.qutstockbut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qutstockbut.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.qutstockbut.Location = New System.Drawing.Point(758, 6)
        Me.qutstockbut.Name = "qutstockbut"
        Me.qutstockbut.Size = New System.Drawing.Size(58, 36)
        Me.qutstockbut.TabIndex = 51
        Me.qutstockbut.Tag = "Click to change Stock amounts for selected items."
        Me.qutstockbut.Text = "Change Stock "
        Me.qutstockbut.UseCompatibleTextRendering = True
        Me.qutstockbut.UseVisualStyleBackColor = False
        '
        'DepLabel
        '
        Me.DepLabel.BackColor = System.Drawing.Color.Transparent
        Me.DepLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DepLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.DepLabel.Location = New System.Drawing.Point(1317, 3)
        Me.DepLabel.Name = "DepLabel"
        Me.DepLabel.Size = New System.Drawing.Size(56, 17)
        Me.DepLabel.TabIndex = 50
        Me.DepLabel.Text = "Depth"
        Me.DepLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DepthLabel
        '
        Me.DepthLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.DepthLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DepthLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DepthLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.DepthLabel.Location = New System.Drawing.Point(1317, 22)
        Me.DepthLabel.Name = "DepthLabel"
        Me.DepthLabel.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.DepthLabel.Size = New System.Drawing.Size(56, 17)
        Me.DepthLabel.TabIndex = 49
        Me.DepthLabel.Tag = "Click to change Depth on selected Parts"
        Me.DepthLabel.Text = "000000"
        Me.DepthLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'WidLabel
        '
        Me.WidLabel.BackColor = System.Drawing.Color.Transparent
        Me.WidLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WidLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.WidLabel.Location = New System.Drawing.Point(1255, 3)
        Me.WidLabel.Name = "WidLabel"
        Me.WidLabel.Size = New System.Drawing.Size(56, 17)
        Me.WidLabel.TabIndex = 33
        Me.WidLabel.Text = "Width"
        Me.WidLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'WidthLabel
        '
        Me.WidthLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.WidthLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.WidthLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WidthLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.WidthLabel.Location = New System.Drawing.Point(1255, 22)
        Me.WidthLabel.Name = "WidthLabel"
        Me.WidthLabel.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.WidthLabel.Size = New System.Drawing.Size(56, 17)
        Me.WidthLabel.TabIndex = 32
        Me.WidthLabel.Tag = "Click to change Width on selected Parts"
        Me.WidthLabel.Text = "000000"
        Me.WidthLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label37.Location = New System.Drawing.Point(1193, 3)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(56, 17)
        Me.Label37.TabIndex = 31
        Me.Label37.Text = "Height"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'HeightLabel
        '
        Me.HeightLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.HeightLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.HeightLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeightLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.HeightLabel.Location = New System.Drawing.Point(1193, 22)
        Me.HeightLabel.Name = "HeightLabel"
        Me.HeightLabel.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.HeightLabel.Size = New System.Drawing.Size(56, 17)
        Me.HeightLabel.TabIndex = 30
        Me.HeightLabel.Tag = "Click to change item Height  on selected Parts"
        Me.HeightLabel.Text = "000000"
        Me.HeightLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label27.Location = New System.Drawing.Point(1131, 3)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(56, 17)
        Me.Label27.TabIndex = 29
        Me.Label27.Text = "Weight"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'WeightLabel
        '
        Me.WeightLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.WeightLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.WeightLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WeightLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.WeightLabel.Location = New System.Drawing.Point(1131, 22)
        Me.WeightLabel.Name = "WeightLabel"
        Me.WeightLabel.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.WeightLabel.Size = New System.Drawing.Size(56, 17)
        Me.WeightLabel.TabIndex = 28
        Me.WeightLabel.Tag = "Click to change Weight amount on selected Parts"
        Me.WeightLabel.Text = "000000"
        Me.WeightLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label35.Location = New System.Drawing.Point(1069, 3)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(56, 17)
        Me.Label35.TabIndex = 25
        Me.Label35.Text = "Bk Order"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'bkorderLabel
        '
        Me.bkorderLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.bkorderLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.bkorderLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bkorderLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.bkorderLabel.Location = New System.Drawing.Point(1069, 22)
        Me.bkorderLabel.Name = "bkorderLabel"
        Me.bkorderLabel.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.bkorderLabel.Size = New System.Drawing.Size(56, 17)
        Me.bkorderLabel.TabIndex = 24
        Me.bkorderLabel.Tag = "Click to change Back ordered amount on selected Parts"
        Me.bkorderLabel.Text = "000000"
        Me.bkorderLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(627, 3)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(68, 17)
        Me.Label11.TabIndex = 23
        Me.Label11.Text = "Retail"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'retailLabel
        '
        Me.retailLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.retailLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.retailLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.retailLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.retailLabel.Location = New System.Drawing.Point(612, 22)
        Me.retailLabel.Name = "retailLabel"
        Me.retailLabel.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.retailLabel.Size = New System.Drawing.Size(90, 17)
        Me.retailLabel.TabIndex = 22
        Me.retailLabel.Tag = "Click to change Price on selected Parts"
        Me.retailLabel.Text = "0000000.00"
        Me.retailLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TaxCk
        '
        Me.TaxCk.AutoSize = True
        Me.TaxCk.BackColor = System.Drawing.Color.Transparent
        Me.TaxCk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TaxCk.ForeColor = System.Drawing.Color.Red
        Me.TaxCk.Location = New System.Drawing.Point(702, 3)
        Me.TaxCk.Name = "TaxCk"
        Me.TaxCk.Size = New System.Drawing.Size(60, 19)
        Me.TaxCk.TabIndex = 0
        Me.TaxCk.Tag = "Tick to show prices in red as ex-tax."
        Me.TaxCk.Text = "Ex&Tax"
        Me.TaxCk.UseVisualStyleBackColor = False
        '
        'messageLabel
        '
        Me.messageLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.messageLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.messageLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.messageLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.messageLabel.Location = New System.Drawing.Point(56, 6)
        Me.messageLabel.Name = "messageLabel"
        Me.messageLabel.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.messageLabel.Size = New System.Drawing.Size(69, 33)
        Me.messageLabel.TabIndex = 20
        Me.messageLabel.Tag = "Click box to change Note on all select will ave the same Note!"
        Me.messageLabel.Text = "Message Box"
        Me.messageLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(1004, 3)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(62, 17)
        Me.Label20.TabIndex = 19
        Me.Label20.Text = "Re-Order"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ReorderLabel
        '
        Me.ReorderLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.ReorderLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ReorderLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReorderLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ReorderLabel.Location = New System.Drawing.Point(1007, 22)
        Me.ReorderLabel.Name = "ReorderLabel"
        Me.ReorderLabel.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.ReorderLabel.Size = New System.Drawing.Size(56, 17)
        Me.ReorderLabel.TabIndex = 18
        Me.ReorderLabel.Tag = "Click to change Re-order amount on selected Parts"
        Me.ReorderLabel.Text = "000000"
        Me.ReorderLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'messbut
        '
        Me.messbut.BackColor = System.Drawing.Color.Transparent
        Me.messbut.BackgroundImage = My.Resources.Resources.butbutg5
        Me.messbut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.messbut.FlatAppearance.BorderSize = 0
        Me.messbut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Green
        Me.messbut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Honeydew
        Me.messbut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.messbut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.messbut.Location = New System.Drawing.Point(11, 6)
        Me.messbut.Name = "messbut"
        Me.messbut.Size = New System.Drawing.Size(44, 36)
        Me.messbut.TabIndex = 16
        Me.messbut.Tag = "Click to hide prices by making the note box bigger."
        Me.messbut.Text = "&Note <-->"
        Me.messbut.UseCompatibleTextRendering = True
        Me.messbut.UseVisualStyleBackColor = False
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label17.Location = New System.Drawing.Point(945, 3)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(56, 17)
        Me.Label17.TabIndex = 15
        Me.Label17.Text = "Normally "
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NormLabel
        '
        Me.NormLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.NormLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NormLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NormLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.NormLabel.Location = New System.Drawing.Point(945, 22)
        Me.NormLabel.Name = "NormLabel"
        Me.NormLabel.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.NormLabel.Size = New System.Drawing.Size(56, 17)
        Me.NormLabel.TabIndex = 14
        Me.NormLabel.Tag = "Click to change Normally held stock on selected Parts"
        Me.NormLabel.Text = "000000"
        Me.NormLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(879, 3)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(64, 17)
        Me.Label15.TabIndex = 13
        Me.Label15.Text = "On Order"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'OrderLabel
        '
        Me.OrderLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.OrderLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.OrderLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OrderLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.OrderLabel.Location = New System.Drawing.Point(883, 22)
        Me.OrderLabel.Name = "OrderLabel"
        Me.OrderLabel.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.OrderLabel.Size = New System.Drawing.Size(56, 17)
        Me.OrderLabel.TabIndex = 12
        Me.OrderLabel.Tag = "Amount of stock on order.  If * and red then some of these items are on back orde" &
    "r and need to go out on an Invoice.  Click to change amount. "
        Me.OrderLabel.Text = "000000"
        Me.OrderLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(821, 3)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 17)
        Me.Label13.TabIndex = 11
        Me.Label13.Text = "Per Pack"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PackLabel
        '
        Me.PackLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.PackLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PackLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PackLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PackLabel.Location = New System.Drawing.Point(821, 22)
        Me.PackLabel.Name = "PackLabel"
        Me.PackLabel.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.PackLabel.Size = New System.Drawing.Size(56, 17)
        Me.PackLabel.TabIndex = 10
        Me.PackLabel.Tag = "Click to change Pack on selected Parts"
        Me.PackLabel.Text = "000000"
        Me.PackLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'taxLabel
        '
        Me.taxLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.taxLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.taxLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.taxLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.taxLabel.Location = New System.Drawing.Point(708, 22)
        Me.taxLabel.Name = "taxLabel"
        Me.taxLabel.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.taxLabel.Size = New System.Drawing.Size(44, 17)
        Me.taxLabel.TabIndex = 8
        Me.taxLabel.Tag = "Click to change Price on selected Parts"
        Me.taxLabel.Text = "00.0"
        Me.taxLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(516, 3)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(90, 17)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Trade"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tradeLabel
        '
        Me.tradeLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.tradeLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tradeLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tradeLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tradeLabel.Location = New System.Drawing.Point(516, 22)
        Me.tradeLabel.Name = "tradeLabel"
        Me.tradeLabel.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.tradeLabel.Size = New System.Drawing.Size(90, 17)
        Me.tradeLabel.TabIndex = 6
        Me.tradeLabel.Tag = "Click to change Price on selected Parts"
        Me.tradeLabel.Text = "0000000.00"
        Me.tradeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(228, 3)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(90, 17)
        Me.Label7.TabIndex = 5
        Me.Label7.Tag = ""
        Me.Label7.Text = "Cost Price"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(324, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 17)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Wholesale"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(420, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 17)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Bulk"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'wsaleLabel
        '
        Me.wsaleLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.wsaleLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.wsaleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.wsaleLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.wsaleLabel.Location = New System.Drawing.Point(324, 22)
        Me.wsaleLabel.Name = "wsaleLabel"
        Me.wsaleLabel.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.wsaleLabel.Size = New System.Drawing.Size(90, 17)
        Me.wsaleLabel.TabIndex = 2
        Me.wsaleLabel.Tag = "Click to change Price on selected Parts"
        Me.wsaleLabel.Text = "0000000.00"
        Me.wsaleLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'costLabel
        '
        Me.costLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.costLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.costLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.costLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.costLabel.Location = New System.Drawing.Point(228, 22)
        Me.costLabel.Name = "costLabel"
        Me.costLabel.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.costLabel.Size = New System.Drawing.Size(90, 17)
        Me.costLabel.TabIndex = 1
        Me.costLabel.Tag = "Click to change Price on selected Parts"
        Me.costLabel.Text = "0000000.00"
        Me.costLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'bulkLabel
        '
        Me.bulkLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.bulkLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.bulkLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bulkLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.bulkLabel.Location = New System.Drawing.Point(420, 22)
        Me.bulkLabel.Name = "bulkLabel"
        Me.bulkLabel.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.bulkLabel.Size = New System.Drawing.Size(90, 17)
        Me.bulkLabel.TabIndex = 0
        Me.bulkLabel.Tag = "Click to change Price on selected Parts"
        Me.bulkLabel.Text = "0000000.00"
        Me.bulkLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(131, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 17)
        Me.Label1.TabIndex = 27
        Me.Label1.Tag = ""
        Me.Label1.Text = "Buy Price"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BuyLabel
        '
        Me.BuyLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.BuyLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.BuyLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BuyLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BuyLabel.Location = New System.Drawing.Point(131, 22)
        Me.BuyLabel.Name = "BuyLabel"
        Me.BuyLabel.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.BuyLabel.Size = New System.Drawing.Size(90, 17)
        Me.BuyLabel.TabIndex = 26
        Me.BuyLabel.Tag = "Click to change Price on selected Parts"
        Me.BuyLabel.Text = "0000000.00"
        Me.BuyLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'toppanel
        '
        Me.toppanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.toppanel.BackgroundImage = My.Resources.Resources.butbarB3
        Me.toppanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.toppanel.Controls.Add(Me.viewPicCk)
        Me.toppanel.Controls.Add(Me.topbutpanel)
        Me.toppanel.Controls.Add(Me.toplabel)
        Me.toppanel.Controls.Add(Me.findLabel)
        Me.toppanel.Controls.Add(Me.CountLabel)
        Me.toppanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.toppanel.Location = New System.Drawing.Point(0, 0)
        Me.toppanel.Name = "toppanel"
        Me.toppanel.Size = New System.Drawing.Size(1388, 42)
        Me.toppanel.TabIndex = 0
        '
        'viewPicCk
        '
        Me.viewPicCk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.viewPicCk.BackColor = System.Drawing.Color.Transparent
        Me.viewPicCk.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.viewPicCk.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.viewPicCk.ForeColor = System.Drawing.Color.Indigo
        Me.viewPicCk.Location = New System.Drawing.Point(1154, 12)
        Me.viewPicCk.Name = "viewPicCk"
        Me.viewPicCk.Padding = New System.Windows.Forms.Padding(6, 0, 0, 0)
        Me.viewPicCk.Size = New System.Drawing.Size(102, 20)
        Me.viewPicCk.TabIndex = 0
        Me.viewPicCk.Tag = "Tick to show a picture of the part highlighted in the list."
        Me.viewPicCk.Text = "Sho&w Pictures"
        Me.viewPicCk.UseVisualStyleBackColor = False
        '
        'topbutpanel
        '
        Me.topbutpanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.topbutpanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.topbutpanel.Controls.Add(Me.helpBut)
        Me.topbutpanel.Controls.Add(Me.tmaxbut)
        Me.topbutpanel.Controls.Add(Me.texitbut)
        Me.topbutpanel.Controls.Add(Me.Tminbut)
        Me.topbutpanel.Location = New System.Drawing.Point(1264, 7)
        Me.topbutpanel.Name = "topbutpanel"
        Me.topbutpanel.Size = New System.Drawing.Size(113, 28)
        Me.topbutpanel.TabIndex = 59
        '
        'helpBut
        '
        Me.helpBut.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.helpBut.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.helpBut.BackgroundImage = My.Resources.Resources.buthelp
        Me.helpBut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.helpBut.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.helpBut.FlatAppearance.BorderSize = 0
        Me.helpBut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Green
        Me.helpBut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.helpBut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.helpBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.helpBut.ForeColor = System.Drawing.Color.White
        Me.helpBut.Location = New System.Drawing.Point(1, 0)
        Me.helpBut.Margin = New System.Windows.Forms.Padding(0)
        Me.helpBut.Name = "helpBut"
        Me.helpBut.Size = New System.Drawing.Size(28, 28)
        Me.helpBut.TabIndex = 1
        Me.helpBut.TabStop = False
        Me.helpBut.Tag = "Click to bring up help files"
        Me.helpBut.UseVisualStyleBackColor = False
        '
        'tmaxbut
        '
        Me.tmaxbut.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tmaxbut.BackColor = System.Drawing.Color.Blue
        Me.tmaxbut.BackgroundImage = My.Resources.Resources.butmax1
        Me.tmaxbut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tmaxbut.FlatAppearance.BorderSize = 0
        Me.tmaxbut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Navy
        Me.tmaxbut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tmaxbut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.tmaxbut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tmaxbut.ForeColor = System.Drawing.Color.White
        Me.tmaxbut.Location = New System.Drawing.Point(57, 0)
        Me.tmaxbut.Margin = New System.Windows.Forms.Padding(0)
        Me.tmaxbut.Name = "tmaxbut"
        Me.tmaxbut.Size = New System.Drawing.Size(28, 28)
        Me.tmaxbut.TabIndex = 1
        Me.tmaxbut.TabStop = False
        Me.tmaxbut.Tag = "Click to re size screen"
        Me.tmaxbut.UseVisualStyleBackColor = False
        '
        'texitbut
        '
        Me.texitbut.BackColor = System.Drawing.Color.Red
        Me.texitbut.BackgroundImage = My.Resources.Resources.butexit
        Me.texitbut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.texitbut.Dock = System.Windows.Forms.DockStyle.Right
        Me.texitbut.FlatAppearance.BorderSize = 0
        Me.texitbut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Maroon
        Me.texitbut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.texitbut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.texitbut.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.texitbut.ForeColor = System.Drawing.Color.White
        Me.texitbut.Location = New System.Drawing.Point(85, 0)
        Me.texitbut.Margin = New System.Windows.Forms.Padding(0)
        Me.texitbut.Name = "texitbut"
        Me.texitbut.Size = New System.Drawing.Size(28, 28)
        Me.texitbut.TabIndex = 0
        Me.texitbut.TabStop = False
        Me.texitbut.Tag = "Click to exit screen"
        Me.texitbut.Text = "    X"
        Me.texitbut.UseVisualStyleBackColor = False
        '
        'Tminbut
        '
        Me.Tminbut.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Tminbut.BackColor = System.Drawing.Color.Blue
        Me.Tminbut.BackgroundImage = My.Resources.Resources.butmin1
        Me.Tminbut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Tminbut.FlatAppearance.BorderSize = 0
        Me.Tminbut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Navy
        Me.Tminbut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Tminbut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Tminbut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tminbut.ForeColor = System.Drawing.Color.White
        Me.Tminbut.Location = New System.Drawing.Point(29, 0)
        Me.Tminbut.Margin = New System.Windows.Forms.Padding(0)
        Me.Tminbut.Name = "Tminbut"
        Me.Tminbut.Size = New System.Drawing.Size(28, 28)
        Me.Tminbut.TabIndex = 0
        Me.Tminbut.TabStop = False
        Me.Tminbut.Tag = "Click to minimze to windows toolbar"
        Me.Tminbut.UseVisualStyleBackColor = False
        '
        'toplabel
        '
        Me.toplabel.BackColor = System.Drawing.Color.Transparent
        Me.toplabel.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.toplabel.ForeColor = System.Drawing.Color.Indigo
        Me.toplabel.Location = New System.Drawing.Point(144, 8)
        Me.toplabel.Name = "toplabel"
        Me.toplabel.Size = New System.Drawing.Size(627, 27)
        Me.toplabel.TabIndex = 2
        Me.toplabel.Text = "List Screen"
        Me.toplabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'findLabel
        '
        Me.findLabel.BackColor = System.Drawing.Color.Lavender
        Me.findLabel.ForeColor = System.Drawing.Color.Indigo
        Me.findLabel.Location = New System.Drawing.Point(12, 24)
        Me.findLabel.Name = "findLabel"
        Me.findLabel.Size = New System.Drawing.Size(117, 13)
        Me.findLabel.TabIndex = 63
        Me.findLabel.Tag = "Data to find you have typed or scaned"
        Me.findLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CountLabel
        '
        Me.CountLabel.BackColor = System.Drawing.Color.Lavender
        Me.CountLabel.ForeColor = System.Drawing.Color.Indigo
        Me.CountLabel.Location = New System.Drawing.Point(12, 8)
        Me.CountLabel.Name = "CountLabel"
        Me.CountLabel.Size = New System.Drawing.Size(117, 13)
        Me.CountLabel.TabIndex = 62
        Me.CountLabel.Tag = "Number of parts listed."
        Me.CountLabel.Text = "0"
        Me.CountLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'botpanel
        '
        Me.botpanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.botpanel.BackgroundImage = My.Resources.Resources.butbarB3
        Me.botpanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.botpanel.Controls.Add(Me.refreshBut)
        Me.botpanel.Controls.Add(Me.helpbox)
        Me.botpanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.botpanel.Location = New System.Drawing.Point(0, 661)
        Me.botpanel.Name = "botpanel"
        Me.botpanel.Size = New System.Drawing.Size(1388, 38)
        Me.botpanel.TabIndex = 12
        '
        'refreshBut
        '
        Me.refreshBut.BackColor = System.Drawing.Color.Transparent
        Me.refreshBut.BackgroundImage = CType(resources.GetObject("refreshBut.BackgroundImage"), System.Drawing.Image)
        Me.refreshBut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.refreshBut.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.refreshBut.FlatAppearance.BorderSize = 0
        Me.refreshBut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.MediumPurple
        Me.refreshBut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lavender
        Me.refreshBut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.refreshBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    End Sub


End Class
End Namespace
