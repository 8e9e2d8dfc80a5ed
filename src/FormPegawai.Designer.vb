<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPegawai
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbleMailDev = New System.Windows.Forms.Label()
        Me.lblHPDev = New System.Windows.Forms.Label()
        Me.lblNamaDev = New System.Windows.Forms.Label()
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.lblHP = New System.Windows.Forms.Label()
        Me.lblNamaLengkap = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.btnInsert = New System.Windows.Forms.Button()
        Me.Tanggal_Lahir = New System.Windows.Forms.DateTimePicker()
        Me.Kota_Lahir = New System.Windows.Forms.TextBox()
        Me.Nama_Pegawai = New System.Windows.Forms.TextBox()
        Me.Kode_Pegawai = New System.Windows.Forms.TextBox()
        Me.lblKotaLahir = New System.Windows.Forms.Label()
        Me.lblTglLahir = New System.Windows.Forms.Label()
        Me.lblNamaPegawai = New System.Windows.Forms.Label()
        Me.lblKodePegawai = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.dgvPegawai = New System.Windows.Forms.DataGridView()
        Me.TotalPegawai = New System.Windows.Forms.TextBox()
        Me.lblTotalPegawai = New System.Windows.Forms.Label()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgvPegawai, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.btnDelete)
        Me.GroupBox1.Controls.Add(Me.btnUpdate)
        Me.GroupBox1.Controls.Add(Me.btnInsert)
        Me.GroupBox1.Controls.Add(Me.Tanggal_Lahir)
        Me.GroupBox1.Controls.Add(Me.Kota_Lahir)
        Me.GroupBox1.Controls.Add(Me.Nama_Pegawai)
        Me.GroupBox1.Controls.Add(Me.Kode_Pegawai)
        Me.GroupBox1.Controls.Add(Me.lblKotaLahir)
        Me.GroupBox1.Controls.Add(Me.lblTglLahir)
        Me.GroupBox1.Controls.Add(Me.lblNamaPegawai)
        Me.GroupBox1.Controls.Add(Me.lblKodePegawai)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 13)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(699, 211)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "INPUT"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lbleMailDev)
        Me.Panel1.Controls.Add(Me.lblHPDev)
        Me.Panel1.Controls.Add(Me.lblNamaDev)
        Me.Panel1.Controls.Add(Me.lblEmail)
        Me.Panel1.Controls.Add(Me.lblHP)
        Me.Panel1.Controls.Add(Me.lblNamaLengkap)
        Me.Panel1.Location = New System.Drawing.Point(462, 7)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(231, 198)
        Me.Panel1.TabIndex = 8
        '
        'lbleMailDev
        '
        Me.lbleMailDev.AutoSize = True
        Me.lbleMailDev.Location = New System.Drawing.Point(50, 95)
        Me.lbleMailDev.Name = "lbleMailDev"
        Me.lbleMailDev.Size = New System.Drawing.Size(41, 13)
        Me.lbleMailDev.TabIndex = 6
        Me.lbleMailDev.Text = "eMail : "
        '
        'lblHPDev
        '
        Me.lblHPDev.AutoSize = True
        Me.lblHPDev.Location = New System.Drawing.Point(57, 58)
        Me.lblHPDev.Name = "lblHPDev"
        Me.lblHPDev.Size = New System.Drawing.Size(22, 13)
        Me.lblHPDev.TabIndex = 5
        Me.lblHPDev.Text = "HP"
        '
        'lblNamaDev
        '
        Me.lblNamaDev.AutoSize = True
        Me.lblNamaDev.Location = New System.Drawing.Point(98, 21)
        Me.lblNamaDev.Name = "lblNamaDev"
        Me.lblNamaDev.Size = New System.Drawing.Size(56, 13)
        Me.lblNamaDev.TabIndex = 4
        Me.lblNamaDev.Text = "Developer"
        '
        'lblEmail
        '
        Me.lblEmail.AutoSize = True
        Me.lblEmail.Location = New System.Drawing.Point(3, 95)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(41, 13)
        Me.lblEmail.TabIndex = 3
        Me.lblEmail.Text = "eMail : "
        '
        'lblHP
        '
        Me.lblHP.AutoSize = True
        Me.lblHP.Location = New System.Drawing.Point(3, 58)
        Me.lblHP.Name = "lblHP"
        Me.lblHP.Size = New System.Drawing.Size(48, 13)
        Me.lblHP.TabIndex = 2
        Me.lblHP.Text = "No HP : "
        '
        'lblNamaLengkap
        '
        Me.lblNamaLengkap.AutoSize = True
        Me.lblNamaLengkap.Location = New System.Drawing.Point(3, 20)
        Me.lblNamaLengkap.Name = "lblNamaLengkap"
        Me.lblNamaLengkap.Size = New System.Drawing.Size(89, 13)
        Me.lblNamaLengkap.TabIndex = 1
        Me.lblNamaLengkap.Text = "Nama Lengkap : "
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(361, 105)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(11, 13)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "*"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(361, 76)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(11, 13)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "*"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(361, 53)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(11, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "*"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(361, 27)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(11, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "*"
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(267, 143)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(100, 38)
        Me.btnDelete.TabIndex = 7
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(146, 143)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(100, 38)
        Me.btnUpdate.TabIndex = 6
        Me.btnUpdate.Text = "Update"
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnInsert
        '
        Me.btnInsert.Location = New System.Drawing.Point(25, 143)
        Me.btnInsert.Name = "btnInsert"
        Me.btnInsert.Size = New System.Drawing.Size(100, 38)
        Me.btnInsert.TabIndex = 5
        Me.btnInsert.Text = "Insert"
        Me.btnInsert.UseVisualStyleBackColor = True
        '
        'Tanggal_Lahir
        '
        Me.Tanggal_Lahir.CustomFormat = "yyyy-MM-dd"
        Me.Tanggal_Lahir.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.Tanggal_Lahir.Location = New System.Drawing.Point(133, 76)
        Me.Tanggal_Lahir.Name = "Tanggal_Lahir"
        Me.Tanggal_Lahir.Size = New System.Drawing.Size(225, 20)
        Me.Tanggal_Lahir.TabIndex = 3
        '
        'Kota_Lahir
        '
        Me.Kota_Lahir.Location = New System.Drawing.Point(133, 102)
        Me.Kota_Lahir.Name = "Kota_Lahir"
        Me.Kota_Lahir.Size = New System.Drawing.Size(225, 20)
        Me.Kota_Lahir.TabIndex = 4
        '
        'Nama_Pegawai
        '
        Me.Nama_Pegawai.Location = New System.Drawing.Point(133, 50)
        Me.Nama_Pegawai.Name = "Nama_Pegawai"
        Me.Nama_Pegawai.Size = New System.Drawing.Size(225, 20)
        Me.Nama_Pegawai.TabIndex = 2
        '
        'Kode_Pegawai
        '
        Me.Kode_Pegawai.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Kode_Pegawai.Location = New System.Drawing.Point(133, 24)
        Me.Kode_Pegawai.Name = "Kode_Pegawai"
        Me.Kode_Pegawai.Size = New System.Drawing.Size(225, 20)
        Me.Kode_Pegawai.TabIndex = 1
        '
        'lblKotaLahir
        '
        Me.lblKotaLahir.AutoSize = True
        Me.lblKotaLahir.Location = New System.Drawing.Point(22, 105)
        Me.lblKotaLahir.Name = "lblKotaLahir"
        Me.lblKotaLahir.Size = New System.Drawing.Size(55, 13)
        Me.lblKotaLahir.TabIndex = 4
        Me.lblKotaLahir.Text = "Kota Lahir"
        '
        'lblTglLahir
        '
        Me.lblTglLahir.AutoSize = True
        Me.lblTglLahir.Location = New System.Drawing.Point(22, 76)
        Me.lblTglLahir.Name = "lblTglLahir"
        Me.lblTglLahir.Size = New System.Drawing.Size(72, 13)
        Me.lblTglLahir.TabIndex = 3
        Me.lblTglLahir.Text = "Tanggal Lahir"
        '
        'lblNamaPegawai
        '
        Me.lblNamaPegawai.AutoSize = True
        Me.lblNamaPegawai.Location = New System.Drawing.Point(22, 50)
        Me.lblNamaPegawai.Name = "lblNamaPegawai"
        Me.lblNamaPegawai.Size = New System.Drawing.Size(79, 13)
        Me.lblNamaPegawai.TabIndex = 2
        Me.lblNamaPegawai.Text = "Nama Pegawai"
        '
        'lblKodePegawai
        '
        Me.lblKodePegawai.AutoSize = True
        Me.lblKodePegawai.Location = New System.Drawing.Point(22, 27)
        Me.lblKodePegawai.Name = "lblKodePegawai"
        Me.lblKodePegawai.Size = New System.Drawing.Size(76, 13)
        Me.lblKodePegawai.TabIndex = 1
        Me.lblKodePegawai.Text = "Kode Pegawai"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnPrint)
        Me.GroupBox2.Controls.Add(Me.dgvPegawai)
        Me.GroupBox2.Controls.Add(Me.TotalPegawai)
        Me.GroupBox2.Controls.Add(Me.lblTotalPegawai)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 239)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(699, 371)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "OUTPUT"
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(593, 324)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(100, 41)
        Me.btnPrint.TabIndex = 12
        Me.btnPrint.Text = "Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'dgvPegawai
        '
        Me.dgvPegawai.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPegawai.Location = New System.Drawing.Point(3, 16)
        Me.dgvPegawai.Name = "dgvPegawai"
        Me.dgvPegawai.Size = New System.Drawing.Size(693, 302)
        Me.dgvPegawai.TabIndex = 10
        '
        'TotalPegawai
        '
        Me.TotalPegawai.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TotalPegawai.Location = New System.Drawing.Point(133, 324)
        Me.TotalPegawai.Name = "TotalPegawai"
        Me.TotalPegawai.Size = New System.Drawing.Size(225, 20)
        Me.TotalPegawai.TabIndex = 11
        Me.TotalPegawai.Text = "0"
        '
        'lblTotalPegawai
        '
        Me.lblTotalPegawai.AutoSize = True
        Me.lblTotalPegawai.Location = New System.Drawing.Point(22, 327)
        Me.lblTotalPegawai.Name = "lblTotalPegawai"
        Me.lblTotalPegawai.Size = New System.Drawing.Size(75, 13)
        Me.lblTotalPegawai.TabIndex = 11
        Me.lblTotalPegawai.Text = "Total Pegawai"
        '
        'FormPegawai
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(724, 622)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "FormPegawai"
        Me.Text = mUiName
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.dgvPegawai, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnInsert As System.Windows.Forms.Button
    Friend WithEvents Tanggal_Lahir As System.Windows.Forms.DateTimePicker
    Friend WithEvents Kota_Lahir As System.Windows.Forms.TextBox
    Friend WithEvents Nama_Pegawai As System.Windows.Forms.TextBox
    Friend WithEvents Kode_Pegawai As System.Windows.Forms.TextBox
    Friend WithEvents lblKotaLahir As System.Windows.Forms.Label
    Friend WithEvents lblTglLahir As System.Windows.Forms.Label
    Friend WithEvents lblNamaPegawai As System.Windows.Forms.Label
    Friend WithEvents lblKodePegawai As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents lblHP As System.Windows.Forms.Label
    Friend WithEvents lblNamaLengkap As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TotalPegawai As System.Windows.Forms.TextBox
    Friend WithEvents lblTotalPegawai As System.Windows.Forms.Label
    Friend WithEvents dgvPegawai As System.Windows.Forms.DataGridView
    Friend WithEvents lbleMailDev As System.Windows.Forms.Label
    Friend WithEvents lblHPDev As System.Windows.Forms.Label
    Friend WithEvents lblNamaDev As System.Windows.Forms.Label
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument

End Class
