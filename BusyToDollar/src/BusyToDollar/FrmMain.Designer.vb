Namespace BusyToDollar
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.TopPicture = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.CmdMasters = New System.Windows.Forms.Button()
        Me.CmdVouchers = New System.Windows.Forms.Button()
        Me.CmdVouchersMasters = New System.Windows.Forms.Button()
        Me.CmdTesting = New System.Windows.Forms.Button()
        Me.CmdQuit = New System.Windows.Forms.Button()
        CType(Me.TopPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.White
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 11.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(6, 38)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(408, 19)
        Me.lblTitle.TabIndex = 34
        Me.lblTitle.Text = "Import Master/ Voucher Data From Busy"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TopPicture
        '
        Me.TopPicture.BackColor = System.Drawing.Color.SteelBlue
        Me.TopPicture.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TopPicture.Image = Global.My.Resources.Resources.Busy2Dollar
        Me.TopPicture.Location = New System.Drawing.Point(0, 0)
        Me.TopPicture.Name = "TopPicture"
        Me.TopPicture.Size = New System.Drawing.Size(421, 27)
        Me.TopPicture.TabIndex = 33
        Me.TopPicture.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(0, 23)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(421, 290)
        Me.PictureBox1.TabIndex = 32
        Me.PictureBox1.TabStop = False
        '
        'CmdMasters
        '
        Me.CmdMasters.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdMasters.Location = New System.Drawing.Point(85, 75)
        Me.CmdMasters.Name = "CmdMasters"
        Me.CmdMasters.Size = New System.Drawing.Size(250, 29)
        Me.CmdMasters.TabIndex = 0
        Me.CmdMasters.Text = "Import Masters"
        Me.CmdMasters.UseVisualStyleBackColor = True
        '
        'CmdVouchers
        '
        Me.CmdVouchers.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdVouchers.Location = New System.Drawing.Point(85, 120)
        Me.CmdVouchers.Name = "CmdVouchers"
        Me.CmdVouchers.Size = New System.Drawing.Size(250, 29)
        Me.CmdVouchers.TabIndex = 1
        Me.CmdVouchers.Text = "Import Vouchers"
        Me.CmdVouchers.UseVisualStyleBackColor = True
        '
        'CmdVouchersMasters
        '
        Me.CmdVouchersMasters.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdVouchersMasters.Location = New System.Drawing.Point(85, 165)
        Me.CmdVouchersMasters.Name = "CmdVouchersMasters"
        Me.CmdVouchersMasters.Size = New System.Drawing.Size(250, 29)
        Me.CmdVouchersMasters.TabIndex = 2
        Me.CmdVouchersMasters.Text = "Import Vouchers With Masters"
        Me.CmdVouchersMasters.UseVisualStyleBackColor = True
        '
        'CmdTesting
        '
        Me.CmdTesting.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdTesting.Location = New System.Drawing.Point(85, 210)
        Me.CmdTesting.Name = "CmdTesting"
        Me.CmdTesting.Size = New System.Drawing.Size(250, 29)
        Me.CmdTesting.TabIndex = 3
        Me.CmdTesting.Text = "Testing"
        Me.CmdTesting.UseVisualStyleBackColor = True
        '
        'CmdQuit
        '
        Me.CmdQuit.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdQuit.Location = New System.Drawing.Point(85, 255)
        Me.CmdQuit.Name = "CmdQuit"
        Me.CmdQuit.Size = New System.Drawing.Size(250, 29)
        Me.CmdQuit.TabIndex = 4
        Me.CmdQuit.Text = "Quit"
        Me.CmdQuit.UseVisualStyleBackColor = True
        '
        'FrmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 312)
        Me.Controls.Add(Me.CmdMasters)
        Me.Controls.Add(Me.CmdVouchers)
        Me.Controls.Add(Me.CmdVouchersMasters)
        Me.Controls.Add(Me.CmdTesting)
        Me.Controls.Add(Me.CmdQuit)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.TopPicture)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FrmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Busy To Dollar"
        CType(Me.TopPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents TopPicture As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents CmdMasters As System.Windows.Forms.Button
    Friend WithEvents CmdVouchers As System.Windows.Forms.Button
    Friend WithEvents CmdVouchersMasters As System.Windows.Forms.Button
    Friend WithEvents CmdTesting As System.Windows.Forms.Button
    Friend WithEvents CmdQuit As System.Windows.Forms.Button
End Class
End Namespace
