Namespace pricebook
Partial Class listForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(listForm))
        Me.refreshBut.ForeColor = System.Drawing.Color.Indigo
        Me.refreshBut.Location = New System.Drawing.Point(6, 8)
        Me.refreshBut.Name = "refreshBut"
        Me.refreshBut.Size = New System.Drawing.Size(60, 24)
        Me.refreshBut.TabIndex = 1
        Me.refreshBut.Tag = "Click to list Suppliers to select one. "
        Me.refreshBut.Text = "Refresh"
        Me.refreshBut.UseCompatibleTextRendering = True
        Me.refreshBut.UseVisualStyleBackColor = False
        '
        'helpbox
        '
        Me.helpbox.BackColor = System.Drawing.Color.Transparent
        Me.helpbox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.helpbox.ForeColor = System.Drawing.Color.Indigo
        Me.helpbox.Location = New System.Drawing.Point(70, 10)
        Me.helpbox.Name = "helpbox"
        Me.helpbox.Size = New System.Drawing.Size(928, 18)
        Me.helpbox.TabIndex = 0
        Me.helpbox.Tag = "Contoso Apps  0400000000          info@contoso.example"
        Me.helpbox.Text = "Contoso Apps  0400000000 "
        Me.helpbox.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.Green
        Me.Label31.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label31.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label31.Location = New System.Drawing.Point(20, 184)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(606, 3)
        Me.Label31.TabIndex = 43
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Honeydew
        Me.Label28.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label28.Location = New System.Drawing.Point(0, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(2, 557)
        Me.Label28.TabIndex = 24
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.SeaGreen
        Me.Label26.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label26.Location = New System.Drawing.Point(641, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(3, 557)
        Me.Label26.TabIndex = 26
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.SeaGreen
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label16.Location = New System.Drawing.Point(2, 554)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(639, 3)
        Me.Label16.TabIndex = 27
        '
        'exitprintbut
        '
        Me.exitprintbut.BackColor = System.Drawing.Color.Transparent
        Me.exitprintbut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.exitprintbut.FlatAppearance.BorderColor = System.Drawing.Color.SeaGreen
        Me.exitprintbut.FlatAppearance.BorderSize = 0
        Me.exitprintbut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.ForestGreen
        Me.exitprintbut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Honeydew
        Me.exitprintbut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.exitprintbut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.exitprintbut.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.exitprintbut.Image = My.Resources.Resources.EXITicon
        Me.exitprintbut.Location = New System.Drawing.Point(518, 53)
        Me.exitprintbut.Name = "exitprintbut"
        Me.exitprintbut.Size = New System.Drawing.Size(107, 55)
        Me.exitprintbut.TabIndex = 3
        Me.exitprintbut.Tag = "Click to Exit the print menu."
        Me.exitprintbut.Text = "E&xit"
        Me.exitprintbut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.exitprintbut.UseVisualStyleBackColor = False
        '
        'orderbut
        '
        Me.orderbut.BackColor = System.Drawing.Color.Transparent
        Me.orderbut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.orderbut.FlatAppearance.BorderColor = System.Drawing.Color.SeaGreen
        Me.orderbut.FlatAppearance.BorderSize = 0
        Me.orderbut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.ForestGreen
        Me.orderbut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Honeydew
        Me.orderbut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.orderbut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.orderbut.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.orderbut.Image = CType(resources.GetObject("orderbut.Image"), System.Drawing.Image)
        Me.orderbut.Location = New System.Drawing.Point(405, 116)
        Me.orderbut.Name = "orderbut"
        Me.orderbut.Size = New System.Drawing.Size(107, 55)
        Me.orderbut.TabIndex = 6
        Me.orderbut.Tag = "Click to print selected parts in re-order fromat.  NOTE: Reorder find must be don" &
    "e from find button first,  this button only sets layout of printout."
        Me.orderbut.Text = "&Re-Order List"
        Me.orderbut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.orderbut.UseVisualStyleBackColor = False
        '
        'printmarkBut
        '
        Me.printmarkBut.BackColor = System.Drawing.Color.Transparent
        Me.printmarkBut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.printmarkBut.FlatAppearance.BorderColor = System.Drawing.Color.SeaGreen
        Me.printmarkBut.FlatAppearance.BorderSize = 0
        Me.printmarkBut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.ForestGreen
        Me.printmarkBut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Honeydew
        Me.printmarkBut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.printmarkBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.printmarkBut.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.printmarkBut.Image = CType(resources.GetObject("printmarkBut.Image"), System.Drawing.Image)
        Me.printmarkBut.Location = New System.Drawing.Point(179, 116)
        Me.printmarkBut.Name = "printmarkBut"
        Me.printmarkBut.Size = New System.Drawing.Size(107, 55)
        Me.printmarkBut.TabIndex = 4
        Me.printmarkBut.Tag = "Click to print selected parts in a list show markup & profit."
        Me.printmarkBut.Text = "Markup &Stats "
        Me.printmarkBut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.printmarkBut.UseVisualStyleBackColor = False
        '
        'PrintNoteBut
        '
        Me.PrintNoteBut.BackColor = System.Drawing.Color.Transparent
        Me.PrintNoteBut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PrintNoteBut.FlatAppearance.BorderColor = System.Drawing.Color.SeaGreen
        Me.PrintNoteBut.FlatAppearance.BorderSize = 0
        Me.PrintNoteBut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.ForestGreen
        Me.PrintNoteBut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Honeydew
        Me.PrintNoteBut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PrintNoteBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrintNoteBut.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PrintNoteBut.Image = CType(resources.GetObject("PrintNoteBut.Image"), System.Drawing.Image)
        Me.PrintNoteBut.Location = New System.Drawing.Point(292, 116)
        Me.PrintNoteBut.Name = "PrintNoteBut"
        Me.PrintNoteBut.Size = New System.Drawing.Size(107, 55)
        Me.PrintNoteBut.TabIndex = 5
        Me.PrintNoteBut.Tag = "Click to print selected parts in a list with there notes."
        Me.PrintNoteBut.Text = "Prices + &Note"
        Me.PrintNoteBut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.PrintNoteBut.UseVisualStyleBackColor = False
        '
        'printlistbut
        '
        Me.printlistbut.BackColor = System.Drawing.Color.Transparent
        Me.printlistbut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.printlistbut.FlatAppearance.BorderColor = System.Drawing.Color.SeaGreen
        Me.printlistbut.FlatAppearance.BorderSize = 0
        Me.printlistbut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.ForestGreen
        Me.printlistbut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Honeydew
        Me.printlistbut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.printlistbut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.printlistbut.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.printlistbut.Image = CType(resources.GetObject("printlistbut.Image"), System.Drawing.Image)
        Me.printlistbut.Location = New System.Drawing.Point(179, 53)
        Me.printlistbut.Name = "printlistbut"
        Me.printlistbut.Size = New System.Drawing.Size(107, 55)
        Me.printlistbut.TabIndex = 0
        Me.printlistbut.Tag = "Click to print selected parts in a list. "
        Me.printlistbut.Text = "&Print List"
        Me.printlistbut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.printlistbut.UseVisualStyleBackColor = False
        '
        'StkValueBut
        '
        Me.StkValueBut.BackColor = System.Drawing.Color.Transparent
        Me.StkValueBut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.StkValueBut.FlatAppearance.BorderColor = System.Drawing.Color.SeaGreen
        Me.StkValueBut.FlatAppearance.BorderSize = 0
        Me.StkValueBut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.ForestGreen
        Me.StkValueBut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Honeydew
        Me.StkValueBut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.StkValueBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StkValueBut.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.StkValueBut.Image = CType(resources.GetObject("StkValueBut.Image"), System.Drawing.Image)
        Me.StkValueBut.Location = New System.Drawing.Point(292, 53)
        Me.StkValueBut.Name = "StkValueBut"
        Me.StkValueBut.Size = New System.Drawing.Size(107, 55)
        Me.StkValueBut.TabIndex = 1
        Me.StkValueBut.Tag = "Click to print selected parts in a list with there stock values."
        Me.StkValueBut.Text = "Stoc&k Value"
        Me.StkValueBut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.StkValueBut.UseVisualStyleBackColor = False
        '
        'salesAllGraphBut
        '
        Me.salesAllGraphBut.BackColor = System.Drawing.Color.Transparent
        Me.salesAllGraphBut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.salesAllGraphBut.FlatAppearance.BorderColor = System.Drawing.Color.SeaGreen
        Me.salesAllGraphBut.FlatAppearance.BorderSize = 0
        Me.salesAllGraphBut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.ForestGreen
        Me.salesAllGraphBut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Honeydew
        Me.salesAllGraphBut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.salesAllGraphBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.salesAllGraphBut.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.salesAllGraphBut.Image = CType(resources.GetObject("salesAllGraphBut.Image"), System.Drawing.Image)
        Me.salesAllGraphBut.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.salesAllGraphBut.Location = New System.Drawing.Point(17, 262)
        Me.salesAllGraphBut.Name = "salesAllGraphBut"
        Me.salesAllGraphBut.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.salesAllGraphBut.Size = New System.Drawing.Size(142, 55)
        Me.salesAllGraphBut.TabIndex = 9
        Me.salesAllGraphBut.Tag = "Click to print selected parts in a Graph showing sales for all months and last 3 " &
    "years."
        Me.salesAllGraphBut.Text = " Sales &All Listed"
        Me.salesAllGraphBut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.salesAllGraphBut.UseVisualStyleBackColor = False
        '
        'totvalueBut
        '
        Me.totvalueBut.BackColor = System.Drawing.Color.Transparent
        Me.totvalueBut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.totvalueBut.FlatAppearance.BorderColor = System.Drawing.Color.SeaGreen
        Me.totvalueBut.FlatAppearance.BorderSize = 0
        Me.totvalueBut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.ForestGreen
        Me.totvalueBut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Honeydew
        Me.totvalueBut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.totvalueBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.totvalueBut.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.totvalueBut.Image = CType(resources.GetObject("totvalueBut.Image"), System.Drawing.Image)
        Me.totvalueBut.Location = New System.Drawing.Point(405, 53)
        Me.totvalueBut.Name = "totvalueBut"
        Me.totvalueBut.Size = New System.Drawing.Size(107, 55)
        Me.totvalueBut.TabIndex = 2
        Me.totvalueBut.Tag = "Click to print selected parts as a total value."
        Me.totvalueBut.Text = "Total &Value"
        Me.totvalueBut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.totvalueBut.UseVisualStyleBackColor = False
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label29.Location = New System.Drawing.Point(13, 6)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(608, 25)
        Me.Label29.TabIndex = 40
        Me.Label29.Text = "Print Menu -  NOTE:  Prints items listed only."
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.BackgroundImage = CType(resources.GetObject("PictureBox3.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox3.Location = New System.Drawing.Point(17, 51)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(142, 120)
        Me.PictureBox3.TabIndex = 41
        Me.PictureBox3.TabStop = False
        '
        'salesSpredBut
        '
        Me.salesSpredBut.BackColor = System.Drawing.Color.Transparent
        Me.salesSpredBut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.salesSpredBut.FlatAppearance.BorderColor = System.Drawing.Color.SeaGreen
        Me.salesSpredBut.FlatAppearance.BorderSize = 0
        Me.salesSpredBut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.ForestGreen
        Me.salesSpredBut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Honeydew
        Me.salesSpredBut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.salesSpredBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.salesSpredBut.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.salesSpredBut.Image = CType(resources.GetObject("salesSpredBut.Image"), System.Drawing.Image)
        Me.salesSpredBut.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.salesSpredBut.Location = New System.Drawing.Point(17, 326)
        Me.salesSpredBut.Name = "salesSpredBut"
        Me.salesSpredBut.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.salesSpredBut.Size = New System.Drawing.Size(142, 55)
        Me.salesSpredBut.TabIndex = 10
        Me.salesSpredBut.Tag = "Click to print selected parts showing sales as a spread sheet."
        Me.salesSpredBut.Text = "  &Month Sales Spread"
        Me.salesSpredBut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.salesSpredBut.UseVisualStyleBackColor = False
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label30.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Label30.Location = New System.Drawing.Point(278, 175)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(107, 17)
        Me.Label30.TabIndex = 42
        Me.Label30.Text = " Sales Reports "
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(130, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(121, Byte), Integer))
        Me.Panel4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel4.Controls.Add(Me.sales1suppBut)
        Me.Panel4.Controls.Add(Me.grafhsalessupplierBut)
        Me.Panel4.Controls.Add(Me.deadBut)
        Me.Panel4.Controls.Add(Me.monthPanel)
        Me.Panel4.Controls.Add(Me.yearCK)
        Me.Panel4.Controls.Add(Me.YearOPT3)
        Me.Panel4.Controls.Add(Me.PartsSalesBut)
        Me.Panel4.Controls.Add(Me.printCatGpBut)
        Me.Panel4.Controls.Add(Me.YearOPT2)
        Me.Panel4.Controls.Add(Me.YearOPT1)
        Me.Panel4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Panel4.Location = New System.Drawing.Point(165, 199)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(460, 246)
        Me.Panel4.TabIndex = 44
        '
        'sales1suppBut
        '
        Me.sales1suppBut.BackColor = System.Drawing.Color.Transparent
        Me.sales1suppBut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.sales1suppBut.FlatAppearance.BorderColor = System.Drawing.Color.SeaGreen
        Me.sales1suppBut.FlatAppearance.BorderSize = 0
        Me.sales1suppBut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.ForestGreen
        Me.sales1suppBut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Honeydew
        Me.sales1suppBut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.sales1suppBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sales1suppBut.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sales1suppBut.Image = CType(resources.GetObject("sales1suppBut.Image"), System.Drawing.Image)
        Me.sales1suppBut.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.sales1suppBut.Location = New System.Drawing.Point(23, 189)
        Me.sales1suppBut.Name = "sales1suppBut"
        Me.sales1suppBut.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.sales1suppBut.Size = New System.Drawing.Size(142, 50)
        Me.sales1suppBut.TabIndex = 58
        Me.sales1suppBut.Tag = "Click to print all parts sales for a Supplier or all Suppliers."
        Me.sales1suppBut.Text = "1 Supplier Sales by parts"
        Me.sales1suppBut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.sales1suppBut.UseVisualStyleBackColor = False
        '
        'grafhsalessupplierBut
        '
        Me.grafhsalessupplierBut.BackColor = System.Drawing.Color.Transparent
        Me.grafhsalessupplierBut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.grafhsalessupplierBut.FlatAppearance.BorderColor = System.Drawing.Color.SeaGreen
        Me.grafhsalessupplierBut.FlatAppearance.BorderSize = 0
        Me.grafhsalessupplierBut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.ForestGreen
        Me.grafhsalessupplierBut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Honeydew
        Me.grafhsalessupplierBut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.grafhsalessupplierBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grafhsalessupplierBut.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.grafhsalessupplierBut.Image = CType(resources.GetObject("grafhsalessupplierBut.Image"), System.Drawing.Image)
        Me.grafhsalessupplierBut.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.grafhsalessupplierBut.Location = New System.Drawing.Point(312, 189)
        Me.grafhsalessupplierBut.Name = "grafhsalessupplierBut"
        Me.grafhsalessupplierBut.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.grafhsalessupplierBut.Size = New System.Drawing.Size(142, 50)
        Me.grafhsalessupplierBut.TabIndex = 49
        Me.grafhsalessupplierBut.Tag = "Click to view and print all parts in file sales totals per Suppliers"
        Me.grafhsalessupplierBut.Text = " Suppliers Total Sales "
        Me.grafhsalessupplierBut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.grafhsalessupplierBut.UseVisualStyleBackColor = False
        '
        'deadBut
        '
        Me.deadBut.BackColor = System.Drawing.Color.Transparent
        Me.deadBut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.deadBut.FlatAppearance.BorderColor = System.Drawing.Color.SeaGreen
        Me.deadBut.FlatAppearance.BorderSize = 0
        Me.deadBut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.ForestGreen
        Me.deadBut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Honeydew
        Me.deadBut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.deadBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.deadBut.Image = CType(resources.GetObject("deadBut.Image"), System.Drawing.Image)
        Me.deadBut.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.deadBut.Location = New System.Drawing.Point(312, 6)
        Me.deadBut.Name = "deadBut"
        Me.deadBut.Size = New System.Drawing.Size(142, 50)
        Me.deadBut.TabIndex = 57
        Me.deadBut.Tag = "Click to print selected parts in a list showing low sales for options selected."
        Me.deadBut.Text = " Dead Stock List"
        Me.deadBut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.deadBut.UseVisualStyleBackColor = False
        '
        'monthPanel
        '
        Me.monthPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.monthPanel.Controls.Add(Me.monthOPT12)
        Me.monthPanel.Controls.Add(Me.monthOPT11)
        Me.monthPanel.Controls.Add(Me.monthOPT7)
        Me.monthPanel.Controls.Add(Me.monthOPT10)
        Me.monthPanel.Controls.Add(Me.monthOPT9)
        Me.monthPanel.Controls.Add(Me.monthOPT8)
        Me.monthPanel.Controls.Add(Me.monthOPT6)
        Me.monthPanel.Controls.Add(Me.monthOPT5)
        Me.monthPanel.Controls.Add(Me.monthOPT4)
        Me.monthPanel.Controls.Add(Me.monthOPT3)
        Me.monthPanel.Controls.Add(Me.monthOPT2)
        Me.monthPanel.Controls.Add(Me.monthOPT1)
        Me.monthPanel.Enabled = False
        Me.monthPanel.Location = New System.Drawing.Point(21, 52)
        Me.monthPanel.Name = "monthPanel"
        Me.monthPanel.Size = New System.Drawing.Size(277, 126)
        Me.monthPanel.TabIndex = 56
        Me.monthPanel.Tag = "Select the month to print a report for."
        '
        'monthOPT12
        '
        Me.monthOPT12.AutoSize = True
        Me.monthOPT12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.monthOPT12.Location = New System.Drawing.Point(149, 103)
        Me.monthOPT12.Name = "monthOPT12"
        Me.monthOPT12.Size = New System.Drawing.Size(100, 19)
        Me.monthOPT12.TabIndex = 54
        Me.monthOPT12.TabStop = True
        Me.monthOPT12.Text = "12 &December"
        Me.monthOPT12.UseVisualStyleBackColor = True
        '
        'monthOPT11
        '
        Me.monthOPT11.AutoSize = True
        Me.monthOPT11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.monthOPT11.Location = New System.Drawing.Point(149, 83)
        Me.monthOPT11.Name = "monthOPT11"
        Me.monthOPT11.Size = New System.Drawing.Size(99, 19)
        Me.monthOPT11.TabIndex = 53
        Me.monthOPT11.TabStop = True
        Me.monthOPT11.Text = "11 N&ovember"
        Me.monthOPT11.UseVisualStyleBackColor = True
        '
        'monthOPT7
        '
        Me.monthOPT7.AutoSize = True
        Me.monthOPT7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.monthOPT7.Location = New System.Drawing.Point(150, 3)
        Me.monthOPT7.Name = "monthOPT7"
        Me.monthOPT7.Size = New System.Drawing.Size(56, 19)
        Me.monthOPT7.TabIndex = 49
        Me.monthOPT7.TabStop = True
        Me.monthOPT7.Text = "&7 July"
        Me.monthOPT7.UseVisualStyleBackColor = True
        '
        'monthOPT10
        '
        Me.monthOPT10.AutoSize = True
        Me.monthOPT10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.monthOPT10.Location = New System.Drawing.Point(149, 63)
        Me.monthOPT10.Name = "monthOPT10"
        Me.monthOPT10.Size = New System.Drawing.Size(85, 19)
        Me.monthOPT10.TabIndex = 52
        Me.monthOPT10.TabStop = True
        Me.monthOPT10.Text = "1&0 October"
        Me.monthOPT10.UseVisualStyleBackColor = True
        '
        'monthOPT9
        '
        Me.monthOPT9.AutoSize = True
        Me.monthOPT9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.monthOPT9.Location = New System.Drawing.Point(149, 43)
        Me.monthOPT9.Name = "monthOPT9"
        Me.monthOPT9.Size = New System.Drawing.Size(96, 19)
        Me.monthOPT9.TabIndex = 51
        Me.monthOPT9.TabStop = True
        Me.monthOPT9.Text = "&9 September"
        Me.monthOPT9.UseVisualStyleBackColor = True
        '
        'monthOPT8
        '
        Me.monthOPT8.AutoSize = True
        Me.monthOPT8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.monthOPT8.Location = New System.Drawing.Point(149, 23)
        Me.monthOPT8.Name = "monthOPT8"
        Me.monthOPT8.Size = New System.Drawing.Size(72, 19)
        Me.monthOPT8.TabIndex = 50
        Me.monthOPT8.TabStop = True
        Me.monthOPT8.Text = "&8 August"
        Me.monthOPT8.UseVisualStyleBackColor = True
        '
        'monthOPT6
        '
        Me.monthOPT6.AutoSize = True
        Me.monthOPT6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.monthOPT6.Location = New System.Drawing.Point(7, 103)
        Me.monthOPT6.Name = "monthOPT6"
        Me.monthOPT6.Size = New System.Drawing.Size(62, 19)
        Me.monthOPT6.TabIndex = 48
        Me.monthOPT6.TabStop = True
        Me.monthOPT6.Text = "&6 June"
        Me.monthOPT6.UseVisualStyleBackColor = True
        '
        'monthOPT5
        '
        Me.monthOPT5.AutoSize = True
        Me.monthOPT5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.monthOPT5.Location = New System.Drawing.Point(7, 83)
        Me.monthOPT5.Name = "monthOPT5"
        Me.monthOPT5.Size = New System.Drawing.Size(58, 19)
        Me.monthOPT5.TabIndex = 47
        Me.monthOPT5.TabStop = True
        Me.monthOPT5.Text = "&5 May"
        Me.monthOPT5.UseVisualStyleBackColor = True
        '
        'monthOPT4
        '
        Me.monthOPT4.AutoSize = True
        Me.monthOPT4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.monthOPT4.Location = New System.Drawing.Point(7, 63)
        Me.monthOPT4.Name = "monthOPT4"
        Me.monthOPT4.Size = New System.Drawing.Size(59, 19)
        Me.monthOPT4.TabIndex = 46
        Me.monthOPT4.TabStop = True
        Me.monthOPT4.Text = "&4 April"
        Me.monthOPT4.UseVisualStyleBackColor = True
        '
        'monthOPT3
        '
        Me.monthOPT3.AutoSize = True
        Me.monthOPT3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.monthOPT3.Location = New System.Drawing.Point(7, 43)
        Me.monthOPT3.Name = "monthOPT3"
        Me.monthOPT3.Size = New System.Drawing.Size(70, 19)
        Me.monthOPT3.TabIndex = 45
        Me.monthOPT3.TabStop = True
        Me.monthOPT3.Text = "&3 March"
        Me.monthOPT3.UseVisualStyleBackColor = True
        '
        'monthOPT2
        '
        Me.monthOPT2.AutoSize = True
        Me.monthOPT2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.monthOPT2.Location = New System.Drawing.Point(7, 23)
        Me.monthOPT2.Name = "monthOPT2"
        Me.monthOPT2.Size = New System.Drawing.Size(83, 19)
        Me.monthOPT2.TabIndex = 44
        Me.monthOPT2.TabStop = True
        Me.monthOPT2.Text = "&2 February"
        Me.monthOPT2.UseVisualStyleBackColor = True
        '
        'monthOPT1
        '
        Me.monthOPT1.AutoSize = True
        Me.monthOPT1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.monthOPT1.Location = New System.Drawing.Point(7, 3)
        Me.monthOPT1.Name = "monthOPT1"
        Me.monthOPT1.Size = New System.Drawing.Size(78, 19)
        Me.monthOPT1.TabIndex = 43
        Me.monthOPT1.TabStop = True
        Me.monthOPT1.Text = "&1 January"
        Me.monthOPT1.UseVisualStyleBackColor = True
        '
        'yearCK
        '
        Me.yearCK.AutoSize = True
        Me.yearCK.Checked = True
        Me.yearCK.CheckState = System.Windows.Forms.CheckState.Checked
        Me.yearCK.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.yearCK.Location = New System.Drawing.Point(13, 30)
        Me.yearCK.Name = "yearCK"
        Me.yearCK.Size = New System.Drawing.Size(294, 19)
        Me.yearCK.TabIndex = 55
        Me.yearCK.Tag = "Tick to list all Months in Year above. UnTick to select 1 month."
        Me.yearCK.Text = "List all Months in Year above. &UnTick for 1 month."
        Me.yearCK.UseVisualStyleBackColor = True
        '
        'YearOPT3
        '
        Me.YearOPT3.AutoSize = True
        Me.YearOPT3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.YearOPT3.Location = New System.Drawing.Point(191, 6)
        Me.YearOPT3.Name = "YearOPT3"
        Me.YearOPT3.Size = New System.Drawing.Size(114, 19)
        Me.YearOPT3.TabIndex = 42
        Me.YearOPT3.Tag = "Select option to print the selected year on reports that print sales for only one" &
    " year. "
        Me.YearOPT3.Text = "Two Y&ears back "
        Me.YearOPT3.UseVisualStyleBackColor = True
        '
        'PartsSalesBut
        '
        Me.PartsSalesBut.BackColor = System.Drawing.Color.Transparent
        Me.PartsSalesBut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PartsSalesBut.FlatAppearance.BorderColor = System.Drawing.Color.SeaGreen
        Me.PartsSalesBut.FlatAppearance.BorderSize = 0
        Me.PartsSalesBut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.ForestGreen
        Me.PartsSalesBut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Honeydew
        Me.PartsSalesBut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PartsSalesBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PartsSalesBut.Image = CType(resources.GetObject("PartsSalesBut.Image"), System.Drawing.Image)
        Me.PartsSalesBut.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PartsSalesBut.Location = New System.Drawing.Point(312, 67)
        Me.PartsSalesBut.Name = "PartsSalesBut"
        Me.PartsSalesBut.Size = New System.Drawing.Size(142, 50)
        Me.PartsSalesBut.TabIndex = 0
        Me.PartsSalesBut.Tag = "Click to print selected parts in a list showing sales for options selected."
        Me.PartsSalesBut.Text = " Sales &List "
        Me.PartsSalesBut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.PartsSalesBut.UseVisualStyleBackColor = False
        '
        'printCatGpBut
        '
        Me.printCatGpBut.BackColor = System.Drawing.Color.Transparent
        Me.printCatGpBut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.printCatGpBut.FlatAppearance.BorderColor = System.Drawing.Color.SeaGreen
        Me.printCatGpBut.FlatAppearance.BorderSize = 0
        Me.printCatGpBut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.ForestGreen
        Me.printCatGpBut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Honeydew
        Me.printCatGpBut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.printCatGpBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.printCatGpBut.Image = CType(resources.GetObject("printCatGpBut.Image"), System.Drawing.Image)
        Me.printCatGpBut.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.printCatGpBut.Location = New System.Drawing.Point(312, 128)
        Me.printCatGpBut.Name = "printCatGpBut"
        Me.printCatGpBut.Size = New System.Drawing.Size(142, 50)
        Me.printCatGpBut.TabIndex = 1
        Me.printCatGpBut.Tag = "Click to print selected parts in a list showing sales by category for options sel" &
    "ected."
        Me.printCatGpBut.Text = "&GP Category Sales totals "
        Me.printCatGpBut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.printCatGpBut.UseVisualStyleBackColor = False
        '
        'YearOPT2
        '
        Me.YearOPT2.AutoSize = True
        Me.YearOPT2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.YearOPT2.Location = New System.Drawing.Point(106, 6)
        Me.YearOPT2.Name = "YearOPT2"
        Me.YearOPT2.Size = New System.Drawing.Size(76, 19)
        Me.YearOPT2.TabIndex = 41
        Me.YearOPT2.Tag = "Select option to print the selected year on reports that print sales for only one" &
    " year. "
        Me.YearOPT2.Text = "Last &Year"
        Me.YearOPT2.UseVisualStyleBackColor = True
        '
        'YearOPT1
        '
        Me.YearOPT1.AutoSize = True
        Me.YearOPT1.Checked = True
        Me.YearOPT1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.YearOPT1.Location = New System.Drawing.Point(17, 6)
        Me.YearOPT1.Name = "YearOPT1"
        Me.YearOPT1.Size = New System.Drawing.Size(76, 19)
        Me.YearOPT1.TabIndex = 40
        Me.YearOPT1.TabStop = True
        Me.YearOPT1.Tag = "Select option to print the selected year on reports that print sales for only one" &
    " year. "
        Me.YearOPT1.Text = "T&his Year"
        Me.YearOPT1.UseVisualStyleBackColor = True
        '
        'grafhsalescatBut
        '
        Me.grafhsalescatBut.BackColor = System.Drawing.Color.Transparent
        Me.grafhsalescatBut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.grafhsalescatBut.FlatAppearance.BorderColor = System.Drawing.Color.SeaGreen
        Me.grafhsalescatBut.FlatAppearance.BorderSize = 0
        Me.grafhsalescatBut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.ForestGreen
        Me.grafhsalescatBut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Honeydew
        Me.grafhsalescatBut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.grafhsalescatBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grafhsalescatBut.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.grafhsalescatBut.Image = CType(resources.GetObject("grafhsalescatBut.Image"), System.Drawing.Image)
        Me.grafhsalescatBut.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.grafhsalescatBut.Location = New System.Drawing.Point(17, 199)
        Me.grafhsalescatBut.Name = "grafhsalescatBut"
        Me.grafhsalescatBut.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.grafhsalescatBut.Size = New System.Drawing.Size(142, 55)
        Me.grafhsalescatBut.TabIndex = 8
        Me.grafhsalescatBut.Tag = "Click to print selected parts in a Graph showing sales by category for all months" &
    " and last 3 years."
        Me.grafhsalescatBut.Text = "  &Category Sales "
        Me.grafhsalescatBut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.grafhsalescatBut.UseVisualStyleBackColor = False
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.Green
        Me.Label33.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label33.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label33.Location = New System.Drawing.Point(19, 462)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(606, 3)
        Me.Label33.TabIndex = 47
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label32.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Label32.Location = New System.Drawing.Point(267, 452)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(112, 17)
        Me.Label32.TabIndex = 46
        Me.Label32.Text = " Retail Reports "
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'clientbut
        '
        Me.clientbut.BackColor = System.Drawing.Color.Transparent
        Me.clientbut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.clientbut.FlatAppearance.BorderColor = System.Drawing.Color.SeaGreen
        Me.clientbut.FlatAppearance.BorderSize = 0
        Me.clientbut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.ForestGreen
        Me.clientbut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Honeydew
        Me.clientbut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.clientbut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clientbut.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.clientbut.Image = CType(resources.GetObject("clientbut.Image"), System.Drawing.Image)
        Me.clientbut.Location = New System.Drawing.Point(141, 478)
        Me.clientbut.Name = "clientbut"
        Me.clientbut.Size = New System.Drawing.Size(118, 55)
        Me.clientbut.TabIndex = 12
        Me.clientbut.Tag = "Click to print  selected parts in a client price list as per the options to the ri" &
    "ght."
        Me.clientbut.Text = "Cl&ient Price List"
        Me.clientbut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.clientbut.UseVisualStyleBackColor = False
        '
        'bulkCk
        '
        Me.bulkCk.AutoSize = True
        Me.bulkCk.BackColor = System.Drawing.Color.Transparent
        Me.bulkCk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bulkCk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.bulkCk.Location = New System.Drawing.Point(270, 518)
        Me.bulkCk.Name = "bulkCk"
        Me.bulkCk.Size = New System.Drawing.Size(115, 19)
        Me.bulkCk.TabIndex = 15
        Me.bulkCk.Tag = "Tick to show Bulk prices on print outs."
        Me.bulkCk.Text = "Print &Bulk Prices"
        Me.bulkCk.UseVisualStyleBackColor = False
        '
        'TradeCk
        '
        Me.TradeCk.AutoSize = True
        Me.TradeCk.BackColor = System.Drawing.Color.Transparent
        Me.TradeCk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TradeCk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TradeCk.Location = New System.Drawing.Point(468, 497)
        Me.TradeCk.Name = "TradeCk"
        Me.TradeCk.Size = New System.Drawing.Size(123, 19)
        Me.TradeCk.TabIndex = 16
        Me.TradeCk.Tag = "Tick to show Trade prices on print outs."
        Me.TradeCk.Text = "Print &Trade Prices"
        Me.TradeCk.UseVisualStyleBackColor = False
        '
        'RetailCk
        '
        Me.RetailCk.AutoSize = True
        Me.RetailCk.BackColor = System.Drawing.Color.Transparent
        Me.RetailCk.Checked = True
        Me.RetailCk.CheckState = System.Windows.Forms.CheckState.Checked
        Me.RetailCk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RetailCk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RetailCk.Location = New System.Drawing.Point(468, 518)
        Me.RetailCk.Name = "RetailCk"
        Me.RetailCk.Size = New System.Drawing.Size(123, 19)
        Me.RetailCk.TabIndex = 17
        Me.RetailCk.Tag = "Tick to show Retail prices on print outs."
        Me.RetailCk.Text = "Print Retail Prices"
        Me.RetailCk.UseVisualStyleBackColor = False
        '
        'wholesaleCk
        '
        Me.wholesaleCk.AutoSize = True
        Me.wholesaleCk.BackColor = System.Drawing.Color.Transparent
        Me.wholesaleCk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.wholesaleCk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.wholesaleCk.Location = New System.Drawing.Point(270, 497)
        Me.wholesaleCk.Name = "wholesaleCk"
        Me.wholesaleCk.Size = New System.Drawing.Size(149, 19)
        Me.wholesaleCk.TabIndex = 14
        Me.wholesaleCk.Tag = "Tick to show Wholesale prices on print outs."
        Me.wholesaleCk.Text = "Print &Wholesale Prices"
        Me.wholesaleCk.UseVisualStyleBackColor = False
        '
        'letterheadCk
        '
        Me.letterheadCk.AutoSize = True
        Me.letterheadCk.BackColor = System.Drawing.Color.Transparent
        Me.letterheadCk.Checked = True
        Me.letterheadCk.CheckState = System.Windows.Forms.CheckState.Checked
        Me.letterheadCk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.letterheadCk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.letterheadCk.Location = New System.Drawing.Point(270, 477)
        Me.letterheadCk.Name = "letterheadCk"
        Me.letterheadCk.Size = New System.Drawing.Size(188, 19)
        Me.letterheadCk.TabIndex = 13
        Me.letterheadCk.Tag = "Tick to put your letter head on the top of these print outs."
        Me.letterheadCk.Text = "Put Letter Head on &First page."
        Me.letterheadCk.UseVisualStyleBackColor = False
        '
        'diffBut
        '
        Me.diffBut.BackColor = System.Drawing.Color.Transparent
        Me.diffBut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.diffBut.FlatAppearance.BorderColor = System.Drawing.Color.SeaGreen
        Me.diffBut.FlatAppearance.BorderSize = 0
        Me.diffBut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.ForestGreen
        Me.diffBut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Honeydew
        Me.diffBut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.diffBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.diffBut.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.diffBut.Image = CType(resources.GetObject("diffBut.Image"), System.Drawing.Image)
        Me.diffBut.Location = New System.Drawing.Point(518, 116)
        Me.diffBut.Name = "diffBut"
        Me.diffBut.Size = New System.Drawing.Size(107, 55)
        Me.diffBut.TabIndex = 7
        Me.diffBut.Tag = "Click to print selected parts in a list show stock before the last reset and the c" &
    "urrent stock values."
        Me.diffBut.Text = "Stock Difference"
        Me.diffBut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.diffBut.UseVisualStyleBackColor = False
        '
        'partprnBut
        '
        Me.partprnBut.BackColor = System.Drawing.Color.Transparent
        Me.partprnBut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.partprnBut.FlatAppearance.BorderColor = System.Drawing.Color.SeaGreen
        Me.partprnBut.FlatAppearance.BorderSize = 0
        Me.partprnBut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.ForestGreen
        Me.partprnBut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Honeydew
        Me.partprnBut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.partprnBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.partprnBut.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.partprnBut.Image = CType(resources.GetObject("partprnBut.Image"), System.Drawing.Image)
        Me.partprnBut.Location = New System.Drawing.Point(17, 478)
        Me.partprnBut.Name = "partprnBut"
        Me.partprnBut.Size = New System.Drawing.Size(118, 55)
        Me.partprnBut.TabIndex = 11
        Me.partprnBut.Tag = "Click to print 1 selected parts details and picture as per the options to the rig" &
    "ht"
        Me.partprnBut.Text = "Print Part Details"
        Me.partprnBut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.partprnBut.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.BackgroundImage = CType(resources.GetObject("Panel3.BackgroundImage"), System.Drawing.Image)
        Me.Panel3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel3.Controls.Add(Me.Label29)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(2, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(639, 38)
        Me.Panel3.TabIndex = 48
        '
        'PrintPanel
        '
        Me.PrintPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.PrintPanel.BackgroundImage = CType(resources.GetObject("PrintPanel.BackgroundImage"), System.Drawing.Image)
        Me.PrintPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PrintPanel.Controls.Add(Me.Panel3)
        Me.PrintPanel.Controls.Add(Me.partprnBut)
        Me.PrintPanel.Controls.Add(Me.diffBut)
        Me.PrintPanel.Controls.Add(Me.letterheadCk)
        Me.PrintPanel.Controls.Add(Me.wholesaleCk)
        Me.PrintPanel.Controls.Add(Me.RetailCk)
        Me.PrintPanel.Controls.Add(Me.TradeCk)
        Me.PrintPanel.Controls.Add(Me.bulkCk)
        Me.PrintPanel.Controls.Add(Me.clientbut)
        Me.PrintPanel.Controls.Add(Me.Label32)
        Me.PrintPanel.Controls.Add(Me.Label33)
        Me.PrintPanel.Controls.Add(Me.grafhsalescatBut)
        Me.PrintPanel.Controls.Add(Me.Panel4)
        Me.PrintPanel.Controls.Add(Me.Label30)
        Me.PrintPanel.Controls.Add(Me.salesSpredBut)
        Me.PrintPanel.Controls.Add(Me.PictureBox3)
        Me.PrintPanel.Controls.Add(Me.totvalueBut)
        Me.PrintPanel.Controls.Add(Me.salesAllGraphBut)
        Me.PrintPanel.Controls.Add(Me.StkValueBut)
        Me.PrintPanel.Controls.Add(Me.printlistbut)
        Me.PrintPanel.Controls.Add(Me.PrintNoteBut)
        Me.PrintPanel.Controls.Add(Me.printmarkBut)
        Me.PrintPanel.Controls.Add(Me.orderbut)
        Me.PrintPanel.Controls.Add(Me.exitprintbut)
        Me.PrintPanel.Controls.Add(Me.Label16)
        Me.PrintPanel.Controls.Add(Me.Label26)
        Me.PrintPanel.Controls.Add(Me.Label28)
        Me.PrintPanel.Controls.Add(Me.Label31)
        Me.PrintPanel.Location = New System.Drawing.Point(139, 62)
        Me.PrintPanel.Name = "PrintPanel"
        Me.PrintPanel.Size = New System.Drawing.Size(644, 557)
        Me.PrintPanel.TabIndex = 16
        Me.PrintPanel.Visible = False
        '
        'HotKeyPanel
        '
        Me.HotKeyPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(173, Byte), Integer))
        Me.HotKeyPanel.BackgroundImage = CType(resources.GetObject("HotKeyPanel.BackgroundImage"), System.Drawing.Image)
        Me.HotKeyPanel.Controls.Add(Me.m4)
        Me.HotKeyPanel.Controls.Add(Me.m3)
        Me.HotKeyPanel.Controls.Add(Me.m2)
        Me.HotKeyPanel.Controls.Add(Me.m1)
        Me.HotKeyPanel.Controls.Add(Me.HotkeyExit)
        Me.HotKeyPanel.Controls.Add(Me.b40)
        Me.HotKeyPanel.Controls.Add(Me.b39)
        Me.HotKeyPanel.Controls.Add(Me.b38)
        Me.HotKeyPanel.Controls.Add(Me.b37)
        Me.HotKeyPanel.Controls.Add(Me.b36)
        Me.HotKeyPanel.Controls.Add(Me.b35)
        Me.HotKeyPanel.Controls.Add(Me.b34)
        Me.HotKeyPanel.Controls.Add(Me.b32)
        Me.HotKeyPanel.Controls.Add(Me.b31)
        Me.HotKeyPanel.Controls.Add(Me.b30)
        Me.HotKeyPanel.Controls.Add(Me.b29)
        Me.HotKeyPanel.Controls.Add(Me.b28)
        Me.HotKeyPanel.Controls.Add(Me.b27)
        Me.HotKeyPanel.Controls.Add(Me.b26)
        Me.HotKeyPanel.Controls.Add(Me.b24)
        Me.HotKeyPanel.Controls.Add(Me.b23)
        Me.HotKeyPanel.Controls.Add(Me.b22)
        Me.HotKeyPanel.Controls.Add(Me.b21)
        Me.HotKeyPanel.Controls.Add(Me.b20)
        Me.HotKeyPanel.Controls.Add(Me.b19)
        Me.HotKeyPanel.Controls.Add(Me.b18)
        Me.HotKeyPanel.Controls.Add(Me.b16)
        Me.HotKeyPanel.Controls.Add(Me.b15)
        Me.HotKeyPanel.Controls.Add(Me.b14)
        Me.HotKeyPanel.Controls.Add(Me.b13)
        Me.HotKeyPanel.Controls.Add(Me.b12)
        Me.HotKeyPanel.Controls.Add(Me.b11)
        Me.HotKeyPanel.Controls.Add(Me.b10)
        Me.HotKeyPanel.Controls.Add(Me.b8)
        Me.HotKeyPanel.Controls.Add(Me.b7)
        Me.HotKeyPanel.Controls.Add(Me.b6)
        Me.HotKeyPanel.Controls.Add(Me.b5)
        Me.HotKeyPanel.Controls.Add(Me.b4)
        Me.HotKeyPanel.Controls.Add(Me.b3)
        Me.HotKeyPanel.Controls.Add(Me.b2)
        Me.HotKeyPanel.Controls.Add(Me.b33)
        Me.HotKeyPanel.Controls.Add(Me.b25)
        Me.HotKeyPanel.Controls.Add(Me.b17)
        Me.HotKeyPanel.Controls.Add(Me.b9)
        Me.HotKeyPanel.Controls.Add(Me.b1)
        Me.HotKeyPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.HotKeyPanel.Location = New System.Drawing.Point(0, 372)
        Me.HotKeyPanel.Name = "HotKeyPanel"
        Me.HotKeyPanel.Size = New System.Drawing.Size(1388, 208)
        Me.HotKeyPanel.TabIndex = 211
        Me.HotKeyPanel.Visible = False
        '
        'm4
        '
        Me.m4.BackColor = System.Drawing.Color.Transparent
        Me.m4.BackgroundImage = CType(resources.GetObject("m4.BackgroundImage"), System.Drawing.Image)
        Me.m4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.m4.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.m4.FlatAppearance.BorderSize = 0
        Me.m4.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.m4.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.m4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.m4.Location = New System.Drawing.Point(926, 165)
        Me.m4.Name = "m4"
        Me.m4.Size = New System.Drawing.Size(76, 38)
        Me.m4.TabIndex = 19
        Me.m4.Tag = "4"
        Me.m4.Text = "Exit"
        Me.m4.UseVisualStyleBackColor = False
        '
        'm3
        '
        Me.m3.BackColor = System.Drawing.Color.Transparent
        Me.m3.BackgroundImage = CType(resources.GetObject("m3.BackgroundImage"), System.Drawing.Image)
        Me.m3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.m3.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.m3.FlatAppearance.BorderSize = 0
        Me.m3.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.m3.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.m3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.m3.Location = New System.Drawing.Point(926, 125)
        Me.m3.Name = "m3"
        Me.m3.Size = New System.Drawing.Size(76, 38)
        Me.m3.TabIndex = 18
        Me.m3.Tag = "3"
        Me.m3.Text = "Exit"
        Me.m3.UseVisualStyleBackColor = False
        '
        'm2
        '
        Me.m2.BackColor = System.Drawing.Color.Transparent
        Me.m2.BackgroundImage = CType(resources.GetObject("m2.BackgroundImage"), System.Drawing.Image)
        Me.m2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.m2.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.m2.FlatAppearance.BorderSize = 0
        Me.m2.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.m2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.m2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.m2.Location = New System.Drawing.Point(926, 85)
        Me.m2.Name = "m2"
        Me.m2.Size = New System.Drawing.Size(76, 38)
        Me.m2.TabIndex = 17
        Me.m2.Tag = "2"
        Me.m2.Text = "Exit"
        Me.m2.UseVisualStyleBackColor = False
        '
        'm1
        '
        Me.m1.BackColor = System.Drawing.Color.Transparent
        Me.m1.BackgroundImage = CType(resources.GetObject("m1.BackgroundImage"), System.Drawing.Image)
        Me.m1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.m1.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.m1.FlatAppearance.BorderSize = 0
        Me.m1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.m1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.m1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.m1.Location = New System.Drawing.Point(926, 45)
        Me.m1.Name = "m1"
        Me.m1.Size = New System.Drawing.Size(76, 38)
        Me.m1.TabIndex = 16
        Me.m1.Tag = "1"
        Me.m1.Text = "Exit"
        Me.m1.UseVisualStyleBackColor = False
        '
        'HotkeyExit
        '
        Me.HotkeyExit.BackColor = System.Drawing.Color.Transparent
        Me.HotkeyExit.BackgroundImage = CType(resources.GetObject("HotkeyExit.BackgroundImage"), System.Drawing.Image)
        Me.HotkeyExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.HotkeyExit.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.HotkeyExit.FlatAppearance.BorderSize = 0
        Me.HotkeyExit.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.HotkeyExit.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.HotkeyExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.HotkeyExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HotkeyExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HotkeyExit.Image = CType(resources.GetObject("HotkeyExit.Image"), System.Drawing.Image)
        Me.HotkeyExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HotkeyExit.Location = New System.Drawing.Point(926, 5)
        Me.HotkeyExit.Name = "HotkeyExit"
        Me.HotkeyExit.Size = New System.Drawing.Size(76, 38)
        Me.HotkeyExit.TabIndex = 15
        Me.HotkeyExit.Text = "Hot" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " Keys"
        Me.HotkeyExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HotkeyExit.UseVisualStyleBackColor = False
        '
        'b40
        '
        Me.b40.BackColor = System.Drawing.Color.Transparent
        Me.b40.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b40.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b40.FlatAppearance.BorderSize = 2
        Me.b40.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b40.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b40.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b40.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b40.Location = New System.Drawing.Point(811, 165)
        Me.b40.Name = "b40"
        Me.b40.Size = New System.Drawing.Size(112, 38)
        Me.b40.TabIndex = 48
        Me.b40.Tag = "40"
        Me.b40.Text = "Button"
        Me.b40.UseVisualStyleBackColor = False
        '
        'b39
        '
        Me.b39.BackColor = System.Drawing.Color.Transparent
        Me.b39.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b39.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b39.FlatAppearance.BorderSize = 2
        Me.b39.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b39.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b39.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b39.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b39.Location = New System.Drawing.Point(696, 165)
        Me.b39.Name = "b39"
        Me.b39.Size = New System.Drawing.Size(112, 38)
        Me.b39.TabIndex = 47
        Me.b39.Tag = "39"
        Me.b39.Text = "Button"
        Me.b39.UseVisualStyleBackColor = False
        '
        'b38
        '
        Me.b38.BackColor = System.Drawing.Color.Transparent
        Me.b38.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b38.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b38.FlatAppearance.BorderSize = 2
        Me.b38.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b38.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b38.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b38.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b38.Location = New System.Drawing.Point(581, 165)
    End Sub
End Class
End Namespace
