Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.pnlBaslik = New System.Windows.Forms.Panel()
        Me.pnlBaslikCizgi = New System.Windows.Forms.Panel()
        Me.pnlLogoPlaka = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblUygulamaAdi = New System.Windows.Forms.Label()
        Me.lblUygulamaAlt = New System.Windows.Forms.Label()
        Me.lblSaat = New System.Windows.Forms.Label()
        Me.lblTarihGun = New System.Windows.Forms.Label()
        Me.pnlYan = New System.Windows.Forms.Panel()
        Me.pnlYanCizgi = New System.Windows.Forms.Panel()
        Me.lblGunlerBaslik = New System.Windows.Forms.Label()
        Me.HAFTAICI_BT = New System.Windows.Forms.Button()
        Me.CUMA_BT = New System.Windows.Forms.Button()
        Me.CUMARTESI_BT = New System.Windows.Forms.Button()
        Me.PAZAR_BT = New System.Windows.Forms.Button()
        Me.lblAracBaslik = New System.Windows.Forms.Label()
        Me.btnAninda = New System.Windows.Forms.Button()
        Me.btnIsimler = New System.Windows.Forms.Button()
        Me.btnSirala = New System.Windows.Forms.Button()
        Me.btnEsitle = New System.Windows.Forms.Button()
        Me.lblUsbBaslik = New System.Windows.Forms.Label()
        Me.btnUsbAc = New System.Windows.Forms.Button()
        Me.btnUsbVarsayilan = New System.Windows.Forms.Button()
        Me.lblUsbDurum = New System.Windows.Forms.Label()
        Me.lblSurucuDurum = New System.Windows.Forms.Label()
        Me.btnSurucuKur = New System.Windows.Forms.Button()
        Me.btnEgitim = New System.Windows.Forms.Button()
        Me.btnHakkinda = New System.Windows.Forms.Button()
        Me.pnlAlt = New System.Windows.Forms.Panel()
        Me.pnlAltCizgi = New System.Windows.Forms.Panel()
        Me.lblBaglantiBaslik = New System.Windows.Forms.Label()
        Me.COMPORT = New System.Windows.Forms.ComboBox()
        Me.btnPortYenile = New System.Windows.Forms.Button()
        Me.lblBaglantiDurum = New System.Windows.Forms.Label()
        Me.lblDurum = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.btnVazgec = New System.Windows.Forms.Button()
        Me.btnOku = New System.Windows.Forms.Button()
        Me.btnYukle = New System.Windows.Forms.Button()
        Me.pnlIcerik = New System.Windows.Forms.Panel()
        Me.pnlKart = New System.Windows.Forms.Panel()
        Me.pnlKartUst = New System.Windows.Forms.Panel()
        Me.pnlGunCubuk = New System.Windows.Forms.Panel()
        Me.lblGunBaslik = New System.Windows.Forms.Label()
        Me.lblGunAlt = New System.Windows.Forms.Label()
        Me.lblAnonsAdetBaslik = New System.Windows.Forms.Label()
        Me.cboAnonsAdet = New System.Windows.Forms.ComboBox()
        Me.pnlAnonsAdetCerceve = New System.Windows.Forms.Panel()
        Me.pnlKartAyrac = New System.Windows.Forms.Panel()
        Me.pnlSaatler = New System.Windows.Forms.Panel()
        Me.lblTatil = New System.Windows.Forms.Label()
        Me.pnlAninda = New System.Windows.Forms.Panel()
        Me.lblAnindaBilgi = New System.Windows.Forms.Label()
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBaslik.SuspendLayout()
        Me.pnlLogoPlaka.SuspendLayout()
        Me.pnlYan.SuspendLayout()
        Me.pnlAlt.SuspendLayout()
        Me.pnlIcerik.SuspendLayout()
        Me.pnlKart.SuspendLayout()
        Me.pnlKartUst.SuspendLayout()
        Me.pnlAnonsAdetCerceve.SuspendLayout()
        Me.pnlSaatler.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBaslik
        '
        Me.pnlBaslik.BackColor = System.Drawing.Color.White
        Me.pnlBaslik.Controls.Add(Me.pnlBaslikCizgi)
        Me.pnlBaslik.Controls.Add(Me.lblTarihGun)
        Me.pnlBaslik.Controls.Add(Me.lblSaat)
        Me.pnlBaslik.Controls.Add(Me.lblUygulamaAlt)
        Me.pnlBaslik.Controls.Add(Me.lblUygulamaAdi)
        Me.pnlBaslik.Controls.Add(Me.pnlLogoPlaka)
        Me.pnlBaslik.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlBaslik.Location = New System.Drawing.Point(0, 0)
        Me.pnlBaslik.Name = "pnlBaslik"
        Me.pnlBaslik.Size = New System.Drawing.Size(1180, 88)
        Me.pnlBaslik.TabIndex = 0
        '
        'pnlBaslikCizgi
        '
        Me.pnlBaslikCizgi.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pnlBaslikCizgi.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBaslikCizgi.Location = New System.Drawing.Point(0, 87)
        Me.pnlBaslikCizgi.Name = "pnlBaslikCizgi"
        Me.pnlBaslikCizgi.Size = New System.Drawing.Size(1180, 1)
        Me.pnlBaslikCizgi.TabIndex = 9
        '
        'pnlLogoPlaka
        '
        Me.pnlLogoPlaka.BackColor = System.Drawing.Color.Transparent
        Me.pnlLogoPlaka.Controls.Add(Me.PictureBox1)
        Me.pnlLogoPlaka.Location = New System.Drawing.Point(14, 4)
        Me.pnlLogoPlaka.Name = "pnlLogoPlaka"
        Me.pnlLogoPlaka.Padding = New System.Windows.Forms.Padding(0)
        Me.pnlLogoPlaka.Size = New System.Drawing.Size(80, 80)
        Me.pnlLogoPlaka.TabIndex = 0
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(80, 80)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'lblUygulamaAdi
        '
        Me.lblUygulamaAdi.AutoSize = True
        Me.lblUygulamaAdi.BackColor = System.Drawing.Color.Transparent
        Me.lblUygulamaAdi.Font = New System.Drawing.Font("Segoe UI Semibold", 13.5!, System.Drawing.FontStyle.Bold)
        Me.lblUygulamaAdi.ForeColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(23, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.lblUygulamaAdi.Location = New System.Drawing.Point(104, 22)
        Me.lblUygulamaAdi.Name = "lblUygulamaAdi"
        Me.lblUygulamaAdi.Size = New System.Drawing.Size(400, 25)
        Me.lblUygulamaAdi.TabIndex = 1
        Me.lblUygulamaAdi.Text = "Acil Anons ve Otomatik Anons Sistemi"
        '
        'lblUygulamaAlt
        '
        Me.lblUygulamaAlt.AutoSize = True
        Me.lblUygulamaAlt.BackColor = System.Drawing.Color.Transparent
        Me.lblUygulamaAlt.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.lblUygulamaAlt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.lblUygulamaAlt.Location = New System.Drawing.Point(106, 51)
        Me.lblUygulamaAlt.Name = "lblUygulamaAlt"
        Me.lblUygulamaAlt.Size = New System.Drawing.Size(250, 13)
        Me.lblUygulamaAlt.TabIndex = 2
        Me.lblUygulamaAlt.Text = "AlviNix Bilişim   ·   BriteTia Otomasyon"
        '
        'lblSaat
        '
        Me.lblSaat.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSaat.BackColor = System.Drawing.Color.Transparent
        Me.lblSaat.Font = New System.Drawing.Font("Segoe UI", 21.0!, System.Drawing.FontStyle.Bold)
        Me.lblSaat.ForeColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(23, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.lblSaat.Location = New System.Drawing.Point(954, 14)
        Me.lblSaat.Name = "lblSaat"
        Me.lblSaat.Size = New System.Drawing.Size(210, 34)
        Me.lblSaat.TabIndex = 3
        Me.lblSaat.Text = "00:00:00"
        Me.lblSaat.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTarihGun
        '
        Me.lblTarihGun.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTarihGun.BackColor = System.Drawing.Color.Transparent
        Me.lblTarihGun.Font = New System.Drawing.Font("Segoe UI Semibold", 10.5!, System.Drawing.FontStyle.Bold)
        Me.lblTarihGun.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.lblTarihGun.Location = New System.Drawing.Point(894, 50)
        Me.lblTarihGun.Name = "lblTarihGun"
        Me.lblTarihGun.Size = New System.Drawing.Size(270, 20)
        Me.lblTarihGun.TabIndex = 4
        Me.lblTarihGun.Text = "Pazartesi  ·  01.01.2026"
        Me.lblTarihGun.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlYan
        '
        Me.pnlYan.BackColor = System.Drawing.Color.White
        Me.pnlYan.Controls.Add(Me.pnlYanCizgi)
        Me.pnlYan.Controls.Add(Me.btnEgitim)
        Me.pnlYan.Controls.Add(Me.btnHakkinda)
        Me.pnlYan.Controls.Add(Me.btnSurucuKur)
        Me.pnlYan.Controls.Add(Me.lblUsbDurum)
        Me.pnlYan.Controls.Add(Me.btnUsbVarsayilan)
        Me.pnlYan.Controls.Add(Me.btnUsbAc)
        Me.pnlYan.Controls.Add(Me.lblUsbBaslik)
        Me.pnlYan.Controls.Add(Me.lblSurucuDurum)
        Me.pnlYan.Controls.Add(Me.btnEsitle)
        Me.pnlYan.Controls.Add(Me.btnSirala)
        Me.pnlYan.Controls.Add(Me.btnIsimler)
        Me.pnlYan.Controls.Add(Me.btnAninda)
        Me.pnlYan.Controls.Add(Me.lblAracBaslik)
        Me.pnlYan.Controls.Add(Me.PAZAR_BT)
        Me.pnlYan.Controls.Add(Me.CUMARTESI_BT)
        Me.pnlYan.Controls.Add(Me.CUMA_BT)
        Me.pnlYan.Controls.Add(Me.HAFTAICI_BT)
        Me.pnlYan.Controls.Add(Me.lblGunlerBaslik)
        Me.pnlYan.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlYan.Location = New System.Drawing.Point(0, 88)
        Me.pnlYan.Name = "pnlYan"
        Me.pnlYan.Size = New System.Drawing.Size(206, 624)
        Me.pnlYan.TabIndex = 1
        '
        'pnlYanCizgi
        '
        Me.pnlYanCizgi.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pnlYanCizgi.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlYanCizgi.Location = New System.Drawing.Point(205, 0)
        Me.pnlYanCizgi.Name = "pnlYanCizgi"
        Me.pnlYanCizgi.Size = New System.Drawing.Size(1, 624)
        Me.pnlYanCizgi.TabIndex = 20
        '
        'lblGunlerBaslik
        '
        Me.lblGunlerBaslik.AutoSize = False
        Me.lblGunlerBaslik.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblGunlerBaslik.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.lblGunlerBaslik.Location = New System.Drawing.Point(12, 14)
        Me.lblGunlerBaslik.Name = "lblGunlerBaslik"
        Me.lblGunlerBaslik.Size = New System.Drawing.Size(182, 14)
        Me.lblGunlerBaslik.TabIndex = 0
        Me.lblGunlerBaslik.Text = "Zaman Programı"
        Me.lblGunlerBaslik.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'HAFTAICI_BT
        '
        Me.HAFTAICI_BT.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.HAFTAICI_BT.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.HAFTAICI_BT.FlatAppearance.BorderSize = 1
        Me.HAFTAICI_BT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.HAFTAICI_BT.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.HAFTAICI_BT.Location = New System.Drawing.Point(12, 34)
        Me.HAFTAICI_BT.Name = "HAFTAICI_BT"
        Me.HAFTAICI_BT.Size = New System.Drawing.Size(182, 46)
        Me.HAFTAICI_BT.TabIndex = 1
        Me.HAFTAICI_BT.Text = "Hafta İçi"
        Me.HAFTAICI_BT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HAFTAICI_BT.UseVisualStyleBackColor = False
        '
        'CUMA_BT
        '
        Me.CUMA_BT.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.CUMA_BT.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.CUMA_BT.FlatAppearance.BorderSize = 1
        Me.CUMA_BT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CUMA_BT.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.CUMA_BT.Location = New System.Drawing.Point(12, 84)
        Me.CUMA_BT.Name = "CUMA_BT"
        Me.CUMA_BT.Size = New System.Drawing.Size(182, 46)
        Me.CUMA_BT.TabIndex = 2
        Me.CUMA_BT.Text = "Cuma"
        Me.CUMA_BT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CUMA_BT.UseVisualStyleBackColor = False
        '
        'CUMARTESI_BT
        '
        Me.CUMARTESI_BT.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.CUMARTESI_BT.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.CUMARTESI_BT.FlatAppearance.BorderSize = 1
        Me.CUMARTESI_BT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CUMARTESI_BT.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.CUMARTESI_BT.Location = New System.Drawing.Point(12, 134)
        Me.CUMARTESI_BT.Name = "CUMARTESI_BT"
        Me.CUMARTESI_BT.Size = New System.Drawing.Size(182, 46)
        Me.CUMARTESI_BT.TabIndex = 3
        Me.CUMARTESI_BT.Text = "Cumartesi"
        Me.CUMARTESI_BT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CUMARTESI_BT.UseVisualStyleBackColor = False
        '
        'PAZAR_BT
        '
        Me.PAZAR_BT.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.PAZAR_BT.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.PAZAR_BT.FlatAppearance.BorderSize = 1
        Me.PAZAR_BT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PAZAR_BT.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.PAZAR_BT.Location = New System.Drawing.Point(12, 184)
        Me.PAZAR_BT.Name = "PAZAR_BT"
        Me.PAZAR_BT.Size = New System.Drawing.Size(182, 46)
        Me.PAZAR_BT.TabIndex = 4
        Me.PAZAR_BT.Text = "Pazar"
        Me.PAZAR_BT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PAZAR_BT.UseVisualStyleBackColor = False
        '
        'lblAracBaslik
        '
        Me.lblAracBaslik.AutoSize = False
        Me.lblAracBaslik.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblAracBaslik.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.lblAracBaslik.Location = New System.Drawing.Point(12, 250)
        Me.lblAracBaslik.Name = "lblAracBaslik"
        Me.lblAracBaslik.Size = New System.Drawing.Size(182, 14)
        Me.lblAracBaslik.TabIndex = 5
        Me.lblAracBaslik.Text = "Anons İşlemleri"
        Me.lblAracBaslik.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnAninda
        '
        Me.btnAninda.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.btnAninda.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer))
        Me.btnAninda.FlatAppearance.BorderSize = 1
        Me.btnAninda.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAninda.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnAninda.ForeColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(28, Byte), Integer))
        Me.btnAninda.Location = New System.Drawing.Point(12, 270)
        Me.btnAninda.Name = "btnAninda"
        Me.btnAninda.Size = New System.Drawing.Size(182, 42)
        Me.btnAninda.TabIndex = 6
        Me.btnAninda.Text = "Anında Anons"
        Me.btnAninda.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnAninda.UseVisualStyleBackColor = False
        '
        'btnIsimler
        '
        Me.btnIsimler.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.btnIsimler.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.btnIsimler.FlatAppearance.BorderSize = 1
        Me.btnIsimler.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnIsimler.Font = New System.Drawing.Font("Segoe UI Semibold", 8.5!, System.Drawing.FontStyle.Bold)
        Me.btnIsimler.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.btnIsimler.Location = New System.Drawing.Point(12, 320)
        Me.btnIsimler.Name = "btnIsimler"
        Me.btnIsimler.Size = New System.Drawing.Size(182, 32)
        Me.btnIsimler.TabIndex = 7
        Me.btnIsimler.Text = "Anons İsimleri"
        Me.btnIsimler.UseVisualStyleBackColor = False
        '
        'btnSirala
        '
        Me.btnSirala.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.btnSirala.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.btnSirala.FlatAppearance.BorderSize = 1
        Me.btnSirala.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSirala.Font = New System.Drawing.Font("Segoe UI Semibold", 8.5!, System.Drawing.FontStyle.Bold)
        Me.btnSirala.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.btnSirala.Location = New System.Drawing.Point(12, 358)
        Me.btnSirala.Name = "btnSirala"
        Me.btnSirala.Size = New System.Drawing.Size(182, 32)
        Me.btnSirala.TabIndex = 8
        Me.btnSirala.Text = "Saatleri Sırala"
        Me.btnSirala.UseVisualStyleBackColor = False
        '
        'btnEsitle
        '
        Me.btnEsitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.btnEsitle.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.btnEsitle.FlatAppearance.BorderSize = 1
        Me.btnEsitle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEsitle.Font = New System.Drawing.Font("Segoe UI Semibold", 8.5!, System.Drawing.FontStyle.Bold)
        Me.btnEsitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.btnEsitle.Location = New System.Drawing.Point(12, 396)
        Me.btnEsitle.Name = "btnEsitle"
        Me.btnEsitle.Size = New System.Drawing.Size(182, 32)
        Me.btnEsitle.TabIndex = 9
        Me.btnEsitle.Text = "Günlere Kopyala"
        Me.btnEsitle.UseVisualStyleBackColor = False
        '
        'lblUsbBaslik
        '
        Me.lblUsbBaslik.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblUsbBaslik.AutoSize = False
        Me.lblUsbBaslik.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblUsbBaslik.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.lblUsbBaslik.Location = New System.Drawing.Point(12, 452)
        Me.lblUsbBaslik.Name = "lblUsbBaslik"
        Me.lblUsbBaslik.Size = New System.Drawing.Size(182, 14)
        Me.lblUsbBaslik.TabIndex = 14
        Me.lblUsbBaslik.Text = "Cihazın USB Belleği"
        Me.lblUsbBaslik.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnUsbAc
        '
        Me.btnUsbAc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUsbAc.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.btnUsbAc.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.btnUsbAc.FlatAppearance.BorderSize = 1
        Me.btnUsbAc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUsbAc.Font = New System.Drawing.Font("Segoe UI Semibold", 8.5!, System.Drawing.FontStyle.Bold)
        Me.btnUsbAc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.btnUsbAc.Location = New System.Drawing.Point(12, 470)
        Me.btnUsbAc.Name = "btnUsbAc"
        Me.btnUsbAc.Size = New System.Drawing.Size(88, 30)
        Me.btnUsbAc.TabIndex = 15
        Me.btnUsbAc.Text = "Aç"
        Me.btnUsbAc.UseVisualStyleBackColor = False
        '
        'btnUsbVarsayilan
        '
        Me.btnUsbVarsayilan.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUsbVarsayilan.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.btnUsbVarsayilan.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.btnUsbVarsayilan.FlatAppearance.BorderSize = 1
        Me.btnUsbVarsayilan.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUsbVarsayilan.Font = New System.Drawing.Font("Segoe UI Semibold", 8.5!, System.Drawing.FontStyle.Bold)
        Me.btnUsbVarsayilan.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.btnUsbVarsayilan.Location = New System.Drawing.Point(106, 470)
        Me.btnUsbVarsayilan.Name = "btnUsbVarsayilan"
        Me.btnUsbVarsayilan.Size = New System.Drawing.Size(88, 30)
        Me.btnUsbVarsayilan.TabIndex = 16
        Me.btnUsbVarsayilan.Text = "Varsayılan"
        Me.btnUsbVarsayilan.UseVisualStyleBackColor = False
        '
        'lblUsbDurum
        '
        Me.lblUsbDurum.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblUsbDurum.AutoSize = False
        Me.lblUsbDurum.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.lblUsbDurum.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.lblUsbDurum.Location = New System.Drawing.Point(12, 504)
        Me.lblUsbDurum.Name = "lblUsbDurum"
        Me.lblUsbDurum.Size = New System.Drawing.Size(182, 16)
        Me.lblUsbDurum.TabIndex = 17
        Me.lblUsbDurum.Text = "Bellek aranıyor..."
        Me.lblUsbDurum.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSurucuDurum
        '
        Me.lblSurucuDurum.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSurucuDurum.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblSurucuDurum.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.lblSurucuDurum.Location = New System.Drawing.Point(13, 524)
        Me.lblSurucuDurum.Name = "lblSurucuDurum"
        Me.lblSurucuDurum.Size = New System.Drawing.Size(182, 16)
        Me.lblSurucuDurum.TabIndex = 10
        Me.lblSurucuDurum.Text = "Sürücü denetleniyor..."
        '
        'btnSurucuKur
        '
        Me.btnSurucuKur.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSurucuKur.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.btnSurucuKur.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.btnSurucuKur.FlatAppearance.BorderSize = 1
        Me.btnSurucuKur.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSurucuKur.Font = New System.Drawing.Font("Segoe UI Semibold", 8.5!, System.Drawing.FontStyle.Bold)
        Me.btnSurucuKur.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.btnSurucuKur.Location = New System.Drawing.Point(12, 542)
        Me.btnSurucuKur.Name = "btnSurucuKur"
        Me.btnSurucuKur.Size = New System.Drawing.Size(182, 30)
        Me.btnSurucuKur.TabIndex = 11
        Me.btnSurucuKur.Text = "Sürücü Kur"
        Me.btnSurucuKur.UseVisualStyleBackColor = False
        '
        'btnEgitim
        '
        Me.btnEgitim.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnEgitim.BackColor = System.Drawing.Color.White
        Me.btnEgitim.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnEgitim.FlatAppearance.BorderSize = 1
        Me.btnEgitim.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEgitim.Font = New System.Drawing.Font("Segoe UI", 8.75!)
        Me.btnEgitim.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.btnEgitim.Location = New System.Drawing.Point(12, 578)
        Me.btnEgitim.Name = "btnEgitim"
        Me.btnEgitim.Size = New System.Drawing.Size(88, 28)
        Me.btnEgitim.TabIndex = 12
        Me.btnEgitim.Text = "Eğitim"
        Me.btnEgitim.UseVisualStyleBackColor = False
        '
        'btnHakkinda
        '
        Me.btnHakkinda.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnHakkinda.BackColor = System.Drawing.Color.White
        Me.btnHakkinda.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnHakkinda.FlatAppearance.BorderSize = 1
        Me.btnHakkinda.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHakkinda.Font = New System.Drawing.Font("Segoe UI", 8.75!)
        Me.btnHakkinda.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.btnHakkinda.Location = New System.Drawing.Point(106, 578)
        Me.btnHakkinda.Name = "btnHakkinda"
        Me.btnHakkinda.Size = New System.Drawing.Size(88, 28)
        Me.btnHakkinda.TabIndex = 13
        Me.btnHakkinda.Text = "Hakkında"
        Me.btnHakkinda.UseVisualStyleBackColor = False
        '
        'pnlAlt
        '
        Me.pnlAlt.BackColor = System.Drawing.Color.White
        Me.pnlAlt.Controls.Add(Me.btnYukle)
        Me.pnlAlt.Controls.Add(Me.btnOku)
        Me.pnlAlt.Controls.Add(Me.btnVazgec)
        Me.pnlAlt.Controls.Add(Me.lblDurum)
        Me.pnlAlt.Controls.Add(Me.ProgressBar1)
        Me.pnlAlt.Controls.Add(Me.lblBaglantiDurum)
        Me.pnlAlt.Controls.Add(Me.btnPortYenile)
        Me.pnlAlt.Controls.Add(Me.COMPORT)
        Me.pnlAlt.Controls.Add(Me.lblBaglantiBaslik)
        Me.pnlAlt.Controls.Add(Me.pnlAltCizgi)
        Me.pnlAlt.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlAlt.Location = New System.Drawing.Point(206, 584)
        Me.pnlAlt.Name = "pnlAlt"
        Me.pnlAlt.Size = New System.Drawing.Size(974, 116)
        Me.pnlAlt.TabIndex = 3
        '
        'pnlAltCizgi
        '
        Me.pnlAltCizgi.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pnlAltCizgi.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAltCizgi.Location = New System.Drawing.Point(0, 0)
        Me.pnlAltCizgi.Name = "pnlAltCizgi"
        Me.pnlAltCizgi.Size = New System.Drawing.Size(974, 1)
        Me.pnlAltCizgi.TabIndex = 0
        '
        'lblBaglantiBaslik
        '
        Me.lblBaglantiBaslik.AutoSize = True
        Me.lblBaglantiBaslik.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblBaglantiBaslik.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.lblBaglantiBaslik.Location = New System.Drawing.Point(18, 14)
        Me.lblBaglantiBaslik.Name = "lblBaglantiBaslik"
        Me.lblBaglantiBaslik.Size = New System.Drawing.Size(100, 13)
        Me.lblBaglantiBaslik.TabIndex = 1
        Me.lblBaglantiBaslik.Text = "Cihaz Bağlantısı"
        '
        'COMPORT
        '
        Me.COMPORT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.COMPORT.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.COMPORT.FormattingEnabled = True
        Me.COMPORT.Location = New System.Drawing.Point(20, 33)
        Me.COMPORT.Name = "COMPORT"
        Me.COMPORT.Size = New System.Drawing.Size(112, 25)
        Me.COMPORT.TabIndex = 2
        '
        'btnPortYenile
        '
        Me.btnPortYenile.BackColor = System.Drawing.Color.White
        Me.btnPortYenile.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.btnPortYenile.FlatAppearance.BorderSize = 1
        Me.btnPortYenile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPortYenile.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnPortYenile.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.btnPortYenile.Location = New System.Drawing.Point(138, 32)
        Me.btnPortYenile.Name = "btnPortYenile"
        Me.btnPortYenile.Size = New System.Drawing.Size(90, 27)
        Me.btnPortYenile.TabIndex = 3
        Me.btnPortYenile.Text = "Yenile"
        Me.btnPortYenile.UseVisualStyleBackColor = False
        '
        'lblBaglantiDurum
        '
        Me.lblBaglantiDurum.AutoSize = False
        Me.lblBaglantiDurum.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.lblBaglantiDurum.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.lblBaglantiDurum.Location = New System.Drawing.Point(18, 64)
        Me.lblBaglantiDurum.Name = "lblBaglantiDurum"
        Me.lblBaglantiDurum.Size = New System.Drawing.Size(210, 34)
        Me.lblBaglantiDurum.TabIndex = 4
        Me.lblBaglantiDurum.Text = "Port aranıyor..."
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(234, 60)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(286, 14)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 5
        Me.ProgressBar1.Visible = False
        '
        'lblDurum
        '
        Me.lblDurum.Font = New System.Drawing.Font("Segoe UI Semibold", 10.5!, System.Drawing.FontStyle.Bold)
        Me.lblDurum.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.lblDurum.Location = New System.Drawing.Point(232, 12)
        Me.lblDurum.Name = "lblDurum"
        Me.lblDurum.Size = New System.Drawing.Size(290, 44)
        Me.lblDurum.TabIndex = 6
        Me.lblDurum.Text = "Hazır"
        Me.lblDurum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnVazgec
        '
        Me.btnVazgec.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnVazgec.BackColor = System.Drawing.Color.White
        Me.btnVazgec.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.btnVazgec.FlatAppearance.BorderSize = 1
        Me.btnVazgec.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnVazgec.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnVazgec.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.btnVazgec.Location = New System.Drawing.Point(548, 26)
        Me.btnVazgec.Name = "btnVazgec"
        Me.btnVazgec.Size = New System.Drawing.Size(100, 44)
        Me.btnVazgec.TabIndex = 7
        Me.btnVazgec.Text = "Vazgeç"
        Me.btnVazgec.UseVisualStyleBackColor = False
        '
        'btnOku
        '
        Me.btnOku.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOku.BackColor = System.Drawing.Color.White
        Me.btnOku.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.btnOku.FlatAppearance.BorderSize = 1
        Me.btnOku.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOku.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnOku.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.btnOku.Location = New System.Drawing.Point(660, 26)
        Me.btnOku.Name = "btnOku"
        Me.btnOku.Size = New System.Drawing.Size(140, 44)
        Me.btnOku.TabIndex = 8
        Me.btnOku.Text = "Cihazdan Oku"
        Me.btnOku.UseVisualStyleBackColor = False
        '
        'btnYukle
        '
        Me.btnYukle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnYukle.BackColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.btnYukle.FlatAppearance.BorderSize = 0
        Me.btnYukle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnYukle.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnYukle.ForeColor = System.Drawing.Color.White
        Me.btnYukle.Location = New System.Drawing.Point(812, 26)
        Me.btnYukle.Name = "btnYukle"
        Me.btnYukle.Size = New System.Drawing.Size(146, 44)
        Me.btnYukle.TabIndex = 9
        Me.btnYukle.Text = "Cihaza Yükle"
        Me.btnYukle.UseVisualStyleBackColor = False
        '
        'pnlIcerik
        '
        Me.pnlIcerik.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.pnlIcerik.Controls.Add(Me.pnlKart)
        Me.pnlIcerik.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlIcerik.Location = New System.Drawing.Point(206, 88)
        Me.pnlIcerik.Name = "pnlIcerik"
        Me.pnlIcerik.Padding = New System.Windows.Forms.Padding(16, 16, 16, 12)
        Me.pnlIcerik.Size = New System.Drawing.Size(974, 508)
        Me.pnlIcerik.TabIndex = 2
        '
        'pnlKart
        '
        Me.pnlKart.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.pnlKart.Controls.Add(Me.pnlAninda)
        Me.pnlKart.Controls.Add(Me.pnlSaatler)
        Me.pnlKart.Controls.Add(Me.pnlKartAyrac)
        Me.pnlKart.Controls.Add(Me.pnlKartUst)
        Me.pnlKart.Location = New System.Drawing.Point(16, 16)
        Me.pnlKart.Name = "pnlKart"
        Me.pnlKart.Size = New System.Drawing.Size(938, 476)
        Me.pnlKart.TabIndex = 0
        '
        'pnlKartUst
        '
        Me.pnlKartUst.Controls.Add(Me.pnlAnonsAdetCerceve)
        Me.pnlKartUst.Controls.Add(Me.lblAnonsAdetBaslik)
        Me.pnlKartUst.Controls.Add(Me.lblGunAlt)
        Me.pnlKartUst.Controls.Add(Me.lblGunBaslik)
        Me.pnlKartUst.Controls.Add(Me.pnlGunCubuk)
        Me.pnlKartUst.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlKartUst.Location = New System.Drawing.Point(0, 0)
        Me.pnlKartUst.Name = "pnlKartUst"
        Me.pnlKartUst.Size = New System.Drawing.Size(938, 74)
        Me.pnlKartUst.TabIndex = 0
        '
        'pnlGunCubuk
        '
        Me.pnlGunCubuk.BackColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.pnlGunCubuk.Location = New System.Drawing.Point(20, 16)
        Me.pnlGunCubuk.Name = "pnlGunCubuk"
        Me.pnlGunCubuk.Size = New System.Drawing.Size(6, 42)
        Me.pnlGunCubuk.TabIndex = 0
        '
        'lblGunBaslik
        '
        Me.lblGunBaslik.AutoSize = False
        Me.lblGunBaslik.Font = New System.Drawing.Font("Segoe UI Semibold", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblGunBaslik.ForeColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(23, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.lblGunBaslik.Location = New System.Drawing.Point(36, 12)
        Me.lblGunBaslik.Name = "lblGunBaslik"
        Me.lblGunBaslik.Size = New System.Drawing.Size(420, 32)
        Me.lblGunBaslik.TabIndex = 1
        Me.lblGunBaslik.Text = "Hafta İçi"
        Me.lblGunBaslik.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGunAlt
        '
        Me.lblGunAlt.AutoSize = False
        Me.lblGunAlt.Font = New System.Drawing.Font("Segoe UI", 8.75!)
        Me.lblGunAlt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.lblGunAlt.Location = New System.Drawing.Point(38, 44)
        Me.lblGunAlt.Name = "lblGunAlt"
        Me.lblGunAlt.Size = New System.Drawing.Size(420, 18)
        Me.lblGunAlt.TabIndex = 2
        Me.lblGunAlt.Text = "Pazartesi – Perşembe"
        '
        'lblAnonsAdetBaslik
        '
        Me.lblAnonsAdetBaslik.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAnonsAdetBaslik.AutoSize = False
        Me.lblAnonsAdetBaslik.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblAnonsAdetBaslik.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.lblAnonsAdetBaslik.Location = New System.Drawing.Point(778, 12)
        Me.lblAnonsAdetBaslik.Name = "lblAnonsAdetBaslik"
        Me.lblAnonsAdetBaslik.Size = New System.Drawing.Size(130, 16)
        Me.lblAnonsAdetBaslik.TabIndex = 3
        Me.lblAnonsAdetBaslik.Text = "Anons Adedi"
        Me.lblAnonsAdetBaslik.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboAnonsAdet
        '
        Me.cboAnonsAdet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboAnonsAdet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAnonsAdet.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.cboAnonsAdet.FormattingEnabled = True
        Me.cboAnonsAdet.Name = "cboAnonsAdet"
        Me.cboAnonsAdet.TabIndex = 5
        '
        'pnlAnonsAdetCerceve
        '
        Me.pnlAnonsAdetCerceve.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlAnonsAdetCerceve.BackColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.pnlAnonsAdetCerceve.Controls.Add(Me.cboAnonsAdet)
        Me.pnlAnonsAdetCerceve.Location = New System.Drawing.Point(778, 30)
        Me.pnlAnonsAdetCerceve.Name = "pnlAnonsAdetCerceve"
        Me.pnlAnonsAdetCerceve.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlAnonsAdetCerceve.Size = New System.Drawing.Size(130, 38)
        Me.pnlAnonsAdetCerceve.TabIndex = 4
        '
        'pnlKartAyrac
        '
        Me.pnlKartAyrac.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pnlKartAyrac.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlKartAyrac.Location = New System.Drawing.Point(0, 74)
        Me.pnlKartAyrac.Name = "pnlKartAyrac"
        Me.pnlKartAyrac.Size = New System.Drawing.Size(938, 1)
        Me.pnlKartAyrac.TabIndex = 1
        '
        'pnlSaatler
        '
        Me.pnlSaatler.AutoScroll = False
        Me.pnlSaatler.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.pnlSaatler.Controls.Add(Me.lblTatil)
        Me.pnlSaatler.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSaatler.Location = New System.Drawing.Point(0, KART_BASLIK_YUKSEKLIK)
        Me.pnlSaatler.Name = "pnlSaatler"
        Me.pnlSaatler.Padding = New System.Windows.Forms.Padding(20, 16, 20, 16)
        Me.pnlSaatler.Size = New System.Drawing.Size(938, 401)
        Me.pnlSaatler.TabIndex = 2
        '
        'lblTatil
        '
        Me.lblTatil.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.lblTatil.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTatil.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblTatil.ForeColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(28, Byte), Integer))
        Me.lblTatil.Location = New System.Drawing.Point(20, 16)
        Me.lblTatil.Name = "lblTatil"
        Me.lblTatil.Size = New System.Drawing.Size(898, 369)
        Me.lblTatil.TabIndex = 0
        Me.lblTatil.Text = "Anons Yok"
        Me.lblTatil.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTatil.Visible = False
        '
        'pnlAninda
        '
        Me.pnlAninda.AutoScroll = False
        Me.pnlAninda.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.pnlAninda.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAninda.Location = New System.Drawing.Point(0, KART_BASLIK_YUKSEKLIK)
        Me.pnlAninda.Name = "pnlAninda"
        Me.pnlAninda.Padding = New System.Windows.Forms.Padding(20, 12, 20, 16)
        Me.pnlAninda.Size = New System.Drawing.Size(938, 401)
        Me.pnlAninda.TabIndex = 3
        Me.pnlAninda.Visible = False
        '
        'lblAnindaBilgi
        '
        Me.lblAnindaBilgi.AutoSize = False
        Me.lblAnindaBilgi.Font = New System.Drawing.Font("Segoe UI", 8.75!)
        Me.lblAnindaBilgi.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.lblAnindaBilgi.Location = New System.Drawing.Point(24, 12)
        Me.lblAnindaBilgi.Name = "lblAnindaBilgi"
        Me.lblAnindaBilgi.Size = New System.Drawing.Size(880, 18)
        Me.lblAnindaBilgi.TabIndex = 0
        Me.lblAnindaBilgi.Text = "Bir düğmeye bastığınızda anons cihazdan HEMEN çalınır."
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 500
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        '
        'BackgroundWorker2
        '
        Me.BackgroundWorker2.WorkerReportsProgress = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1180, 692)
        Me.Controls.Add(Me.pnlIcerik)
        Me.Controls.Add(Me.pnlAlt)
        Me.Controls.Add(Me.pnlYan)
        Me.Controls.Add(Me.pnlBaslik)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1196, 731)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BriteTia Acil Anons Sistemi  —  Zaman Programı ve Anons Yükleme (v2.0)"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLogoPlaka.ResumeLayout(False)
        Me.pnlBaslik.ResumeLayout(False)
        Me.pnlBaslik.PerformLayout()
        Me.pnlYan.ResumeLayout(False)
        Me.pnlYan.PerformLayout()
        Me.pnlAlt.ResumeLayout(False)
        Me.pnlAlt.PerformLayout()
        Me.pnlIcerik.ResumeLayout(False)
        Me.pnlKart.ResumeLayout(False)
        Me.pnlAnonsAdetCerceve.ResumeLayout(False)
        Me.pnlKartUst.ResumeLayout(False)
        Me.pnlKartUst.PerformLayout()
        Me.pnlSaatler.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
