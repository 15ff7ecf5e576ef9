Partial Class WmsOtwUpdateForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WmsOtwUpdateForm))
        Me.lblLine = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.txtMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportToExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.HoldQuantityLabel = New System.Windows.Forms.Label()
        Me.tholdqty = New System.Windows.Forms.TextBox()
        Me.stockqty = New System.Windows.Forms.TextBox()
        Me.txtstockqty = New System.Windows.Forms.Label()
        Me.locacode = New System.Windows.Forms.TextBox()
        Me.txtlocacode = New System.Windows.Forms.Label()
        Me.txtitemdesc = New System.Windows.Forms.Label()
        Me.itemcode = New System.Windows.Forms.TextBox()
        Me.txtitemid = New System.Windows.Forms.Label()
        Me.itemdesc = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TotalQty = New System.Windows.Forms.TextBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.refbrancode = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tolocation = New System.Windows.Forms.TextBox()
        Me.cmdHold = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.fromlocation = New System.Windows.Forms.TextBox()
        Me.cmdDelivered = New System.Windows.Forms.Button()
        Me.h_transcode = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.transcode = New System.Windows.Forms.TextBox()
        Me.transname = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.transcontact = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.vehicleno = New System.Windows.Forms.TextBox()
        Me.stocktypedesc = New System.Windows.Forms.ComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.trantype = New System.Windows.Forms.ComboBox()
        Me.cmdPick = New System.Windows.Forms.Button()
        Me.h_refno = New System.Windows.Forms.Button()
        Me.brancode = New System.Windows.Forms.TextBox()
        Me.RefNoLabel = New System.Windows.Forms.Label()
        Me.refno = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.remarks = New System.Windows.Forms.TextBox()
        Me.h_corrcode = New System.Windows.Forms.Button()
        Me.txtcorrcode = New System.Windows.Forms.Label()
        Me.corrcode = New System.Windows.Forms.TextBox()
        Me.corrdesc = New System.Windows.Forms.TextBox()
        Me.linkvochno = New System.Windows.Forms.TextBox()
        Me.isCancel = New System.Windows.Forms.Label()
        Me.vochdate = New System.Windows.Forms.DateTimePicker()
        Me.vochtype = New System.Windows.Forms.TextBox()
        Me.vochno = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.BAdd = New System.Windows.Forms.Button()
        Me.BDel = New System.Windows.Forms.Button()
        Me.cmdSwBranch = New System.Windows.Forms.ToolStripButton()
        Me.cmdNew = New System.Windows.Forms.ToolStripButton()
        Me.cmdEdt = New System.Windows.Forms.ToolStripButton()
        Me.cmdSav = New System.Windows.Forms.ToolStripButton()
        Me.cmdRev = New System.Windows.Forms.ToolStripButton()
        Me.cmdDel = New System.Windows.Forms.ToolStripButton()
        Me.cmdFind = New System.Windows.Forms.ToolStripButton()
        Me.cmdPrnt = New System.Windows.Forms.ToolStripButton()
        Me.cmdPrev = New System.Windows.Forms.ToolStripButton()
        Me.cmdNext = New System.Windows.Forms.ToolStripButton()
        Me.cmdExt = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblLine
        '
        Me.lblLine.BackColor = System.Drawing.Color.Navy
        Me.lblLine.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblLine.Location = New System.Drawing.Point(0, 0)
        Me.lblLine.Name = "lblLine"
        Me.lblLine.Size = New System.Drawing.Size(848, 3)
        Me.lblLine.TabIndex = 1
        Me.lblLine.Text = "Label1"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.txtMessage})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 544)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusStrip1.Size = New System.Drawing.Size(848, 22)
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
        'MenuStrip
        '
        Me.MenuStrip.BackColor = System.Drawing.Color.Lavender
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 3)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(848, 24)
        Me.MenuStrip.TabIndex = 6
        Me.MenuStrip.Text = "MenuStrip"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportToExcelToolStripMenuItem, Me.ToolStripSeparator8, Me.ExitToolStripMenuItem2})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'ExportToExcelToolStripMenuItem
        '
        Me.ExportToExcelToolStripMenuItem.Name = "ExportToExcelToolStripMenuItem"
        Me.ExportToExcelToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ExportToExcelToolStripMenuItem.Text = "Export to Excel"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(149, 6)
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
        'ToolStrip
        '
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdSwBranch, Me.ToolStripSeparator7, Me.cmdNew, Me.cmdEdt, Me.ToolStripSeparator1, Me.cmdSav, Me.cmdRev, Me.ToolStripSeparator2, Me.cmdDel, Me.ToolStripSeparator3, Me.cmdFind, Me.ToolStripSeparator5, Me.cmdPrnt, Me.ToolStripSeparator10, Me.cmdPrev, Me.cmdNext, Me.ToolStripSeparator4, Me.cmdExt, Me.ToolStripSeparator6})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 27)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(848, 38)
        Me.ToolStrip.TabIndex = 7
        Me.ToolStrip.TabStop = True
        Me.ToolStrip.Text = "ToolStrip"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 38)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 38)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 38)
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 38)
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 38)
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 38)
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 38)
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 38)
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 65)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(848, 479)
        Me.TabControl1.TabIndex = 8
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Controls.Add(Me.Panel5)
        Me.TabPage1.Controls.Add(Me.Panel4)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(840, 453)
        Me.TabPage1.TabIndex = 1
        Me.TabPage1.Text = "Transaction"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.LightGray
        Me.Panel1.Controls.Add(Me.DataGridView1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 262)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(834, 123)
        Me.Panel1.TabIndex = 280
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(834, 123)
        Me.DataGridView1.TabIndex = 288
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Lavender
        Me.Panel5.Controls.Add(Me.HoldQuantityLabel)
        Me.Panel5.Controls.Add(Me.tholdqty)
        Me.Panel5.Controls.Add(Me.stockqty)
        Me.Panel5.Controls.Add(Me.txtstockqty)
        Me.Panel5.Controls.Add(Me.locacode)
        Me.Panel5.Controls.Add(Me.txtlocacode)
        Me.Panel5.Controls.Add(Me.txtitemdesc)
        Me.Panel5.Controls.Add(Me.itemcode)
        Me.Panel5.Controls.Add(Me.txtitemid)
        Me.Panel5.Controls.Add(Me.itemdesc)
        Me.Panel5.Controls.Add(Me.Label5)
        Me.Panel5.Controls.Add(Me.TotalQty)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel5.Location = New System.Drawing.Point(3, 385)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(834, 65)
        Me.Panel5.TabIndex = 279
        '
        'HoldQuantityLabel
        '
        Me.HoldQuantityLabel.AutoSize = True
        Me.HoldQuantityLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HoldQuantityLabel.ForeColor = System.Drawing.Color.Maroon
        Me.HoldQuantityLabel.Location = New System.Drawing.Point(647, 5)
        Me.HoldQuantityLabel.Name = "HoldQuantityLabel"
        Me.HoldQuantityLabel.Size = New System.Drawing.Size(161, 20)
        Me.HoldQuantityLabel.TabIndex = 497
        Me.HoldQuantityLabel.Text = "HOLD QUANTITY :"
        '
        'tholdqty
        '
        Me.tholdqty.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.tholdqty.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.tholdqty.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tholdqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tholdqty.ForeColor = System.Drawing.Color.Maroon
        Me.tholdqty.Location = New System.Drawing.Point(672, 29)
        Me.tholdqty.MaxLength = 0
        Me.tholdqty.Multiline = True
        Me.tholdqty.Name = "tholdqty"
        Me.tholdqty.ReadOnly = True
        Me.tholdqty.Size = New System.Drawing.Size(104, 20)
        Me.tholdqty.TabIndex = 498
        Me.tholdqty.TabStop = False
        Me.tholdqty.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'stockqty
        '
        Me.stockqty.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.stockqty.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.stockqty.BackColor = System.Drawing.Color.Lavender
        Me.stockqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.stockqty.ForeColor = System.Drawing.Color.Black
        Me.stockqty.Location = New System.Drawing.Point(300, 6)
        Me.stockqty.MaxLength = 0
        Me.stockqty.Multiline = True
        Me.stockqty.Name = "stockqty"
        Me.stockqty.Size = New System.Drawing.Size(62, 20)
        Me.stockqty.TabIndex = 311
        Me.stockqty.TabStop = False
        Me.stockqty.Visible = False
        '
        'txtstockqty
        '
        Me.txtstockqty.AutoSize = True
        Me.txtstockqty.Location = New System.Drawing.Point(262, 10)
        Me.txtstockqty.Name = "txtstockqty"
        Me.txtstockqty.Size = New System.Drawing.Size(35, 13)
        Me.txtstockqty.TabIndex = 310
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
        Me.locacode.Location = New System.Drawing.Point(212, 6)
        Me.locacode.MaxLength = 0
        Me.locacode.Multiline = True
        Me.locacode.Name = "locacode"
        Me.locacode.Size = New System.Drawing.Size(46, 20)
        Me.locacode.TabIndex = 309
        Me.locacode.TabStop = False
        Me.locacode.Visible = False
        '
        'txtlocacode
        '
        Me.txtlocacode.AutoSize = True
        Me.txtlocacode.Location = New System.Drawing.Point(174, 10)
        Me.txtlocacode.Name = "txtlocacode"
        Me.txtlocacode.Size = New System.Drawing.Size(32, 13)
        Me.txtlocacode.TabIndex = 308
        Me.txtlocacode.Text = "Store"
        Me.txtlocacode.Visible = False
        '
        'txtitemdesc
        '
        Me.txtitemdesc.AutoSize = True
        Me.txtitemdesc.Location = New System.Drawing.Point(7, 36)
        Me.txtitemdesc.Name = "txtitemdesc"
        Me.txtitemdesc.Size = New System.Drawing.Size(60, 13)
        Me.txtitemdesc.TabIndex = 307
        Me.txtitemdesc.Text = "Description"
        Me.txtitemdesc.Visible = False
        '
        'itemcode
        '
        Me.itemcode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.itemcode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.itemcode.BackColor = System.Drawing.Color.Lavender
        Me.itemcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.itemcode.ForeColor = System.Drawing.Color.Black
        Me.itemcode.Location = New System.Drawing.Point(73, 7)
        Me.itemcode.MaxLength = 0
        Me.itemcode.Multiline = True
        Me.itemcode.Name = "itemcode"
        Me.itemcode.Size = New System.Drawing.Size(96, 20)
        Me.itemcode.TabIndex = 306
        Me.itemcode.TabStop = False
        Me.itemcode.Visible = False
        '
        'txtitemid
        '
        Me.txtitemid.AutoSize = True
        Me.txtitemid.Location = New System.Drawing.Point(28, 11)
        Me.txtitemid.Name = "txtitemid"
        Me.txtitemid.Size = New System.Drawing.Size(39, 13)
        Me.txtitemid.TabIndex = 304
        Me.txtitemid.Text = "Item Id"
        Me.txtitemid.Visible = False
        '
        'itemdesc
        '
        Me.itemdesc.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.itemdesc.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.itemdesc.BackColor = System.Drawing.Color.Lavender
        Me.itemdesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.itemdesc.ForeColor = System.Drawing.Color.Black
        Me.itemdesc.Location = New System.Drawing.Point(73, 33)
        Me.itemdesc.MaxLength = 0
        Me.itemdesc.Multiline = True
        Me.itemdesc.Name = "itemdesc"
        Me.itemdesc.Size = New System.Drawing.Size(289, 20)
        Me.itemdesc.TabIndex = 303
        Me.itemdesc.TabStop = False
        Me.itemdesc.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(516, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(107, 13)
        Me.Label5.TabIndex = 288
        Me.Label5.Text = "Total Quantity :"
        '
        'TotalQty
        '
        Me.TotalQty.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.TotalQty.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.TotalQty.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TotalQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TotalQty.ForeColor = System.Drawing.Color.Black
        Me.TotalQty.Location = New System.Drawing.Point(520, 29)
        Me.TotalQty.MaxLength = 20
        Me.TotalQty.Name = "TotalQty"
        Me.TotalQty.ReadOnly = True
        Me.TotalQty.Size = New System.Drawing.Size(104, 22)
        Me.TotalQty.TabIndex = 279
        Me.TotalQty.TabStop = False
        Me.TotalQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Lavender
        Me.Panel4.Controls.Add(Me.Label10)
        Me.Panel4.Controls.Add(Me.refbrancode)
        Me.Panel4.Controls.Add(Me.Label7)
        Me.Panel4.Controls.Add(Me.tolocation)
        Me.Panel4.Controls.Add(Me.cmdHold)
        Me.Panel4.Controls.Add(Me.Label6)
        Me.Panel4.Controls.Add(Me.fromlocation)
        Me.Panel4.Controls.Add(Me.cmdDelivered)
        Me.Panel4.Controls.Add(Me.h_transcode)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Controls.Add(Me.transcode)
        Me.Panel4.Controls.Add(Me.transname)
        Me.Panel4.Controls.Add(Me.Label3)
        Me.Panel4.Controls.Add(Me.transcontact)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Controls.Add(Me.vehicleno)
        Me.Panel4.Controls.Add(Me.stocktypedesc)
        Me.Panel4.Controls.Add(Me.Label31)
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Controls.Add(Me.trantype)
        Me.Panel4.Controls.Add(Me.cmdPick)
        Me.Panel4.Controls.Add(Me.h_refno)
        Me.Panel4.Controls.Add(Me.brancode)
        Me.Panel4.Controls.Add(Me.RefNoLabel)
        Me.Panel4.Controls.Add(Me.refno)
        Me.Panel4.Controls.Add(Me.Label9)
        Me.Panel4.Controls.Add(Me.remarks)
        Me.Panel4.Controls.Add(Me.h_corrcode)
        Me.Panel4.Controls.Add(Me.txtcorrcode)
        Me.Panel4.Controls.Add(Me.corrcode)
        Me.Panel4.Controls.Add(Me.corrdesc)
        Me.Panel4.Controls.Add(Me.linkvochno)
        Me.Panel4.Controls.Add(Me.isCancel)
        Me.Panel4.Controls.Add(Me.vochdate)
        Me.Panel4.Controls.Add(Me.vochtype)
        Me.Panel4.Controls.Add(Me.vochno)
        Me.Panel4.Controls.Add(Me.Label8)
        Me.Panel4.Controls.Add(Me.Label12)
        Me.Panel4.Controls.Add(Me.BAdd)
        Me.Panel4.Controls.Add(Me.BDel)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(3, 3)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(834, 259)
        Me.Panel4.TabIndex = 5
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(50, 61)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(41, 13)
        Me.Label10.TabIndex = 502
        Me.Label10.Text = "Branch"
        '
        'refbrancode
        '
        Me.refbrancode.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.refbrancode.FormattingEnabled = True
        Me.refbrancode.Items.AddRange(New Object() {"PURCHASES", "SALES RETURNS", "OTHERS"})
        Me.refbrancode.Location = New System.Drawing.Point(96, 58)
        Me.refbrancode.Name = "refbrancode"
        Me.refbrancode.Size = New System.Drawing.Size(166, 21)
        Me.refbrancode.TabIndex = 501
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(450, 180)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(64, 13)
        Me.Label7.TabIndex = 496
        Me.Label7.Text = "To Location"
        '
        'tolocation
        '
        Me.tolocation.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.tolocation.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.tolocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tolocation.Location = New System.Drawing.Point(520, 175)
        Me.tolocation.MaxLength = 25
        Me.tolocation.Name = "tolocation"
        Me.tolocation.Size = New System.Drawing.Size(297, 22)
        Me.tolocation.TabIndex = 19
        '
        'cmdHold
        '
        Me.cmdHold.BackColor = System.Drawing.Color.PapayaWhip
        Me.cmdHold.Location = New System.Drawing.Point(544, 229)
        Me.cmdHold.Name = "cmdHold"
        Me.cmdHold.Size = New System.Drawing.Size(74, 23)
        Me.cmdHold.TabIndex = 500
        Me.cmdHold.TabStop = False
        Me.cmdHold.Text = "All-Hold"
        Me.cmdHold.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(440, 152)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(74, 13)
        Me.Label6.TabIndex = 495
        Me.Label6.Text = "From Location"
        '
        'fromlocation
        '
        Me.fromlocation.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.fromlocation.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.fromlocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fromlocation.Location = New System.Drawing.Point(520, 147)
        Me.fromlocation.MaxLength = 25
        Me.fromlocation.Name = "fromlocation"
        Me.fromlocation.Size = New System.Drawing.Size(297, 22)
        Me.fromlocation.TabIndex = 18
        '
        'cmdDelivered
        '
        Me.cmdDelivered.BackColor = System.Drawing.Color.PapayaWhip
        Me.cmdDelivered.Location = New System.Drawing.Point(624, 229)
        Me.cmdDelivered.Name = "cmdDelivered"
        Me.cmdDelivered.Size = New System.Drawing.Size(74, 23)
        Me.cmdDelivered.TabIndex = 499
        Me.cmdDelivered.TabStop = False
        Me.cmdDelivered.Text = "All-Delivered"
        Me.cmdDelivered.UseVisualStyleBackColor = False
        Me.cmdDelivered.Visible = False
        '
        'h_transcode
        '
        Me.h_transcode.BackColor = System.Drawing.Color.DarkGray
        Me.h_transcode.Location = New System.Drawing.Point(620, 39)
        Me.h_transcode.Name = "h_transcode"
        Me.h_transcode.Size = New System.Drawing.Size(21, 23)
        Me.h_transcode.TabIndex = 14
        Me.h_transcode.TabStop = False
        Me.h_transcode.Text = ">"
        Me.h_transcode.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(452, 44)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 13)
        Me.Label4.TabIndex = 492
        Me.Label4.Text = "Transporter"
        '
        'transcode
        '
        Me.transcode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.transcode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.transcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.transcode.Location = New System.Drawing.Point(519, 39)
        Me.transcode.MaxLength = 15
        Me.transcode.Name = "transcode"
        Me.transcode.Size = New System.Drawing.Size(102, 22)
        Me.transcode.TabIndex = 13
        '
        'transname
        '
        Me.transname.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.transname.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.transname.BackColor = System.Drawing.Color.Lavender
        Me.transname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.transname.ForeColor = System.Drawing.Color.Black
        Me.transname.Location = New System.Drawing.Point(519, 67)
        Me.transname.MaxLength = 0
        Me.transname.Multiline = True
        Me.transname.Name = "transname"
        Me.transname.Size = New System.Drawing.Size(297, 20)
        Me.transname.TabIndex = 15
        Me.transname.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(404, 122)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 13)
        Me.Label3.TabIndex = 488
        Me.Label3.Text = "Vehcile Contact Detal"
        '
        'transcontact
        '
        Me.transcontact.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.transcontact.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.transcontact.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.transcontact.Location = New System.Drawing.Point(520, 117)
        Me.transcontact.MaxLength = 25
        Me.transcontact.Name = "transcontact"
        Me.transcontact.Size = New System.Drawing.Size(296, 22)
        Me.transcontact.TabIndex = 17
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(462, 97)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 486
        Me.Label1.Text = "Vehicle #"
        '
        'vehicleno
        '
        Me.vehicleno.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.vehicleno.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.vehicleno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vehicleno.Location = New System.Drawing.Point(520, 92)
        Me.vehicleno.MaxLength = 25
        Me.vehicleno.Name = "vehicleno"
        Me.vehicleno.Size = New System.Drawing.Size(296, 22)
        Me.vehicleno.TabIndex = 16
        '
        'stocktypedesc
        '
        Me.stocktypedesc.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.stocktypedesc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.stocktypedesc.FormattingEnabled = True
        Me.stocktypedesc.Location = New System.Drawing.Point(96, 111)
        Me.stocktypedesc.Name = "stocktypedesc"
        Me.stocktypedesc.Size = New System.Drawing.Size(170, 21)
        Me.stocktypedesc.TabIndex = 9
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(31, 115)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(62, 13)
        Me.Label31.TabIndex = 479
        Me.Label31.Text = "Stock Type"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(60, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 13)
        Me.Label2.TabIndex = 452
        Me.Label2.Text = "Type"
        '
        'trantype
        '
        Me.trantype.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.trantype.FormattingEnabled = True
        Me.trantype.Items.AddRange(New Object() {"PURCHASE RETURNS", "SALES", "OTHERS"})
        Me.trantype.Location = New System.Drawing.Point(96, 32)
        Me.trantype.Name = "trantype"
        Me.trantype.Size = New System.Drawing.Size(189, 21)
        Me.trantype.TabIndex = 5
        '
        'cmdPick
        '
        Me.cmdPick.BackColor = System.Drawing.Color.DarkGray
        Me.cmdPick.Location = New System.Drawing.Point(267, 84)
        Me.cmdPick.Name = "cmdPick"
        Me.cmdPick.Size = New System.Drawing.Size(81, 23)
        Me.cmdPick.TabIndex = 8
        Me.cmdPick.TabStop = False
        Me.cmdPick.Text = "Pick"
        Me.cmdPick.UseVisualStyleBackColor = False
        '
        'h_refno
        '
        Me.h_refno.BackColor = System.Drawing.Color.DarkGray
        Me.h_refno.Location = New System.Drawing.Point(240, 84)
        Me.h_refno.Name = "h_refno"
        Me.h_refno.Size = New System.Drawing.Size(21, 23)
        Me.h_refno.TabIndex = 7
        Me.h_refno.TabStop = False
        Me.h_refno.Text = ">"
        Me.h_refno.UseVisualStyleBackColor = False
        '
        'brancode
        '
        Me.brancode.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.brancode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.brancode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.brancode.Location = New System.Drawing.Point(577, 5)
        Me.brancode.MaxLength = 0
        Me.brancode.Name = "brancode"
        Me.brancode.ReadOnly = True
        Me.brancode.Size = New System.Drawing.Size(41, 20)
        Me.brancode.TabIndex = 2
        Me.brancode.TabStop = False
        '
        'RefNoLabel
        '
        Me.RefNoLabel.AutoSize = True
        Me.RefNoLabel.Location = New System.Drawing.Point(32, 89)
        Me.RefNoLabel.Name = "RefNoLabel"
        Me.RefNoLabel.Size = New System.Drawing.Size(60, 13)
        Me.RefNoLabel.TabIndex = 307
        Me.RefNoLabel.Text = "Ref Bill No."
        '
        'refno
        '
        Me.refno.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.refno.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.refno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.refno.Location = New System.Drawing.Point(96, 84)
        Me.refno.MaxLength = 25
        Me.refno.Name = "refno"
        Me.refno.Size = New System.Drawing.Size(152, 22)
        Me.refno.TabIndex = 6
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(122, 206)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 13)
        Me.Label9.TabIndex = 306
        Me.Label9.Text = "Remarks"
        '
        'remarks
        '
        Me.remarks.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.remarks.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.remarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.remarks.Location = New System.Drawing.Point(176, 206)
        Me.remarks.MaxLength = 100
        Me.remarks.Multiline = True
        Me.remarks.Name = "remarks"
        Me.remarks.Size = New System.Drawing.Size(264, 47)
        Me.remarks.TabIndex = 20
        '
        'h_corrcode
        '
        Me.h_corrcode.BackColor = System.Drawing.Color.DarkGray
        Me.h_corrcode.Location = New System.Drawing.Point(200, 137)
        Me.h_corrcode.Name = "h_corrcode"
        Me.h_corrcode.Size = New System.Drawing.Size(21, 23)
        Me.h_corrcode.TabIndex = 11
        Me.h_corrcode.TabStop = False
        Me.h_corrcode.Text = ">"
        Me.h_corrcode.UseVisualStyleBackColor = False
        '
        'txtcorrcode
        '
        Me.txtcorrcode.AutoSize = True
        Me.txtcorrcode.Location = New System.Drawing.Point(28, 141)
        Me.txtcorrcode.Name = "txtcorrcode"
        Me.txtcorrcode.Size = New System.Drawing.Size(63, 13)
        Me.txtcorrcode.TabIndex = 303
        Me.txtcorrcode.Text = "Customer Id"
        '
        'corrcode
        '
        Me.corrcode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.corrcode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.corrcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.corrcode.Location = New System.Drawing.Point(96, 137)
        Me.corrcode.MaxLength = 15
        Me.corrcode.Name = "corrcode"
        Me.corrcode.Size = New System.Drawing.Size(102, 22)
        Me.corrcode.TabIndex = 10
        '
        'corrdesc
        '
        Me.corrdesc.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.corrdesc.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.corrdesc.BackColor = System.Drawing.Color.Lavender
        Me.corrdesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.corrdesc.ForeColor = System.Drawing.Color.Black
        Me.corrdesc.Location = New System.Drawing.Point(96, 167)
        Me.corrdesc.MaxLength = 0
        Me.corrdesc.Multiline = True
        Me.corrdesc.Name = "corrdesc"
        Me.corrdesc.Size = New System.Drawing.Size(309, 20)
        Me.corrdesc.TabIndex = 12
        Me.corrdesc.TabStop = False
        '
        'linkvochno
        '
        Me.linkvochno.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.linkvochno.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.linkvochno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.linkvochno.Location = New System.Drawing.Point(228, 7)
        Me.linkvochno.MaxLength = 0
        Me.linkvochno.Name = "linkvochno"
        Me.linkvochno.ReadOnly = True
        Me.linkvochno.Size = New System.Drawing.Size(57, 20)
        Me.linkvochno.TabIndex = 1
        Me.linkvochno.TabStop = False
        Me.linkvochno.Visible = False
        '
        'isCancel
        '
        Me.isCancel.AutoSize = True
        Me.isCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.isCancel.ForeColor = System.Drawing.Color.Red
        Me.isCancel.Location = New System.Drawing.Point(316, 10)
        Me.isCancel.Name = "isCancel"
        Me.isCancel.Size = New System.Drawing.Size(115, 13)
        Me.isCancel.TabIndex = 298
        Me.isCancel.Text = "<< CANCELLED >>"
        Me.isCancel.Visible = False
        '
        'vochdate
        '
        Me.vochdate.CustomFormat = "dd/MMM/yyyy"
        Me.vochdate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.vochdate.Location = New System.Drawing.Point(96, 6)
        Me.vochdate.Name = "vochdate"
        Me.vochdate.Size = New System.Drawing.Size(111, 20)
        Me.vochdate.TabIndex = 0
        '
        'vochtype
        '
        Me.vochtype.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.vochtype.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.vochtype.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vochtype.Location = New System.Drawing.Point(624, 4)
        Me.vochtype.MaxLength = 0
        Me.vochtype.Name = "vochtype"
        Me.vochtype.ReadOnly = True
        Me.vochtype.Size = New System.Drawing.Size(70, 20)
        Me.vochtype.TabIndex = 3
        Me.vochtype.TabStop = False
        '
        'vochno
        '
        Me.vochno.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.vochno.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.vochno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vochno.Location = New System.Drawing.Point(699, 4)
        Me.vochno.MaxLength = 0
        Me.vochno.Name = "vochno"
        Me.vochno.ReadOnly = True
        Me.vochno.Size = New System.Drawing.Size(109, 20)
        Me.vochno.TabIndex = 4
        Me.vochno.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(512, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(59, 13)
        Me.Label8.TabIndex = 294
        Me.Label8.Text = "Ref No. :"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(58, 10)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(34, 13)
        Me.Label12.TabIndex = 297
        Me.Label12.Text = "Date"
        '
        'BAdd
        '
        Me.BAdd.BackColor = System.Drawing.Color.WhiteSmoke
        Me.BAdd.Location = New System.Drawing.Point(3, 229)
        Me.BAdd.Name = "BAdd"
        Me.BAdd.Size = New System.Drawing.Size(69, 24)
        Me.BAdd.TabIndex = 13
        Me.BAdd.Text = "&Add-Row"
        Me.BAdd.UseVisualStyleBackColor = False
        '
        'BDel
        '
        Me.BDel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.BDel.Location = New System.Drawing.Point(73, 229)
        Me.BDel.Name = "BDel"
        Me.BDel.Size = New System.Drawing.Size(63, 23)
        Me.BDel.TabIndex = 14
        Me.BDel.Text = "De&l-Row"
        Me.BDel.UseVisualStyleBackColor = False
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
        'cmdNew
        '
        Me.cmdNew.Image = CType(resources.GetObject("cmdNew.Image"), System.Drawing.Image)
        Me.cmdNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.Size = New System.Drawing.Size(35, 35)
        Me.cmdNew.Tag = "F01-08"
        Me.cmdNew.Text = "&New"
        Me.cmdNew.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'cmdEdt
        '
        Me.cmdEdt.Image = CType(resources.GetObject("cmdEdt.Image"), System.Drawing.Image)
        Me.cmdEdt.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdEdt.Name = "cmdEdt"
        Me.cmdEdt.Size = New System.Drawing.Size(31, 35)
        Me.cmdEdt.Text = "&Edit"
        Me.cmdEdt.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'cmdSav
        '
        Me.cmdSav.Image = CType(resources.GetObject("cmdSav.Image"), System.Drawing.Image)
        Me.cmdSav.ImageTransparentColor = System.Drawing.Color.Black
        Me.cmdSav.Name = "cmdSav"
        Me.cmdSav.Size = New System.Drawing.Size(35, 35)
        Me.cmdSav.Tag = "F01-04"
        Me.cmdSav.Text = "&Save"
        Me.cmdSav.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'cmdRev
        '
        Me.cmdRev.Image = CType(resources.GetObject("cmdRev.Image"), System.Drawing.Image)
        Me.cmdRev.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdRev.Name = "cmdRev"
        Me.cmdRev.Size = New System.Drawing.Size(40, 35)
        Me.cmdRev.Tag = "F01-06"
        Me.cmdRev.Text = "&Undo"
        Me.cmdRev.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'cmdDel
        '
        Me.cmdDel.Image = CType(resources.GetObject("cmdDel.Image"), System.Drawing.Image)
        Me.cmdDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdDel.Name = "cmdDel"
        Me.cmdDel.Size = New System.Drawing.Size(44, 35)
        Me.cmdDel.Tag = "E01-02"
        Me.cmdDel.Text = "&Delete"
        Me.cmdDel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'cmdFind
        '
        Me.cmdFind.Image = CType(resources.GetObject("cmdFind.Image"), System.Drawing.Image)
        Me.cmdFind.ImageTransparentColor = System.Drawing.Color.Black
        Me.cmdFind.Name = "cmdFind"
        Me.cmdFind.Size = New System.Drawing.Size(34, 35)
        Me.cmdFind.Tag = "F01-02"
        Me.cmdFind.Text = "&Find"
        Me.cmdFind.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'cmdPrnt
        '
        Me.cmdPrnt.Image = CType(resources.GetObject("cmdPrnt.Image"), System.Drawing.Image)
        Me.cmdPrnt.ImageTransparentColor = System.Drawing.Color.Black
        Me.cmdPrnt.Name = "cmdPrnt"
        Me.cmdPrnt.Size = New System.Drawing.Size(36, 35)
        Me.cmdPrnt.Tag = "F01-08"
        Me.cmdPrnt.Text = "&Print"
        Me.cmdPrnt.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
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
        'cmdExt
        '
        Me.cmdExt.Image = CType(resources.GetObject("cmdExt.Image"), System.Drawing.Image)
        Me.cmdExt.ImageTransparentColor = System.Drawing.Color.Black
        Me.cmdExt.Name = "cmdExt"
        Me.cmdExt.Size = New System.Drawing.Size(40, 35)
        Me.cmdExt.Tag = "F01-03"
        Me.cmdExt.Text = "&Close"
        Me.cmdExt.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'WmsOtwUpdateForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Lavender
        Me.ClientSize = New System.Drawing.Size(848, 566)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.lblLine)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "WMSOTWUpdt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "vc"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
