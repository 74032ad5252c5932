<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRestorData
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRestorData))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmbExit = New System.Windows.Forms.Button
        Me.lblFileLog = New System.Windows.Forms.Label
        Me.cmbOk = New System.Windows.Forms.Button
        Me.lblFileData = New System.Windows.Forms.Label
        Me.lblChuY = New System.Windows.Forms.Label
        Me.lblFileLuu = New System.Windows.Forms.Label
        Me.lblNhan = New System.Windows.Forms.Label
        Me.cmbAttach = New System.Windows.Forms.Button
        Me.cmbBackup = New System.Windows.Forms.Button
        Me.txtMess = New System.Windows.Forms.TextBox
        Me.txtFileLog = New System.Windows.Forms.TextBox
        Me.txtFileData = New System.Windows.Forms.TextBox
        Me.txtFileBackup = New System.Windows.Forms.TextBox
        Me.txtPathData = New System.Windows.Forms.TextBox
        Me.rdbAttach = New System.Windows.Forms.RadioButton
        Me.rdbBackup = New System.Windows.Forms.RadioButton
        Me.ofdOpenFile = New System.Windows.Forms.OpenFileDialog
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmbExit)
        Me.GroupBox1.Controls.Add(Me.lblFileLog)
        Me.GroupBox1.Controls.Add(Me.cmbOk)
        Me.GroupBox1.Controls.Add(Me.lblFileData)
        Me.GroupBox1.Controls.Add(Me.lblChuY)
        Me.GroupBox1.Controls.Add(Me.lblFileLuu)
        Me.GroupBox1.Controls.Add(Me.lblNhan)
        Me.GroupBox1.Controls.Add(Me.cmbAttach)
        Me.GroupBox1.Controls.Add(Me.cmbBackup)
        Me.GroupBox1.Controls.Add(Me.txtMess)
        Me.GroupBox1.Location = New System.Drawing.Point(596, 22)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(104, 27)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Visible = False
        '
        'cmbExit
        '
        Me.cmbExit.Location = New System.Drawing.Point(338, 70)
        Me.cmbExit.Name = "cmbExit"
        Me.cmbExit.Size = New System.Drawing.Size(51, 10)
        Me.cmbExit.TabIndex = 15
        Me.cmbExit.Text = "&Bỏ qua"
        Me.cmbExit.UseVisualStyleBackColor = True
        '
        'lblFileLog
        '
        Me.lblFileLog.AutoSize = True
        Me.lblFileLog.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFileLog.ForeColor = System.Drawing.Color.Black
        Me.lblFileLog.Location = New System.Drawing.Point(103, 100)
        Me.lblFileLog.Name = "lblFileLog"
        Me.lblFileLog.Size = New System.Drawing.Size(87, 15)
        Me.lblFileLog.TabIndex = 12
        Me.lblFileLog.Text = "File CSDL(log)"
        '
        'cmbOk
        '
        Me.cmbOk.Location = New System.Drawing.Point(7, 41)
        Me.cmbOk.Name = "cmbOk"
        Me.cmbOk.Size = New System.Drawing.Size(75, 25)
        Me.cmbOk.TabIndex = 14
        Me.cmbOk.Text = "&Thực hiện"
        Me.cmbOk.UseVisualStyleBackColor = True
        '
        'lblFileData
        '
        Me.lblFileData.AutoSize = True
        Me.lblFileData.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFileData.ForeColor = System.Drawing.Color.Black
        Me.lblFileData.Location = New System.Drawing.Point(97, 77)
        Me.lblFileData.Name = "lblFileData"
        Me.lblFileData.Size = New System.Drawing.Size(94, 15)
        Me.lblFileData.TabIndex = 11
        Me.lblFileData.Text = "File CSDL(data)"
        '
        'lblChuY
        '
        Me.lblChuY.AutoSize = True
        Me.lblChuY.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChuY.ForeColor = System.Drawing.Color.Blue
        Me.lblChuY.Location = New System.Drawing.Point(22, 213)
        Me.lblChuY.Name = "lblChuY"
        Me.lblChuY.Size = New System.Drawing.Size(446, 15)
        Me.lblChuY.TabIndex = 13
        Me.lblChuY.Text = "Chú ý: Đọc kỹ hướng dẫn sử dụng khi thực hiện chức năng này (F1 để hướng dẫn)"
        '
        'lblFileLuu
        '
        Me.lblFileLuu.AutoSize = True
        Me.lblFileLuu.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFileLuu.ForeColor = System.Drawing.Color.Black
        Me.lblFileLuu.Location = New System.Drawing.Point(121, 41)
        Me.lblFileLuu.Name = "lblFileLuu"
        Me.lblFileLuu.Size = New System.Drawing.Size(70, 15)
        Me.lblFileLuu.TabIndex = 10
        Me.lblFileLuu.Text = "File sao lưu"
        '
        'lblNhan
        '
        Me.lblNhan.AutoSize = True
        Me.lblNhan.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNhan.ForeColor = System.Drawing.Color.Blue
        Me.lblNhan.Location = New System.Drawing.Point(71, 16)
        Me.lblNhan.Name = "lblNhan"
        Me.lblNhan.Size = New System.Drawing.Size(115, 15)
        Me.lblNhan.TabIndex = 9
        Me.lblNhan.Text = "Thư mục lưu dữ liệu"
        '
        'cmbAttach
        '
        Me.cmbAttach.Location = New System.Drawing.Point(419, 71)
        Me.cmbAttach.Name = "cmbAttach"
        Me.cmbAttach.Size = New System.Drawing.Size(69, 23)
        Me.cmbAttach.TabIndex = 8
        Me.cmbAttach.Text = "Chọn File..."
        Me.cmbAttach.UseVisualStyleBackColor = True
        '
        'cmbBackup
        '
        Me.cmbBackup.Location = New System.Drawing.Point(419, 37)
        Me.cmbBackup.Name = "cmbBackup"
        Me.cmbBackup.Size = New System.Drawing.Size(69, 23)
        Me.cmbBackup.TabIndex = 7
        Me.cmbBackup.Text = "Chọn File..."
        Me.cmbBackup.UseVisualStyleBackColor = True
        '
        'txtMess
        '
        Me.txtMess.BackColor = System.Drawing.Color.LightGray
        Me.txtMess.ForeColor = System.Drawing.Color.Blue
        Me.txtMess.Location = New System.Drawing.Point(7, 131)
        Me.txtMess.Multiline = True
        Me.txtMess.Name = "txtMess"
        Me.txtMess.Size = New System.Drawing.Size(481, 112)
        Me.txtMess.TabIndex = 6
        '
        'txtFileLog
        '
        Me.txtFileLog.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFileLog.Location = New System.Drawing.Point(214, 176)
        Me.txtFileLog.Name = "txtFileLog"
        Me.txtFileLog.Size = New System.Drawing.Size(190, 20)
        Me.txtFileLog.TabIndex = 5
        '
        'txtFileData
        '
        Me.txtFileData.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFileData.Location = New System.Drawing.Point(214, 152)
        Me.txtFileData.Name = "txtFileData"
        Me.txtFileData.Size = New System.Drawing.Size(190, 20)
        Me.txtFileData.TabIndex = 4
        '
        'txtFileBackup
        '
        Me.txtFileBackup.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFileBackup.Location = New System.Drawing.Point(214, 120)
        Me.txtFileBackup.Name = "txtFileBackup"
        Me.txtFileBackup.Size = New System.Drawing.Size(190, 20)
        Me.txtFileBackup.TabIndex = 3
        '
        'txtPathData
        '
        Me.txtPathData.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPathData.Location = New System.Drawing.Point(214, 90)
        Me.txtPathData.Name = "txtPathData"
        Me.txtPathData.Size = New System.Drawing.Size(141, 20)
        Me.txtPathData.TabIndex = 2
        '
        'rdbAttach
        '
        Me.rdbAttach.AutoSize = True
        Me.rdbAttach.BackColor = System.Drawing.Color.Transparent
        Me.rdbAttach.Location = New System.Drawing.Point(31, 152)
        Me.rdbAttach.Name = "rdbAttach"
        Me.rdbAttach.Size = New System.Drawing.Size(14, 13)
        Me.rdbAttach.TabIndex = 1
        Me.rdbAttach.TabStop = True
        Me.rdbAttach.UseVisualStyleBackColor = False
        '
        'rdbBackup
        '
        Me.rdbBackup.AutoSize = True
        Me.rdbBackup.BackColor = System.Drawing.Color.Transparent
        Me.rdbBackup.Location = New System.Drawing.Point(31, 124)
        Me.rdbBackup.Name = "rdbBackup"
        Me.rdbBackup.Size = New System.Drawing.Size(14, 13)
        Me.rdbBackup.TabIndex = 0
        Me.rdbBackup.TabStop = True
        Me.rdbBackup.UseVisualStyleBackColor = False
        '
        'ofdOpenFile
        '
        Me.ofdOpenFile.FileName = "OpenFileDialog1"
        '
        'PictureBox1
        '
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Image = My.Resources.Resources.Nut_ChonFile1
        Me.PictureBox1.Location = New System.Drawing.Point(409, 116)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(97, 26)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 8
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox2.Image = My.Resources.Resources.Nut_ChonFile1
        Me.PictureBox2.Location = New System.Drawing.Point(410, 144)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(97, 26)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 9
        Me.PictureBox2.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox3.Image = My.Resources.Resources.Nut_ChonFile1
        Me.PictureBox3.Location = New System.Drawing.Point(409, 174)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(97, 26)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox3.TabIndex = 10
        Me.PictureBox3.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox4.Image = My.Resources.Resources.Nut_ThucHien1
        Me.PictureBox4.Location = New System.Drawing.Point(306, 324)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(97, 26)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox4.TabIndex = 11
        Me.PictureBox4.TabStop = False
        '
        'PictureBox5
        '
        Me.PictureBox5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox5.Image = My.Resources.Resources.Nut_Boqua1
        Me.PictureBox5.Location = New System.Drawing.Point(408, 324)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(97, 26)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox5.TabIndex = 12
        Me.PictureBox5.TabStop = False
        '
        'frmRestorData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.TaoCSDLDaCoV3
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(511, 361)
        Me.Controls.Add(Me.PictureBox5)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtPathData)
        Me.Controls.Add(Me.txtFileBackup)
        Me.Controls.Add(Me.txtFileData)
        Me.Controls.Add(Me.txtFileLog)
        Me.Controls.Add(Me.rdbBackup)
        Me.Controls.Add(Me.rdbAttach)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmRestorData"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Khôi phục dữ liệu"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtFileBackup As System.Windows.Forms.TextBox
    Friend WithEvents txtPathData As System.Windows.Forms.TextBox
    Friend WithEvents rdbAttach As System.Windows.Forms.RadioButton
    Friend WithEvents rdbBackup As System.Windows.Forms.RadioButton
    Friend WithEvents txtMess As System.Windows.Forms.TextBox
    Friend WithEvents txtFileLog As System.Windows.Forms.TextBox
    Friend WithEvents txtFileData As System.Windows.Forms.TextBox
    Friend WithEvents cmbAttach As System.Windows.Forms.Button
    Friend WithEvents cmbBackup As System.Windows.Forms.Button
    Friend WithEvents lblNhan As System.Windows.Forms.Label
    Friend WithEvents lblFileLuu As System.Windows.Forms.Label
    Friend WithEvents lblFileLog As System.Windows.Forms.Label
    Friend WithEvents lblFileData As System.Windows.Forms.Label
    Friend WithEvents lblChuY As System.Windows.Forms.Label
    Friend WithEvents cmbOk As System.Windows.Forms.Button
    Friend WithEvents cmbExit As System.Windows.Forms.Button
    Friend WithEvents ofdOpenFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
End Class
