Namespace BusyToDollar
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmImportMasters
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
        Dim Tahoma As New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Dim TahomaBold As New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TopPicture = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblCompName = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.ListKinds = New System.Windows.Forms.CheckedListBox()
        Me.CmdSelectMaster = New System.Windows.Forms.Button()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdQuit = New System.Windows.Forms.Button()
        CType(Me.TopPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TopPicture
        '
        Me.TopPicture.BackColor = System.Drawing.Color.SteelBlue
        Me.TopPicture.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TopPicture.Location = New System.Drawing.Point(-2, -3)
        Me.TopPicture.Size = New System.Drawing.Size(861, 27)
        Me.TopPicture.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(-2, 18)
        Me.PictureBox1.Size = New System.Drawing.Size(670, 500)
        Me.PictureBox1.TabStop = False
        '
        'lblCompName
        '
        Me.lblCompName.BackColor = System.Drawing.Color.SteelBlue
        Me.lblCompName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompName.ForeColor = System.Drawing.Color.White
        Me.lblCompName.Location = New System.Drawing.Point(0, 3)
        Me.lblCompName.Size = New System.Drawing.Size(755, 19)
        Me.lblCompName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.White
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 11.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(4, 35)
        Me.lblTitle.Size = New System.Drawing.Size(650, 19)
        Me.lblTitle.Text = "Import Masters"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ListKinds
        '
        Me.ListKinds.CheckOnClick = True
        Me.ListKinds.Font = Tahoma
        Me.ListKinds.Location = New System.Drawing.Point(23, 67)
        Me.ListKinds.Size = New System.Drawing.Size(230, 292)
        Me.ListKinds.TabIndex = 0
        '
        'CmdSelectMaster
        '
        Me.CmdSelectMaster.Font = TahomaBold
        Me.CmdSelectMaster.Location = New System.Drawing.Point(23, 365)
        Me.CmdSelectMaster.Size = New System.Drawing.Size(230, 29)
        Me.CmdSelectMaster.TabIndex = 1
        Me.CmdSelectMaster.Text = "Select Masters"
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox1.HorizontalScrollbar = True
        Me.ListBox1.Location = New System.Drawing.Point(265, 67)
        Me.ListBox1.Size = New System.Drawing.Size(390, 327)
        Me.ListBox1.TabStop = False
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.White
        Me.lblStatus.Font = Tahoma
        Me.lblStatus.Location = New System.Drawing.Point(16, 405)
        Me.lblStatus.Size = New System.Drawing.Size(640, 19)
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblStatus.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(32, 430)
        Me.ProgressBar1.Size = New System.Drawing.Size(610, 22)
        Me.ProgressBar1.Visible = False
        '
        'CmdSave
        '
        Me.CmdSave.Font = TahomaBold
        Me.CmdSave.Location = New System.Drawing.Point(250, 465)
        Me.CmdSave.Size = New System.Drawing.Size(76, 29)
        Me.CmdSave.TabIndex = 2
        Me.CmdSave.Text = "Import"
        '
        'CmdQuit
        '
        Me.CmdQuit.Font = TahomaBold
        Me.CmdQuit.Location = New System.Drawing.Point(345, 465)
        Me.CmdQuit.Size = New System.Drawing.Size(76, 29)
        Me.CmdQuit.TabIndex = 3
        Me.CmdQuit.Text = "Quit"
        '
        'FrmImportMasters
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(668, 515)
        Me.Controls.Add(Me.lblCompName)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.ListKinds)
        Me.Controls.Add(Me.CmdSelectMaster)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.CmdSave)
        Me.Controls.Add(Me.CmdQuit)
        Me.Controls.Add(Me.TopPicture)
        Me.Controls.Add(Me.PictureBox1)
        Me.KeyPreview = True
        Me.Name = "FrmImportMasters"
        Me.ShowInTaskbar = False
        Me.Text = "Import Masters"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.TopPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TopPicture As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblCompName As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents ListKinds As System.Windows.Forms.CheckedListBox
    Friend WithEvents CmdSelectMaster As System.Windows.Forms.Button
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdQuit As System.Windows.Forms.Button
End Class
End Namespace
