Namespace TORTALIX
Partial Class frm_UrunBozma_PL
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbltxtEvrakBarkod = New System.Windows.Forms.Label
        Me.pnlTarih = New System.Windows.Forms.Panel
        Me.dtpTarih = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.lblTxtEvrakNo = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.pnlEvrakNo = New System.Windows.Forms.Panel
        Me.lblDurum = New System.Windows.Forms.Label
        Me.lblTxtEvrakSeri = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.lblEvrakNo = New System.Windows.Forms.Label
        Me.pnlEvrak = New System.Windows.Forms.Panel
        Me.pnlRecete = New System.Windows.Forms.Panel
        Me.btnIptal = New System.Windows.Forms.Button
        Me.btnRecete = New System.Windows.Forms.Button
        Me.pnlUrun = New System.Windows.Forms.Panel
        Me.btnUrunParti = New System.Windows.Forms.Button
        Me.cmbBirimUrun = New System.Windows.Forms.ComboBox
        Me.chkTamUrunBozma = New System.Windows.Forms.CheckBox
        Me.txtUrunParti = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnUrunBarSil = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblUrunMiktar = New System.Windows.Forms.Label
        Me.txtUrunAdi = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbDepo = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtUrunKodu = New System.Windows.Forms.TextBox
        Me.txtUrunBarkod = New System.Windows.Forms.TextBox
        Me.txtUrunMiktar = New System.Windows.Forms.TextBox
        Me.tbPgEvrak = New System.Windows.Forms.TabPage
        Me.btnYeni = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tbPgListe = New System.Windows.Forms.TabPage
        Me.pnlListeyeEkle = New System.Windows.Forms.Panel
        Me.grdListe = New System.Windows.Forms.DataGrid
        Me.grdTableStyle = New System.Windows.Forms.DataGridTableStyle
        Me.pnlMiktar = New System.Windows.Forms.Panel
        Me.cmbBirim = New System.Windows.Forms.ComboBox
        Me.txtMiktar = New System.Windows.Forms.TextBox
        Me.btnEkle = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.pnlPartiLot = New System.Windows.Forms.Panel
        Me.btnParti = New System.Windows.Forms.Button
        Me.txtParti = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlBarkod = New System.Windows.Forms.Panel
        Me.txtBarkod = New System.Windows.Forms.TextBox
        Me.btnBarkodTemizle = New System.Windows.Forms.Button
        Me.Label15 = New System.Windows.Forms.Label
        Me.btnDuzelt = New System.Windows.Forms.Button
        Me.pnlButton = New System.Windows.Forms.Panel
        Me.btnSatirSil = New System.Windows.Forms.Button
        Me.btnYazdir = New System.Windows.Forms.Button
        Me.btnCikis = New System.Windows.Forms.Button
        Me.btnSakla = New System.Windows.Forms.Button
        Me.inputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.pnlTarih.SuspendLayout()
        Me.pnlEvrakNo.SuspendLayout()
        Me.pnlEvrak.SuspendLayout()
        Me.pnlRecete.SuspendLayout()
        Me.pnlUrun.SuspendLayout()
        Me.tbPgEvrak.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tbPgListe.SuspendLayout()
        Me.pnlListeyeEkle.SuspendLayout()
        Me.pnlMiktar.SuspendLayout()
        Me.pnlPartiLot.SuspendLayout()
        Me.pnlBarkod.SuspendLayout()
        Me.pnlButton.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbltxtEvrakBarkod
        '
        Me.lbltxtEvrakBarkod.ForeColor = System.Drawing.Color.Red
        Me.lbltxtEvrakBarkod.Location = New System.Drawing.Point(142, 2)
        Me.lbltxtEvrakBarkod.Name = "lbltxtEvrakBarkod"
        Me.lbltxtEvrakBarkod.Size = New System.Drawing.Size(96, 19)
        Me.lbltxtEvrakBarkod.Tag = ""
        '
        'pnlTarih
        '
        Me.pnlTarih.BackColor = System.Drawing.Color.White
        Me.pnlTarih.Controls.Add(Me.dtpTarih)
        Me.pnlTarih.Controls.Add(Me.Label2)
        Me.pnlTarih.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTarih.Location = New System.Drawing.Point(0, 0)
        Me.pnlTarih.Name = "pnlTarih"
        Me.pnlTarih.Size = New System.Drawing.Size(257, 27)
        '
        'dtpTarih
        '
        Me.dtpTarih.CustomFormat = "dd.MM.yyyy"
        Me.dtpTarih.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpTarih.Location = New System.Drawing.Point(90, 3)
        Me.dtpTarih.Name = "dtpTarih"
        Me.dtpTarih.Size = New System.Drawing.Size(105, 22)
        Me.dtpTarih.TabIndex = 1
        Me.dtpTarih.Value = New Date(2006, 6, 28, 0, 0, 0, 0)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 18)
        Me.Label2.Text = "Tarih"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(141, 1)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(98, 21)
        '
        'lblTxtEvrakNo
        '
        Me.lblTxtEvrakNo.ForeColor = System.Drawing.Color.Red
        Me.lblTxtEvrakNo.Location = New System.Drawing.Point(102, 2)
        Me.lblTxtEvrakNo.Name = "lblTxtEvrakNo"
        Me.lblTxtEvrakNo.Size = New System.Drawing.Size(33, 19)
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(101, 1)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(35, 21)
        '
        'pnlEvrakNo
        '
        Me.pnlEvrakNo.BackColor = System.Drawing.Color.White
        Me.pnlEvrakNo.Controls.Add(Me.lblDurum)
        Me.pnlEvrakNo.Controls.Add(Me.lbltxtEvrakBarkod)
        Me.pnlEvrakNo.Controls.Add(Me.Label19)
        Me.pnlEvrakNo.Controls.Add(Me.lblTxtEvrakNo)
        Me.pnlEvrakNo.Controls.Add(Me.Label17)
        Me.pnlEvrakNo.Controls.Add(Me.lblTxtEvrakSeri)
        Me.pnlEvrakNo.Controls.Add(Me.Label14)
        Me.pnlEvrakNo.Controls.Add(Me.Panel3)
        Me.pnlEvrakNo.Controls.Add(Me.lblEvrakNo)
        Me.pnlEvrakNo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlEvrakNo.Location = New System.Drawing.Point(0, 193)
        Me.pnlEvrakNo.Name = "pnlEvrakNo"
        Me.pnlEvrakNo.Size = New System.Drawing.Size(257, 32)
        Me.pnlEvrakNo.Visible = False
        '
        'lblDurum
        '
        Me.lblDurum.ForeColor = System.Drawing.Color.Red
        Me.lblDurum.Location = New System.Drawing.Point(12, 50)
        Me.lblDurum.Name = "lblDurum"
        Me.lblDurum.Size = New System.Drawing.Size(211, 20)
        Me.lblDurum.Text = "Yeni Fiş"
        '
        'lblTxtEvrakSeri
        '
        Me.lblTxtEvrakSeri.ForeColor = System.Drawing.Color.Red
        Me.lblTxtEvrakSeri.Location = New System.Drawing.Point(71, 2)
        Me.lblTxtEvrakSeri.Name = "lblTxtEvrakSeri"
        Me.lblTxtEvrakSeri.Size = New System.Drawing.Size(29, 19)
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(70, 1)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(31, 21)
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Black
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(257, 1)
        '
        'lblEvrakNo
        '
        Me.lblEvrakNo.Location = New System.Drawing.Point(12, 3)
        Me.lblEvrakNo.Name = "lblEvrakNo"
        Me.lblEvrakNo.Size = New System.Drawing.Size(54, 21)
        Me.lblEvrakNo.Text = "Evrak No"
        '
        'pnlEvrak
        '
        Me.pnlEvrak.BackColor = System.Drawing.Color.White
        Me.pnlEvrak.Controls.Add(Me.pnlEvrakNo)
        Me.pnlEvrak.Controls.Add(Me.pnlRecete)
        Me.pnlEvrak.Controls.Add(Me.pnlUrun)
        Me.pnlEvrak.Controls.Add(Me.pnlTarih)
        Me.pnlEvrak.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlEvrak.Location = New System.Drawing.Point(0, 0)
        Me.pnlEvrak.Name = "pnlEvrak"
        Me.pnlEvrak.Size = New System.Drawing.Size(257, 248)
        '
        'pnlRecete
        '
        Me.pnlRecete.BackColor = System.Drawing.Color.White
        Me.pnlRecete.Controls.Add(Me.btnIptal)
        Me.pnlRecete.Controls.Add(Me.btnRecete)
        Me.pnlRecete.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlRecete.Location = New System.Drawing.Point(0, 225)
        Me.pnlRecete.Name = "pnlRecete"
        Me.pnlRecete.Size = New System.Drawing.Size(257, 23)
        '
        'btnIptal
        '
        Me.btnIptal.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnIptal.Enabled = False
        Me.btnIptal.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnIptal.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnIptal.Location = New System.Drawing.Point(14, 1)
        Me.btnIptal.Name = "btnIptal"
        Me.btnIptal.Size = New System.Drawing.Size(86, 21)
        Me.btnIptal.TabIndex = 5
        Me.btnIptal.TabStop = False
        Me.btnIptal.Text = "İptal Et"
        '
        'btnRecete
        '
        Me.btnRecete.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnRecete.Enabled = False
        Me.btnRecete.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnRecete.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnRecete.Location = New System.Drawing.Point(141, 1)
        Me.btnRecete.Name = "btnRecete"
        Me.btnRecete.Size = New System.Drawing.Size(98, 21)
        Me.btnRecete.TabIndex = 4
        Me.btnRecete.TabStop = False
        Me.btnRecete.Text = "Üretimi Getir"
        '
        'pnlUrun
        '
        Me.pnlUrun.BackColor = System.Drawing.Color.White
        Me.pnlUrun.Controls.Add(Me.btnUrunParti)
        Me.pnlUrun.Controls.Add(Me.cmbBirimUrun)
        Me.pnlUrun.Controls.Add(Me.chkTamUrunBozma)
        Me.pnlUrun.Controls.Add(Me.txtUrunParti)
        Me.pnlUrun.Controls.Add(Me.Label3)
        Me.pnlUrun.Controls.Add(Me.btnUrunBarSil)
        Me.pnlUrun.Controls.Add(Me.Label9)
        Me.pnlUrun.Controls.Add(Me.lblUrunMiktar)
        Me.pnlUrun.Controls.Add(Me.txtUrunAdi)
        Me.pnlUrun.Controls.Add(Me.Label8)
        Me.pnlUrun.Controls.Add(Me.Label6)
        Me.pnlUrun.Controls.Add(Me.cmbDepo)
        Me.pnlUrun.Controls.Add(Me.Label5)
        Me.pnlUrun.Controls.Add(Me.txtUrunKodu)
        Me.pnlUrun.Controls.Add(Me.txtUrunBarkod)
        Me.pnlUrun.Controls.Add(Me.txtUrunMiktar)
        Me.pnlUrun.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlUrun.Location = New System.Drawing.Point(0, 27)
        Me.pnlUrun.Name = "pnlUrun"
        Me.pnlUrun.Size = New System.Drawing.Size(257, 221)
        '
        'btnUrunParti
        '
        Me.btnUrunParti.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnUrunParti.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnUrunParti.Location = New System.Drawing.Point(197, 123)
        Me.btnUrunParti.Name = "btnUrunParti"
        Me.btnUrunParti.Size = New System.Drawing.Size(21, 21)
        Me.btnUrunParti.TabIndex = 100
        Me.btnUrunParti.TabStop = False
        Me.btnUrunParti.Text = "..."
        '
        'cmbBirimUrun
        '
        Me.cmbBirimUrun.Location = New System.Drawing.Point(159, 99)
        Me.cmbBirimUrun.Name = "cmbBirimUrun"
        Me.cmbBirimUrun.Size = New System.Drawing.Size(64, 22)
        Me.cmbBirimUrun.TabIndex = 93
        '
        'chkTamUrunBozma
        '
        Me.chkTamUrunBozma.Checked = True
        Me.chkTamUrunBozma.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTamUrunBozma.Enabled = False
        Me.chkTamUrunBozma.Location = New System.Drawing.Point(89, 147)
        Me.chkTamUrunBozma.Name = "chkTamUrunBozma"
        Me.chkTamUrunBozma.Size = New System.Drawing.Size(136, 20)
        Me.chkTamUrunBozma.TabIndex = 86
        Me.chkTamUrunBozma.Text = "Tam ürün bozma"
        Me.chkTamUrunBozma.Visible = False
        '
        'txtUrunParti
        '
        Me.txtUrunParti.Location = New System.Drawing.Point(90, 123)
        Me.txtUrunParti.MaxLength = 25
        Me.txtUrunParti.Name = "txtUrunParti"
        Me.txtUrunParti.Size = New System.Drawing.Size(105, 21)
        Me.txtUrunParti.TabIndex = 77
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 122)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 18)
        Me.Label3.Text = "Parti"
        '
        'btnUrunBarSil
        '
        Me.btnUrunBarSil.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnUrunBarSil.Enabled = False
        Me.btnUrunBarSil.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnUrunBarSil.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnUrunBarSil.Location = New System.Drawing.Point(197, 24)
        Me.btnUrunBarSil.Name = "btnUrunBarSil"
        Me.btnUrunBarSil.Size = New System.Drawing.Size(21, 21)
        Me.btnUrunBarSil.TabIndex = 68
        Me.btnUrunBarSil.TabStop = False
        Me.btnUrunBarSil.Text = "Sil"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(12, 76)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(76, 21)
        Me.Label9.Text = "Ürün Adı"
        '
        'lblUrunMiktar
        '
        Me.lblUrunMiktar.Location = New System.Drawing.Point(12, 101)
        Me.lblUrunMiktar.Name = "lblUrunMiktar"
        Me.lblUrunMiktar.Size = New System.Drawing.Size(76, 19)
        Me.lblUrunMiktar.Text = "Ürün Miktarı"
        '
        'txtUrunAdi
        '
        Me.txtUrunAdi.Location = New System.Drawing.Point(90, 74)
        Me.txtUrunAdi.MaxLength = 40
        Me.txtUrunAdi.Name = "txtUrunAdi"
        Me.txtUrunAdi.Size = New System.Drawing.Size(133, 21)
        Me.txtUrunAdi.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(12, 52)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(67, 21)
        Me.Label8.Text = "Ürün Kodu"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 26)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(67, 21)
        Me.Label6.Text = "Barkod"
        '
        'cmbDepo
        '
        Me.cmbDepo.Location = New System.Drawing.Point(90, 0)
        Me.cmbDepo.Name = "cmbDepo"
        Me.cmbDepo.Size = New System.Drawing.Size(105, 22)
        Me.cmbDepo.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 21)
        Me.Label5.Text = "Depo"
        '
        'txtUrunKodu
        '
        Me.txtUrunKodu.Location = New System.Drawing.Point(90, 49)
        Me.txtUrunKodu.Name = "txtUrunKodu"
        Me.txtUrunKodu.Size = New System.Drawing.Size(133, 21)
        Me.txtUrunKodu.TabIndex = 65
        '
        'txtUrunBarkod
        '
        Me.txtUrunBarkod.Location = New System.Drawing.Point(90, 24)
        Me.txtUrunBarkod.MaxLength = 13
        Me.txtUrunBarkod.Name = "txtUrunBarkod"
        Me.txtUrunBarkod.Size = New System.Drawing.Size(105, 21)
        Me.txtUrunBarkod.TabIndex = 5
        '
        'txtUrunMiktar
        '
        Me.txtUrunMiktar.Location = New System.Drawing.Point(90, 99)
        Me.txtUrunMiktar.MaxLength = 13
        Me.txtUrunMiktar.Name = "txtUrunMiktar"
        Me.txtUrunMiktar.Size = New System.Drawing.Size(66, 21)
        Me.txtUrunMiktar.TabIndex = 7
        '
        'tbPgEvrak
        '
        Me.tbPgEvrak.Controls.Add(Me.pnlEvrak)
        Me.tbPgEvrak.Location = New System.Drawing.Point(0, 0)
        Me.tbPgEvrak.Name = "tbPgEvrak"
        Me.tbPgEvrak.Size = New System.Drawing.Size(257, 248)
        Me.tbPgEvrak.Text = "Ürün Bilgileri"
        '
        'btnYeni
        '
        Me.btnYeni.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnYeni.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnYeni.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnYeni.Location = New System.Drawing.Point(3, 1)
        Me.btnYeni.Name = "btnYeni"
        Me.btnYeni.Size = New System.Drawing.Size(35, 21)
        Me.btnYeni.TabIndex = 2
        Me.btnYeni.TabStop = False
        Me.btnYeni.Text = "Yeni"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tbPgEvrak)
        Me.TabControl1.Controls.Add(Me.tbPgListe)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(257, 271)
        Me.TabControl1.TabIndex = 17
        '
        'tbPgListe
        '
        Me.tbPgListe.Controls.Add(Me.pnlListeyeEkle)
        Me.tbPgListe.Location = New System.Drawing.Point(0, 0)
        Me.tbPgListe.Name = "tbPgListe"
        Me.tbPgListe.Size = New System.Drawing.Size(257, 248)
        Me.tbPgListe.Text = "Tüketilenler"
        '
        'pnlListeyeEkle
        '
        Me.pnlListeyeEkle.Controls.Add(Me.grdListe)
        Me.pnlListeyeEkle.Controls.Add(Me.pnlMiktar)
        Me.pnlListeyeEkle.Controls.Add(Me.pnlPartiLot)
        Me.pnlListeyeEkle.Controls.Add(Me.pnlBarkod)
        Me.pnlListeyeEkle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlListeyeEkle.Location = New System.Drawing.Point(0, 0)
        Me.pnlListeyeEkle.Name = "pnlListeyeEkle"
        Me.pnlListeyeEkle.Size = New System.Drawing.Size(257, 248)
        '
        'grdListe
        '
        Me.grdListe.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.grdListe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdListe.GridLineColor = System.Drawing.SystemColors.ActiveCaption
        Me.grdListe.HeaderBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.grdListe.HeaderForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.grdListe.Location = New System.Drawing.Point(0, 75)
        Me.grdListe.Name = "grdListe"
        Me.grdListe.RowHeadersVisible = False
        Me.grdListe.Size = New System.Drawing.Size(257, 173)
        Me.grdListe.TabIndex = 40
        Me.grdListe.TableStyles.Add(Me.grdTableStyle)
        '
        'grdTableStyle
        '
        Me.grdTableStyle.MappingName = "STOKHAR"
        '
        'pnlMiktar
        '
        Me.pnlMiktar.BackColor = System.Drawing.Color.White
        Me.pnlMiktar.Controls.Add(Me.cmbBirim)
        Me.pnlMiktar.Controls.Add(Me.txtMiktar)
        Me.pnlMiktar.Controls.Add(Me.btnEkle)
        Me.pnlMiktar.Controls.Add(Me.Label10)
        Me.pnlMiktar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMiktar.Enabled = False
        Me.pnlMiktar.Location = New System.Drawing.Point(0, 50)
        Me.pnlMiktar.Name = "pnlMiktar"
        Me.pnlMiktar.Size = New System.Drawing.Size(257, 25)
        '
        'cmbBirim
        '
        Me.cmbBirim.Location = New System.Drawing.Point(125, 1)
        Me.cmbBirim.Name = "cmbBirim"
        Me.cmbBirim.Size = New System.Drawing.Size(64, 22)
        Me.cmbBirim.TabIndex = 49
        '
        'txtMiktar
        '
        Me.txtMiktar.AcceptsReturn = True
        Me.txtMiktar.Location = New System.Drawing.Point(61, 1)
        Me.txtMiktar.MaxLength = 18
        Me.txtMiktar.Name = "txtMiktar"
        Me.txtMiktar.Size = New System.Drawing.Size(63, 21)
        Me.txtMiktar.TabIndex = 16
        Me.txtMiktar.Text = "1"
        '
        'btnEkle
        '
        Me.btnEkle.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnEkle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnEkle.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnEkle.Location = New System.Drawing.Point(190, 2)
        Me.btnEkle.Name = "btnEkle"
        Me.btnEkle.Size = New System.Drawing.Size(39, 21)
        Me.btnEkle.TabIndex = 37
        Me.btnEkle.TabStop = False
        Me.btnEkle.Text = "Gncll"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(4, 2)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(43, 19)
        Me.Label10.Text = "Miktar"
        '
        'pnlPartiLot
        '
        Me.pnlPartiLot.BackColor = System.Drawing.Color.White
        Me.pnlPartiLot.Controls.Add(Me.btnParti)
        Me.pnlPartiLot.Controls.Add(Me.txtParti)
        Me.pnlPartiLot.Controls.Add(Me.Label1)
        Me.pnlPartiLot.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPartiLot.Location = New System.Drawing.Point(0, 26)
        Me.pnlPartiLot.Name = "pnlPartiLot"
        Me.pnlPartiLot.Size = New System.Drawing.Size(257, 24)
        '
        'btnParti
        '
        Me.btnParti.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnParti.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnParti.Location = New System.Drawing.Point(208, 0)
        Me.btnParti.Name = "btnParti"
        Me.btnParti.Size = New System.Drawing.Size(21, 23)
        Me.btnParti.TabIndex = 75
        Me.btnParti.TabStop = False
        Me.btnParti.Text = "..."
        '
        'txtParti
        '
        Me.txtParti.Location = New System.Drawing.Point(61, 0)
        Me.txtParti.MaxLength = 25
        Me.txtParti.Name = "txtParti"
        Me.txtParti.Size = New System.Drawing.Size(146, 21)
        Me.txtParti.TabIndex = 13
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 17)
        Me.Label1.Text = "Parti"
        '
        'pnlBarkod
        '
        Me.pnlBarkod.BackColor = System.Drawing.Color.White
        Me.pnlBarkod.Controls.Add(Me.txtBarkod)
        Me.pnlBarkod.Controls.Add(Me.btnBarkodTemizle)
        Me.pnlBarkod.Controls.Add(Me.Label15)
        Me.pnlBarkod.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlBarkod.Location = New System.Drawing.Point(0, 0)
        Me.pnlBarkod.Name = "pnlBarkod"
        Me.pnlBarkod.Size = New System.Drawing.Size(257, 26)
        '
        'txtBarkod
        '
        Me.txtBarkod.AcceptsReturn = True
        Me.txtBarkod.Location = New System.Drawing.Point(61, 2)
        Me.txtBarkod.MaxLength = 39
        Me.txtBarkod.Name = "txtBarkod"
        Me.txtBarkod.Size = New System.Drawing.Size(146, 21)
        Me.txtBarkod.TabIndex = 12
        '
        'btnBarkodTemizle
        '
        Me.btnBarkodTemizle.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnBarkodTemizle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnBarkodTemizle.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnBarkodTemizle.Location = New System.Drawing.Point(208, 2)
        Me.btnBarkodTemizle.Name = "btnBarkodTemizle"
        Me.btnBarkodTemizle.Size = New System.Drawing.Size(39, 21)
        Me.btnBarkodTemizle.TabIndex = 46
        Me.btnBarkodTemizle.TabStop = False
        Me.btnBarkodTemizle.Text = "Tmzl"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(4, 2)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(43, 19)
        Me.Label15.Text = "Barkod"
        '
        'btnDuzelt
        '
        Me.btnDuzelt.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnDuzelt.Enabled = False
        Me.btnDuzelt.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnDuzelt.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnDuzelt.Location = New System.Drawing.Point(39, 1)
        Me.btnDuzelt.Name = "btnDuzelt"
        Me.btnDuzelt.Size = New System.Drawing.Size(42, 21)
        Me.btnDuzelt.TabIndex = 8
        Me.btnDuzelt.TabStop = False
        Me.btnDuzelt.Text = "Düzelt"
        '
        'pnlButton
        '
        Me.pnlButton.BackColor = System.Drawing.Color.White
        Me.pnlButton.Controls.Add(Me.btnDuzelt)
        Me.pnlButton.Controls.Add(Me.btnSatirSil)
        Me.pnlButton.Controls.Add(Me.btnYazdir)
        Me.pnlButton.Controls.Add(Me.btnCikis)
        Me.pnlButton.Controls.Add(Me.btnYeni)
        Me.pnlButton.Controls.Add(Me.btnSakla)
        Me.pnlButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButton.Location = New System.Drawing.Point(0, 271)
        Me.pnlButton.Name = "pnlButton"
        Me.pnlButton.Size = New System.Drawing.Size(257, 23)
        '
        'btnSatirSil
        '
        Me.btnSatirSil.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSatirSil.Enabled = False
        Me.btnSatirSil.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnSatirSil.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnSatirSil.Location = New System.Drawing.Point(82, 1)
        Me.btnSatirSil.Name = "btnSatirSil"
        Me.btnSatirSil.Size = New System.Drawing.Size(26, 21)
        Me.btnSatirSil.TabIndex = 7
        Me.btnSatirSil.TabStop = False
        Me.btnSatirSil.Text = "Sil"
        '
        'btnYazdir
        '
        Me.btnYazdir.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnYazdir.Enabled = False
        Me.btnYazdir.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnYazdir.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnYazdir.Location = New System.Drawing.Point(159, 1)
        Me.btnYazdir.Name = "btnYazdir"
        Me.btnYazdir.Size = New System.Drawing.Size(41, 21)
        Me.btnYazdir.TabIndex = 5
        Me.btnYazdir.TabStop = False
        Me.btnYazdir.Text = "Yazdır"
        '
        'btnCikis
        '
        Me.btnCikis.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnCikis.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnCikis.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnCikis.Location = New System.Drawing.Point(201, 1)
        Me.btnCikis.Name = "btnCikis"
        Me.btnCikis.Size = New System.Drawing.Size(37, 21)
        Me.btnCikis.TabIndex = 3
        Me.btnCikis.TabStop = False
        Me.btnCikis.Text = "Çıkış"
        '
        'btnSakla
        '
        Me.btnSakla.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSakla.Enabled = False
        Me.btnSakla.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnSakla.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnSakla.Location = New System.Drawing.Point(109, 1)
        Me.btnSakla.Name = "btnSakla"
        Me.btnSakla.Size = New System.Drawing.Size(49, 21)
        Me.btnSakla.TabIndex = 1
        Me.btnSakla.TabStop = False
        Me.btnSakla.Text = "Sakla"
        '
        'frm_UrunBozma_PL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(257, 294)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.pnlButton)
        Me.KeyPreview = True
        Me.Name = "frm_UrunBozma_PL"
        Me.Text = "Ürün Bozma"
        Me.TopMost = True
        Me.pnlTarih.ResumeLayout(False)
        Me.pnlEvrakNo.ResumeLayout(False)
        Me.pnlEvrak.ResumeLayout(False)
        Me.pnlRecete.ResumeLayout(False)
        Me.pnlUrun.ResumeLayout(False)
        Me.tbPgEvrak.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.tbPgListe.ResumeLayout(False)
        Me.pnlListeyeEkle.ResumeLayout(False)
        Me.pnlMiktar.ResumeLayout(False)
        Me.pnlPartiLot.ResumeLayout(False)
        Me.pnlBarkod.ResumeLayout(False)
        Me.pnlButton.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
