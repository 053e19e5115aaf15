Namespace pricebook
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Importform
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Importform))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.mainpanel = New System.Windows.Forms.Panel()
        Me.DepthCk = New System.Windows.Forms.CheckBox()
        Me.WidthCk = New System.Windows.Forms.CheckBox()
        Me.HeightCk = New System.Windows.Forms.CheckBox()
        Me.WeightCk = New System.Windows.Forms.CheckBox()
        Me.DepthBox = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.WidthBox = New System.Windows.Forms.TextBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.WeightBox = New System.Windows.Forms.TextBox()
        Me.HeightBox = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.sellTaxCk = New System.Windows.Forms.CheckBox()
        Me.costTaxCK = New System.Windows.Forms.CheckBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.fieldsList = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label38 = New System.Windows.Forms.Label()
        Me.dfGroupBox = New System.Windows.Forms.TextBox()
        Me.dfBinBox = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.FindBut = New System.Windows.Forms.Button()
        Me.FieldsBox = New System.Windows.Forms.TextBox()
        Me.loadListBut = New System.Windows.Forms.Button()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.FromFileBox = New System.Windows.Forms.TextBox()
        Me.bwNameBox = New System.Windows.Forms.TextBox()
        Me.BrowseBut = New System.Windows.Forms.Button()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.TabOpt = New System.Windows.Forms.RadioButton()
        Me.commaOpt = New System.Windows.Forms.RadioButton()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.noFileLabel = New System.Windows.Forms.Label()
        Me.CrCk = New System.Windows.Forms.CheckBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.dfNoteBox = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.dfTaxBox = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.dfReOrderBox = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.dfOnOrderBox = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.dfNormbox = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.dfPackBox = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.dfStockbox = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dfPointsBox = New System.Windows.Forms.TextBox()
        Me.stockAddCk = New System.Windows.Forms.CheckBox()
        Me.minStockCk = New System.Windows.Forms.CheckBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.buyBox = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.BulkPerBox = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.bulkBox = New System.Windows.Forms.TextBox()
        Me.MustHaveCk = New System.Windows.Forms.CheckBox()
        Me.catLabel = New System.Windows.Forms.TextBox()
        Me.supLabel = New System.Windows.Forms.TextBox()
        Me.listsuppBut = New System.Windows.Forms.Button()
        Me.HireCk = New System.Windows.Forms.CheckBox()
        Me.TempTagCk = New System.Windows.Forms.CheckBox()
        Me.BinBox = New System.Windows.Forms.TextBox()
        Me.PackBox = New System.Windows.Forms.TextBox()
        Me.AskCostAtCk = New System.Windows.Forms.CheckBox()
        Me.AskDisCk = New System.Windows.Forms.CheckBox()
        Me.AskPriceCk = New System.Windows.Forms.CheckBox()
        Me.AskQutCk = New System.Windows.Forms.CheckBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.RetailPerBox = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TradePerBox = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.WSalePerBox = New System.Windows.Forms.TextBox()
        Me.GSTCk = New System.Windows.Forms.CheckBox()
        Me.listCatBut = New System.Windows.Forms.Button()
        Me.NoteBox = New System.Windows.Forms.TextBox()
        Me.ImportBut = New System.Windows.Forms.Button()
        Me.pointsBox = New System.Windows.Forms.TextBox()
        Me.PictureBox = New System.Windows.Forms.TextBox()
        Me.exitbut = New System.Windows.Forms.Button()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.OnOrderBox = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.ReOrderBox = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Retailbox = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Tradebox = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox = New System.Windows.Forms.TextBox()
        Me.okbut = New System.Windows.Forms.Button()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.DepRemitLabel = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Catbox = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.supplierbox = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Normbox = New System.Windows.Forms.TextBox()
        Me.Stockbox = New System.Windows.Forms.TextBox()
        Me.banklabel = New System.Windows.Forms.Label()
        Me.Desbox = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Taxbox = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.WSalebox = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Pricebox = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Catologbox = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PartBox = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.botPanel = New System.Windows.Forms.Panel()
        Me.helpbox = New System.Windows.Forms.Label()
        Me.topPanel = New System.Windows.Forms.Panel()
        Me.topbutpanel = New System.Windows.Forms.Panel()
        Me.helpBut = New System.Windows.Forms.Button()
        Me.tmaxbut = New System.Windows.Forms.Button()
        Me.texitbut = New System.Windows.Forms.Button()
        Me.Tminbut = New System.Windows.Forms.Button()
        Me.countbox = New System.Windows.Forms.Label()
        Me.topLabel = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.fileListBox1 = New System.Windows.Forms.ListBox()
        Me.mainpanel.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.botPanel.SuspendLayout()
        Me.topPanel.SuspendLayout()
        Me.topbutpanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'mainpanel
        '
        Me.mainpanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.mainpanel.BackgroundImage = CType(resources.GetObject("mainpanel.BackgroundImage"), System.Drawing.Image)
        Me.mainpanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.mainpanel.Controls.Add(Me.DepthCk)
        Me.mainpanel.Controls.Add(Me.WidthCk)
        Me.mainpanel.Controls.Add(Me.HeightCk)
        Me.mainpanel.Controls.Add(Me.WeightCk)
        Me.mainpanel.Controls.Add(Me.DepthBox)
        Me.mainpanel.Controls.Add(Me.Label55)
        Me.mainpanel.Controls.Add(Me.Label56)
        Me.mainpanel.Controls.Add(Me.WidthBox)
        Me.mainpanel.Controls.Add(Me.Label57)
        Me.mainpanel.Controls.Add(Me.WeightBox)
        Me.mainpanel.Controls.Add(Me.HeightBox)
        Me.mainpanel.Controls.Add(Me.Label58)
        Me.mainpanel.Controls.Add(Me.Label49)
        Me.mainpanel.Controls.Add(Me.sellTaxCk)
        Me.mainpanel.Controls.Add(Me.costTaxCK)
        Me.mainpanel.Controls.Add(Me.Label48)
        Me.mainpanel.Controls.Add(Me.Label47)
        Me.mainpanel.Controls.Add(Me.Label46)
        Me.mainpanel.Controls.Add(Me.fieldsList)
        Me.mainpanel.Controls.Add(Me.Label38)
        Me.mainpanel.Controls.Add(Me.dfGroupBox)
        Me.mainpanel.Controls.Add(Me.dfBinBox)
        Me.mainpanel.Controls.Add(Me.Panel1)
        Me.mainpanel.Controls.Add(Me.dfNoteBox)
        Me.mainpanel.Controls.Add(Me.Label36)
        Me.mainpanel.Controls.Add(Me.Label32)
        Me.mainpanel.Controls.Add(Me.dfTaxBox)
        Me.mainpanel.Controls.Add(Me.Label30)
        Me.mainpanel.Controls.Add(Me.Label29)
        Me.mainpanel.Controls.Add(Me.Label6)
        Me.mainpanel.Controls.Add(Me.dfReOrderBox)
        Me.mainpanel.Controls.Add(Me.Label16)
        Me.mainpanel.Controls.Add(Me.dfOnOrderBox)
        Me.mainpanel.Controls.Add(Me.Label17)
        Me.mainpanel.Controls.Add(Me.dfNormbox)
        Me.mainpanel.Controls.Add(Me.Label20)
        Me.mainpanel.Controls.Add(Me.dfPackBox)
        Me.mainpanel.Controls.Add(Me.Label21)
        Me.mainpanel.Controls.Add(Me.dfStockbox)
        Me.mainpanel.Controls.Add(Me.Label4)
        Me.mainpanel.Controls.Add(Me.dfPointsBox)
        Me.mainpanel.Controls.Add(Me.stockAddCk)
        Me.mainpanel.Controls.Add(Me.minStockCk)
        Me.mainpanel.Controls.Add(Me.Label35)
        Me.mainpanel.Controls.Add(Me.buyBox)
        Me.mainpanel.Controls.Add(Me.Label33)
        Me.mainpanel.Controls.Add(Me.BulkPerBox)
        Me.mainpanel.Controls.Add(Me.Label34)
        Me.mainpanel.Controls.Add(Me.bulkBox)
        Me.mainpanel.Controls.Add(Me.MustHaveCk)
        Me.mainpanel.Controls.Add(Me.catLabel)
        Me.mainpanel.Controls.Add(Me.supLabel)
        Me.mainpanel.Controls.Add(Me.listsuppBut)
        Me.mainpanel.Controls.Add(Me.HireCk)
        Me.mainpanel.Controls.Add(Me.TempTagCk)
        Me.mainpanel.Controls.Add(Me.BinBox)
        Me.mainpanel.Controls.Add(Me.PackBox)
        Me.mainpanel.Controls.Add(Me.AskCostAtCk)
        Me.mainpanel.Controls.Add(Me.AskDisCk)
        Me.mainpanel.Controls.Add(Me.AskPriceCk)
        Me.mainpanel.Controls.Add(Me.AskQutCk)
        Me.mainpanel.Controls.Add(Me.Label24)
        Me.mainpanel.Controls.Add(Me.Label2)
        Me.mainpanel.Controls.Add(Me.RetailPerBox)
        Me.mainpanel.Controls.Add(Me.Label3)
        Me.mainpanel.Controls.Add(Me.TradePerBox)
        Me.mainpanel.Controls.Add(Me.Label5)
        Me.mainpanel.Controls.Add(Me.WSalePerBox)
        Me.mainpanel.Controls.Add(Me.GSTCk)
        Me.mainpanel.Controls.Add(Me.listCatBut)
        Me.mainpanel.Controls.Add(Me.NoteBox)
        Me.mainpanel.Controls.Add(Me.ImportBut)
        Me.mainpanel.Controls.Add(Me.pointsBox)
        Me.mainpanel.Controls.Add(Me.PictureBox)
        Me.mainpanel.Controls.Add(Me.exitbut)
        Me.mainpanel.Controls.Add(Me.Label28)
        Me.mainpanel.Controls.Add(Me.Label27)
        Me.mainpanel.Controls.Add(Me.OnOrderBox)
        Me.mainpanel.Controls.Add(Me.Label26)
        Me.mainpanel.Controls.Add(Me.ReOrderBox)
        Me.mainpanel.Controls.Add(Me.Label23)
        Me.mainpanel.Controls.Add(Me.Retailbox)
        Me.mainpanel.Controls.Add(Me.Label25)
        Me.mainpanel.Controls.Add(Me.Tradebox)
        Me.mainpanel.Controls.Add(Me.Label11)
        Me.mainpanel.Controls.Add(Me.GroupBox)
        Me.mainpanel.Controls.Add(Me.okbut)
        Me.mainpanel.Controls.Add(Me.Label22)
        Me.mainpanel.Controls.Add(Me.DepRemitLabel)
        Me.mainpanel.Controls.Add(Me.Label19)
        Me.mainpanel.Controls.Add(Me.Catbox)
        Me.mainpanel.Controls.Add(Me.Label18)
        Me.mainpanel.Controls.Add(Me.Label15)
        Me.mainpanel.Controls.Add(Me.supplierbox)
        Me.mainpanel.Controls.Add(Me.Label14)
        Me.mainpanel.Controls.Add(Me.Label13)
        Me.mainpanel.Controls.Add(Me.Normbox)
        Me.mainpanel.Controls.Add(Me.Stockbox)
        Me.mainpanel.Controls.Add(Me.banklabel)
        Me.mainpanel.Controls.Add(Me.Desbox)
        Me.mainpanel.Controls.Add(Me.Label10)
        Me.mainpanel.Controls.Add(Me.Taxbox)
        Me.mainpanel.Controls.Add(Me.Label9)
        Me.mainpanel.Controls.Add(Me.WSalebox)
        Me.mainpanel.Controls.Add(Me.Label8)
        Me.mainpanel.Controls.Add(Me.Pricebox)
        Me.mainpanel.Controls.Add(Me.Label7)
        Me.mainpanel.Controls.Add(Me.Catologbox)
        Me.mainpanel.Controls.Add(Me.Label1)
        Me.mainpanel.Controls.Add(Me.PartBox)
        Me.mainpanel.Controls.Add(Me.Label31)
        Me.mainpanel.Controls.Add(Me.Label12)
        Me.mainpanel.Controls.Add(Me.Label37)
        Me.mainpanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.mainpanel.Location = New System.Drawing.Point(0, 42)
        Me.mainpanel.Name = "mainpanel"
        Me.mainpanel.Size = New System.Drawing.Size(1003, 590)
        Me.mainpanel.TabIndex = 0
        '
        'DepthCk
        '
        Me.DepthCk.BackColor = System.Drawing.Color.Transparent
        Me.DepthCk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DepthCk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.DepthCk.Location = New System.Drawing.Point(598, 266)
        Me.DepthCk.Name = "DepthCk"
        Me.DepthCk.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.DepthCk.Size = New System.Drawing.Size(160, 21)
        Me.DepthCk.TabIndex = 204
        Me.DepthCk.TabStop = False
        Me.DepthCk.Tag = "Tick to let the program know that the imported Height has to be timed by 1000 to " & _
    "make mm. ."
        Me.DepthCk.Text = "Timed by 1000"
        Me.DepthCk.UseVisualStyleBackColor = False
        '
        'WidthCk
        '
        Me.WidthCk.BackColor = System.Drawing.Color.Transparent
        Me.WidthCk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WidthCk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.WidthCk.Location = New System.Drawing.Point(598, 242)
        Me.WidthCk.Name = "WidthCk"
        Me.WidthCk.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.WidthCk.Size = New System.Drawing.Size(160, 21)
        Me.WidthCk.TabIndex = 203
        Me.WidthCk.TabStop = False
        Me.WidthCk.Tag = "Tick to let the program know that the imported Height has to be timed by 1000 to " & _
    "make mm. ."
        Me.WidthCk.Text = "Timed by 1000"
        Me.WidthCk.UseVisualStyleBackColor = False
        '
        'HeightCk
        '
        Me.HeightCk.BackColor = System.Drawing.Color.Transparent
        Me.HeightCk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeightCk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.HeightCk.Location = New System.Drawing.Point(598, 217)
        Me.HeightCk.Name = "HeightCk"
        Me.HeightCk.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.HeightCk.Size = New System.Drawing.Size(160, 21)
        Me.HeightCk.TabIndex = 202
        Me.HeightCk.TabStop = False
        Me.HeightCk.Tag = "Tick to let the program know that the imported Height has to be timed by 1000 to " & _
    "make mm. ."
        Me.HeightCk.Text = "Timed by 1000"
        Me.HeightCk.UseVisualStyleBackColor = False
        '
        'WeightCk
        '
        Me.WeightCk.BackColor = System.Drawing.Color.Transparent
        Me.WeightCk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WeightCk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.WeightCk.Location = New System.Drawing.Point(598, 182)
        Me.WeightCk.Name = "WeightCk"
        Me.WeightCk.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.WeightCk.Size = New System.Drawing.Size(160, 21)
        Me.WeightCk.TabIndex = 201
        Me.WeightCk.TabStop = False
        Me.WeightCk.Tag = "Tick to let the program know that the imported Weight has to be Divided by 1000 to" & _
    " make Kg. ."
        Me.WeightCk.Text = "Divide by 1000"
        Me.WeightCk.UseVisualStyleBackColor = False
        '
        'DepthBox
        '
        Me.DepthBox.BackColor = System.Drawing.Color.White
        Me.DepthBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DepthBox.Location = New System.Drawing.Point(547, 263)
        Me.DepthBox.MaxLength = 2
        Me.DepthBox.Name = "DepthBox"
        Me.DepthBox.Size = New System.Drawing.Size(38, 22)
        Me.DepthBox.TabIndex = 43
        Me.DepthBox.Tag = "Enter the Record  number for theDepth in mm."
        Me.DepthBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label55
        '
        Me.Label55.BackColor = System.Drawing.Color.Transparent
        Me.Label55.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label55.Location = New System.Drawing.Point(458, 263)
        Me.Label55.Margin = New System.Windows.Forms.Padding(3)
        Me.Label55.Name = "Label55"
        Me.Label55.Padding = New System.Windows.Forms.Padding(2, 3, 1, 3)
        Me.Label55.Size = New System.Drawing.Size(87, 24)
        Me.Label55.TabIndex = 200
        Me.Label55.Tag = ""
        Me.Label55.Text = "Depth mm"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label56
        '
        Me.Label56.BackColor = System.Drawing.Color.Transparent
        Me.Label56.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label56.Location = New System.Drawing.Point(458, 239)
        Me.Label56.Margin = New System.Windows.Forms.Padding(3)
        Me.Label56.Name = "Label56"
        Me.Label56.Padding = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.Label56.Size = New System.Drawing.Size(87, 24)
        Me.Label56.TabIndex = 199
        Me.Label56.Tag = ""
        Me.Label56.Text = "Width mm"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'WidthBox
        '
        Me.WidthBox.BackColor = System.Drawing.Color.White
        Me.WidthBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WidthBox.Location = New System.Drawing.Point(547, 239)
        Me.WidthBox.MaxLength = 2
        Me.WidthBox.Name = "WidthBox"
        Me.WidthBox.Size = New System.Drawing.Size(38, 22)
        Me.WidthBox.TabIndex = 41
        Me.WidthBox.Tag = "Enter the Record  number for the Width in mm."
        Me.WidthBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label57
        '
        Me.Label57.BackColor = System.Drawing.Color.Transparent
        Me.Label57.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label57.Location = New System.Drawing.Point(458, 180)
        Me.Label57.Margin = New System.Windows.Forms.Padding(3)
        Me.Label57.Name = "Label57"
        Me.Label57.Padding = New System.Windows.Forms.Padding(5, 3, 0, 3)
        Me.Label57.Size = New System.Drawing.Size(87, 24)
        Me.Label57.TabIndex = 198
        Me.Label57.Tag = ""
        Me.Label57.Text = "Weigth Kg"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'WeightBox
        '
        Me.WeightBox.BackColor = System.Drawing.Color.White
        Me.WeightBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WeightBox.Location = New System.Drawing.Point(547, 180)
        Me.WeightBox.MaxLength = 2
        Me.WeightBox.Name = "WeightBox"
        Me.WeightBox.Size = New System.Drawing.Size(38, 22)
        Me.WeightBox.TabIndex = 37
        Me.WeightBox.Tag = "Enter the Record  number for the Weight in Kg.."
        Me.WeightBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'HeightBox
        '
        Me.HeightBox.BackColor = System.Drawing.Color.White
        Me.HeightBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeightBox.Location = New System.Drawing.Point(547, 215)
        Me.HeightBox.MaxLength = 2
        Me.HeightBox.Name = "HeightBox"
        Me.HeightBox.Size = New System.Drawing.Size(38, 22)
        Me.HeightBox.TabIndex = 39
        Me.HeightBox.Tag = "Enter the Record  number for the Height in mm."
        Me.HeightBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label58
        '
        Me.Label58.BackColor = System.Drawing.Color.Transparent
        Me.Label58.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label58.Location = New System.Drawing.Point(458, 215)
        Me.Label58.Margin = New System.Windows.Forms.Padding(3)
        Me.Label58.Name = "Label58"
        Me.Label58.Padding = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.Label58.Size = New System.Drawing.Size(87, 24)
        Me.Label58.TabIndex = 193
        Me.Label58.Tag = ""
        Me.Label58.Text = "Height mm"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label49
        '
        Me.Label49.BackColor = System.Drawing.Color.Transparent
        Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label49.Location = New System.Drawing.Point(169, 164)
        Me.Label49.Margin = New System.Windows.Forms.Padding(3)
        Me.Label49.Name = "Label49"
        Me.Label49.Padding = New System.Windows.Forms.Padding(4, 3, 0, 3)
        Me.Label49.Size = New System.Drawing.Size(152, 22)
        Me.Label49.TabIndex = 188
        Me.Label49.Tag = ""
        Me.Label49.Text = "or    Default   Markup %"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'sellTaxCk
        '
        Me.sellTaxCk.BackColor = System.Drawing.Color.Transparent
        Me.sellTaxCk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sellTaxCk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sellTaxCk.Location = New System.Drawing.Point(344, 139)
        Me.sellTaxCk.Name = "sellTaxCk"
        Me.sellTaxCk.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.sellTaxCk.Size = New System.Drawing.Size(176, 21)
        Me.sellTaxCk.TabIndex = 58
        Me.sellTaxCk.TabStop = False
        Me.sellTaxCk.Tag = "Tick to let the program know that the imported Sell prices have no tax add to them" & _
    ". "
        Me.sellTaxCk.Text = "Add Tax to all Sell P&rices."
        Me.sellTaxCk.UseVisualStyleBackColor = False
        '
        'costTaxCK
        '
        Me.costTaxCK.BackColor = System.Drawing.Color.Transparent
        Me.costTaxCK.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.costTaxCK.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.costTaxCK.Location = New System.Drawing.Point(169, 139)
        Me.costTaxCK.Name = "costTaxCK"
        Me.costTaxCK.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.costTaxCK.Size = New System.Drawing.Size(160, 21)
        Me.costTaxCK.TabIndex = 57
        Me.costTaxCK.TabStop = False
        Me.costTaxCK.Tag = "Tick to let the program know that the imported Cost price has tax add to it and it " & _
    "needs to be removed."
        Me.costTaxCK.Text = "Take tax of C&ost && Buy."
        Me.costTaxCK.UseVisualStyleBackColor = False
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.ForeColor = System.Drawing.Color.ForestGreen
        Me.Label48.Location = New System.Drawing.Point(89, 3)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(30, 31)
        Me.Label48.TabIndex = 185
        Me.Label48.Text = "5"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.BackColor = System.Drawing.Color.Transparent
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.Color.ForestGreen
        Me.Label47.Location = New System.Drawing.Point(449, 435)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(30, 31)
        Me.Label47.TabIndex = 184
        Me.Label47.Text = "7"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.ForestGreen
        Me.Label46.Location = New System.Drawing.Point(449, 311)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(30, 31)
        Me.Label46.TabIndex = 183
        Me.Label46.Text = "6"
        '
        'fieldsList
        '
        Me.fieldsList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.fieldsList.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fieldsList.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.fieldsList.FullRowSelect = True
        Me.fieldsList.GridLines = True
        Me.fieldsList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.fieldsList.HideSelection = False
        Me.fieldsList.Location = New System.Drawing.Point(776, 10)
        Me.fieldsList.MultiSelect = False
        Me.fieldsList.Name = "fieldsList"
        Me.fieldsList.Size = New System.Drawing.Size(204, 570)
        Me.fieldsList.TabIndex = 179
        Me.fieldsList.Tag = "This list shows the record numbers for each field.   Note line feeds and carrage r" & _
    "eturns are shown in blue."
        Me.fieldsList.UseCompatibleStateImageBehavior = False
        Me.fieldsList.View = System.Windows.Forms.View.Details
        Me.fieldsList.VirtualMode = True
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "FIELD RECORD NUMBERS"
        Me.ColumnHeader1.Width = 200
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label38.Location = New System.Drawing.Point(169, 317)
        Me.Label38.Margin = New System.Windows.Forms.Padding(3)
        Me.Label38.Name = "Label38"
        Me.Label38.Padding = New System.Windows.Forms.Padding(4, 3, 0, 3)
        Me.Label38.Size = New System.Drawing.Size(152, 25)
        Me.Label38.TabIndex = 177
        Me.Label38.Tag = ""
        Me.Label38.Text = " or    Default   Gr/Name"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dfGroupBox
        '
        Me.dfGroupBox.BackColor = System.Drawing.Color.White
        Me.dfGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dfGroupBox.Location = New System.Drawing.Point(323, 317)
        Me.dfGroupBox.Margin = New System.Windows.Forms.Padding(3, 3, 5, 3)
        Me.dfGroupBox.MaxLength = 15
        Me.dfGroupBox.Name = "dfGroupBox"
        Me.dfGroupBox.Size = New System.Drawing.Size(90, 22)
        Me.dfGroupBox.TabIndex = 19
        Me.dfGroupBox.Tag = "Enter the Group name to be able to search on and group part with."
        Me.dfGroupBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'dfBinBox
        '
        Me.dfBinBox.BackColor = System.Drawing.Color.White
        Me.dfBinBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dfBinBox.Location = New System.Drawing.Point(323, 461)
        Me.dfBinBox.Margin = New System.Windows.Forms.Padding(3, 3, 5, 3)
        Me.dfBinBox.MaxLength = 6
        Me.dfBinBox.Name = "dfBinBox"
        Me.dfBinBox.Size = New System.Drawing.Size(90, 22)
        Me.dfBinBox.TabIndex = 31
        Me.dfBinBox.Tag = "Enter the bin location of this part so it can be found in the store."
        Me.dfBinBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(195, Byte), Integer))
        Me.Panel1.Controls.Add(Me.Label43)
        Me.Panel1.Controls.Add(Me.Label42)
        Me.Panel1.Controls.Add(Me.FindBut)
        Me.Panel1.Controls.Add(Me.FieldsBox)
        Me.Panel1.Controls.Add(Me.loadListBut)
        Me.Panel1.Controls.Add(Me.Label40)
        Me.Panel1.Controls.Add(Me.FromFileBox)
        Me.Panel1.Controls.Add(Me.bwNameBox)
        Me.Panel1.Controls.Add(Me.BrowseBut)
        Me.Panel1.Controls.Add(Me.Label41)
        Me.Panel1.Controls.Add(Me.Label45)
        Me.Panel1.Controls.Add(Me.TabOpt)
        Me.Panel1.Controls.Add(Me.commaOpt)
        Me.Panel1.Controls.Add(Me.Label39)
        Me.Panel1.Controls.Add(Me.noFileLabel)
        Me.Panel1.Controls.Add(Me.CrCk)
        Me.Panel1.Controls.Add(Me.Label44)
        Me.Panel1.Location = New System.Drawing.Point(180, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(578, 126)
        Me.Panel1.TabIndex = 0
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.ForestGreen
        Me.Label43.Location = New System.Drawing.Point(9, 82)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(30, 31)
        Me.Label43.TabIndex = 182
        Me.Label43.Text = "2"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.ForestGreen
        Me.Label42.Location = New System.Drawing.Point(9, 31)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(30, 31)
        Me.Label42.TabIndex = 181
        Me.Label42.Text = "1"
        '
        'FindBut
        '
        Me.FindBut.BackColor = System.Drawing.Color.Transparent
        Me.FindBut.BackgroundImage = CType(resources.GetObject("FindBut.BackgroundImage"), System.Drawing.Image)
        Me.FindBut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.FindBut.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.FindBut.FlatAppearance.BorderSize = 0
        Me.FindBut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Green
        Me.FindBut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.MintCream
        Me.FindBut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FindBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FindBut.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FindBut.Location = New System.Drawing.Point(222, 34)
        Me.FindBut.Name = "FindBut"
        Me.FindBut.Size = New System.Drawing.Size(78, 26)
        Me.FindBut.TabIndex = 4
        Me.FindBut.Tag = "Click to Load old setups.     NOTE  the name of the file can be changed after an " & _
    "old setup has been loaded to save as a different file name. "
        Me.FindBut.Text = "&Load Old"
        Me.FindBut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.FindBut.UseVisualStyleBackColor = False
        '
        'FieldsBox
        '
        Me.FieldsBox.BackColor = System.Drawing.Color.White
        Me.FieldsBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FieldsBox.HideSelection = False
        Me.FieldsBox.Location = New System.Drawing.Point(337, 34)
        Me.FieldsBox.MaxLength = 3
        Me.FieldsBox.Name = "FieldsBox"
        Me.FieldsBox.Size = New System.Drawing.Size(37, 26)
        Me.FieldsBox.TabIndex = 2
        Me.FieldsBox.Tag = "Enter the number of fields in one record."
        Me.FieldsBox.WordWrap = False
        '
        'loadListBut
        '
        Me.loadListBut.BackColor = System.Drawing.Color.Transparent
        Me.loadListBut.BackgroundImage = CType(resources.GetObject("loadListBut.BackgroundImage"), System.Drawing.Image)
        Me.loadListBut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.loadListBut.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.loadListBut.FlatAppearance.BorderSize = 0
        Me.loadListBut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Green
        Me.loadListBut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.MintCream
        Me.loadListBut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.loadListBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.loadListBut.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.loadListBut.Location = New System.Drawing.Point(468, 34)
        Me.loadListBut.Name = "loadListBut"
        Me.loadListBut.Size = New System.Drawing.Size(78, 26)
        Me.loadListBut.TabIndex = 3
        Me.loadListBut.Tag = "Click to load the list to the right with field numbers and field text."
        Me.loadListBut.Text = "Load &Field"
        Me.loadListBut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.loadListBut.UseCompatibleTextRendering = True
        Me.loadListBut.UseVisualStyleBackColor = False
        '
        'Label40
        '
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label40.Location = New System.Drawing.Point(13, 15)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(264, 17)
        Me.Label40.TabIndex = 176
        Me.Label40.Text = "Stock File Name For New File and Setups."
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FromFileBox
        '
        Me.FromFileBox.BackColor = System.Drawing.Color.White
        Me.FromFileBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FromFileBox.HideSelection = False
        Me.FromFileBox.Location = New System.Drawing.Point(41, 86)
        Me.FromFileBox.MaxLength = 100
        Me.FromFileBox.Name = "FromFileBox"
        Me.FromFileBox.Size = New System.Drawing.Size(424, 24)
        Me.FromFileBox.TabIndex = 1
        Me.FromFileBox.Tag = "Enter the Path and name of the csv file to be Imported."
        Me.FromFileBox.Text = " "
        Me.FromFileBox.WordWrap = False
        '
        'bwNameBox
        '
        Me.bwNameBox.BackColor = System.Drawing.Color.White
        Me.bwNameBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bwNameBox.HideSelection = False
        Me.bwNameBox.Location = New System.Drawing.Point(43, 34)
        Me.bwNameBox.MaxLength = 8
        Me.bwNameBox.Name = "bwNameBox"
        Me.bwNameBox.Size = New System.Drawing.Size(176, 26)
        Me.bwNameBox.TabIndex = 0
        Me.bwNameBox.Tag = "Enter a name for the new Stock file,  The setups will also be saved as the same n" & _
    "ame.  OR Load an old Setup file.   NOTE  the name of the file can be changed afte" & _
    "r load. "
        Me.bwNameBox.WordWrap = False
        '
        'BrowseBut
        '
        Me.BrowseBut.BackColor = System.Drawing.Color.Transparent
        Me.BrowseBut.BackgroundImage = CType(resources.GetObject("BrowseBut.BackgroundImage"), System.Drawing.Image)
        Me.BrowseBut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BrowseBut.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.BrowseBut.FlatAppearance.BorderSize = 0
        Me.BrowseBut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Green
        Me.BrowseBut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.MintCream
        Me.BrowseBut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BrowseBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BrowseBut.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BrowseBut.Location = New System.Drawing.Point(468, 85)
        Me.BrowseBut.Name = "BrowseBut"
        Me.BrowseBut.Size = New System.Drawing.Size(78, 26)
        Me.BrowseBut.TabIndex = 8
        Me.BrowseBut.Tag = "Click to Find the file to import."
        Me.BrowseBut.Text = "Bro&wse"
        Me.BrowseBut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BrowseBut.UseVisualStyleBackColor = False
        '
        'Label41
        '
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label41.Location = New System.Drawing.Point(309, 1)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(151, 33)
        Me.Label41.TabIndex = 179
        Me.Label41.Text = "No. of  fields Per Part " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "OR use Carrage Returns"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label41.UseCompatibleTextRendering = True
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.Color.ForestGreen
        Me.Label45.Location = New System.Drawing.Point(440, 30)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(30, 31)
        Me.Label45.TabIndex = 182
        Me.Label45.Text = "4"
        '
        'TabOpt
        '
        Me.TabOpt.AutoSize = True
        Me.TabOpt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabOpt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TabOpt.Location = New System.Drawing.Point(372, 65)
        Me.TabOpt.Name = "TabOpt"
        Me.TabOpt.Size = New System.Drawing.Size(109, 20)
        Me.TabOpt.TabIndex = 7
        Me.TabOpt.Tag = "Select this option if each field is separated with a Tab."
        Me.TabOpt.Text = "Ta&b delimited"
        Me.TabOpt.UseVisualStyleBackColor = True
        '
        'commaOpt
        '
        Me.commaOpt.AutoSize = True
        Me.commaOpt.Checked = True
        Me.commaOpt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.commaOpt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.commaOpt.Location = New System.Drawing.Point(230, 65)
        Me.commaOpt.Name = "commaOpt"
        Me.commaOpt.Size = New System.Drawing.Size(131, 20)
        Me.commaOpt.TabIndex = 6
        Me.commaOpt.TabStop = True
        Me.commaOpt.Tag = "Select this option if each field is separated with a comma."
        Me.commaOpt.Text = "Co&mma delimited"
        Me.commaOpt.UseVisualStyleBackColor = True
        '
        'Label39
        '
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label39.Location = New System.Drawing.Point(13, 67)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(231, 17)
        Me.Label39.TabIndex = 5
        Me.Label39.Text = "Path && &Name of file to be Imported."
        '
        'noFileLabel
        '
        Me.noFileLabel.AutoSize = True
        Me.noFileLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.noFileLabel.ForeColor = System.Drawing.Color.Red
        Me.noFileLabel.Location = New System.Drawing.Point(94, 111)
        Me.noFileLabel.Name = "noFileLabel"
        Me.noFileLabel.Size = New System.Drawing.Size(293, 13)
        Me.noFileLabel.TabIndex = 184
        Me.noFileLabel.Text = "********** FILE NOT FOUND  OR LOADED *********"
        '
        'CrCk
        '
        Me.CrCk.BackColor = System.Drawing.Color.Transparent
        Me.CrCk.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CrCk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CrCk.Location = New System.Drawing.Point(380, 36)
        Me.CrCk.Name = "CrCk"
        Me.CrCk.Size = New System.Drawing.Size(75, 24)
        Me.CrCk.TabIndex = 199
        Me.CrCk.TabStop = False
        Me.CrCk.Tag = "No need to set Fields just use the Carrage Return.  Note fields will preset to 99 " & _
    "if ticked and the file being imported must have Carrage Returns.  "
        Me.CrCk.Text = "&3 CR"
        Me.CrCk.UseVisualStyleBackColor = False
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.Color.ForestGreen
        Me.Label44.Location = New System.Drawing.Point(311, 31)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(30, 31)
        Me.Label44.TabIndex = 183
        Me.Label44.Text = "3"
        '
        'dfNoteBox
        '
        Me.dfNoteBox.BackColor = System.Drawing.Color.White
        Me.dfNoteBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dfNoteBox.HideSelection = False
        Me.dfNoteBox.Location = New System.Drawing.Point(323, 559)
        Me.dfNoteBox.MaxLength = 50
        Me.dfNoteBox.Name = "dfNoteBox"
        Me.dfNoteBox.Size = New System.Drawing.Size(418, 21)
        Me.dfNoteBox.TabIndex = 36
        Me.dfNoteBox.Tag = "Enter any notes for this part  in 50 letters or less."
        Me.dfNoteBox.Text = " "
        Me.dfNoteBox.WordWrap = False
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label36.Location = New System.Drawing.Point(169, 558)
        Me.Label36.Margin = New System.Windows.Forms.Padding(3)
        Me.Label36.Name = "Label36"
        Me.Label36.Padding = New System.Windows.Forms.Padding(4, 3, 0, 3)
        Me.Label36.Size = New System.Drawing.Size(152, 24)
        Me.Label36.TabIndex = 170
        Me.Label36.Tag = ""
        Me.Label36.Text = " or    Default   Note"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label32
        '
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.DarkGreen
        Me.Label32.Location = New System.Drawing.Point(122, 5)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(63, 33)
        Me.Label32.TabIndex = 169
        Me.Label32.Text = "Record Number"
        '
        'dfTaxBox
        '
        Me.dfTaxBox.AcceptsReturn = True
        Me.dfTaxBox.BackColor = System.Drawing.Color.White
        Me.dfTaxBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dfTaxBox.Location = New System.Drawing.Point(323, 164)
        Me.dfTaxBox.Margin = New System.Windows.Forms.Padding(3, 3, 5, 3)
        Me.dfTaxBox.MaxLength = 10
        Me.dfTaxBox.Name = "dfTaxBox"
        Me.dfTaxBox.Size = New System.Drawing.Size(38, 22)
        Me.dfTaxBox.TabIndex = 7
        Me.dfTaxBox.Tag = "Enter the Tax rate  eg (10) no need for % on the end.  "
        Me.dfTaxBox.Text = "10"
        Me.dfTaxBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label30.Location = New System.Drawing.Point(169, 511)
        Me.Label30.Margin = New System.Windows.Forms.Padding(3)
        Me.Label30.Name = "Label30"
        Me.Label30.Padding = New System.Windows.Forms.Padding(4, 3, 0, 3)
        Me.Label30.Size = New System.Drawing.Size(30, 24)
        Me.Label30.TabIndex = 167
        Me.Label30.Tag = ""
        Me.Label30.Text = " or         Default   Points"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label29.Location = New System.Drawing.Point(169, 485)
        Me.Label29.Margin = New System.Windows.Forms.Padding(3)
        Me.Label29.Name = "Label29"
        Me.Label29.Padding = New System.Windows.Forms.Padding(4, 3, 0, 3)
        Me.Label29.Size = New System.Drawing.Size(30, 26)
        Me.Label29.TabIndex = 166
        Me.Label29.Tag = ""
        Me.Label29.Text = " or         Default   Points"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(169, 437)
        Me.Label6.Margin = New System.Windows.Forms.Padding(3)
        Me.Label6.Name = "Label6"
        Me.Label6.Padding = New System.Windows.Forms.Padding(4, 3, 0, 3)
        Me.Label6.Size = New System.Drawing.Size(152, 24)
        Me.Label6.TabIndex = 165
        Me.Label6.Tag = ""
        Me.Label6.Text = " or    Default   Quantity"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dfReOrderBox
        '
        Me.dfReOrderBox.BackColor = System.Drawing.Color.White
        Me.dfReOrderBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dfReOrderBox.Location = New System.Drawing.Point(323, 437)
        Me.dfReOrderBox.Margin = New System.Windows.Forms.Padding(3, 3, 5, 3)
        Me.dfReOrderBox.MaxLength = 10
        Me.dfReOrderBox.Name = "dfReOrderBox"
        Me.dfReOrderBox.Size = New System.Drawing.Size(90, 22)
        Me.dfReOrderBox.TabIndex = 29
        Me.dfReOrderBox.Tag = "Enter the amount of stock at which to re-order stock at. Your low stock mark."
        Me.dfReOrderBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(169, 365)
        Me.Label16.Margin = New System.Windows.Forms.Padding(3)
        Me.Label16.Name = "Label16"
        Me.Label16.Padding = New System.Windows.Forms.Padding(4, 3, 0, 3)
        Me.Label16.Size = New System.Drawing.Size(152, 25)
        Me.Label16.TabIndex = 163
        Me.Label16.Tag = ""
        Me.Label16.Text = " or    Default   Quantity"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dfOnOrderBox
        '
        Me.dfOnOrderBox.BackColor = System.Drawing.Color.White
        Me.dfOnOrderBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dfOnOrderBox.Location = New System.Drawing.Point(323, 365)
        Me.dfOnOrderBox.Margin = New System.Windows.Forms.Padding(3, 3, 5, 3)
        Me.dfOnOrderBox.MaxLength = 6
        Me.dfOnOrderBox.Name = "dfOnOrderBox"
        Me.dfOnOrderBox.Size = New System.Drawing.Size(90, 22)
        Me.dfOnOrderBox.TabIndex = 23
        Me.dfOnOrderBox.Tag = "The  Stock on order field is filled in by the order program so do not fill unless " & _
    "you wish to over write this field."
        Me.dfOnOrderBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label17.Location = New System.Drawing.Point(169, 413)
        Me.Label17.Margin = New System.Windows.Forms.Padding(3)
        Me.Label17.Name = "Label17"
        Me.Label17.Padding = New System.Windows.Forms.Padding(4, 3, 0, 3)
        Me.Label17.Size = New System.Drawing.Size(152, 24)
        Me.Label17.TabIndex = 162
        Me.Label17.Tag = ""
        Me.Label17.Text = " or  Default   Norm/Held"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dfNormbox
        '
        Me.dfNormbox.BackColor = System.Drawing.Color.White
        Me.dfNormbox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dfNormbox.Location = New System.Drawing.Point(323, 413)
        Me.dfNormbox.Margin = New System.Windows.Forms.Padding(3, 3, 5, 3)
        Me.dfNormbox.MaxLength = 6
        Me.dfNormbox.Name = "dfNormbox"
        Me.dfNormbox.Size = New System.Drawing.Size(90, 22)
        Me.dfNormbox.TabIndex = 27
        Me.dfNormbox.Tag = "Enter the Normally Held stock amount."
        Me.dfNormbox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(169, 389)
        Me.Label20.Margin = New System.Windows.Forms.Padding(3)
        Me.Label20.Name = "Label20"
        Me.Label20.Padding = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.Label20.Size = New System.Drawing.Size(152, 25)
        Me.Label20.TabIndex = 161
        Me.Label20.Tag = ""
        Me.Label20.Text = " or    Default   Per Pack"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dfPackBox
        '
        Me.dfPackBox.BackColor = System.Drawing.Color.White
        Me.dfPackBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dfPackBox.Location = New System.Drawing.Point(323, 389)
        Me.dfPackBox.Margin = New System.Windows.Forms.Padding(3, 3, 5, 3)
        Me.dfPackBox.MaxLength = 6
        Me.dfPackBox.Name = "dfPackBox"
        Me.dfPackBox.Size = New System.Drawing.Size(90, 22)
        Me.dfPackBox.TabIndex = 25
        Me.dfPackBox.Tag = "Enter the Per Pack Quantity."
        Me.dfPackBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(169, 341)
        Me.Label21.Margin = New System.Windows.Forms.Padding(3)
        Me.Label21.Name = "Label21"
        Me.Label21.Padding = New System.Windows.Forms.Padding(4, 3, 0, 3)
        Me.Label21.Size = New System.Drawing.Size(152, 25)
        Me.Label21.TabIndex = 160
        Me.Label21.Tag = ""
        Me.Label21.Text = " or    Default   Stock"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dfStockbox
        '
        Me.dfStockbox.BackColor = System.Drawing.Color.White
        Me.dfStockbox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dfStockbox.Location = New System.Drawing.Point(323, 341)
        Me.dfStockbox.Margin = New System.Windows.Forms.Padding(3, 3, 5, 3)
        Me.dfStockbox.MaxLength = 8
        Me.dfStockbox.Name = "dfStockbox"
        Me.dfStockbox.Size = New System.Drawing.Size(90, 22)
        Me.dfStockbox.TabIndex = 21
        Me.dfStockbox.Tag = "Enter the Stock on hand amount."
        Me.dfStockbox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(169, 288)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3)
        Me.Label4.Name = "Label4"
        Me.Label4.Padding = New System.Windows.Forms.Padding(4, 3, 0, 3)
        Me.Label4.Size = New System.Drawing.Size(152, 24)
        Me.Label4.TabIndex = 155
        Me.Label4.Tag = ""
        Me.Label4.Text = " or     Default   Points"
        '
        'dfPointsBox
        '
        Me.dfPointsBox.BackColor = System.Drawing.Color.White
        Me.dfPointsBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dfPointsBox.Location = New System.Drawing.Point(323, 288)
        Me.dfPointsBox.Margin = New System.Windows.Forms.Padding(3, 3, 5, 3)
        Me.dfPointsBox.MaxLength = 20
        Me.dfPointsBox.Name = "dfPointsBox"
        Me.dfPointsBox.Size = New System.Drawing.Size(38, 22)
        Me.dfPointsBox.TabIndex = 17
        Me.dfPointsBox.Tag = "Enter the Points per dollar default. eg 1  or 2 or 3"
        Me.dfPointsBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'stockAddCk
        '
        Me.stockAddCk.AutoSize = True
        Me.stockAddCk.BackColor = System.Drawing.Color.Transparent
        Me.stockAddCk.Checked = True
        Me.stockAddCk.CheckState = System.Windows.Forms.CheckState.Checked
        Me.stockAddCk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.stockAddCk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.stockAddCk.Location = New System.Drawing.Point(483, 457)
        Me.stockAddCk.Name = "stockAddCk"
        Me.stockAddCk.Size = New System.Drawing.Size(200, 20)
        Me.stockAddCk.TabIndex = 50
        Me.stockAddCk.TabStop = False
        Me.stockAddCk.Tag = "Tick to add this Item in the stock value totals as a stock held item. "
        Me.stockAddCk.Text = "&Add this Item to Stock values "
        Me.stockAddCk.UseVisualStyleBackColor = False
        '
        'minStockCk
        '
        Me.minStockCk.AutoSize = True
        Me.minStockCk.BackColor = System.Drawing.Color.Transparent
        Me.minStockCk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.minStockCk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.minStockCk.Location = New System.Drawing.Point(483, 477)
        Me.minStockCk.Name = "minStockCk"
        Me.minStockCk.Size = New System.Drawing.Size(173, 20)
        Me.minStockCk.TabIndex = 51
        Me.minStockCk.TabStop = False
        Me.minStockCk.Tag = "Tick to stop this part from going into negative quantities. "
        Me.minStockCk.Text = "Set Min Stock &Value to 0 "
        Me.minStockCk.UseVisualStyleBackColor = False
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label35.Location = New System.Drawing.Point(10, 114)
        Me.Label35.Margin = New System.Windows.Forms.Padding(3)
        Me.Label35.Name = "Label35"
        Me.Label35.Padding = New System.Windows.Forms.Padding(4, 3, 0, 3)
        Me.Label35.Size = New System.Drawing.Size(116, 24)
        Me.Label35.TabIndex = 148
        Me.Label35.Tag = ""
        Me.Label35.Text = "Buy Price  $"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'buyBox
        '
        Me.buyBox.BackColor = System.Drawing.Color.White
        Me.buyBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buyBox.Location = New System.Drawing.Point(128, 114)
        Me.buyBox.Margin = New System.Windows.Forms.Padding(3, 3, 5, 3)
        Me.buyBox.MaxLength = 2
        Me.buyBox.Name = "buyBox"
        Me.buyBox.Size = New System.Drawing.Size(38, 22)
        Me.buyBox.TabIndex = 4
        Me.buyBox.Tag = "Enter the Record  number for the Buy price less the tax you paid.   "
        Me.buyBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label33.Location = New System.Drawing.Point(169, 216)
        Me.Label33.Margin = New System.Windows.Forms.Padding(3)
        Me.Label33.Name = "Label33"
        Me.Label33.Padding = New System.Windows.Forms.Padding(4, 3, 0, 3)
        Me.Label33.Size = New System.Drawing.Size(152, 25)
        Me.Label33.TabIndex = 144
        Me.Label33.Tag = ""
        Me.Label33.Text = "or    Default   Markup %"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'BulkPerBox
        '
        Me.BulkPerBox.BackColor = System.Drawing.Color.White
        Me.BulkPerBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BulkPerBox.Location = New System.Drawing.Point(323, 216)
        Me.BulkPerBox.Margin = New System.Windows.Forms.Padding(3, 3, 5, 3)
        Me.BulkPerBox.MaxLength = 20
        Me.BulkPerBox.Name = "BulkPerBox"
        Me.BulkPerBox.Size = New System.Drawing.Size(90, 22)
        Me.BulkPerBox.TabIndex = 11
        Me.BulkPerBox.Tag = "Enter the Bulk markup as a percent.  No need to put a % sign on the end. "
        Me.BulkPerBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label34.Location = New System.Drawing.Point(10, 216)
        Me.Label34.Margin = New System.Windows.Forms.Padding(3)
        Me.Label34.Name = "Label34"
        Me.Label34.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.Label34.Size = New System.Drawing.Size(116, 25)
        Me.Label34.TabIndex = 143
        Me.Label34.Tag = ""
        Me.Label34.Text = "Bulk Price  $"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'bulkBox
        '
        Me.bulkBox.AcceptsReturn = True
        Me.bulkBox.BackColor = System.Drawing.Color.White
        Me.bulkBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bulkBox.Location = New System.Drawing.Point(128, 216)
        Me.bulkBox.Margin = New System.Windows.Forms.Padding(3, 3, 5, 3)
        Me.bulkBox.MaxLength = 2
        Me.bulkBox.Name = "bulkBox"
        Me.bulkBox.Size = New System.Drawing.Size(38, 22)
        Me.bulkBox.TabIndex = 10
        Me.bulkBox.Tag = "Enter the Record  number for the Bulk price"
        Me.bulkBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MustHaveCk
        '
        Me.MustHaveCk.AutoSize = True
        Me.MustHaveCk.BackColor = System.Drawing.Color.Transparent
        Me.MustHaveCk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MustHaveCk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.MustHaveCk.Location = New System.Drawing.Point(483, 350)
        Me.MustHaveCk.Name = "MustHaveCk"
        Me.MustHaveCk.Size = New System.Drawing.Size(179, 20)
        Me.MustHaveCk.TabIndex = 46
        Me.MustHaveCk.TabStop = False
        Me.MustHaveCk.Tag = "Tick to STOP this part from being sold if it's Quantity is less then 1 when this " & _
    "part is scanned."
        Me.MustHaveCk.Text = "M&ust have stock to select."
        Me.MustHaveCk.UseVisualStyleBackColor = False
        '
        'catLabel
        '
        Me.catLabel.BackColor = System.Drawing.Color.Honeydew
        Me.catLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.catLabel.Location = New System.Drawing.Point(323, 510)
        Me.catLabel.Margin = New System.Windows.Forms.Padding(3, 3, 5, 3)
        Me.catLabel.MaxLength = 3
        Me.catLabel.Name = "catLabel"
        Me.catLabel.ReadOnly = True
        Me.catLabel.Size = New System.Drawing.Size(38, 22)
        Me.catLabel.TabIndex = 132
        Me.catLabel.Tag = ""
        Me.catLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'supLabel
        '
        Me.supLabel.BackColor = System.Drawing.Color.Honeydew
        Me.supLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.supLabel.Location = New System.Drawing.Point(323, 486)
        Me.supLabel.Margin = New System.Windows.Forms.Padding(3, 3, 5, 3)
        Me.supLabel.MaxLength = 5
        Me.supLabel.Name = "supLabel"
        Me.supLabel.ReadOnly = True
        Me.supLabel.Size = New System.Drawing.Size(64, 22)
        Me.supLabel.TabIndex = 131
        Me.supLabel.Tag = ""
        Me.supLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'listsuppBut
        '
        Me.listsuppBut.BackColor = System.Drawing.Color.Transparent
        Me.listsuppBut.BackgroundImage = CType(resources.GetObject("listsuppBut.BackgroundImage"), System.Drawing.Image)
        Me.listsuppBut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.listsuppBut.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.listsuppBut.FlatAppearance.BorderSize = 0
        Me.listsuppBut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Green
        Me.listsuppBut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.MintCream
        Me.listsuppBut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.listsuppBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.listsuppBut.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.listsuppBut.Location = New System.Drawing.Point(201, 484)
        Me.listsuppBut.Name = "listsuppBut"
        Me.listsuppBut.Size = New System.Drawing.Size(120, 26)
        Me.listsuppBut.TabIndex = 52
        Me.listsuppBut.Tag = "Click to find the Supplier act number."
        Me.listsuppBut.Text = "List  &Suppliers"
        Me.listsuppBut.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.listsuppBut.UseVisualStyleBackColor = False
        '
        'HireCk
        '
        Me.HireCk.AutoSize = True
        Me.HireCk.BackColor = System.Drawing.Color.Transparent
        Me.HireCk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HireCk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.HireCk.Location = New System.Drawing.Point(483, 517)
        Me.HireCk.Name = "HireCk"
        Me.HireCk.Size = New System.Drawing.Size(126, 20)
        Me.HireCk.TabIndex = 53
        Me.HireCk.TabStop = False
        Me.HireCk.Tag = "Tick to Tag this part as a hire item."
        Me.HireCk.Text = "Tag as &Hire item"
        Me.HireCk.UseVisualStyleBackColor = False
        '
        'TempTagCk
        '
        Me.TempTagCk.AutoSize = True
        Me.TempTagCk.BackColor = System.Drawing.Color.Transparent
        Me.TempTagCk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TempTagCk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TempTagCk.Location = New System.Drawing.Point(483, 497)
        Me.TempTagCk.Name = "TempTagCk"
        Me.TempTagCk.Size = New System.Drawing.Size(140, 20)
        Me.TempTagCk.TabIndex = 52
        Me.TempTagCk.TabStop = False
        Me.TempTagCk.Tag = "Tick to tag this part as an temporary held part "
        Me.TempTagCk.Text = "Tag as &Temporary"
        Me.TempTagCk.UseVisualStyleBackColor = False
        '
        'BinBox
        '
        Me.BinBox.BackColor = System.Drawing.Color.White
        Me.BinBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BinBox.Location = New System.Drawing.Point(128, 462)
        Me.BinBox.MaxLength = 2
        Me.BinBox.Name = "BinBox"
        Me.BinBox.Size = New System.Drawing.Size(38, 22)
        Me.BinBox.TabIndex = 30
        Me.BinBox.Tag = "Enter the Record  number for the bin location of this part so it can be found in " & _
    "the store."
        Me.BinBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PackBox
        '
        Me.PackBox.BackColor = System.Drawing.Color.White
        Me.PackBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PackBox.Location = New System.Drawing.Point(128, 390)
        Me.PackBox.MaxLength = 2
        Me.PackBox.Name = "PackBox"
        Me.PackBox.Size = New System.Drawing.Size(38, 22)
        Me.PackBox.TabIndex = 24
        Me.PackBox.Tag = "Enter the Record  number for the unit in a pack amount. "
        Me.PackBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'AskCostAtCk
        '
        Me.AskCostAtCk.AutoSize = True
        Me.AskCostAtCk.BackColor = System.Drawing.Color.Transparent
        Me.AskCostAtCk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AskCostAtCk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.AskCostAtCk.Location = New System.Drawing.Point(483, 410)
        Me.AskCostAtCk.Name = "AskCostAtCk"
        Me.AskCostAtCk.Size = New System.Drawing.Size(152, 20)
        Me.AskCostAtCk.TabIndex = 49
        Me.AskCostAtCk.TabStop = False
        Me.AskCostAtCk.Tag = "Tick to ask for a price to work out the Quantity when this part is scanned."
        Me.AskCostAtCk.Text = "&Ask for Cost @ &Price."
        Me.AskCostAtCk.UseVisualStyleBackColor = False
        '
        'AskDisCk
        '
        Me.AskDisCk.AutoSize = True
        Me.AskDisCk.BackColor = System.Drawing.Color.Transparent
        Me.AskDisCk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AskDisCk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.AskDisCk.Location = New System.Drawing.Point(483, 390)
        Me.AskDisCk.Name = "AskDisCk"
        Me.AskDisCk.Size = New System.Drawing.Size(126, 20)
        Me.AskDisCk.TabIndex = 48
        Me.AskDisCk.TabStop = False
        Me.AskDisCk.Tag = "Tick to ask for a Discount percentage when this part is scanned."
        Me.AskDisCk.Text = "Ask for &Discount."
        Me.AskDisCk.UseVisualStyleBackColor = False
        '
        'AskPriceCk
        '
        Me.AskPriceCk.AutoSize = True
        Me.AskPriceCk.BackColor = System.Drawing.Color.Transparent
        Me.AskPriceCk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AskPriceCk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.AskPriceCk.Location = New System.Drawing.Point(483, 370)
        Me.AskPriceCk.Name = "AskPriceCk"
        Me.AskPriceCk.Size = New System.Drawing.Size(105, 20)
        Me.AskPriceCk.TabIndex = 47
        Me.AskPriceCk.TabStop = False
        Me.AskPriceCk.Tag = "Tick to ask for the Price when this part is scanned."
        Me.AskPriceCk.Text = "As&k for Price."
        Me.AskPriceCk.UseVisualStyleBackColor = False
        '
        'AskQutCk
        '
        Me.AskQutCk.AutoSize = True
        Me.AskQutCk.BackColor = System.Drawing.Color.Transparent
        Me.AskQutCk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AskQutCk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.AskQutCk.Location = New System.Drawing.Point(483, 330)
        Me.AskQutCk.Name = "AskQutCk"
        Me.AskQutCk.Size = New System.Drawing.Size(122, 20)
        Me.AskQutCk.TabIndex = 45
        Me.AskQutCk.TabStop = False
        Me.AskQutCk.Tag = "Tick to ask for the Quantity when this part is scanned. "
        Me.AskQutCk.Text = "Ask for &Quantity."
        Me.AskQutCk.UseVisualStyleBackColor = False
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label24.Location = New System.Drawing.Point(10, 390)
        Me.Label24.Margin = New System.Windows.Forms.Padding(3)
        Me.Label24.Name = "Label24"
        Me.Label24.Padding = New System.Windows.Forms.Padding(2, 3, 1, 3)
        Me.Label24.Size = New System.Drawing.Size(116, 24)
        Me.Label24.TabIndex = 107
        Me.Label24.Tag = ""
        Me.Label24.Text = "Per Pack"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(169, 264)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3)
        Me.Label2.Name = "Label2"
        Me.Label2.Padding = New System.Windows.Forms.Padding(4, 3, 0, 3)
        Me.Label2.Size = New System.Drawing.Size(152, 24)
        Me.Label2.TabIndex = 95
        Me.Label2.Tag = ""
        Me.Label2.Text = "or    Default   Markup %"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'RetailPerBox
        '
        Me.RetailPerBox.BackColor = System.Drawing.Color.White
        Me.RetailPerBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RetailPerBox.Location = New System.Drawing.Point(323, 264)
        Me.RetailPerBox.Margin = New System.Windows.Forms.Padding(3, 3, 5, 3)
        Me.RetailPerBox.MaxLength = 20
        Me.RetailPerBox.Name = "RetailPerBox"
        Me.RetailPerBox.Size = New System.Drawing.Size(90, 22)
        Me.RetailPerBox.TabIndex = 15
        Me.RetailPerBox.Tag = "Enter the Retail markup as a percent.  No need to put a % sign on the end."
        Me.RetailPerBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(169, 240)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3)
        Me.Label3.Name = "Label3"
        Me.Label3.Padding = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.Label3.Size = New System.Drawing.Size(152, 25)
        Me.Label3.TabIndex = 94
        Me.Label3.Tag = ""
        Me.Label3.Text = "or    Default   Markup %"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TradePerBox
        '
        Me.TradePerBox.BackColor = System.Drawing.Color.White
        Me.TradePerBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TradePerBox.Location = New System.Drawing.Point(323, 240)
        Me.TradePerBox.Margin = New System.Windows.Forms.Padding(3, 3, 5, 3)
        Me.TradePerBox.MaxLength = 20
        Me.TradePerBox.Name = "TradePerBox"
        Me.TradePerBox.Size = New System.Drawing.Size(90, 22)
        Me.TradePerBox.TabIndex = 13
        Me.TradePerBox.Tag = "Enter the Trade markup as a percent.  No need to put a % sign on the end."
        Me.TradePerBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(169, 192)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3)
        Me.Label5.Name = "Label5"
        Me.Label5.Padding = New System.Windows.Forms.Padding(4, 3, 0, 3)
        Me.Label5.Size = New System.Drawing.Size(152, 25)
        Me.Label5.TabIndex = 93
        Me.Label5.Tag = ""
        Me.Label5.Text = "or    Default   Markup %"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'WSalePerBox
        '
        Me.WSalePerBox.BackColor = System.Drawing.Color.White
        Me.WSalePerBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WSalePerBox.Location = New System.Drawing.Point(323, 192)
        Me.WSalePerBox.Margin = New System.Windows.Forms.Padding(3, 3, 5, 3)
        Me.WSalePerBox.MaxLength = 20
        Me.WSalePerBox.Name = "WSalePerBox"
        Me.WSalePerBox.Size = New System.Drawing.Size(90, 22)
        Me.WSalePerBox.TabIndex = 9
        Me.WSalePerBox.Tag = "Enter the Wholesale markup as a percent.  No need to put a % sign on the end."
        Me.WSalePerBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GSTCk
        '
        Me.GSTCk.BackColor = System.Drawing.Color.Transparent
        Me.GSTCk.Checked = True
        Me.GSTCk.CheckState = System.Windows.Forms.CheckState.Checked
        Me.GSTCk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GSTCk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GSTCk.Location = New System.Drawing.Point(535, 139)
        Me.GSTCk.Name = "GSTCk"
        Me.GSTCk.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.GSTCk.Size = New System.Drawing.Size(206, 21)
        Me.GSTCk.TabIndex = 59
        Me.GSTCk.TabStop = False
        Me.GSTCk.Tag = "Tick to select G.S.Tax( tax on sell )  or  untick for Sales Tax ( tax on buy )"
        Me.GSTCk.Text = "Tax type is &GSTax (Tax on sell)."
        Me.GSTCk.UseVisualStyleBackColor = False
        '
        'listCatBut
        '
        Me.listCatBut.BackColor = System.Drawing.Color.Transparent
        Me.listCatBut.BackgroundImage = CType(resources.GetObject("listCatBut.BackgroundImage"), System.Drawing.Image)
        Me.listCatBut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.listCatBut.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.listCatBut.FlatAppearance.BorderSize = 0
        Me.listCatBut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Green
        Me.listCatBut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.MintCream
        Me.listCatBut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.listCatBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.listCatBut.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.listCatBut.Location = New System.Drawing.Point(201, 511)
        Me.listCatBut.Name = "listCatBut"
        Me.listCatBut.Size = New System.Drawing.Size(120, 26)
        Me.listCatBut.TabIndex = 53
        Me.listCatBut.Tag = "Click to find the Category number."
        Me.listCatBut.Text = "List  &Categories"
        Me.listCatBut.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.listCatBut.UseVisualStyleBackColor = False
        '
        'NoteBox
        '
        Me.NoteBox.BackColor = System.Drawing.Color.White
        Me.NoteBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NoteBox.HideSelection = False
        Me.NoteBox.Location = New System.Drawing.Point(128, 559)
        Me.NoteBox.MaxLength = 2
        Me.NoteBox.Name = "NoteBox"
        Me.NoteBox.Size = New System.Drawing.Size(38, 21)
        Me.NoteBox.TabIndex = 35
        Me.NoteBox.Tag = "Enter the Record  number for the notes for this part."
        Me.NoteBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NoteBox.WordWrap = False
        '
        'ImportBut
        '
        Me.ImportBut.BackColor = System.Drawing.Color.Transparent
        Me.ImportBut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ImportBut.FlatAppearance.BorderColor = System.Drawing.Color.ForestGreen
        Me.ImportBut.FlatAppearance.BorderSize = 0
        Me.ImportBut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Green
        Me.ImportBut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.MintCream
        Me.ImportBut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ImportBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ImportBut.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ImportBut.Image = CType(resources.GetObject("ImportBut.Image"), System.Drawing.Image)
        Me.ImportBut.Location = New System.Drawing.Point(687, 387)
        Me.ImportBut.Name = "ImportBut"
        Me.ImportBut.Size = New System.Drawing.Size(70, 68)
        Me.ImportBut.TabIndex = 55
        Me.ImportBut.Tag = "Click to see the Import the Stock list for this setup."
        Me.ImportBut.Text = "Do &Import"
        Me.ImportBut.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ImportBut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ImportBut.UseVisualStyleBackColor = False
        '
        'pointsBox
        '
        Me.pointsBox.BackColor = System.Drawing.Color.White
        Me.pointsBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pointsBox.Location = New System.Drawing.Point(128, 288)
        Me.pointsBox.MaxLength = 2
        Me.pointsBox.Name = "pointsBox"
        Me.pointsBox.Size = New System.Drawing.Size(38, 22)
        Me.pointsBox.TabIndex = 16
        Me.pointsBox.Tag = "Enter the Record  number for the Points per dollar."
        Me.pointsBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PictureBox
        '
        Me.PictureBox.BackColor = System.Drawing.Color.White
        Me.PictureBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PictureBox.Location = New System.Drawing.Point(128, 534)
        Me.PictureBox.MaxLength = 2
        Me.PictureBox.Name = "PictureBox"
        Me.PictureBox.Size = New System.Drawing.Size(38, 22)
        Me.PictureBox.TabIndex = 34
        Me.PictureBox.Tag = "Enter the Record  number for the Path to the picture file name. "
        Me.PictureBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'exitbut
        '
        Me.exitbut.BackColor = System.Drawing.Color.Transparent
        Me.exitbut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.exitbut.FlatAppearance.BorderColor = System.Drawing.Color.ForestGreen
        Me.exitbut.FlatAppearance.BorderSize = 0
        Me.exitbut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Green
        Me.exitbut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.MintCream
        Me.exitbut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.exitbut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.exitbut.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.exitbut.Image = CType(resources.GetObject("exitbut.Image"), System.Drawing.Image)
        Me.exitbut.Location = New System.Drawing.Point(687, 469)
        Me.exitbut.Name = "exitbut"
        Me.exitbut.Size = New System.Drawing.Size(70, 68)
        Me.exitbut.TabIndex = 56
        Me.exitbut.Tag = "Click to exit without saving changes"
        Me.exitbut.Text = "E&xit"
        Me.exitbut.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.exitbut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.exitbut.UseVisualStyleBackColor = False
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label28.Location = New System.Drawing.Point(478, 428)
        Me.Label28.Margin = New System.Windows.Forms.Padding(3)
        Me.Label28.Name = "Label28"
        Me.Label28.Padding = New System.Windows.Forms.Padding(3, 10, 0, 3)
        Me.Label28.Size = New System.Drawing.Size(198, 28)
        Me.Label28.TabIndex = 72
        Me.Label28.Tag = ""
        Me.Label28.Text = "Preset  Options"
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label27.Location = New System.Drawing.Point(10, 366)
        Me.Label27.Margin = New System.Windows.Forms.Padding(3)
        Me.Label27.Name = "Label27"
        Me.Label27.Padding = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.Label27.Size = New System.Drawing.Size(116, 24)
        Me.Label27.TabIndex = 70
        Me.Label27.Tag = ""
        Me.Label27.Text = "On Order "
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'OnOrderBox
        '
        Me.OnOrderBox.BackColor = System.Drawing.Color.White
        Me.OnOrderBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OnOrderBox.Location = New System.Drawing.Point(128, 366)
        Me.OnOrderBox.MaxLength = 2
        Me.OnOrderBox.Name = "OnOrderBox"
        Me.OnOrderBox.Size = New System.Drawing.Size(38, 22)
        Me.OnOrderBox.TabIndex = 22
        Me.OnOrderBox.Tag = "Enter the Record  number for the  Stock on order field is filled in by the order " & _
    "program so do not fill unless you wish to over write this field."
        Me.OnOrderBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label26.Location = New System.Drawing.Point(10, 438)
        Me.Label26.Margin = New System.Windows.Forms.Padding(3)
        Me.Label26.Name = "Label26"
        Me.Label26.Padding = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.Label26.Size = New System.Drawing.Size(116, 24)
        Me.Label26.TabIndex = 68
        Me.Label26.Tag = ""
        Me.Label26.Text = "Re-Order At"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ReOrderBox
        '
        Me.ReOrderBox.BackColor = System.Drawing.Color.White
        Me.ReOrderBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReOrderBox.Location = New System.Drawing.Point(128, 438)
        Me.ReOrderBox.MaxLength = 2
        Me.ReOrderBox.Name = "ReOrderBox"
        Me.ReOrderBox.Size = New System.Drawing.Size(38, 22)
        Me.ReOrderBox.TabIndex = 28
        Me.ReOrderBox.Tag = "Enter the Record  number for the amount of stock at which to re-order stock at. Y" & _
    "our low stock mark."
        Me.ReOrderBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label23.Location = New System.Drawing.Point(10, 264)
        Me.Label23.Margin = New System.Windows.Forms.Padding(3)
        Me.Label23.Name = "Label23"
        Me.Label23.Padding = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.Label23.Size = New System.Drawing.Size(116, 24)
        Me.Label23.TabIndex = 63
        Me.Label23.Tag = ""
        Me.Label23.Text = "Retail Price $"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Retailbox
        '
        Me.Retailbox.BackColor = System.Drawing.Color.White
        Me.Retailbox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Retailbox.Location = New System.Drawing.Point(128, 264)
        Me.Retailbox.Margin = New System.Windows.Forms.Padding(3, 3, 5, 3)
        Me.Retailbox.MaxLength = 2
        Me.Retailbox.Name = "Retailbox"
        Me.Retailbox.Size = New System.Drawing.Size(38, 22)
        Me.Retailbox.TabIndex = 14
        Me.Retailbox.Tag = "Enter the Record  number for the Retail price."
        Me.Retailbox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label25.Location = New System.Drawing.Point(10, 239)
        Me.Label25.Margin = New System.Windows.Forms.Padding(3)
        Me.Label25.Name = "Label25"
        Me.Label25.Padding = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.Label25.Size = New System.Drawing.Size(116, 26)
        Me.Label25.TabIndex = 62
        Me.Label25.Tag = ""
        Me.Label25.Text = "Trade Price $"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Tradebox
        '
        Me.Tradebox.BackColor = System.Drawing.Color.White
        Me.Tradebox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tradebox.Location = New System.Drawing.Point(128, 240)
        Me.Tradebox.Margin = New System.Windows.Forms.Padding(3, 3, 5, 3)
        Me.Tradebox.MaxLength = 2
        Me.Tradebox.Name = "Tradebox"
        Me.Tradebox.Size = New System.Drawing.Size(38, 22)
        Me.Tradebox.TabIndex = 12
        Me.Tradebox.Tag = "Enter the Record  number for the Trade price."
        Me.Tradebox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(10, 318)
        Me.Label11.Margin = New System.Windows.Forms.Padding(3)
        Me.Label11.Name = "Label11"
        Me.Label11.Padding = New System.Windows.Forms.Padding(5, 3, 0, 3)
        Me.Label11.Size = New System.Drawing.Size(116, 24)
        Me.Label11.TabIndex = 55
        Me.Label11.Tag = ""
        Me.Label11.Text = "Group Name"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox
        '
        Me.GroupBox.BackColor = System.Drawing.Color.White
        Me.GroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox.Location = New System.Drawing.Point(128, 318)
        Me.GroupBox.MaxLength = 2
        Me.GroupBox.Name = "GroupBox"
        Me.GroupBox.Size = New System.Drawing.Size(38, 22)
        Me.GroupBox.TabIndex = 18
        Me.GroupBox.Tag = "Enter the Record  number for the Group name."
        Me.GroupBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'okbut
        '
        Me.okbut.BackColor = System.Drawing.Color.Transparent
        Me.okbut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.okbut.FlatAppearance.BorderColor = System.Drawing.Color.ForestGreen
        Me.okbut.FlatAppearance.BorderSize = 0
        Me.okbut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Green
        Me.okbut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.MintCream
        Me.okbut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.okbut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.okbut.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.okbut.Image = CType(resources.GetObject("okbut.Image"), System.Drawing.Image)
        Me.okbut.Location = New System.Drawing.Point(687, 305)
        Me.okbut.Name = "okbut"
        Me.okbut.Size = New System.Drawing.Size(70, 68)
        Me.okbut.TabIndex = 54
        Me.okbut.Tag = "Click to save setup changes ."
        Me.okbut.Text = " Save S&etups"
        Me.okbut.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.okbut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.okbut.UseVisualStyleBackColor = False
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label22.Location = New System.Drawing.Point(10, 288)
        Me.Label22.Name = "Label22"
        Me.Label22.Padding = New System.Windows.Forms.Padding(2, 3, 0, 3)
        Me.Label22.Size = New System.Drawing.Size(116, 24)
        Me.Label22.TabIndex = 45
        Me.Label22.Text = "Points Per Dollar Sold"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DepRemitLabel
        '
        Me.DepRemitLabel.BackColor = System.Drawing.Color.Transparent
        Me.DepRemitLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DepRemitLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.DepRemitLabel.Location = New System.Drawing.Point(10, 558)
        Me.DepRemitLabel.Margin = New System.Windows.Forms.Padding(3)
        Me.DepRemitLabel.Name = "DepRemitLabel"
        Me.DepRemitLabel.Padding = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.DepRemitLabel.Size = New System.Drawing.Size(116, 24)
        Me.DepRemitLabel.TabIndex = 39
        Me.DepRemitLabel.Tag = ""
        Me.DepRemitLabel.Text = "Notes"
        Me.DepRemitLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label19.Location = New System.Drawing.Point(10, 510)
        Me.Label19.Margin = New System.Windows.Forms.Padding(3)
        Me.Label19.Name = "Label19"
        Me.Label19.Padding = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.Label19.Size = New System.Drawing.Size(116, 24)
        Me.Label19.TabIndex = 35
        Me.Label19.Text = "Category No."
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Catbox
        '
        Me.Catbox.BackColor = System.Drawing.Color.White
        Me.Catbox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Catbox.Location = New System.Drawing.Point(128, 510)
        Me.Catbox.MaxLength = 2
        Me.Catbox.Name = "Catbox"
        Me.Catbox.Size = New System.Drawing.Size(38, 22)
        Me.Catbox.TabIndex = 33
        Me.Catbox.Tag = "Enter the Record  number for the Category number."
        Me.Catbox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label18.Location = New System.Drawing.Point(10, 534)
        Me.Label18.Margin = New System.Windows.Forms.Padding(3)
        Me.Label18.Name = "Label18"
        Me.Label18.Padding = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.Label18.Size = New System.Drawing.Size(116, 24)
        Me.Label18.TabIndex = 33
        Me.Label18.Tag = ""
        Me.Label18.Text = "Picture Name"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(10, 486)
        Me.Label15.Margin = New System.Windows.Forms.Padding(3)
        Me.Label15.Name = "Label15"
        Me.Label15.Padding = New System.Windows.Forms.Padding(5, 3, 0, 3)
        Me.Label15.Size = New System.Drawing.Size(116, 24)
        Me.Label15.TabIndex = 27
        Me.Label15.Tag = ""
        Me.Label15.Text = "Supplier No."
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'supplierbox
        '
        Me.supplierbox.AcceptsReturn = True
        Me.supplierbox.BackColor = System.Drawing.Color.White
        Me.supplierbox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.supplierbox.Location = New System.Drawing.Point(128, 486)
        Me.supplierbox.MaxLength = 2
        Me.supplierbox.Name = "supplierbox"
        Me.supplierbox.Size = New System.Drawing.Size(38, 22)
        Me.supplierbox.TabIndex = 32
        Me.supplierbox.Tag = "Enter the Record  number for the Supplier act number."
        Me.supplierbox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(10, 462)
        Me.Label14.Margin = New System.Windows.Forms.Padding(3)
        Me.Label14.Name = "Label14"
        Me.Label14.Padding = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.Label14.Size = New System.Drawing.Size(116, 24)
        Me.Label14.TabIndex = 25
        Me.Label14.Tag = ""
        Me.Label14.Text = "Bin Location"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(10, 414)
        Me.Label13.Margin = New System.Windows.Forms.Padding(3)
        Me.Label13.Name = "Label13"
        Me.Label13.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.Label13.Size = New System.Drawing.Size(116, 24)
        Me.Label13.TabIndex = 23
        Me.Label13.Tag = ""
        Me.Label13.Text = " Normally Held"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Normbox
        '
        Me.Normbox.BackColor = System.Drawing.Color.White
        Me.Normbox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Normbox.Location = New System.Drawing.Point(128, 414)
        Me.Normbox.MaxLength = 2
        Me.Normbox.Name = "Normbox"
        Me.Normbox.Size = New System.Drawing.Size(38, 22)
        Me.Normbox.TabIndex = 26
        Me.Normbox.Tag = "Enter the Record  number for the Normally held amount. "
        Me.Normbox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Stockbox
        '
        Me.Stockbox.BackColor = System.Drawing.Color.White
        Me.Stockbox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Stockbox.Location = New System.Drawing.Point(128, 342)
        Me.Stockbox.MaxLength = 2
        Me.Stockbox.Name = "Stockbox"
        Me.Stockbox.Size = New System.Drawing.Size(38, 22)
        Me.Stockbox.TabIndex = 20
        Me.Stockbox.Tag = "Enter the Record  number for the  Stock on hand amount."
        Me.Stockbox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'banklabel
        '
        Me.banklabel.BackColor = System.Drawing.Color.Transparent
        Me.banklabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.banklabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.banklabel.Location = New System.Drawing.Point(10, 86)
        Me.banklabel.Margin = New System.Windows.Forms.Padding(3)
        Me.banklabel.Name = "banklabel"
        Me.banklabel.Padding = New System.Windows.Forms.Padding(5, 3, 0, 3)
        Me.banklabel.Size = New System.Drawing.Size(116, 22)
        Me.banklabel.TabIndex = 19
        Me.banklabel.Tag = ""
        Me.banklabel.Text = "Description"
        Me.banklabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Desbox
        '
        Me.Desbox.BackColor = System.Drawing.Color.White
        Me.Desbox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Desbox.Location = New System.Drawing.Point(128, 86)
        Me.Desbox.MaxLength = 2
        Me.Desbox.Name = "Desbox"
        Me.Desbox.Size = New System.Drawing.Size(38, 22)
        Me.Desbox.TabIndex = 3
        Me.Desbox.Tag = "Enter the  Record  number for the Description of the part."
        Me.Desbox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(10, 162)
        Me.Label10.Margin = New System.Windows.Forms.Padding(3)
        Me.Label10.Name = "Label10"
        Me.Label10.Padding = New System.Windows.Forms.Padding(2, 3, 0, 3)
        Me.Label10.Size = New System.Drawing.Size(116, 24)
        Me.Label10.TabIndex = 17
        Me.Label10.Tag = ""
        Me.Label10.Text = " Tax %"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Taxbox
        '
        Me.Taxbox.BackColor = System.Drawing.Color.White
        Me.Taxbox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Taxbox.Location = New System.Drawing.Point(128, 163)
        Me.Taxbox.Margin = New System.Windows.Forms.Padding(3, 3, 5, 3)
        Me.Taxbox.MaxLength = 2
        Me.Taxbox.Name = "Taxbox"
        Me.Taxbox.Size = New System.Drawing.Size(38, 22)
        Me.Taxbox.TabIndex = 6
        Me.Taxbox.Tag = "Enter the Record  number for the Tax rate.  "
        Me.Taxbox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(10, 192)
        Me.Label9.Margin = New System.Windows.Forms.Padding(3)
        Me.Label9.Name = "Label9"
        Me.Label9.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.Label9.Size = New System.Drawing.Size(116, 25)
        Me.Label9.TabIndex = 15
        Me.Label9.Tag = ""
        Me.Label9.Text = "Wholesale Price $"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label9.UseCompatibleTextRendering = True
        '
        'WSalebox
        '
        Me.WSalebox.AcceptsReturn = True
        Me.WSalebox.BackColor = System.Drawing.Color.White
        Me.WSalebox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WSalebox.Location = New System.Drawing.Point(128, 192)
        Me.WSalebox.Margin = New System.Windows.Forms.Padding(3, 3, 5, 3)
        Me.WSalebox.MaxLength = 2
        Me.WSalebox.Name = "WSalebox"
        Me.WSalebox.Size = New System.Drawing.Size(38, 22)
        Me.WSalebox.TabIndex = 8
        Me.WSalebox.Tag = "Enter the Record  number for the  Wholesale price."
        Me.WSalebox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(10, 138)
        Me.Label8.Margin = New System.Windows.Forms.Padding(3)
        Me.Label8.Name = "Label8"
        Me.Label8.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.Label8.Size = New System.Drawing.Size(116, 24)
        Me.Label8.TabIndex = 13
        Me.Label8.Tag = ""
        Me.Label8.Text = "Cost Price  $"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Pricebox
        '
        Me.Pricebox.BackColor = System.Drawing.Color.White
        Me.Pricebox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pricebox.Location = New System.Drawing.Point(128, 138)
        Me.Pricebox.Margin = New System.Windows.Forms.Padding(3, 3, 5, 3)
        Me.Pricebox.MaxLength = 2
        Me.Pricebox.Name = "Pricebox"
        Me.Pricebox.Size = New System.Drawing.Size(38, 22)
        Me.Pricebox.TabIndex = 5
        Me.Pricebox.Tag = "Enter the Record  number for the Buy price with freight and or holding costs."
        Me.Pricebox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(10, 62)
        Me.Label7.Margin = New System.Windows.Forms.Padding(3)
        Me.Label7.Name = "Label7"
        Me.Label7.Padding = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.Label7.Size = New System.Drawing.Size(116, 24)
        Me.Label7.TabIndex = 11
        Me.Label7.Tag = "Description of transaction"
        Me.Label7.Text = "Catalogue / Part "
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Catologbox
        '
        Me.Catologbox.BackColor = System.Drawing.Color.White
        Me.Catologbox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Catologbox.Location = New System.Drawing.Point(128, 62)
        Me.Catologbox.MaxLength = 2
        Me.Catologbox.Name = "Catologbox"
        Me.Catologbox.Size = New System.Drawing.Size(38, 22)
        Me.Catologbox.TabIndex = 2
        Me.Catologbox.Tag = "Enter the Record  number for the Supplier's catalogue number or part number for o" & _
    "rdering"
        Me.Catologbox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(10, 38)
        Me.Label1.Margin = New System.Windows.Forms.Padding(6)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(5, 3, 0, 3)
        Me.Label1.Size = New System.Drawing.Size(116, 24)
        Me.Label1.TabIndex = 2
        Me.Label1.Tag = "Name or details of this transaction"
        Me.Label1.Text = "Barcode / Part "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PartBox
        '
        Me.PartBox.BackColor = System.Drawing.Color.White
        Me.PartBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PartBox.Location = New System.Drawing.Point(128, 38)
        Me.PartBox.MaxLength = 2
        Me.PartBox.Name = "PartBox"
        Me.PartBox.Size = New System.Drawing.Size(38, 22)
        Me.PartBox.TabIndex = 1
        Me.PartBox.Tag = "Enter the Record  number for the Part number or Barcode number to scan."
        Me.PartBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label31.Location = New System.Drawing.Point(478, 300)
        Me.Label31.Margin = New System.Windows.Forms.Padding(3)
        Me.Label31.Name = "Label31"
        Me.Label31.Padding = New System.Windows.Forms.Padding(4, 10, 0, 3)
        Me.Label31.Size = New System.Drawing.Size(196, 35)
        Me.Label31.TabIndex = 105
        Me.Label31.Tag = ""
        Me.Label31.Text = "Preset Scanning Options "
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(10, 342)
        Me.Label12.Margin = New System.Windows.Forms.Padding(3)
        Me.Label12.Name = "Label12"
        Me.Label12.Padding = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.Label12.Size = New System.Drawing.Size(116, 24)
        Me.Label12.TabIndex = 21
        Me.Label12.Tag = ""
        Me.Label12.Text = "In Stock Now"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label37.Location = New System.Drawing.Point(169, 461)
        Me.Label37.Margin = New System.Windows.Forms.Padding(3)
        Me.Label37.Name = "Label37"
        Me.Label37.Padding = New System.Windows.Forms.Padding(4, 3, 0, 3)
        Me.Label37.Size = New System.Drawing.Size(152, 24)
        Me.Label37.TabIndex = 175
        Me.Label37.Tag = ""
        Me.Label37.Text = " or    Default  Location"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'botPanel
        '
        Me.botPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.botPanel.BackgroundImage = My.Resources.Resources.butbarB3
        Me.botPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.botPanel.Controls.Add(Me.helpbox)
        Me.botPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.botPanel.Location = New System.Drawing.Point(0, 632)
        Me.botPanel.Name = "botPanel"
        Me.botPanel.Size = New System.Drawing.Size(1004, 32)
        Me.botPanel.TabIndex = 66
        '
        'helpbox
        '
        Me.helpbox.BackColor = System.Drawing.Color.Transparent
        Me.helpbox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.helpbox.ForeColor = System.Drawing.Color.Indigo
        Me.helpbox.Location = New System.Drawing.Point(14, 8)
        Me.helpbox.Name = "helpbox"
        Me.helpbox.Size = New System.Drawing.Size(957, 18)
        Me.helpbox.TabIndex = 50
        Me.helpbox.Text = "Help Box"
        Me.helpbox.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'topPanel
        '
        Me.topPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.topPanel.BackgroundImage = My.Resources.Resources.butbarB3
        Me.topPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.topPanel.Controls.Add(Me.topbutpanel)
        Me.topPanel.Controls.Add(Me.countbox)
        Me.topPanel.Controls.Add(Me.topLabel)
        Me.topPanel.Controls.Add(Me.Label50)
        Me.topPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.topPanel.Location = New System.Drawing.Point(0, 0)
        Me.topPanel.Name = "topPanel"
        Me.topPanel.Size = New System.Drawing.Size(1004, 42)
        Me.topPanel.TabIndex = 67
        '
        'topbutpanel
        '
        Me.topbutpanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.topbutpanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.topbutpanel.Controls.Add(Me.helpBut)
        Me.topbutpanel.Controls.Add(Me.tmaxbut)
        Me.topbutpanel.Controls.Add(Me.texitbut)
        Me.topbutpanel.Controls.Add(Me.Tminbut)
        Me.topbutpanel.Location = New System.Drawing.Point(877, 7)
        Me.topbutpanel.Name = "topbutpanel"
        Me.topbutpanel.Size = New System.Drawing.Size(114, 28)
        Me.topbutpanel.TabIndex = 58
        '
        'helpBut
        '
        Me.helpBut.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.helpBut.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.helpBut.BackgroundImage = CType(resources.GetObject("helpBut.BackgroundImage"), System.Drawing.Image)
        Me.helpBut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.helpBut.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.helpBut.FlatAppearance.BorderSize = 0
        Me.helpBut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Green
        Me.helpBut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.helpBut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.helpBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.helpBut.ForeColor = System.Drawing.Color.White
        Me.helpBut.Location = New System.Drawing.Point(2, 0)
        Me.helpBut.Margin = New System.Windows.Forms.Padding(0)
        Me.helpBut.Name = "helpBut"
        Me.helpBut.Size = New System.Drawing.Size(28, 28)
        Me.helpBut.TabIndex = 3
        Me.helpBut.TabStop = False
        Me.helpBut.Tag = "Click for help"
        Me.helpBut.UseVisualStyleBackColor = False
        '
        'tmaxbut
        '
        Me.tmaxbut.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tmaxbut.BackColor = System.Drawing.Color.Blue
        Me.tmaxbut.BackgroundImage = CType(resources.GetObject("tmaxbut.BackgroundImage"), System.Drawing.Image)
        Me.tmaxbut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tmaxbut.FlatAppearance.BorderSize = 0
        Me.tmaxbut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Navy
        Me.tmaxbut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tmaxbut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.tmaxbut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tmaxbut.ForeColor = System.Drawing.Color.White
        Me.tmaxbut.Location = New System.Drawing.Point(58, 0)
        Me.tmaxbut.Margin = New System.Windows.Forms.Padding(0)
        Me.tmaxbut.Name = "tmaxbut"
        Me.tmaxbut.Size = New System.Drawing.Size(28, 28)
        Me.tmaxbut.TabIndex = 1
        Me.tmaxbut.TabStop = False
        Me.tmaxbut.Tag = "Click to resize "
        Me.tmaxbut.UseVisualStyleBackColor = False
        '
        'texitbut
        '
        Me.texitbut.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.texitbut.BackColor = System.Drawing.Color.Red
        Me.texitbut.BackgroundImage = My.Resources.Resources.butexit
        Me.texitbut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.texitbut.FlatAppearance.BorderSize = 0
        Me.texitbut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Maroon
        Me.texitbut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.texitbut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.texitbut.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.texitbut.ForeColor = System.Drawing.Color.White
        Me.texitbut.Location = New System.Drawing.Point(86, 0)
        Me.texitbut.Margin = New System.Windows.Forms.Padding(0)
        Me.texitbut.Name = "texitbut"
        Me.texitbut.Size = New System.Drawing.Size(28, 28)
        Me.texitbut.TabIndex = 0
        Me.texitbut.TabStop = False
        Me.texitbut.Tag = "Click to exit without saving changes"
        Me.texitbut.Text = "      X"
        Me.texitbut.UseVisualStyleBackColor = False
        '
        'Tminbut
        '
        Me.Tminbut.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Tminbut.BackColor = System.Drawing.Color.Blue
        Me.Tminbut.BackgroundImage = CType(resources.GetObject("Tminbut.BackgroundImage"), System.Drawing.Image)
        Me.Tminbut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Tminbut.FlatAppearance.BorderSize = 0
        Me.Tminbut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Navy
        Me.Tminbut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Tminbut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Tminbut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tminbut.ForeColor = System.Drawing.Color.White
        Me.Tminbut.Location = New System.Drawing.Point(30, 0)
        Me.Tminbut.Margin = New System.Windows.Forms.Padding(0)
        Me.Tminbut.Name = "Tminbut"
        Me.Tminbut.Size = New System.Drawing.Size(28, 28)
        Me.Tminbut.TabIndex = 2
        Me.Tminbut.TabStop = False
        Me.Tminbut.Tag = "Click to minimize "
        Me.Tminbut.UseVisualStyleBackColor = False
        '
        'countbox
        '
        Me.countbox.BackColor = System.Drawing.Color.Lavender
        Me.countbox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.countbox.ForeColor = System.Drawing.Color.Indigo
        Me.countbox.Location = New System.Drawing.Point(770, 11)
        Me.countbox.Name = "countbox"
        Me.countbox.Size = New System.Drawing.Size(81, 22)
        Me.countbox.TabIndex = 189
        Me.countbox.Text = "000000"
        Me.countbox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'topLabel
        '
        Me.topLabel.BackColor = System.Drawing.Color.Transparent
        Me.topLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.topLabel.Font = New System.Drawing.Font("Buxton Sketch", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.topLabel.ForeColor = System.Drawing.Color.Indigo
        Me.topLabel.Location = New System.Drawing.Point(0, 0)
        Me.topLabel.Name = "topLabel"
        Me.topLabel.Size = New System.Drawing.Size(662, 42)
        Me.topLabel.TabIndex = 6
        Me.topLabel.Text = "Import Data Files into the GarroNex Stock Program."
        Me.topLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.Indigo
        Me.Label50.Location = New System.Drawing.Point(679, 10)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(96, 22)
        Me.Label50.TabIndex = 190
        Me.Label50.Text = "Parts Copied"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'fileListBox1
        '
        Me.fileListBox1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.fileListBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.fileListBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fileListBox1.FormattingEnabled = True
        Me.fileListBox1.ItemHeight = 18
        Me.fileListBox1.Location = New System.Drawing.Point(827, 184)
        Me.fileListBox1.Name = "fileListBox1"
        Me.fileListBox1.ScrollAlwaysVisible = True
        Me.fileListBox1.Size = New System.Drawing.Size(176, 290)
        Me.fileListBox1.TabIndex = 179
        Me.fileListBox1.Tag = "Select the Setup file you wish to open."
        '
        'Importform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1004, 664)
        Me.ControlBox = False
        Me.Controls.Add(Me.fileListBox1)
        Me.Controls.Add(Me.mainpanel)
        Me.Controls.Add(Me.botPanel)
        Me.Controls.Add(Me.topPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Importform"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "importform"
        Me.mainpanel.ResumeLayout(False)
        Me.mainpanel.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.botPanel.ResumeLayout(False)
        Me.topPanel.ResumeLayout(False)
        Me.topbutpanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
