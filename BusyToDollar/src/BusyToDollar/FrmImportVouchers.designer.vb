Namespace BusyToDollar
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmImportVouchers
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.CmdQuit = New System.Windows.Forms.Button()
        Me.TopPicture = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblCompName = New System.Windows.Forms.Label()
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar()
        Me.CheckBoxInv1 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxInv3 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxInv4 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxInv6 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxInv5 = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CheckBoxInv2 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxInv7 = New System.Windows.Forms.CheckBox()
        Me.CmdSelectInv = New System.Windows.Forms.CheckBox()
        Me.CheckBoxInv8 = New System.Windows.Forms.CheckBox()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.CmdSelectAll = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CmdSelectAcc = New System.Windows.Forms.CheckBox()
        Me.CheckBoxAcc6 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxAcc5 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxAcc4 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxAcc3 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxAcc2 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxAcc1 = New System.Windows.Forms.CheckBox()
        Me.ShapeContainer2 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape2 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.txtEndDate = New System.Windows.Forms.TextBox()
        Me.txtStartDate = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblVchDetails = New System.Windows.Forms.Label()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        CType(Me.TopPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.White
        Me.lblStatus.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(16, 476)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(539, 19)
        Me.lblStatus.TabIndex = 489
        Me.lblStatus.Text = "Import Masters"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblStatus.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(32, 521)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(509, 22)
        Me.ProgressBar1.TabIndex = 488
        Me.ProgressBar1.Visible = False
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 14
        Me.ListBox1.Location = New System.Drawing.Point(605, 61)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(314, 172)
        Me.ListBox1.TabIndex = 487
        Me.ListBox1.Visible = False
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Location = New System.Drawing.Point(186, 443)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(76, 29)
        Me.CmdSave.TabIndex = 2
        Me.CmdSave.Text = "Import"
        Me.CmdSave.UseVisualStyleBackColor = True
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.White
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 11.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(4, 35)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(550, 19)
        Me.lblTitle.TabIndex = 469
        Me.lblTitle.Text = "Import Vouchers"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'CmdQuit
        '
        Me.CmdQuit.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdQuit.Location = New System.Drawing.Point(298, 443)
        Me.CmdQuit.Name = "CmdQuit"
        Me.CmdQuit.Size = New System.Drawing.Size(76, 29)
        Me.CmdQuit.TabIndex = 3
        Me.CmdQuit.Text = "Quit"
        Me.CmdQuit.UseVisualStyleBackColor = True
        '
        'TopPicture
        '
        Me.TopPicture.BackColor = System.Drawing.Color.SteelBlue
        Me.TopPicture.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TopPicture.Location = New System.Drawing.Point(-2, -3)
        Me.TopPicture.Name = "TopPicture"
        Me.TopPicture.Size = New System.Drawing.Size(861, 27)
        Me.TopPicture.TabIndex = 468
        Me.TopPicture.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(-2, 18)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(570, 525)
        Me.PictureBox1.TabIndex = 467
        Me.PictureBox1.TabStop = False
        '
        'lblCompName
        '
        Me.lblCompName.BackColor = System.Drawing.Color.SteelBlue
        Me.lblCompName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompName.ForeColor = System.Drawing.Color.White
        Me.lblCompName.Location = New System.Drawing.Point(0, 3)
        Me.lblCompName.Name = "lblCompName"
        Me.lblCompName.Size = New System.Drawing.Size(755, 19)
        Me.lblCompName.TabIndex = 490
        Me.lblCompName.Text = "Busy Company :  Comp0003"
        Me.lblCompName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ProgressBar2
        '
        Me.ProgressBar2.Location = New System.Drawing.Point(32, 521)
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Size = New System.Drawing.Size(509, 22)
        Me.ProgressBar2.TabIndex = 491
        Me.ProgressBar2.Visible = False
        '
        'CheckBoxInv1
        '
        Me.CheckBoxInv1.AutoSize = True
        Me.CheckBoxInv1.BackColor = System.Drawing.Color.White
        Me.CheckBoxInv1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxInv1.Location = New System.Drawing.Point(18, 172)
        Me.CheckBoxInv1.Name = "CheckBoxInv1"
        Me.CheckBoxInv1.Size = New System.Drawing.Size(157, 20)
        Me.CheckBoxInv1.TabIndex = 10
        Me.CheckBoxInv1.Text = "Import Sales Vouchers"
        Me.CheckBoxInv1.UseVisualStyleBackColor = False
        '
        'CheckBoxInv3
        '
        Me.CheckBoxInv3.AutoSize = True
        Me.CheckBoxInv3.BackColor = System.Drawing.Color.White
        Me.CheckBoxInv3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxInv3.Location = New System.Drawing.Point(17, 198)
        Me.CheckBoxInv3.Name = "CheckBoxInv3"
        Me.CheckBoxInv3.Size = New System.Drawing.Size(199, 20)
        Me.CheckBoxInv3.TabIndex = 11
        Me.CheckBoxInv3.Text = "Import Sales Return Vouchers"
        Me.CheckBoxInv3.UseVisualStyleBackColor = False
        '
        'CheckBoxInv4
        '
        Me.CheckBoxInv4.AutoSize = True
        Me.CheckBoxInv4.BackColor = System.Drawing.Color.White
        Me.CheckBoxInv4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxInv4.Location = New System.Drawing.Point(18, 120)
        Me.CheckBoxInv4.Name = "CheckBoxInv4"
        Me.CheckBoxInv4.Size = New System.Drawing.Size(220, 20)
        Me.CheckBoxInv4.TabIndex = 8
        Me.CheckBoxInv4.Text = "Import Purchase Return Vouchers"
        Me.CheckBoxInv4.UseVisualStyleBackColor = False
        '
        'CheckBoxInv6
        '
        Me.CheckBoxInv6.AutoSize = True
        Me.CheckBoxInv6.BackColor = System.Drawing.Color.White
        Me.CheckBoxInv6.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxInv6.Location = New System.Drawing.Point(18, 19)
        Me.CheckBoxInv6.Name = "CheckBoxInv6"
        Me.CheckBoxInv6.Size = New System.Drawing.Size(191, 20)
        Me.CheckBoxInv6.TabIndex = 4
        Me.CheckBoxInv6.Text = "Import Material Receipt Note"
        Me.CheckBoxInv6.UseVisualStyleBackColor = False
        '
        'CheckBoxInv5
        '
        Me.CheckBoxInv5.AutoSize = True
        Me.CheckBoxInv5.BackColor = System.Drawing.Color.White
        Me.CheckBoxInv5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxInv5.Location = New System.Drawing.Point(18, 146)
        Me.CheckBoxInv5.Name = "CheckBoxInv5"
        Me.CheckBoxInv5.Size = New System.Drawing.Size(144, 20)
        Me.CheckBoxInv5.TabIndex = 9
        Me.CheckBoxInv5.Text = "Import Delivery Note"
        Me.CheckBoxInv5.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.CheckBoxInv3)
        Me.GroupBox1.Controls.Add(Me.CheckBoxInv1)
        Me.GroupBox1.Controls.Add(Me.CheckBoxInv2)
        Me.GroupBox1.Controls.Add(Me.CheckBoxInv7)
        Me.GroupBox1.Controls.Add(Me.CheckBoxInv6)
        Me.GroupBox1.Controls.Add(Me.CheckBoxInv5)
        Me.GroupBox1.Controls.Add(Me.CheckBoxInv4)
        Me.GroupBox1.Controls.Add(Me.CmdSelectInv)
        Me.GroupBox1.Controls.Add(Me.CheckBoxInv8)
        Me.GroupBox1.Controls.Add(Me.ShapeContainer1)
        Me.GroupBox1.Location = New System.Drawing.Point(23, 67)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(259, 248)
        Me.GroupBox1.TabIndex = 499
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Import Inventory Voucher"
        '
        'CheckBoxInv2
        '
        Me.CheckBoxInv2.AutoSize = True
        Me.CheckBoxInv2.BackColor = System.Drawing.Color.White
        Me.CheckBoxInv2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxInv2.Location = New System.Drawing.Point(17, 45)
        Me.CheckBoxInv2.Name = "CheckBoxInv2"
        Me.CheckBoxInv2.Size = New System.Drawing.Size(178, 20)
        Me.CheckBoxInv2.TabIndex = 5
        Me.CheckBoxInv2.Text = "Import Purchase Vouchers"
        Me.CheckBoxInv2.UseVisualStyleBackColor = False
        '
        'CheckBoxInv7
        '
        Me.CheckBoxInv7.AutoSize = True
        Me.CheckBoxInv7.BackColor = System.Drawing.Color.White
        Me.CheckBoxInv7.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxInv7.Location = New System.Drawing.Point(17, 94)
        Me.CheckBoxInv7.Name = "CheckBoxInv7"
        Me.CheckBoxInv7.Size = New System.Drawing.Size(145, 20)
        Me.CheckBoxInv7.TabIndex = 7
        Me.CheckBoxInv7.Text = "Import Stock Journal"
        Me.CheckBoxInv7.UseVisualStyleBackColor = False
        '
        'CmdSelectInv
        '
        Me.CmdSelectInv.AutoSize = True
        Me.CmdSelectInv.BackColor = System.Drawing.Color.White
        Me.CmdSelectInv.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSelectInv.Location = New System.Drawing.Point(17, 224)
        Me.CmdSelectInv.Name = "CmdSelectInv"
        Me.CmdSelectInv.Size = New System.Drawing.Size(170, 20)
        Me.CmdSelectInv.TabIndex = 12
        Me.CmdSelectInv.Text = "Select Inventory Voucher"
        Me.CmdSelectInv.UseVisualStyleBackColor = False
        '
        'CheckBoxInv8
        '
        Me.CheckBoxInv8.AutoSize = True
        Me.CheckBoxInv8.BackColor = System.Drawing.Color.White
        Me.CheckBoxInv8.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxInv8.Location = New System.Drawing.Point(18, 71)
        Me.CheckBoxInv8.Name = "CheckBoxInv8"
        Me.CheckBoxInv8.Size = New System.Drawing.Size(153, 20)
        Me.CheckBoxInv8.TabIndex = 6
        Me.CheckBoxInv8.Text = "Import Stock Transfer"
        Me.CheckBoxInv8.UseVisualStyleBackColor = False
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(3, 16)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(253, 229)
        Me.ShapeContainer1.TabIndex = 502
        Me.ShapeContainer1.TabStop = False
        '
        'LineShape1
        '
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = 14
        Me.LineShape1.X2 = 239
        Me.LineShape1.Y1 = 206
        Me.LineShape1.Y2 = 206
        '
        'CmdSelectAll
        '
        Me.CmdSelectAll.AutoSize = True
        Me.CmdSelectAll.BackColor = System.Drawing.Color.White
        Me.CmdSelectAll.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSelectAll.Location = New System.Drawing.Point(40, 321)
        Me.CmdSelectAll.Name = "CmdSelectAll"
        Me.CmdSelectAll.Size = New System.Drawing.Size(131, 20)
        Me.CmdSelectAll.TabIndex = 20
        Me.CmdSelectAll.Text = "Select All Voucher"
        Me.CmdSelectAll.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.White
        Me.GroupBox2.Controls.Add(Me.CmdSelectAcc)
        Me.GroupBox2.Controls.Add(Me.CheckBoxAcc6)
        Me.GroupBox2.Controls.Add(Me.CheckBoxAcc5)
        Me.GroupBox2.Controls.Add(Me.CheckBoxAcc4)
        Me.GroupBox2.Controls.Add(Me.CheckBoxAcc3)
        Me.GroupBox2.Controls.Add(Me.CheckBoxAcc2)
        Me.GroupBox2.Controls.Add(Me.CheckBoxAcc1)
        Me.GroupBox2.Controls.Add(Me.ShapeContainer2)
        Me.GroupBox2.Location = New System.Drawing.Point(295, 67)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(246, 248)
        Me.GroupBox2.TabIndex = 500
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Import Accounting Voucher"
        '
        'CmdSelectAcc
        '
        Me.CmdSelectAcc.AutoSize = True
        Me.CmdSelectAcc.BackColor = System.Drawing.Color.White
        Me.CmdSelectAcc.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSelectAcc.Location = New System.Drawing.Point(11, 222)
        Me.CmdSelectAcc.Name = "CmdSelectAcc"
        Me.CmdSelectAcc.Size = New System.Drawing.Size(179, 20)
        Me.CmdSelectAcc.TabIndex = 19
        Me.CmdSelectAcc.Text = "Select Accounting Voucher"
        Me.CmdSelectAcc.UseVisualStyleBackColor = False
        '
        'CheckBoxAcc6
        '
        Me.CheckBoxAcc6.AutoSize = True
        Me.CheckBoxAcc6.BackColor = System.Drawing.Color.White
        Me.CheckBoxAcc6.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxAcc6.Location = New System.Drawing.Point(10, 68)
        Me.CheckBoxAcc6.Name = "CheckBoxAcc6"
        Me.CheckBoxAcc6.Size = New System.Drawing.Size(133, 20)
        Me.CheckBoxAcc6.TabIndex = 15
        Me.CheckBoxAcc6.Text = "Import Credit Note"
        Me.CheckBoxAcc6.UseVisualStyleBackColor = False
        '
        'CheckBoxAcc5
        '
        Me.CheckBoxAcc5.AutoSize = True
        Me.CheckBoxAcc5.BackColor = System.Drawing.Color.White
        Me.CheckBoxAcc5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxAcc5.Location = New System.Drawing.Point(10, 45)
        Me.CheckBoxAcc5.Name = "CheckBoxAcc5"
        Me.CheckBoxAcc5.Size = New System.Drawing.Size(128, 20)
        Me.CheckBoxAcc5.TabIndex = 14
        Me.CheckBoxAcc5.Text = "Import Debit Note"
        Me.CheckBoxAcc5.UseVisualStyleBackColor = False
        '
        'CheckBoxAcc4
        '
        Me.CheckBoxAcc4.AutoSize = True
        Me.CheckBoxAcc4.BackColor = System.Drawing.Color.White
        Me.CheckBoxAcc4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxAcc4.Location = New System.Drawing.Point(10, 146)
        Me.CheckBoxAcc4.Name = "CheckBoxAcc4"
        Me.CheckBoxAcc4.Size = New System.Drawing.Size(164, 20)
        Me.CheckBoxAcc4.TabIndex = 18
        Me.CheckBoxAcc4.Text = "Import Contra Vouchers"
        Me.CheckBoxAcc4.UseVisualStyleBackColor = False
        '
        'CheckBoxAcc3
        '
        Me.CheckBoxAcc3.AutoSize = True
        Me.CheckBoxAcc3.BackColor = System.Drawing.Color.White
        Me.CheckBoxAcc3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxAcc3.Location = New System.Drawing.Point(11, 19)
        Me.CheckBoxAcc3.Name = "CheckBoxAcc3"
        Me.CheckBoxAcc3.Size = New System.Drawing.Size(167, 20)
        Me.CheckBoxAcc3.TabIndex = 13
        Me.CheckBoxAcc3.Text = "Import Journal Vouchers"
        Me.CheckBoxAcc3.UseVisualStyleBackColor = False
        '
        'CheckBoxAcc2
        '
        Me.CheckBoxAcc2.AutoSize = True
        Me.CheckBoxAcc2.BackColor = System.Drawing.Color.White
        Me.CheckBoxAcc2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxAcc2.Location = New System.Drawing.Point(10, 120)
        Me.CheckBoxAcc2.Name = "CheckBoxAcc2"
        Me.CheckBoxAcc2.Size = New System.Drawing.Size(175, 20)
        Me.CheckBoxAcc2.TabIndex = 17
        Me.CheckBoxAcc2.Text = "Import Payment Vouchers"
        Me.CheckBoxAcc2.UseVisualStyleBackColor = False
        '
        'CheckBoxAcc1
        '
        Me.CheckBoxAcc1.AutoSize = True
        Me.CheckBoxAcc1.BackColor = System.Drawing.Color.White
        Me.CheckBoxAcc1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxAcc1.Location = New System.Drawing.Point(10, 94)
        Me.CheckBoxAcc1.Name = "CheckBoxAcc1"
        Me.CheckBoxAcc1.Size = New System.Drawing.Size(162, 20)
        Me.CheckBoxAcc1.TabIndex = 16
        Me.CheckBoxAcc1.Text = "Import Receipt Voucher"
        Me.CheckBoxAcc1.UseVisualStyleBackColor = False
        '
        'ShapeContainer2
        '
        Me.ShapeContainer2.Location = New System.Drawing.Point(3, 16)
        Me.ShapeContainer2.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer2.Name = "ShapeContainer2"
        Me.ShapeContainer2.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape2})
        Me.ShapeContainer2.Size = New System.Drawing.Size(240, 229)
        Me.ShapeContainer2.TabIndex = 502
        Me.ShapeContainer2.TabStop = False
        '
        'LineShape2
        '
        Me.LineShape2.Name = "LineShape2"
        Me.LineShape2.X1 = 7
        Me.LineShape2.X2 = 240
        Me.LineShape2.Y1 = 204
        Me.LineShape2.Y2 = 204
        '
        'txtEndDate
        '
        Me.txtEndDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEndDate.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEndDate.Location = New System.Drawing.Point(186, 413)
        Me.txtEndDate.Name = "txtEndDate"
        Me.txtEndDate.Size = New System.Drawing.Size(190, 23)
        Me.txtEndDate.TabIndex = 1
        '
        'txtStartDate
        '
        Me.txtStartDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtStartDate.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStartDate.Location = New System.Drawing.Point(186, 383)
        Me.txtStartDate.Name = "txtStartDate"
        Me.txtStartDate.Size = New System.Drawing.Size(190, 23)
        Me.txtStartDate.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(39, 417)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 19)
        Me.Label5.TabIndex = 504
        Me.Label5.Text = "Ending Date"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(39, 387)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(83, 19)
        Me.Label4.TabIndex = 503
        Me.Label4.Text = "Starting Date"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVchDetails
        '
        Me.lblVchDetails.BackColor = System.Drawing.Color.White
        Me.lblVchDetails.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVchDetails.Location = New System.Drawing.Point(16, 495)
        Me.lblVchDetails.Name = "lblVchDetails"
        Me.lblVchDetails.Size = New System.Drawing.Size(539, 19)
        Me.lblVchDetails.TabIndex = 505
        Me.lblVchDetails.Text = "Import Masters"
        Me.lblVchDetails.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblVchDetails.Visible = False
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.BackColor = System.Drawing.Color.White
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(38, 345)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(133, 20)
        Me.RadioButton1.TabIndex = 506
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Import All Voucher"
        Me.RadioButton1.UseVisualStyleBackColor = False
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.BackColor = System.Drawing.Color.White
        Me.RadioButton2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(177, 345)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(366, 20)
        Me.RadioButton2.TabIndex = 507
        Me.RadioButton2.Text = "Import Incremental Voucher Only (New && Change Voucher)"
        Me.RadioButton2.UseVisualStyleBackColor = False
        '
        'FrmImportVouchers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(736, 578)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.lblVchDetails)
        Me.Controls.Add(Me.txtEndDate)
        Me.Controls.Add(Me.txtStartDate)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.CmdSelectAll)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ProgressBar2)
        Me.Controls.Add(Me.lblCompName)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.CmdSave)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.CmdQuit)
        Me.Controls.Add(Me.TopPicture)
        Me.Controls.Add(Me.PictureBox1)
        Me.KeyPreview = True
        Me.Name = "FrmImportVouchers"
        Me.ShowInTaskbar = False
        Me.Text = "Import Vouchers"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.TopPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
