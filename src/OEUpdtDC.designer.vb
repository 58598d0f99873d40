Partial Class OEUpdtDC
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OEUpdtDC))
        Me.lblLine = New System.Windows.Forms.Label
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.txtMessage = New System.Windows.Forms.ToolStripStatusLabel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabControl2 = New System.Windows.Forms.TabControl
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.stockqty = New System.Windows.Forms.TextBox
        Me.txtstockqty = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.tqty = New System.Windows.Forms.TextBox
        Me.pkngunit = New System.Windows.Forms.TextBox
        Me.txtmeasunit = New System.Windows.Forms.Label
        Me.measunit = New System.Windows.Forms.TextBox
        Me.txtpkngunit = New System.Windows.Forms.Label
        Me.txtpacksize = New System.Windows.Forms.Label
        Me.packsize = New System.Windows.Forms.TextBox
        Me.GridStock = New System.Windows.Forms.DataGridView
        Me.itemcode = New System.Windows.Forms.TextBox
        Me.itemdesc = New System.Windows.Forms.TextBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.BAdd1 = New System.Windows.Forms.Button
        Me.BDel1 = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.sunitcode = New System.Windows.Forms.TextBox
        Me.sunitprefix = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.sunitdesc = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.refno = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.remarks = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.brancode = New System.Windows.Forms.TextBox
        Me.vochdate = New System.Windows.Forms.DateTimePicker
        Me.vochtype = New System.Windows.Forms.TextBox
        Me.vochno = New System.Windows.Forms.TextBox
        Me.linkvochno = New System.Windows.Forms.TextBox
        Me.locaprefix = New System.Windows.Forms.TextBox
        Me.locacode = New System.Windows.Forms.TextBox
        Me.txtsunitdesc = New System.Windows.Forms.Label
        Me.locadesc = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.prtyname = New System.Windows.Forms.TextBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.telno = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.spercode = New System.Windows.Forms.TextBox
        Me.sperdesc = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.h_corrcode = New System.Windows.Forms.Button
        Me.corrcode = New System.Windows.Forms.TextBox
        Me.pickQuote = New System.Windows.Forms.Button
        Me.txtquote = New System.Windows.Forms.Label
        Me.squoteno = New System.Windows.Forms.TextBox
        Me.isCancel = New System.Windows.Forms.Label
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.cmdSwBranch = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.cmdNew = New System.Windows.Forms.ToolStripButton
        Me.cmdEdt = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.cmdSav = New System.Windows.Forms.ToolStripButton
        Me.cmdRev = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.cmdDel = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.cmdFind = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.cmdPrev = New System.Windows.Forms.ToolStripButton
        Me.cmdNext = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.cmdPrvw = New System.Windows.Forms.ToolStripButton
        Me.cmdPrnt = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.cmdExt = New System.Windows.Forms.ToolStripButton
        Me.MenuStrip = New System.Windows.Forms.MenuStrip
        Me.GeneralLedgerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CompanyProfileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusStrip1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        CType(Me.GridStock, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        Me.MenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblLine
        '
        Me.lblLine.BackColor = System.Drawing.Color.Navy
        Me.lblLine.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblLine.Location = New System.Drawing.Point(0, 0)
        Me.lblLine.Name = "lblLine"
        Me.lblLine.Size = New System.Drawing.Size(959, 3)
        Me.lblLine.TabIndex = 1
        Me.lblLine.Text = "Label1"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.txtMessage})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 647)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusStrip1.Size = New System.Drawing.Size(959, 22)
        Me.StatusStrip1.TabIndex = 5
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'txtMessage
        '
        Me.txtMessage.ForeColor = System.Drawing.Color.Red
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.Size = New System.Drawing.Size(53, 17)
        Me.txtMessage.Text = "Message"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.TabControl1)
        Me.Panel2.Controls.Add(Me.ToolStrip)
        Me.Panel2.Controls.Add(Me.MenuStrip)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(959, 644)
        Me.Panel2.TabIndex = 6
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 62)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(959, 582)
        Me.TabControl1.TabIndex = 10
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.TabControl2)
        Me.TabPage1.Controls.Add(Me.Panel3)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(951, 556)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Transaction"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage2)
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl2.Location = New System.Drawing.Point(3, 199)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(945, 354)
        Me.TabControl2.TabIndex = 9
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.DataGridView1)
        Me.TabPage2.Controls.Add(Me.Panel5)
        Me.TabPage2.Controls.Add(Me.Panel4)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(937, 328)
        Me.TabPage2.TabIndex = 0
        Me.TabPage2.Text = "Items"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 31)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(931, 146)
        Me.DataGridView1.TabIndex = 278
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Lavender
        Me.Panel5.Controls.Add(Me.stockqty)
        Me.Panel5.Controls.Add(Me.txtstockqty)
        Me.Panel5.Controls.Add(Me.Label2)
        Me.Panel5.Controls.Add(Me.tqty)
        Me.Panel5.Controls.Add(Me.pkngunit)
        Me.Panel5.Controls.Add(Me.txtmeasunit)
        Me.Panel5.Controls.Add(Me.measunit)
        Me.Panel5.Controls.Add(Me.txtpkngunit)
        Me.Panel5.Controls.Add(Me.txtpacksize)
        Me.Panel5.Controls.Add(Me.packsize)
        Me.Panel5.Controls.Add(Me.GridStock)
        Me.Panel5.Controls.Add(Me.itemcode)
        Me.Panel5.Controls.Add(Me.itemdesc)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel5.Location = New System.Drawing.Point(3, 177)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(931, 148)
        Me.Panel5.TabIndex = 277
        '
        'stockqty
        '
        Me.stockqty.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.stockqty.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.stockqty.BackColor = System.Drawing.Color.Lavender
        Me.stockqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.stockqty.ForeColor = System.Drawing.Color.Black
        Me.stockqty.Location = New System.Drawing.Point(223, 3)
        Me.stockqty.MaxLength = 0
        Me.stockqty.Multiline = True
        Me.stockqty.Name = "stockqty"
        Me.stockqty.Size = New System.Drawing.Size(62, 20)
        Me.stockqty.TabIndex = 487
        Me.stockqty.TabStop = False
        Me.stockqty.Visible = False
        '
        'txtstockqty
        '
        Me.txtstockqty.AutoSize = True
        Me.txtstockqty.Location = New System.Drawing.Point(187, 8)
        Me.txtstockqty.Name = "txtstockqty"
        Me.txtstockqty.Size = New System.Drawing.Size(35, 13)
        Me.txtstockqty.TabIndex = 486
        Me.txtstockqty.Text = "Stock"
        Me.txtstockqty.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(685, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(107, 13)
        Me.Label2.TabIndex = 464
        Me.Label2.Text = "Total Quantity :"
        '
        'tqty
        '
        Me.tqty.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.tqty.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.tqty.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tqty.ForeColor = System.Drawing.Color.Black
        Me.tqty.Location = New System.Drawing.Point(801, 10)
        Me.tqty.MaxLength = 20
        Me.tqty.Name = "tqty"
        Me.tqty.ReadOnly = True
        Me.tqty.Size = New System.Drawing.Size(111, 22)
        Me.tqty.TabIndex = 463
        Me.tqty.TabStop = False
        Me.tqty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'pkngunit
        '
        Me.pkngunit.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.pkngunit.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.pkngunit.BackColor = System.Drawing.Color.Lavender
        Me.pkngunit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pkngunit.Location = New System.Drawing.Point(382, 54)
        Me.pkngunit.MaxLength = 15
        Me.pkngunit.Name = "pkngunit"
        Me.pkngunit.ReadOnly = True
        Me.pkngunit.Size = New System.Drawing.Size(70, 22)
        Me.pkngunit.TabIndex = 462
        Me.pkngunit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.pkngunit.Visible = False
        '
        'txtmeasunit
        '
        Me.txtmeasunit.AutoSize = True
        Me.txtmeasunit.Location = New System.Drawing.Point(301, 115)
        Me.txtmeasunit.Name = "txtmeasunit"
        Me.txtmeasunit.Size = New System.Drawing.Size(61, 13)
        Me.txtmeasunit.TabIndex = 461
        Me.txtmeasunit.Text = "Loose Unit:"
        Me.txtmeasunit.Visible = False
        '
        'measunit
        '
        Me.measunit.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.measunit.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.measunit.BackColor = System.Drawing.Color.Lavender
        Me.measunit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.measunit.Location = New System.Drawing.Point(382, 110)
        Me.measunit.MaxLength = 15
        Me.measunit.Name = "measunit"
        Me.measunit.ReadOnly = True
        Me.measunit.Size = New System.Drawing.Size(70, 22)
        Me.measunit.TabIndex = 458
        Me.measunit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.measunit.Visible = False
        '
        'txtpkngunit
        '
        Me.txtpkngunit.AutoSize = True
        Me.txtpkngunit.Location = New System.Drawing.Point(301, 59)
        Me.txtpkngunit.Name = "txtpkngunit"
        Me.txtpkngunit.Size = New System.Drawing.Size(71, 13)
        Me.txtpkngunit.TabIndex = 460
        Me.txtpkngunit.Text = "Packing Unit:"
        Me.txtpkngunit.Visible = False
        '
        'txtpacksize
        '
        Me.txtpacksize.AutoSize = True
        Me.txtpacksize.Location = New System.Drawing.Point(301, 87)
        Me.txtpacksize.Name = "txtpacksize"
        Me.txtpacksize.Size = New System.Drawing.Size(75, 13)
        Me.txtpacksize.TabIndex = 459
        Me.txtpacksize.Text = "Units/Packing"
        Me.txtpacksize.Visible = False
        '
        'packsize
        '
        Me.packsize.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.packsize.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.packsize.BackColor = System.Drawing.Color.Lavender
        Me.packsize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.packsize.Location = New System.Drawing.Point(382, 82)
        Me.packsize.MaxLength = 15
        Me.packsize.Name = "packsize"
        Me.packsize.ReadOnly = True
        Me.packsize.Size = New System.Drawing.Size(70, 22)
        Me.packsize.TabIndex = 457
        Me.packsize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.packsize.Visible = False
        '
        'GridStock
        '
        Me.GridStock.BackgroundColor = System.Drawing.Color.Lavender
        Me.GridStock.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridStock.Location = New System.Drawing.Point(3, 54)
        Me.GridStock.Name = "GridStock"
        Me.GridStock.ReadOnly = True
        Me.GridStock.Size = New System.Drawing.Size(282, 81)
        Me.GridStock.TabIndex = 456
        Me.GridStock.Visible = False
        '
        'itemcode
        '
        Me.itemcode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.itemcode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.itemcode.BackColor = System.Drawing.Color.Lavender
        Me.itemcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.itemcode.ForeColor = System.Drawing.Color.Black
        Me.itemcode.Location = New System.Drawing.Point(3, 6)
        Me.itemcode.MaxLength = 0
        Me.itemcode.Multiline = True
        Me.itemcode.Name = "itemcode"
        Me.itemcode.Size = New System.Drawing.Size(96, 20)
        Me.itemcode.TabIndex = 451
        Me.itemcode.TabStop = False
        Me.itemcode.Visible = False
        '
        'itemdesc
        '
        Me.itemdesc.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.itemdesc.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.itemdesc.BackColor = System.Drawing.Color.Lavender
        Me.itemdesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.itemdesc.ForeColor = System.Drawing.Color.Black
        Me.itemdesc.Location = New System.Drawing.Point(3, 28)
        Me.itemdesc.MaxLength = 0
        Me.itemdesc.Multiline = True
        Me.itemdesc.Name = "itemdesc"
        Me.itemdesc.Size = New System.Drawing.Size(282, 20)
        Me.itemdesc.TabIndex = 450
        Me.itemdesc.TabStop = False
        Me.itemdesc.Visible = False
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Lavender
        Me.Panel4.Controls.Add(Me.BAdd1)
        Me.Panel4.Controls.Add(Me.BDel1)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(3, 3)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(931, 28)
        Me.Panel4.TabIndex = 11
        '
        'BAdd1
        '
        Me.BAdd1.BackColor = System.Drawing.Color.Gold
        Me.BAdd1.Location = New System.Drawing.Point(1, 3)
        Me.BAdd1.Name = "BAdd1"
        Me.BAdd1.Size = New System.Drawing.Size(63, 23)
        Me.BAdd1.TabIndex = 22
        Me.BAdd1.TabStop = False
        Me.BAdd1.Text = "&Add-Row"
        Me.BAdd1.UseVisualStyleBackColor = False
        '
        'BDel1
        '
        Me.BDel1.BackColor = System.Drawing.Color.Gold
        Me.BDel1.Location = New System.Drawing.Point(65, 3)
        Me.BDel1.Name = "BDel1"
        Me.BDel1.Size = New System.Drawing.Size(63, 23)
        Me.BDel1.TabIndex = 23
        Me.BDel1.TabStop = False
        Me.BDel1.Text = "De&l-Row"
        Me.BDel1.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Lavender
        Me.Panel3.Controls.Add(Me.sunitcode)
        Me.Panel3.Controls.Add(Me.sunitprefix)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.sunitdesc)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.refno)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.remarks)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.Label13)
        Me.Panel3.Controls.Add(Me.brancode)
        Me.Panel3.Controls.Add(Me.vochdate)
        Me.Panel3.Controls.Add(Me.vochtype)
        Me.Panel3.Controls.Add(Me.vochno)
        Me.Panel3.Controls.Add(Me.linkvochno)
        Me.Panel3.Controls.Add(Me.locaprefix)
        Me.Panel3.Controls.Add(Me.locacode)
        Me.Panel3.Controls.Add(Me.txtsunitdesc)
        Me.Panel3.Controls.Add(Me.locadesc)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.prtyname)
        Me.Panel3.Controls.Add(Me.Label32)
        Me.Panel3.Controls.Add(Me.telno)
        Me.Panel3.Controls.Add(Me.Label33)
        Me.Panel3.Controls.Add(Me.spercode)
        Me.Panel3.Controls.Add(Me.sperdesc)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.h_corrcode)
        Me.Panel3.Controls.Add(Me.corrcode)
        Me.Panel3.Controls.Add(Me.pickQuote)
        Me.Panel3.Controls.Add(Me.txtquote)
        Me.Panel3.Controls.Add(Me.squoteno)
        Me.Panel3.Controls.Add(Me.isCancel)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(3, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(945, 196)
        Me.Panel3.TabIndex = 3
        '
        'sunitcode
        '
        Me.sunitcode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.sunitcode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.sunitcode.BackColor = System.Drawing.Color.WhiteSmoke
        Me.sunitcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sunitcode.ForeColor = System.Drawing.Color.Black
        Me.sunitcode.Location = New System.Drawing.Point(454, 63)
        Me.sunitcode.MaxLength = 0
        Me.sunitcode.Name = "sunitcode"
        Me.sunitcode.ReadOnly = True
        Me.sunitcode.Size = New System.Drawing.Size(40, 22)
        Me.sunitcode.TabIndex = 442
        Me.sunitcode.TabStop = False
        Me.sunitcode.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.sunitcode.Visible = False
        '
        'sunitprefix
        '
        Me.sunitprefix.BackColor = System.Drawing.Color.WhiteSmoke
        Me.sunitprefix.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.sunitprefix.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sunitprefix.Location = New System.Drawing.Point(370, 62)
        Me.sunitprefix.MaxLength = 0
        Me.sunitprefix.Name = "sunitprefix"
        Me.sunitprefix.ReadOnly = True
        Me.sunitprefix.Size = New System.Drawing.Size(78, 20)
        Me.sunitprefix.TabIndex = 441
        Me.sunitprefix.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Maroon
        Me.Label3.Location = New System.Drawing.Point(16, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 17)
        Me.Label3.TabIndex = 440
        Me.Label3.Text = "Sales Unit"
        '
        'sunitdesc
        '
        Me.sunitdesc.BackColor = System.Drawing.SystemColors.Info
        Me.sunitdesc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.sunitdesc.FormattingEnabled = True
        Me.sunitdesc.Location = New System.Drawing.Point(105, 62)
        Me.sunitdesc.Name = "sunitdesc"
        Me.sunitdesc.Size = New System.Drawing.Size(259, 21)
        Me.sunitdesc.TabIndex = 439
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(575, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 13)
        Me.Label5.TabIndex = 437
        Me.Label5.Text = "Reference"
        '
        'refno
        '
        Me.refno.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.refno.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.refno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.refno.Location = New System.Drawing.Point(667, 64)
        Me.refno.MaxLength = 25
        Me.refno.Name = "refno"
        Me.refno.Size = New System.Drawing.Size(252, 22)
        Me.refno.TabIndex = 434
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(575, 115)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(49, 13)
        Me.Label6.TabIndex = 436
        Me.Label6.Text = "Remarks"
        '
        'remarks
        '
        Me.remarks.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.remarks.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.remarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.remarks.Location = New System.Drawing.Point(667, 93)
        Me.remarks.MaxLength = 100
        Me.remarks.Multiline = True
        Me.remarks.Name = "remarks"
        Me.remarks.Size = New System.Drawing.Size(252, 56)
        Me.remarks.TabIndex = 435
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(575, 42)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(82, 13)
        Me.Label8.TabIndex = 433
        Me.Label8.Text = "Document Date"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(575, 13)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(76, 13)
        Me.Label13.TabIndex = 432
        Me.Label13.Text = "Document No."
        '
        'brancode
        '
        Me.brancode.BackColor = System.Drawing.Color.WhiteSmoke
        Me.brancode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.brancode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.brancode.Location = New System.Drawing.Point(667, 10)
        Me.brancode.MaxLength = 0
        Me.brancode.Name = "brancode"
        Me.brancode.ReadOnly = True
        Me.brancode.Size = New System.Drawing.Size(29, 20)
        Me.brancode.TabIndex = 431
        Me.brancode.TabStop = False
        '
        'vochdate
        '
        Me.vochdate.CustomFormat = "dd/MMM/yyyy"
        Me.vochdate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.vochdate.Location = New System.Drawing.Point(667, 38)
        Me.vochdate.Name = "vochdate"
        Me.vochdate.Size = New System.Drawing.Size(111, 20)
        Me.vochdate.TabIndex = 428
        '
        'vochtype
        '
        Me.vochtype.BackColor = System.Drawing.Color.WhiteSmoke
        Me.vochtype.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.vochtype.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vochtype.Location = New System.Drawing.Point(753, 9)
        Me.vochtype.MaxLength = 0
        Me.vochtype.Name = "vochtype"
        Me.vochtype.ReadOnly = True
        Me.vochtype.Size = New System.Drawing.Size(42, 20)
        Me.vochtype.TabIndex = 429
        Me.vochtype.TabStop = False
        '
        'vochno
        '
        Me.vochno.BackColor = System.Drawing.Color.WhiteSmoke
        Me.vochno.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.vochno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vochno.Location = New System.Drawing.Point(801, 9)
        Me.vochno.MaxLength = 0
        Me.vochno.Name = "vochno"
        Me.vochno.ReadOnly = True
        Me.vochno.Size = New System.Drawing.Size(118, 20)
        Me.vochno.TabIndex = 430
        Me.vochno.TabStop = False
        '
        'linkvochno
        '
        Me.linkvochno.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.linkvochno.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.linkvochno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.linkvochno.Location = New System.Drawing.Point(1033, 34)
        Me.linkvochno.MaxLength = 0
        Me.linkvochno.Name = "linkvochno"
        Me.linkvochno.ReadOnly = True
        Me.linkvochno.Size = New System.Drawing.Size(30, 20)
        Me.linkvochno.TabIndex = 425
        Me.linkvochno.TabStop = False
        Me.linkvochno.Visible = False
        '
        'locaprefix
        '
        Me.locaprefix.BackColor = System.Drawing.Color.WhiteSmoke
        Me.locaprefix.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.locaprefix.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.locaprefix.Location = New System.Drawing.Point(370, 8)
        Me.locaprefix.MaxLength = 0
        Me.locaprefix.Name = "locaprefix"
        Me.locaprefix.ReadOnly = True
        Me.locaprefix.Size = New System.Drawing.Size(78, 20)
        Me.locaprefix.TabIndex = 424
        Me.locaprefix.TabStop = False
        '
        'locacode
        '
        Me.locacode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.locacode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.locacode.BackColor = System.Drawing.Color.WhiteSmoke
        Me.locacode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.locacode.ForeColor = System.Drawing.Color.Black
        Me.locacode.Location = New System.Drawing.Point(370, 33)
        Me.locacode.MaxLength = 0
        Me.locacode.Name = "locacode"
        Me.locacode.ReadOnly = True
        Me.locacode.Size = New System.Drawing.Size(78, 22)
        Me.locacode.TabIndex = 423
        Me.locacode.TabStop = False
        Me.locacode.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.locacode.Visible = False
        '
        'txtsunitdesc
        '
        Me.txtsunitdesc.AutoSize = True
        Me.txtsunitdesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsunitdesc.ForeColor = System.Drawing.Color.Maroon
        Me.txtsunitdesc.Location = New System.Drawing.Point(4, 11)
        Me.txtsunitdesc.Name = "txtsunitdesc"
        Me.txtsunitdesc.Size = New System.Drawing.Size(97, 17)
        Me.txtsunitdesc.TabIndex = 422
        Me.txtsunitdesc.Text = "Select Store"
        '
        'locadesc
        '
        Me.locadesc.BackColor = System.Drawing.SystemColors.Info
        Me.locadesc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.locadesc.FormattingEnabled = True
        Me.locadesc.Location = New System.Drawing.Point(105, 9)
        Me.locadesc.Name = "locadesc"
        Me.locadesc.Size = New System.Drawing.Size(259, 21)
        Me.locadesc.TabIndex = 421
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(67, 151)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 420
        Me.Label1.Text = "Name"
        '
        'prtyname
        '
        Me.prtyname.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.prtyname.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.prtyname.BackColor = System.Drawing.Color.WhiteSmoke
        Me.prtyname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.prtyname.Location = New System.Drawing.Point(105, 146)
        Me.prtyname.MaxLength = 50
        Me.prtyname.Multiline = True
        Me.prtyname.Name = "prtyname"
        Me.prtyname.ReadOnly = True
        Me.prtyname.Size = New System.Drawing.Size(343, 20)
        Me.prtyname.TabIndex = 414
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(38, 173)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(64, 13)
        Me.Label32.TabIndex = 418
        Me.Label32.Text = "Contact No."
        '
        'telno
        '
        Me.telno.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.telno.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.telno.BackColor = System.Drawing.Color.WhiteSmoke
        Me.telno.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.telno.ForeColor = System.Drawing.Color.Black
        Me.telno.Location = New System.Drawing.Point(105, 169)
        Me.telno.MaxLength = 50
        Me.telno.Name = "telno"
        Me.telno.ReadOnly = True
        Me.telno.Size = New System.Drawing.Size(343, 21)
        Me.telno.TabIndex = 415
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(51, 124)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(51, 13)
        Me.Label33.TabIndex = 417
        Me.Label33.Text = "Customer"
        '
        'spercode
        '
        Me.spercode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.spercode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.spercode.BackColor = System.Drawing.Color.WhiteSmoke
        Me.spercode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.spercode.ForeColor = System.Drawing.Color.Black
        Me.spercode.Location = New System.Drawing.Point(855, 35)
        Me.spercode.MaxLength = 0
        Me.spercode.Name = "spercode"
        Me.spercode.ReadOnly = True
        Me.spercode.Size = New System.Drawing.Size(64, 22)
        Me.spercode.TabIndex = 412
        Me.spercode.TabStop = False
        Me.spercode.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.spercode.Visible = False
        '
        'sperdesc
        '
        Me.sperdesc.BackColor = System.Drawing.SystemColors.Info
        Me.sperdesc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.sperdesc.FormattingEnabled = True
        Me.sperdesc.Location = New System.Drawing.Point(667, 161)
        Me.sperdesc.Name = "sperdesc"
        Me.sperdesc.Size = New System.Drawing.Size(252, 21)
        Me.sperdesc.TabIndex = 411
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(580, 165)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(79, 13)
        Me.Label4.TabIndex = 413
        Me.Label4.Text = "Representative"
        '
        'h_corrcode
        '
        Me.h_corrcode.BackColor = System.Drawing.Color.DarkGray
        Me.h_corrcode.Location = New System.Drawing.Point(208, 119)
        Me.h_corrcode.Name = "h_corrcode"
        Me.h_corrcode.Size = New System.Drawing.Size(21, 25)
        Me.h_corrcode.TabIndex = 410
        Me.h_corrcode.TabStop = False
        Me.h_corrcode.Text = ">"
        Me.h_corrcode.UseVisualStyleBackColor = False
        '
        'corrcode
        '
        Me.corrcode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.corrcode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.corrcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.corrcode.Location = New System.Drawing.Point(105, 120)
        Me.corrcode.MaxLength = 15
        Me.corrcode.Name = "corrcode"
        Me.corrcode.Size = New System.Drawing.Size(105, 22)
        Me.corrcode.TabIndex = 409
        '
        'pickQuote
        '
        Me.pickQuote.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pickQuote.Location = New System.Drawing.Point(358, 91)
        Me.pickQuote.Name = "pickQuote"
        Me.pickQuote.Size = New System.Drawing.Size(90, 27)
        Me.pickQuote.TabIndex = 390
        Me.pickQuote.TabStop = False
        Me.pickQuote.Text = "Pick-Quote"
        Me.pickQuote.UseVisualStyleBackColor = False
        '
        'txtquote
        '
        Me.txtquote.AutoSize = True
        Me.txtquote.Location = New System.Drawing.Point(16, 100)
        Me.txtquote.Name = "txtquote"
        Me.txtquote.Size = New System.Drawing.Size(88, 13)
        Me.txtquote.TabIndex = 363
        Me.txtquote.Text = "Sales Quotation :"
        '
        'squoteno
        '
        Me.squoteno.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.squoteno.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.squoteno.BackColor = System.Drawing.Color.Lavender
        Me.squoteno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.squoteno.Location = New System.Drawing.Point(105, 95)
        Me.squoteno.MaxLength = 15
        Me.squoteno.Name = "squoteno"
        Me.squoteno.ReadOnly = True
        Me.squoteno.Size = New System.Drawing.Size(247, 22)
        Me.squoteno.TabIndex = 2
        '
        'isCancel
        '
        Me.isCancel.AutoSize = True
        Me.isCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.isCancel.ForeColor = System.Drawing.Color.Red
        Me.isCancel.Location = New System.Drawing.Point(490, 10)
        Me.isCancel.Name = "isCancel"
        Me.isCancel.Size = New System.Drawing.Size(79, 13)
        Me.isCancel.TabIndex = 359
        Me.isCancel.Text = "CANCELLED"
        Me.isCancel.Visible = False
        '
        'ToolStrip
        '
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdSwBranch, Me.ToolStripSeparator7, Me.cmdNew, Me.cmdEdt, Me.ToolStripSeparator1, Me.cmdSav, Me.cmdRev, Me.ToolStripSeparator2, Me.cmdDel, Me.ToolStripSeparator3, Me.cmdFind, Me.ToolStripSeparator5, Me.cmdPrev, Me.cmdNext, Me.ToolStripSeparator4, Me.cmdPrvw, Me.cmdPrnt, Me.ToolStripSeparator8, Me.cmdExt})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(959, 38)
        Me.ToolStrip.TabIndex = 9
        Me.ToolStrip.TabStop = True
        Me.ToolStrip.Text = "ToolStrip"
        '
        'cmdSwBranch
        '
        Me.cmdSwBranch.Image = CType(resources.GetObject("cmdSwBranch.Image"), System.Drawing.Image)
        Me.cmdSwBranch.ImageTransparentColor = System.Drawing.Color.Black
        Me.cmdSwBranch.Name = "cmdSwBranch"
        Me.cmdSwBranch.Size = New System.Drawing.Size(86, 35)
        Me.cmdSwBranch.Tag = "F01-03"
        Me.cmdSwBranch.Text = "S&witch Branch"
        Me.cmdSwBranch.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 38)
        '
        'cmdNew
        '
        Me.cmdNew.AutoSize = False
        Me.cmdNew.Image = CType(resources.GetObject("cmdNew.Image"), System.Drawing.Image)
        Me.cmdNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.Size = New System.Drawing.Size(40, 33)
        Me.cmdNew.Tag = "F01-08"
        Me.cmdNew.Text = "&New"
        Me.cmdNew.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'cmdEdt
        '
        Me.cmdEdt.AutoSize = False
        Me.cmdEdt.Image = CType(resources.GetObject("cmdEdt.Image"), System.Drawing.Image)
        Me.cmdEdt.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdEdt.Name = "cmdEdt"
        Me.cmdEdt.Size = New System.Drawing.Size(40, 33)
        Me.cmdEdt.Text = "&Edit"
        Me.cmdEdt.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 38)
        '
        'cmdSav
        '
        Me.cmdSav.AutoSize = False
        Me.cmdSav.Image = CType(resources.GetObject("cmdSav.Image"), System.Drawing.Image)
        Me.cmdSav.ImageTransparentColor = System.Drawing.Color.Black
        Me.cmdSav.Name = "cmdSav"
        Me.cmdSav.Size = New System.Drawing.Size(40, 33)
        Me.cmdSav.Tag = "F01-04"
        Me.cmdSav.Text = "&Save"
        Me.cmdSav.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'cmdRev
        '
        Me.cmdRev.AutoSize = False
        Me.cmdRev.Image = CType(resources.GetObject("cmdRev.Image"), System.Drawing.Image)
        Me.cmdRev.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdRev.Name = "cmdRev"
        Me.cmdRev.Size = New System.Drawing.Size(40, 33)
        Me.cmdRev.Tag = "F01-06"
        Me.cmdRev.Text = "&Undo"
        Me.cmdRev.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 38)
        '
        'cmdDel
        '
        Me.cmdDel.AutoSize = False
        Me.cmdDel.Image = CType(resources.GetObject("cmdDel.Image"), System.Drawing.Image)
        Me.cmdDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdDel.Name = "cmdDel"
        Me.cmdDel.Size = New System.Drawing.Size(40, 33)
        Me.cmdDel.Tag = "E01-02"
        Me.cmdDel.Text = "&Delete"
        Me.cmdDel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 38)
        '
        'cmdFind
        '
        Me.cmdFind.AutoSize = False
        Me.cmdFind.Image = CType(resources.GetObject("cmdFind.Image"), System.Drawing.Image)
        Me.cmdFind.ImageTransparentColor = System.Drawing.Color.Black
        Me.cmdFind.Name = "cmdFind"
        Me.cmdFind.Size = New System.Drawing.Size(40, 33)
        Me.cmdFind.Tag = "F01-02"
        Me.cmdFind.Text = "&Find"
        Me.cmdFind.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 38)
        '
        'cmdPrev
        '
        Me.cmdPrev.Image = CType(resources.GetObject("cmdPrev.Image"), System.Drawing.Image)
        Me.cmdPrev.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdPrev.Name = "cmdPrev"
        Me.cmdPrev.Size = New System.Drawing.Size(56, 35)
        Me.cmdPrev.Text = "P&revious"
        Me.cmdPrev.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'cmdNext
        '
        Me.cmdNext.Image = CType(resources.GetObject("cmdNext.Image"), System.Drawing.Image)
        Me.cmdNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(36, 35)
        Me.cmdNext.Text = "Nex&t"
        Me.cmdNext.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 38)
        '
        'cmdPrvw
        '
        Me.cmdPrvw.Image = CType(resources.GetObject("cmdPrvw.Image"), System.Drawing.Image)
        Me.cmdPrvw.ImageTransparentColor = System.Drawing.Color.Black
        Me.cmdPrvw.Name = "cmdPrvw"
        Me.cmdPrvw.Size = New System.Drawing.Size(81, 35)
        Me.cmdPrvw.Tag = "F01-07"
        Me.cmdPrvw.Text = "Print Original"
        Me.cmdPrvw.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'cmdPrnt
        '
        Me.cmdPrnt.Image = CType(resources.GetObject("cmdPrnt.Image"), System.Drawing.Image)
        Me.cmdPrnt.ImageTransparentColor = System.Drawing.Color.Black
        Me.cmdPrnt.Name = "cmdPrnt"
        Me.cmdPrnt.Size = New System.Drawing.Size(89, 35)
        Me.cmdPrnt.Tag = "F01-07"
        Me.cmdPrnt.Text = "Print Duplicate"
        Me.cmdPrnt.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 38)
        '
        'cmdExt
        '
        Me.cmdExt.AutoSize = False
        Me.cmdExt.Image = CType(resources.GetObject("cmdExt.Image"), System.Drawing.Image)
        Me.cmdExt.ImageTransparentColor = System.Drawing.Color.Black
        Me.cmdExt.Name = "cmdExt"
        Me.cmdExt.Size = New System.Drawing.Size(40, 33)
        Me.cmdExt.Tag = "F01-03"
        Me.cmdExt.Text = "&Close"
        Me.cmdExt.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'MenuStrip
        '
        Me.MenuStrip.BackColor = System.Drawing.Color.Lavender
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GeneralLedgerToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(959, 24)
        Me.MenuStrip.TabIndex = 8
        Me.MenuStrip.Text = "MenuStrip"
        '
        'GeneralLedgerToolStripMenuItem
        '
        Me.GeneralLedgerToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CompanyProfileToolStripMenuItem, Me.ToolStripSeparator10, Me.ExitToolStripMenuItem2})
        Me.GeneralLedgerToolStripMenuItem.Name = "GeneralLedgerToolStripMenuItem"
        Me.GeneralLedgerToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.GeneralLedgerToolStripMenuItem.Text = "&File"
        '
        'CompanyProfileToolStripMenuItem
        '
        Me.CompanyProfileToolStripMenuItem.Name = "CompanyProfileToolStripMenuItem"
        Me.CompanyProfileToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.CompanyProfileToolStripMenuItem.Text = "Export to Excel"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(149, 6)
        '
        'ExitToolStripMenuItem2
        '
        Me.ExitToolStripMenuItem2.Name = "ExitToolStripMenuItem2"
        Me.ExitToolStripMenuItem2.Size = New System.Drawing.Size(152, 22)
        Me.ExitToolStripMenuItem2.Text = "E&xit"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(38, 20)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'OEUpdtDC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(959, 669)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.lblLine)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "OEUpdtDC"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.GridStock, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
