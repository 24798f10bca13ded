<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class POUpdtPUR
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(POUpdtPUR))
        Me.lblLine = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.txtMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tstaxamnt = New System.Windows.Forms.TextBox()
        Me.txtcartcode = New System.Windows.Forms.Label()
        Me.h_cartcode = New System.Windows.Forms.Button()
        Me.cartcode = New System.Windows.Forms.TextBox()
        Me.cartdesc = New System.Windows.Forms.TextBox()
        Me.pkngunit = New System.Windows.Forms.TextBox()
        Me.txtwtpunit = New System.Windows.Forms.Label()
        Me.wtpunit = New System.Windows.Forms.TextBox()
        Me.txtpkngunit = New System.Windows.Forms.Label()
        Me.txtpacksize = New System.Windows.Forms.Label()
        Me.packsize = New System.Windows.Forms.TextBox()
        Me.GridStock = New System.Windows.Forms.DataGridView()
        Me.stockqty = New System.Windows.Forms.TextBox()
        Me.txtstockqty = New System.Windows.Forms.Label()
        Me.locacode = New System.Windows.Forms.TextBox()
        Me.txtlocacode = New System.Windows.Forms.Label()
        Me.itemcode = New System.Windows.Forms.TextBox()
        Me.itemdesc = New System.Windows.Forms.TextBox()
        Me.invdiscp = New System.Windows.Forms.TextBox()
        Me.invdisca = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.nnetamnt = New System.Windows.Forms.TextBox()
        Me.cartamnt = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tnetamnt = New System.Windows.Forms.TextBox()
        Me.tamount = New System.Windows.Forms.TextBox()
        Me.tdiscamnt = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.BAdd1 = New System.Windows.Forms.Button()
        Me.BDel1 = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.vatno = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.refno = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.remarks = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.brancode = New System.Windows.Forms.TextBox()
        Me.vochdate = New System.Windows.Forms.DateTimePicker()
        Me.vochtype = New System.Windows.Forms.TextBox()
        Me.vochno = New System.Windows.Forms.TextBox()
        Me.linkvochno = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.prtyname = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.telno = New System.Windows.Forms.TextBox()
        Me.address = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.h_corrcode = New System.Windows.Forms.Button()
        Me.corrcode = New System.Windows.Forms.TextBox()
        Me.ReturnsExist = New System.Windows.Forms.Label()
        Me.pickPONO = New System.Windows.Forms.Button()
        Me.txtpono = New System.Windows.Forms.Label()
        Me.porno = New System.Windows.Forms.TextBox()
        Me.isCancel = New System.Windows.Forms.Label()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.cmdSwBranch = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdNew = New System.Windows.Forms.ToolStripButton()
        Me.cmdEdt = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdSav = New System.Windows.Forms.ToolStripButton()
        Me.cmdRev = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdDel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdFind = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdPrint = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdPrev = New System.Windows.Forms.ToolStripButton()
        Me.cmdNext = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdExt = New System.Windows.Forms.ToolStripButton()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportToExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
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
        Me.lblLine.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLine.Name = "lblLine"
        Me.lblLine.Size = New System.Drawing.Size(1371, 4)
        Me.lblLine.TabIndex = 1
        Me.lblLine.Text = "Label1"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.txtMessage})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 725)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(2, 0, 19, 0)
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusStrip1.Size = New System.Drawing.Size(1371, 25)
        Me.StatusStrip1.TabIndex = 5
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'txtMessage
        '
        Me.txtMessage.ForeColor = System.Drawing.Color.Red
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.Size = New System.Drawing.Size(67, 20)
        Me.txtMessage.Text = "Message"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.TabControl1)
        Me.Panel2.Controls.Add(Me.ToolStrip)
        Me.Panel2.Controls.Add(Me.MenuStrip)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 4)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1371, 721)
        Me.Panel2.TabIndex = 6
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 75)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1371, 646)
        Me.TabControl1.TabIndex = 10
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.TabControl2)
        Me.TabPage1.Controls.Add(Me.Panel3)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage1.Size = New System.Drawing.Size(1363, 617)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Transaction"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage2)
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl2.Location = New System.Drawing.Point(4, 201)
        Me.TabControl2.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(1355, 412)
        Me.TabControl2.TabIndex = 9
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.DataGridView1)
        Me.TabPage2.Controls.Add(Me.Panel5)
        Me.TabPage2.Controls.Add(Me.Panel4)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage2.Size = New System.Drawing.Size(1347, 383)
        Me.TabPage2.TabIndex = 0
        Me.TabPage2.Text = "Items"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(4, 38)
        Me.DataGridView1.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersWidth = 51
        Me.DataGridView1.Size = New System.Drawing.Size(1339, 159)
        Me.DataGridView1.TabIndex = 278
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Lavender
        Me.Panel5.Controls.Add(Me.Label4)
        Me.Panel5.Controls.Add(Me.tstaxamnt)
        Me.Panel5.Controls.Add(Me.txtcartcode)
        Me.Panel5.Controls.Add(Me.h_cartcode)
        Me.Panel5.Controls.Add(Me.cartcode)
        Me.Panel5.Controls.Add(Me.cartdesc)
        Me.Panel5.Controls.Add(Me.pkngunit)
        Me.Panel5.Controls.Add(Me.txtwtpunit)
        Me.Panel5.Controls.Add(Me.wtpunit)
        Me.Panel5.Controls.Add(Me.txtpkngunit)
        Me.Panel5.Controls.Add(Me.txtpacksize)
        Me.Panel5.Controls.Add(Me.packsize)
        Me.Panel5.Controls.Add(Me.GridStock)
        Me.Panel5.Controls.Add(Me.stockqty)
        Me.Panel5.Controls.Add(Me.txtstockqty)
        Me.Panel5.Controls.Add(Me.locacode)
        Me.Panel5.Controls.Add(Me.txtlocacode)
        Me.Panel5.Controls.Add(Me.itemcode)
        Me.Panel5.Controls.Add(Me.itemdesc)
        Me.Panel5.Controls.Add(Me.invdiscp)
        Me.Panel5.Controls.Add(Me.invdisca)
        Me.Panel5.Controls.Add(Me.Label3)
        Me.Panel5.Controls.Add(Me.Label14)
        Me.Panel5.Controls.Add(Me.nnetamnt)
        Me.Panel5.Controls.Add(Me.cartamnt)
        Me.Panel5.Controls.Add(Me.Label9)
        Me.Panel5.Controls.Add(Me.tnetamnt)
        Me.Panel5.Controls.Add(Me.tamount)
        Me.Panel5.Controls.Add(Me.tdiscamnt)
        Me.Panel5.Controls.Add(Me.Label7)
        Me.Panel5.Controls.Add(Me.Label2)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel5.Location = New System.Drawing.Point(4, 197)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1339, 182)
        Me.Panel5.TabIndex = 277
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(1088, 14)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(117, 17)
        Me.Label4.TabIndex = 471
        Me.Label4.Text = "Add: Sales Tax"
        '
        'tstaxamnt
        '
        Me.tstaxamnt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.tstaxamnt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.tstaxamnt.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tstaxamnt.Enabled = False
        Me.tstaxamnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tstaxamnt.ForeColor = System.Drawing.Color.Black
        Me.tstaxamnt.Location = New System.Drawing.Point(1096, 30)
        Me.tstaxamnt.Margin = New System.Windows.Forms.Padding(4)
        Me.tstaxamnt.MaxLength = 50
        Me.tstaxamnt.Name = "tstaxamnt"
        Me.tstaxamnt.ReadOnly = True
        Me.tstaxamnt.Size = New System.Drawing.Size(109, 26)
        Me.tstaxamnt.TabIndex = 470
        Me.tstaxamnt.TabStop = False
        Me.tstaxamnt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcartcode
        '
        Me.txtcartcode.AutoSize = True
        Me.txtcartcode.BackColor = System.Drawing.Color.Transparent
        Me.txtcartcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcartcode.Location = New System.Drawing.Point(709, 116)
        Me.txtcartcode.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtcartcode.Name = "txtcartcode"
        Me.txtcartcode.Size = New System.Drawing.Size(65, 17)
        Me.txtcartcode.TabIndex = 469
        Me.txtcartcode.Text = "Cartage"
        '
        'h_cartcode
        '
        Me.h_cartcode.BackColor = System.Drawing.Color.DarkGray
        Me.h_cartcode.Location = New System.Drawing.Point(893, 110)
        Me.h_cartcode.Margin = New System.Windows.Forms.Padding(4)
        Me.h_cartcode.Name = "h_cartcode"
        Me.h_cartcode.Size = New System.Drawing.Size(28, 28)
        Me.h_cartcode.TabIndex = 467
        Me.h_cartcode.TabStop = False
        Me.h_cartcode.Text = ">"
        Me.h_cartcode.UseVisualStyleBackColor = False
        '
        'cartcode
        '
        Me.cartcode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cartcode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cartcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cartcode.Location = New System.Drawing.Point(787, 110)
        Me.cartcode.Margin = New System.Windows.Forms.Padding(4)
        Me.cartcode.MaxLength = 15
        Me.cartcode.Name = "cartcode"
        Me.cartcode.Size = New System.Drawing.Size(107, 26)
        Me.cartcode.TabIndex = 465
        '
        'cartdesc
        '
        Me.cartdesc.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cartdesc.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cartdesc.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cartdesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cartdesc.ForeColor = System.Drawing.Color.Black
        Me.cartdesc.Location = New System.Drawing.Point(921, 110)
        Me.cartdesc.Margin = New System.Windows.Forms.Padding(4)
        Me.cartdesc.MaxLength = 0
        Me.cartdesc.Multiline = True
        Me.cartdesc.Name = "cartdesc"
        Me.cartdesc.Size = New System.Drawing.Size(247, 24)
        Me.cartdesc.TabIndex = 468
        Me.cartdesc.TabStop = False
        '
        'pkngunit
        '
        Me.pkngunit.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.pkngunit.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.pkngunit.BackColor = System.Drawing.Color.Lavender
        Me.pkngunit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pkngunit.Location = New System.Drawing.Point(482, 70)
        Me.pkngunit.Margin = New System.Windows.Forms.Padding(4)
        Me.pkngunit.MaxLength = 15
        Me.pkngunit.Name = "pkngunit"
        Me.pkngunit.ReadOnly = True
        Me.pkngunit.Size = New System.Drawing.Size(92, 26)
        Me.pkngunit.TabIndex = 464
        Me.pkngunit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.pkngunit.Visible = False
        '
        'txtwtpunit
        '
        Me.txtwtpunit.AutoSize = True
        Me.txtwtpunit.Location = New System.Drawing.Point(402, 146)
        Me.txtwtpunit.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtwtpunit.Name = "txtwtpunit"
        Me.txtwtpunit.Size = New System.Drawing.Size(62, 17)
        Me.txtwtpunit.TabIndex = 463
        Me.txtwtpunit.Text = "Mtrs/Box"
        Me.txtwtpunit.Visible = False
        '
        'wtpunit
        '
        Me.wtpunit.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.wtpunit.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.wtpunit.BackColor = System.Drawing.Color.Lavender
        Me.wtpunit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.wtpunit.Location = New System.Drawing.Point(482, 139)
        Me.wtpunit.Margin = New System.Windows.Forms.Padding(4)
        Me.wtpunit.MaxLength = 15
        Me.wtpunit.Name = "wtpunit"
        Me.wtpunit.ReadOnly = True
        Me.wtpunit.Size = New System.Drawing.Size(92, 26)
        Me.wtpunit.TabIndex = 460
        Me.wtpunit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.wtpunit.Visible = False
        '
        'txtpkngunit
        '
        Me.txtpkngunit.AutoSize = True
        Me.txtpkngunit.Location = New System.Drawing.Point(432, 76)
        Me.txtpkngunit.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtpkngunit.Name = "txtpkngunit"
        Me.txtpkngunit.Size = New System.Drawing.Size(41, 17)
        Me.txtpkngunit.TabIndex = 462
        Me.txtpkngunit.Text = "Unit :"
        Me.txtpkngunit.Visible = False
        '
        'txtpacksize
        '
        Me.txtpacksize.AutoSize = True
        Me.txtpacksize.Location = New System.Drawing.Point(409, 110)
        Me.txtpacksize.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtpacksize.Name = "txtpacksize"
        Me.txtpacksize.Size = New System.Drawing.Size(58, 17)
        Me.txtpacksize.TabIndex = 461
        Me.txtpacksize.Text = "Pcs/Box"
        Me.txtpacksize.Visible = False
        '
        'packsize
        '
        Me.packsize.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.packsize.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.packsize.BackColor = System.Drawing.Color.Lavender
        Me.packsize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.packsize.Location = New System.Drawing.Point(482, 105)
        Me.packsize.Margin = New System.Windows.Forms.Padding(4)
        Me.packsize.MaxLength = 15
        Me.packsize.Name = "packsize"
        Me.packsize.ReadOnly = True
        Me.packsize.Size = New System.Drawing.Size(92, 26)
        Me.packsize.TabIndex = 459
        Me.packsize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.packsize.Visible = False
        '
        'GridStock
        '
        Me.GridStock.BackgroundColor = System.Drawing.Color.Lavender
        Me.GridStock.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridStock.Location = New System.Drawing.Point(4, 66)
        Me.GridStock.Margin = New System.Windows.Forms.Padding(4)
        Me.GridStock.Name = "GridStock"
        Me.GridStock.ReadOnly = True
        Me.GridStock.RowHeadersWidth = 51
        Me.GridStock.Size = New System.Drawing.Size(376, 100)
        Me.GridStock.TabIndex = 456
        Me.GridStock.Visible = False
        '
        'stockqty
        '
        Me.stockqty.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.stockqty.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.stockqty.BackColor = System.Drawing.Color.Lavender
        Me.stockqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.stockqty.ForeColor = System.Drawing.Color.Black
        Me.stockqty.Location = New System.Drawing.Point(317, 6)
        Me.stockqty.Margin = New System.Windows.Forms.Padding(4)
        Me.stockqty.MaxLength = 0
        Me.stockqty.Multiline = True
        Me.stockqty.Name = "stockqty"
        Me.stockqty.Size = New System.Drawing.Size(81, 24)
        Me.stockqty.TabIndex = 455
        Me.stockqty.TabStop = False
        Me.stockqty.Visible = False
        '
        'txtstockqty
        '
        Me.txtstockqty.AutoSize = True
        Me.txtstockqty.Location = New System.Drawing.Point(269, 12)
        Me.txtstockqty.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtstockqty.Name = "txtstockqty"
        Me.txtstockqty.Size = New System.Drawing.Size(43, 17)
        Me.txtstockqty.TabIndex = 454
        Me.txtstockqty.Text = "Stock"
        Me.txtstockqty.Visible = False
        '
        'locacode
        '
        Me.locacode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.locacode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.locacode.BackColor = System.Drawing.Color.Lavender
        Me.locacode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.locacode.ForeColor = System.Drawing.Color.Black
        Me.locacode.Location = New System.Drawing.Point(199, 6)
        Me.locacode.Margin = New System.Windows.Forms.Padding(4)
        Me.locacode.MaxLength = 0
        Me.locacode.Multiline = True
        Me.locacode.Name = "locacode"
        Me.locacode.Size = New System.Drawing.Size(60, 24)
        Me.locacode.TabIndex = 453
        Me.locacode.TabStop = False
        Me.locacode.Visible = False
        '
        'txtlocacode
        '
        Me.txtlocacode.AutoSize = True
        Me.txtlocacode.Location = New System.Drawing.Point(148, 11)
        Me.txtlocacode.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtlocacode.Name = "txtlocacode"
        Me.txtlocacode.Size = New System.Drawing.Size(42, 17)
        Me.txtlocacode.TabIndex = 452
        Me.txtlocacode.Text = "Store"
        Me.txtlocacode.Visible = False
        '
        'itemcode
        '
        Me.itemcode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.itemcode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.itemcode.BackColor = System.Drawing.Color.Lavender
        Me.itemcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.itemcode.ForeColor = System.Drawing.Color.Black
        Me.itemcode.Location = New System.Drawing.Point(4, 7)
        Me.itemcode.Margin = New System.Windows.Forms.Padding(4)
        Me.itemcode.MaxLength = 0
        Me.itemcode.Multiline = True
        Me.itemcode.Name = "itemcode"
        Me.itemcode.Size = New System.Drawing.Size(127, 24)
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
        Me.itemdesc.Location = New System.Drawing.Point(4, 34)
        Me.itemdesc.Margin = New System.Windows.Forms.Padding(4)
        Me.itemdesc.MaxLength = 0
        Me.itemdesc.Multiline = True
        Me.itemdesc.Name = "itemdesc"
        Me.itemdesc.Size = New System.Drawing.Size(313, 24)
        Me.itemdesc.TabIndex = 450
        Me.itemdesc.TabStop = False
        Me.itemdesc.Visible = False
        '
        'invdiscp
        '
        Me.invdiscp.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.invdiscp.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.invdiscp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.invdiscp.Location = New System.Drawing.Point(1085, 71)
        Me.invdiscp.Margin = New System.Windows.Forms.Padding(4)
        Me.invdiscp.MaxLength = 15
        Me.invdiscp.Name = "invdiscp"
        Me.invdiscp.Size = New System.Drawing.Size(82, 26)
        Me.invdiscp.TabIndex = 449
        Me.invdiscp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'invdisca
        '
        Me.invdisca.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.invdisca.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.invdisca.BackColor = System.Drawing.Color.White
        Me.invdisca.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.invdisca.Location = New System.Drawing.Point(1181, 71)
        Me.invdisca.Margin = New System.Windows.Forms.Padding(4)
        Me.invdisca.MaxLength = 15
        Me.invdisca.Name = "invdisca"
        Me.invdisca.ReadOnly = True
        Me.invdisca.Size = New System.Drawing.Size(146, 26)
        Me.invdisca.TabIndex = 447
        Me.invdisca.TabStop = False
        Me.invdisca.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(947, 78)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 17)
        Me.Label3.TabIndex = 448
        Me.Label3.Text = "Less :  Disc%"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(1059, 153)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(100, 17)
        Me.Label14.TabIndex = 386
        Me.Label14.Text = "Net Amount"
        '
        'nnetamnt
        '
        Me.nnetamnt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.nnetamnt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.nnetamnt.BackColor = System.Drawing.Color.WhiteSmoke
        Me.nnetamnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nnetamnt.ForeColor = System.Drawing.Color.Black
        Me.nnetamnt.Location = New System.Drawing.Point(1181, 146)
        Me.nnetamnt.Margin = New System.Windows.Forms.Padding(4)
        Me.nnetamnt.MaxLength = 15
        Me.nnetamnt.Name = "nnetamnt"
        Me.nnetamnt.ReadOnly = True
        Me.nnetamnt.Size = New System.Drawing.Size(146, 26)
        Me.nnetamnt.TabIndex = 385
        Me.nnetamnt.TabStop = False
        Me.nnetamnt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cartamnt
        '
        Me.cartamnt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cartamnt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cartamnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cartamnt.Location = New System.Drawing.Point(1181, 110)
        Me.cartamnt.Margin = New System.Windows.Forms.Padding(4)
        Me.cartamnt.MaxLength = 15
        Me.cartamnt.Name = "cartamnt"
        Me.cartamnt.Size = New System.Drawing.Size(146, 26)
        Me.cartamnt.TabIndex = 383
        Me.cartamnt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(1229, 11)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(92, 17)
        Me.Label9.TabIndex = 344
        Me.Label9.Text = "Net Amount"
        '
        'tnetamnt
        '
        Me.tnetamnt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.tnetamnt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.tnetamnt.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tnetamnt.Enabled = False
        Me.tnetamnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tnetamnt.ForeColor = System.Drawing.Color.Black
        Me.tnetamnt.Location = New System.Drawing.Point(1227, 30)
        Me.tnetamnt.Margin = New System.Windows.Forms.Padding(4)
        Me.tnetamnt.MaxLength = 50
        Me.tnetamnt.Name = "tnetamnt"
        Me.tnetamnt.ReadOnly = True
        Me.tnetamnt.Size = New System.Drawing.Size(109, 26)
        Me.tnetamnt.TabIndex = 343
        Me.tnetamnt.TabStop = False
        Me.tnetamnt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tamount
        '
        Me.tamount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.tamount.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.tamount.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tamount.Enabled = False
        Me.tamount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tamount.ForeColor = System.Drawing.Color.Black
        Me.tamount.Location = New System.Drawing.Point(829, 34)
        Me.tamount.Margin = New System.Windows.Forms.Padding(4)
        Me.tamount.MaxLength = 50
        Me.tamount.Name = "tamount"
        Me.tamount.ReadOnly = True
        Me.tamount.Size = New System.Drawing.Size(109, 26)
        Me.tamount.TabIndex = 342
        Me.tamount.TabStop = False
        Me.tamount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tdiscamnt
        '
        Me.tdiscamnt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.tdiscamnt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.tdiscamnt.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tdiscamnt.Enabled = False
        Me.tdiscamnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tdiscamnt.ForeColor = System.Drawing.Color.Black
        Me.tdiscamnt.Location = New System.Drawing.Point(969, 34)
        Me.tdiscamnt.Margin = New System.Windows.Forms.Padding(4)
        Me.tdiscamnt.MaxLength = 50
        Me.tdiscamnt.Name = "tdiscamnt"
        Me.tdiscamnt.ReadOnly = True
        Me.tdiscamnt.Size = New System.Drawing.Size(109, 26)
        Me.tdiscamnt.TabIndex = 337
        Me.tdiscamnt.TabStop = False
        Me.tdiscamnt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(825, 16)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 17)
        Me.Label7.TabIndex = 340
        Me.Label7.Text = "Gross Amount"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(953, 14)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 17)
        Me.Label2.TabIndex = 339
        Me.Label2.Text = "Less : Discount"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Lavender
        Me.Panel4.Controls.Add(Me.BAdd1)
        Me.Panel4.Controls.Add(Me.BDel1)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(4, 4)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1339, 34)
        Me.Panel4.TabIndex = 11
        '
        'BAdd1
        '
        Me.BAdd1.BackColor = System.Drawing.Color.Gold
        Me.BAdd1.Location = New System.Drawing.Point(2, 4)
        Me.BAdd1.Margin = New System.Windows.Forms.Padding(4)
        Me.BAdd1.Name = "BAdd1"
        Me.BAdd1.Size = New System.Drawing.Size(84, 28)
        Me.BAdd1.TabIndex = 22
        Me.BAdd1.TabStop = False
        Me.BAdd1.Text = "&Add-Row"
        Me.BAdd1.UseVisualStyleBackColor = False
        '
        'BDel1
        '
        Me.BDel1.BackColor = System.Drawing.Color.Gold
        Me.BDel1.Location = New System.Drawing.Point(87, 4)
        Me.BDel1.Margin = New System.Windows.Forms.Padding(4)
        Me.BDel1.Name = "BDel1"
        Me.BDel1.Size = New System.Drawing.Size(84, 28)
        Me.BDel1.TabIndex = 23
        Me.BDel1.TabStop = False
        Me.BDel1.Text = "De&l-Row"
        Me.BDel1.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Lavender
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Controls.Add(Me.vatno)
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
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.Label23)
        Me.Panel3.Controls.Add(Me.prtyname)
        Me.Panel3.Controls.Add(Me.Label32)
        Me.Panel3.Controls.Add(Me.telno)
        Me.Panel3.Controls.Add(Me.address)
        Me.Panel3.Controls.Add(Me.Label33)
        Me.Panel3.Controls.Add(Me.h_corrcode)
        Me.Panel3.Controls.Add(Me.corrcode)
        Me.Panel3.Controls.Add(Me.ReturnsExist)
        Me.Panel3.Controls.Add(Me.pickPONO)
        Me.Panel3.Controls.Add(Me.txtpono)
        Me.Panel3.Controls.Add(Me.porno)
        Me.Panel3.Controls.Add(Me.isCancel)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(4, 4)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1355, 197)
        Me.Panel3.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(785, 73)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(102, 17)
        Me.Label10.TabIndex = 439
        Me.Label10.Text = "NTN / VAT No."
        '
        'vatno
        '
        Me.vatno.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.vatno.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.vatno.BackColor = System.Drawing.Color.White
        Me.vatno.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vatno.ForeColor = System.Drawing.Color.Black
        Me.vatno.Location = New System.Drawing.Point(896, 70)
        Me.vatno.Margin = New System.Windows.Forms.Padding(4)
        Me.vatno.MaxLength = 50
        Me.vatno.Name = "vatno"
        Me.vatno.ReadOnly = True
        Me.vatno.Size = New System.Drawing.Size(258, 25)
        Me.vatno.TabIndex = 438
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(808, 104)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(74, 17)
        Me.Label5.TabIndex = 437
        Me.Label5.Text = "Reference"
        '
        'refno
        '
        Me.refno.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.refno.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.refno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.refno.Location = New System.Drawing.Point(896, 100)
        Me.refno.Margin = New System.Windows.Forms.Padding(4)
        Me.refno.MaxLength = 25
        Me.refno.Name = "refno"
        Me.refno.Size = New System.Drawing.Size(258, 26)
        Me.refno.TabIndex = 434
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(822, 142)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 17)
        Me.Label6.TabIndex = 436
        Me.Label6.Text = "Remarks"
        '
        'remarks
        '
        Me.remarks.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.remarks.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.remarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.remarks.Location = New System.Drawing.Point(899, 127)
        Me.remarks.Margin = New System.Windows.Forms.Padding(4)
        Me.remarks.MaxLength = 100
        Me.remarks.Multiline = True
        Me.remarks.Name = "remarks"
        Me.remarks.Size = New System.Drawing.Size(360, 64)
        Me.remarks.TabIndex = 435
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(13, 11)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(106, 17)
        Me.Label8.TabIndex = 433
        Me.Label8.Text = "Document Date"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(787, 11)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(98, 17)
        Me.Label13.TabIndex = 432
        Me.Label13.Text = "Document No."
        '
        'brancode
        '
        Me.brancode.BackColor = System.Drawing.Color.WhiteSmoke
        Me.brancode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.brancode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.brancode.Location = New System.Drawing.Point(899, 8)
        Me.brancode.Margin = New System.Windows.Forms.Padding(4)
        Me.brancode.MaxLength = 0
        Me.brancode.Name = "brancode"
        Me.brancode.ReadOnly = True
        Me.brancode.Size = New System.Drawing.Size(52, 23)
        Me.brancode.TabIndex = 431
        Me.brancode.TabStop = False
        '
        'vochdate
        '
        Me.vochdate.CustomFormat = "dd/MMM/yyyy"
        Me.vochdate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.vochdate.Location = New System.Drawing.Point(133, 8)
        Me.vochdate.Margin = New System.Windows.Forms.Padding(4)
        Me.vochdate.Name = "vochdate"
        Me.vochdate.Size = New System.Drawing.Size(146, 22)
        Me.vochdate.TabIndex = 428
        '
        'vochtype
        '
        Me.vochtype.BackColor = System.Drawing.Color.WhiteSmoke
        Me.vochtype.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.vochtype.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vochtype.Location = New System.Drawing.Point(962, 8)
        Me.vochtype.Margin = New System.Windows.Forms.Padding(4)
        Me.vochtype.MaxLength = 0
        Me.vochtype.Name = "vochtype"
        Me.vochtype.ReadOnly = True
        Me.vochtype.Size = New System.Drawing.Size(55, 23)
        Me.vochtype.TabIndex = 429
        Me.vochtype.TabStop = False
        '
        'vochno
        '
        Me.vochno.BackColor = System.Drawing.Color.WhiteSmoke
        Me.vochno.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.vochno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vochno.Location = New System.Drawing.Point(1026, 8)
        Me.vochno.Margin = New System.Windows.Forms.Padding(4)
        Me.vochno.MaxLength = 0
        Me.vochno.Name = "vochno"
        Me.vochno.ReadOnly = True
        Me.vochno.Size = New System.Drawing.Size(210, 23)
        Me.vochno.TabIndex = 430
        Me.vochno.TabStop = False
        '
        'linkvochno
        '
        Me.linkvochno.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.linkvochno.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.linkvochno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.linkvochno.Location = New System.Drawing.Point(1296, 37)
        Me.linkvochno.Margin = New System.Windows.Forms.Padding(4)
        Me.linkvochno.MaxLength = 0
        Me.linkvochno.Name = "linkvochno"
        Me.linkvochno.ReadOnly = True
        Me.linkvochno.Size = New System.Drawing.Size(39, 23)
        Me.linkvochno.TabIndex = 425
        Me.linkvochno.TabStop = False
        Me.linkvochno.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(82, 107)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 17)
        Me.Label1.TabIndex = 420
        Me.Label1.Text = "Name"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(68, 167)
        Me.Label23.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(60, 17)
        Me.Label23.TabIndex = 419
        Me.Label23.Text = "Address"
        '
        'prtyname
        '
        Me.prtyname.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.prtyname.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.prtyname.BackColor = System.Drawing.Color.WhiteSmoke
        Me.prtyname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.prtyname.Location = New System.Drawing.Point(132, 101)
        Me.prtyname.Margin = New System.Windows.Forms.Padding(4)
        Me.prtyname.MaxLength = 50
        Me.prtyname.Multiline = True
        Me.prtyname.Name = "prtyname"
        Me.prtyname.ReadOnly = True
        Me.prtyname.Size = New System.Drawing.Size(456, 24)
        Me.prtyname.TabIndex = 414
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(43, 134)
        Me.Label32.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(82, 17)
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
        Me.telno.Location = New System.Drawing.Point(132, 130)
        Me.telno.Margin = New System.Windows.Forms.Padding(4)
        Me.telno.MaxLength = 50
        Me.telno.Name = "telno"
        Me.telno.ReadOnly = True
        Me.telno.Size = New System.Drawing.Size(456, 25)
        Me.telno.TabIndex = 415
        '
        'address
        '
        Me.address.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.address.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.address.BackColor = System.Drawing.Color.WhiteSmoke
        Me.address.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.address.ForeColor = System.Drawing.Color.Black
        Me.address.Location = New System.Drawing.Point(132, 162)
        Me.address.Margin = New System.Windows.Forms.Padding(4)
        Me.address.MaxLength = 200
        Me.address.Multiline = True
        Me.address.Name = "address"
        Me.address.ReadOnly = True
        Me.address.Size = New System.Drawing.Size(456, 25)
        Me.address.TabIndex = 416
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(60, 74)
        Me.Label33.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(59, 17)
        Me.Label33.TabIndex = 417
        Me.Label33.Text = "Account"
        '
        'h_corrcode
        '
        Me.h_corrcode.BackColor = System.Drawing.Color.DarkGray
        Me.h_corrcode.Location = New System.Drawing.Point(269, 68)
        Me.h_corrcode.Margin = New System.Windows.Forms.Padding(4)
        Me.h_corrcode.Name = "h_corrcode"
        Me.h_corrcode.Size = New System.Drawing.Size(28, 28)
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
        Me.corrcode.Location = New System.Drawing.Point(132, 69)
        Me.corrcode.Margin = New System.Windows.Forms.Padding(4)
        Me.corrcode.MaxLength = 15
        Me.corrcode.Name = "corrcode"
        Me.corrcode.Size = New System.Drawing.Size(139, 26)
        Me.corrcode.TabIndex = 409
        '
        'ReturnsExist
        '
        Me.ReturnsExist.AutoSize = True
        Me.ReturnsExist.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReturnsExist.ForeColor = System.Drawing.Color.Red
        Me.ReturnsExist.Location = New System.Drawing.Point(477, 41)
        Me.ReturnsExist.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ReturnsExist.Name = "ReturnsExist"
        Me.ReturnsExist.Size = New System.Drawing.Size(238, 17)
        Me.ReturnsExist.TabIndex = 391
        Me.ReturnsExist.Text = "Returns Exist -- Editing Blocked"
        Me.ReturnsExist.Visible = False
        '
        'pickPONO
        '
        Me.pickPONO.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pickPONO.Location = New System.Drawing.Point(306, 34)
        Me.pickPONO.Margin = New System.Windows.Forms.Padding(4)
        Me.pickPONO.Name = "pickPONO"
        Me.pickPONO.Size = New System.Drawing.Size(115, 34)
        Me.pickPONO.TabIndex = 390
        Me.pickPONO.TabStop = False
        Me.pickPONO.Text = "Pick P/O"
        Me.pickPONO.UseVisualStyleBackColor = False
        Me.pickPONO.Visible = False
        '
        'txtpono
        '
        Me.txtpono.AutoSize = True
        Me.txtpono.Location = New System.Drawing.Point(14, 41)
        Me.txtpono.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtpono.Name = "txtpono"
        Me.txtpono.Size = New System.Drawing.Size(109, 17)
        Me.txtpono.TabIndex = 363
        Me.txtpono.Text = "Purchase Order"
        Me.txtpono.Visible = False
        '
        'porno
        '
        Me.porno.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.porno.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.porno.BackColor = System.Drawing.Color.Lavender
        Me.porno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.porno.Location = New System.Drawing.Point(133, 37)
        Me.porno.Margin = New System.Windows.Forms.Padding(4)
        Me.porno.MaxLength = 15
        Me.porno.Name = "porno"
        Me.porno.ReadOnly = True
        Me.porno.Size = New System.Drawing.Size(162, 26)
        Me.porno.TabIndex = 2
        Me.porno.Visible = False
        '
        'isCancel
        '
        Me.isCancel.AutoSize = True
        Me.isCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.isCancel.ForeColor = System.Drawing.Color.Red
        Me.isCancel.Location = New System.Drawing.Point(487, 11)
        Me.isCancel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.isCancel.Name = "isCancel"
        Me.isCancel.Size = New System.Drawing.Size(98, 17)
        Me.isCancel.TabIndex = 359
        Me.isCancel.Text = "CANCELLED"
        Me.isCancel.Visible = False
        '
        'ToolStrip
        '
        Me.ToolStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdSwBranch, Me.ToolStripSeparator7, Me.cmdNew, Me.cmdEdt, Me.ToolStripSeparator1, Me.cmdSav, Me.cmdRev, Me.ToolStripSeparator2, Me.cmdDel, Me.ToolStripSeparator3, Me.cmdFind, Me.ToolStripSeparator6, Me.cmdCopy, Me.ToolStripSeparator5, Me.cmdPrint, Me.ToolStripSeparator9, Me.cmdPrev, Me.cmdNext, Me.ToolStripSeparator4, Me.ToolStripSeparator8, Me.cmdExt})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 28)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.ToolStrip.Size = New System.Drawing.Size(1371, 47)
        Me.ToolStrip.TabIndex = 9
        Me.ToolStrip.TabStop = True
        Me.ToolStrip.Text = "ToolStrip"
        '
        'cmdSwBranch
        '
        Me.cmdSwBranch.Image = CType(resources.GetObject("cmdSwBranch.Image"), System.Drawing.Image)
        Me.cmdSwBranch.ImageTransparentColor = System.Drawing.Color.Black
        Me.cmdSwBranch.Name = "cmdSwBranch"
        Me.cmdSwBranch.Size = New System.Drawing.Size(105, 44)
        Me.cmdSwBranch.Tag = "F01-03"
        Me.cmdSwBranch.Text = "S&witch Branch"
        Me.cmdSwBranch.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 47)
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
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 47)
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
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 47)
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
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 47)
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
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 47)
        '
        'cmdCopy
        '
        Me.cmdCopy.AutoSize = False
        Me.cmdCopy.Image = CType(resources.GetObject("cmdCopy.Image"), System.Drawing.Image)
        Me.cmdCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdCopy.Name = "cmdCopy"
        Me.cmdCopy.Size = New System.Drawing.Size(40, 33)
        Me.cmdCopy.Tag = "E01-02"
        Me.cmdCopy.Text = "C&opy"
        Me.cmdCopy.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 47)
        '
        'cmdPrint
        '
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(43, 44)
        Me.cmdPrint.Text = "Print"
        Me.cmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 47)
        '
        'cmdPrev
        '
        Me.cmdPrev.Image = CType(resources.GetObject("cmdPrev.Image"), System.Drawing.Image)
        Me.cmdPrev.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdPrev.Name = "cmdPrev"
        Me.cmdPrev.Size = New System.Drawing.Size(68, 44)
        Me.cmdPrev.Text = "P&revious"
        Me.cmdPrev.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'cmdNext
        '
        Me.cmdNext.Image = CType(resources.GetObject("cmdNext.Image"), System.Drawing.Image)
        Me.cmdNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(44, 44)
        Me.cmdNext.Text = "Nex&t"
        Me.cmdNext.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 47)
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 47)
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
        Me.MenuStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(1371, 28)
        Me.MenuStrip.TabIndex = 8
        Me.MenuStrip.Text = "MenuStrip"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportToExcelToolStripMenuItem, Me.ToolStripSeparator10, Me.ExitToolStripMenuItem2})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(44, 24)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'ExportToExcelToolStripMenuItem
        '
        Me.ExportToExcelToolStripMenuItem.Name = "ExportToExcelToolStripMenuItem"
        Me.ExportToExcelToolStripMenuItem.Size = New System.Drawing.Size(177, 24)
        Me.ExportToExcelToolStripMenuItem.Text = "Export to Excel"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(174, 6)
        '
        'ExitToolStripMenuItem2
        '
        Me.ExitToolStripMenuItem2.Name = "ExitToolStripMenuItem2"
        Me.ExitToolStripMenuItem2.Size = New System.Drawing.Size(177, 24)
        Me.ExitToolStripMenuItem2.Text = "E&xit"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(45, 24)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'POUpdtPUR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1371, 750)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.lblLine)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "POUpdtPUR"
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
    Friend WithEvents lblLine As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtcartcode As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents linkvochno As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txtpono As System.Windows.Forms.Label
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdFind As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToExcelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
