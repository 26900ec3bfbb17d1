Imports System.Data.SqlServerCe

Namespace TORTALIX
Partial Class frm_ReceteliUretim
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblUrunMiktar = New System.Windows.Forms.Label
        Me.txtUrunAdi = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.btnUrunBarSil = New System.Windows.Forms.Button
        Me.pnlListeyeEkle = New System.Windows.Forms.Panel
        Me.grdListe = New System.Windows.Forms.DataGrid
        Me.grdTableStyle = New System.Windows.Forms.DataGridTableStyle
        Me.pnlMiktar = New System.Windows.Forms.Panel
        Me.cmbBirim = New System.Windows.Forms.ComboBox
        Me.btnBarkodTemizle = New System.Windows.Forms.Button
        Me.cmbCikisDepo = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtMiktar = New System.Windows.Forms.TextBox
        Me.btnEkle = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.pnlPartiLot = New System.Windows.Forms.Panel
        Me.txtLot = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtParti = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlBarkod = New System.Windows.Forms.Panel
        Me.txtBarkod = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.tbPgListe = New System.Windows.Forms.TabPage
        Me.pnlTarih = New System.Windows.Forms.Panel
        Me.dtpTarih = New System.Windows.Forms.DateTimePicker
        Me.txtUrunParti = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbSevkDepo = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtUrunKodu = New System.Windows.Forms.TextBox
        Me.inputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.pnlIptal = New System.Windows.Forms.Panel
        Me.cmbRecete = New System.Windows.Forms.ComboBox
        Me.btnRecete = New System.Windows.Forms.Button
        Me.btnIptal = New System.Windows.Forms.Button
        Me.tbPgEvrak = New System.Windows.Forms.TabPage
        Me.pnlEvrak = New System.Windows.Forms.Panel
        Me.pnlEvrakNo = New System.Windows.Forms.Panel
        Me.lblTxtIsEmri = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.lblTxtEvrakNo = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.lblTxtEvrakSeri = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.lblEvrakNo = New System.Windows.Forms.Label
        Me.pnlParti = New System.Windows.Forms.Panel
        Me.pnlUrun = New System.Windows.Forms.Panel
        Me.txtAciklama = New System.Windows.Forms.TextBox
        Me.lblAciklama = New System.Windows.Forms.Label
        Me.lblUrunBirim = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtUrunBarkod = New System.Windows.Forms.TextBox
        Me.txtUrunMiktar = New System.Windows.Forms.TextBox
        Me.btnSakla = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.btnSatirSil = New System.Windows.Forms.Button
        Me.btnYazdir = New System.Windows.Forms.Button
        Me.btnCikis = New System.Windows.Forms.Button
        Me.pnlButton = New System.Windows.Forms.Panel
        Me.btnDuzelt = New System.Windows.Forms.Button
        Me.btnYeni = New System.Windows.Forms.Button
        Me.lblToplam = New System.Windows.Forms.Label
        Me.pnlListeyeEkle.SuspendLayout()
        Me.pnlMiktar.SuspendLayout()
        Me.pnlPartiLot.SuspendLayout()
        Me.pnlBarkod.SuspendLayout()
        Me.tbPgListe.SuspendLayout()
        Me.pnlTarih.SuspendLayout()
        Me.pnlIptal.SuspendLayout()
        Me.tbPgEvrak.SuspendLayout()
        Me.pnlEvrak.SuspendLayout()
        Me.pnlEvrakNo.SuspendLayout()
        Me.pnlParti.SuspendLayout()
        Me.pnlUrun.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.pnlButton.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(12, 72)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(76, 21)
        Me.Label9.Text = "Ürün Adı"
        '
        'lblUrunMiktar
        '
        Me.lblUrunMiktar.Location = New System.Drawing.Point(12, 95)
        Me.lblUrunMiktar.Name = "lblUrunMiktar"
        Me.lblUrunMiktar.Size = New System.Drawing.Size(76, 19)
        Me.lblUrunMiktar.Text = "Ürün Miktarı"
        '
        'txtUrunAdi
        '
        Me.txtUrunAdi.Location = New System.Drawing.Point(90, 70)
        Me.txtUrunAdi.MaxLength = 40
        Me.txtUrunAdi.Name = "txtUrunAdi"
        Me.txtUrunAdi.Size = New System.Drawing.Size(133, 21)
        Me.txtUrunAdi.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(12, 50)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(67, 21)
        Me.Label8.Text = "Ürün Kodu"
        '
        'btnUrunBarSil
        '
        Me.btnUrunBarSil.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnUrunBarSil.Enabled = False
        Me.btnUrunBarSil.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnUrunBarSil.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnUrunBarSil.Location = New System.Drawing.Point(197, 24)
        Me.btnUrunBarSil.Name = "btnUrunBarSil"
        Me.btnUrunBarSil.Size = New System.Drawing.Size(26, 21)
        Me.btnUrunBarSil.TabIndex = 68
        Me.btnUrunBarSil.TabStop = False
        Me.btnUrunBarSil.Text = "Sil"
        '
        'pnlListeyeEkle
        '
        Me.pnlListeyeEkle.Controls.Add(Me.lblToplam)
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
        Me.grdListe.Location = New System.Drawing.Point(0, 121)
        Me.grdListe.Name = "grdListe"
        Me.grdListe.RowHeadersVisible = False
        Me.grdListe.Size = New System.Drawing.Size(257, 127)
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
        Me.pnlMiktar.Controls.Add(Me.btnBarkodTemizle)
        Me.pnlMiktar.Controls.Add(Me.cmbCikisDepo)
        Me.pnlMiktar.Controls.Add(Me.Label11)
        Me.pnlMiktar.Controls.Add(Me.txtMiktar)
        Me.pnlMiktar.Controls.Add(Me.btnEkle)
        Me.pnlMiktar.Controls.Add(Me.Label10)
        Me.pnlMiktar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMiktar.Enabled = False
        Me.pnlMiktar.Location = New System.Drawing.Point(0, 74)
        Me.pnlMiktar.Name = "pnlMiktar"
        Me.pnlMiktar.Size = New System.Drawing.Size(257, 47)
        '
        'cmbBirim
        '
        Me.cmbBirim.Location = New System.Drawing.Point(125, 22)
        Me.cmbBirim.Name = "cmbBirim"
        Me.cmbBirim.Size = New System.Drawing.Size(64, 22)
        Me.cmbBirim.TabIndex = 49
        '
        'btnBarkodTemizle
        '
        Me.btnBarkodTemizle.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnBarkodTemizle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnBarkodTemizle.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnBarkodTemizle.Location = New System.Drawing.Point(190, 0)
        Me.btnBarkodTemizle.Name = "btnBarkodTemizle"
        Me.btnBarkodTemizle.Size = New System.Drawing.Size(39, 21)
        Me.btnBarkodTemizle.TabIndex = 46
        Me.btnBarkodTemizle.TabStop = False
        Me.btnBarkodTemizle.Text = "Tmzl"
        '
        'cmbCikisDepo
        '
        Me.cmbCikisDepo.Location = New System.Drawing.Point(61, 0)
        Me.cmbCikisDepo.Name = "cmbCikisDepo"
        Me.cmbCikisDepo.Size = New System.Drawing.Size(128, 22)
        Me.cmbCikisDepo.TabIndex = 15
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(54, 19)
        Me.Label11.Text = "Çık.Depo"
        '
        'txtMiktar
        '
        Me.txtMiktar.AcceptsReturn = True
        Me.txtMiktar.Location = New System.Drawing.Point(61, 22)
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
        Me.btnEkle.Location = New System.Drawing.Point(190, 23)
        Me.btnEkle.Name = "btnEkle"
        Me.btnEkle.Size = New System.Drawing.Size(39, 21)
        Me.btnEkle.TabIndex = 37
        Me.btnEkle.TabStop = False
        Me.btnEkle.Text = "Gncll"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(4, 23)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(43, 19)
        Me.Label10.Text = "Miktar"
        '
        'pnlPartiLot
        '
        Me.pnlPartiLot.BackColor = System.Drawing.Color.White
        Me.pnlPartiLot.Controls.Add(Me.txtLot)
        Me.pnlPartiLot.Controls.Add(Me.Label7)
        Me.pnlPartiLot.Controls.Add(Me.txtParti)
        Me.pnlPartiLot.Controls.Add(Me.Label1)
        Me.pnlPartiLot.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPartiLot.Location = New System.Drawing.Point(0, 26)
        Me.pnlPartiLot.Name = "pnlPartiLot"
        Me.pnlPartiLot.Size = New System.Drawing.Size(257, 48)
        Me.pnlPartiLot.Visible = False
        '
        'txtLot
        '
        Me.txtLot.AcceptsReturn = True
        Me.txtLot.Location = New System.Drawing.Point(61, 24)
        Me.txtLot.MaxLength = 3
        Me.txtLot.Name = "txtLot"
        Me.txtLot.Size = New System.Drawing.Size(167, 21)
        Me.txtLot.TabIndex = 14
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(4, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(43, 19)
        Me.Label7.Text = "Lot"
        '
        'txtParti
        '
        Me.txtParti.Location = New System.Drawing.Point(61, 0)
        Me.txtParti.MaxLength = 5
        Me.txtParti.Name = "txtParti"
        Me.txtParti.Size = New System.Drawing.Size(167, 21)
        Me.txtParti.TabIndex = 13
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 19)
        Me.Label1.Text = "Parti"
        '
        'pnlBarkod
        '
        Me.pnlBarkod.BackColor = System.Drawing.Color.White
        Me.pnlBarkod.Controls.Add(Me.txtBarkod)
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
        Me.txtBarkod.MaxLength = 13
        Me.txtBarkod.Name = "txtBarkod"
        Me.txtBarkod.Size = New System.Drawing.Size(167, 21)
        Me.txtBarkod.TabIndex = 12
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(4, 2)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(43, 19)
        Me.Label15.Text = "Barkod"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 18)
        Me.Label2.Text = "Tarih"
        '
        'tbPgListe
        '
        Me.tbPgListe.Controls.Add(Me.pnlListeyeEkle)
        Me.tbPgListe.Location = New System.Drawing.Point(0, 0)
        Me.tbPgListe.Name = "tbPgListe"
        Me.tbPgListe.Size = New System.Drawing.Size(257, 248)
        Me.tbPgListe.Text = "Tüketilenler"
        '
        'pnlTarih
        '
        Me.pnlTarih.BackColor = System.Drawing.Color.White
        Me.pnlTarih.Controls.Add(Me.dtpTarih)
        Me.pnlTarih.Controls.Add(Me.Label2)
        Me.pnlTarih.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTarih.Location = New System.Drawing.Point(0, 0)
        Me.pnlTarih.Name = "pnlTarih"
        Me.pnlTarih.Size = New System.Drawing.Size(257, 26)
        '
        'dtpTarih
        '
        Me.dtpTarih.CustomFormat = "dd.MM.yyyy"
        Me.dtpTarih.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpTarih.Location = New System.Drawing.Point(90, 2)
        Me.dtpTarih.Name = "dtpTarih"
        Me.dtpTarih.Size = New System.Drawing.Size(105, 22)
        Me.dtpTarih.TabIndex = 1
        Me.dtpTarih.Value = New Date(2006, 6, 28, 0, 0, 0, 0)
        '
        'txtUrunParti
        '
        Me.txtUrunParti.Location = New System.Drawing.Point(90, 0)
        Me.txtUrunParti.MaxLength = 8
        Me.txtUrunParti.Name = "txtUrunParti"
        Me.txtUrunParti.Size = New System.Drawing.Size(104, 21)
        Me.txtUrunParti.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(13, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 16)
        Me.Label3.Text = "Parti"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 26)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(67, 21)
        Me.Label6.Text = "Barkod"
        '
        'cmbSevkDepo
        '
        Me.cmbSevkDepo.Location = New System.Drawing.Point(90, 0)
        Me.cmbSevkDepo.Name = "cmbSevkDepo"
        Me.cmbSevkDepo.Size = New System.Drawing.Size(105, 22)
        Me.cmbSevkDepo.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 21)
        Me.Label5.Text = "Sevk.Depo"
        '
        'txtUrunKodu
        '
        Me.txtUrunKodu.Location = New System.Drawing.Point(90, 47)
        Me.txtUrunKodu.Name = "txtUrunKodu"
        Me.txtUrunKodu.Size = New System.Drawing.Size(133, 21)
        Me.txtUrunKodu.TabIndex = 65
        '
        'pnlIptal
        '
        Me.pnlIptal.BackColor = System.Drawing.Color.White
        Me.pnlIptal.Controls.Add(Me.cmbRecete)
        Me.pnlIptal.Controls.Add(Me.btnRecete)
        Me.pnlIptal.Controls.Add(Me.btnIptal)
        Me.pnlIptal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlIptal.Location = New System.Drawing.Point(0, 211)
        Me.pnlIptal.Name = "pnlIptal"
        Me.pnlIptal.Size = New System.Drawing.Size(257, 38)
        '
        'cmbRecete
        '
        Me.cmbRecete.Items.Add("Normal")
        Me.cmbRecete.Items.Add("EU")
        Me.cmbRecete.Location = New System.Drawing.Point(12, 3)
        Me.cmbRecete.Name = "cmbRecete"
        Me.cmbRecete.Size = New System.Drawing.Size(57, 22)
        Me.cmbRecete.TabIndex = 6
        '
        'btnRecete
        '
        Me.btnRecete.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnRecete.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnRecete.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnRecete.Location = New System.Drawing.Point(70, 3)
        Me.btnRecete.Name = "btnRecete"
        Me.btnRecete.Size = New System.Drawing.Size(74, 21)
        Me.btnRecete.TabIndex = 4
        Me.btnRecete.TabStop = False
        Me.btnRecete.Text = "Reçete Getir"
        '
        'btnIptal
        '
        Me.btnIptal.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnIptal.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnIptal.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnIptal.Location = New System.Drawing.Point(146, 3)
        Me.btnIptal.Name = "btnIptal"
        Me.btnIptal.Size = New System.Drawing.Size(91, 21)
        Me.btnIptal.TabIndex = 3
        Me.btnIptal.TabStop = False
        Me.btnIptal.Text = "Üretimi İptal Et"
        '
        'tbPgEvrak
        '
        Me.tbPgEvrak.Controls.Add(Me.pnlEvrak)
        Me.tbPgEvrak.Location = New System.Drawing.Point(0, 0)
        Me.tbPgEvrak.Name = "tbPgEvrak"
        Me.tbPgEvrak.Size = New System.Drawing.Size(257, 248)
        Me.tbPgEvrak.Text = "Ürün Bilgileri"
        '
        'pnlEvrak
        '
        Me.pnlEvrak.BackColor = System.Drawing.Color.White
        Me.pnlEvrak.Controls.Add(Me.pnlIptal)
        Me.pnlEvrak.Controls.Add(Me.pnlEvrakNo)
        Me.pnlEvrak.Controls.Add(Me.pnlParti)
        Me.pnlEvrak.Controls.Add(Me.pnlUrun)
        Me.pnlEvrak.Controls.Add(Me.pnlTarih)
        Me.pnlEvrak.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlEvrak.Location = New System.Drawing.Point(0, 0)
        Me.pnlEvrak.Name = "pnlEvrak"
        Me.pnlEvrak.Size = New System.Drawing.Size(257, 248)
        '
        'pnlEvrakNo
        '
        Me.pnlEvrakNo.BackColor = System.Drawing.Color.White
        Me.pnlEvrakNo.Controls.Add(Me.lblTxtIsEmri)
        Me.pnlEvrakNo.Controls.Add(Me.Label19)
        Me.pnlEvrakNo.Controls.Add(Me.lblTxtEvrakNo)
        Me.pnlEvrakNo.Controls.Add(Me.Label17)
        Me.pnlEvrakNo.Controls.Add(Me.lblTxtEvrakSeri)
        Me.pnlEvrakNo.Controls.Add(Me.Label14)
        Me.pnlEvrakNo.Controls.Add(Me.Panel3)
        Me.pnlEvrakNo.Controls.Add(Me.lblEvrakNo)
        Me.pnlEvrakNo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEvrakNo.Location = New System.Drawing.Point(0, 187)
        Me.pnlEvrakNo.Name = "pnlEvrakNo"
        Me.pnlEvrakNo.Size = New System.Drawing.Size(257, 24)
        Me.pnlEvrakNo.Visible = False
        '
        'lblTxtIsEmri
        '
        Me.lblTxtIsEmri.ForeColor = System.Drawing.Color.Red
        Me.lblTxtIsEmri.Location = New System.Drawing.Point(148, 3)
        Me.lblTxtIsEmri.Name = "lblTxtIsEmri"
        Me.lblTxtIsEmri.Size = New System.Drawing.Size(90, 19)
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(147, 2)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(92, 21)
        '
        'lblTxtEvrakNo
        '
        Me.lblTxtEvrakNo.ForeColor = System.Drawing.Color.Red
        Me.lblTxtEvrakNo.Location = New System.Drawing.Point(111, 3)
        Me.lblTxtEvrakNo.Name = "lblTxtEvrakNo"
        Me.lblTxtEvrakNo.Size = New System.Drawing.Size(34, 19)
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(110, 2)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(36, 21)
        '
        'lblTxtEvrakSeri
        '
        Me.lblTxtEvrakSeri.ForeColor = System.Drawing.Color.Red
        Me.lblTxtEvrakSeri.Location = New System.Drawing.Point(79, 3)
        Me.lblTxtEvrakSeri.Name = "lblTxtEvrakSeri"
        Me.lblTxtEvrakSeri.Size = New System.Drawing.Size(29, 19)
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(78, 2)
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
        Me.lblEvrakNo.Location = New System.Drawing.Point(12, 4)
        Me.lblEvrakNo.Name = "lblEvrakNo"
        Me.lblEvrakNo.Size = New System.Drawing.Size(54, 17)
        Me.lblEvrakNo.Text = "Evrak No"
        '
        'pnlParti
        '
        Me.pnlParti.BackColor = System.Drawing.Color.White
        Me.pnlParti.Controls.Add(Me.txtUrunParti)
        Me.pnlParti.Controls.Add(Me.Label3)
        Me.pnlParti.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlParti.Location = New System.Drawing.Point(0, 166)
        Me.pnlParti.Name = "pnlParti"
        Me.pnlParti.Size = New System.Drawing.Size(257, 21)
        '
        'pnlUrun
        '
        Me.pnlUrun.BackColor = System.Drawing.Color.White
        Me.pnlUrun.Controls.Add(Me.txtAciklama)
        Me.pnlUrun.Controls.Add(Me.lblAciklama)
        Me.pnlUrun.Controls.Add(Me.btnUrunBarSil)
        Me.pnlUrun.Controls.Add(Me.Label9)
        Me.pnlUrun.Controls.Add(Me.lblUrunMiktar)
        Me.pnlUrun.Controls.Add(Me.txtUrunAdi)
        Me.pnlUrun.Controls.Add(Me.Label8)
        Me.pnlUrun.Controls.Add(Me.Label6)
        Me.pnlUrun.Controls.Add(Me.cmbSevkDepo)
        Me.pnlUrun.Controls.Add(Me.Label5)
        Me.pnlUrun.Controls.Add(Me.txtUrunKodu)
        Me.pnlUrun.Controls.Add(Me.lblUrunBirim)
        Me.pnlUrun.Controls.Add(Me.Label12)
        Me.pnlUrun.Controls.Add(Me.txtUrunBarkod)
        Me.pnlUrun.Controls.Add(Me.txtUrunMiktar)
        Me.pnlUrun.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlUrun.Location = New System.Drawing.Point(0, 26)
        Me.pnlUrun.Name = "pnlUrun"
        Me.pnlUrun.Size = New System.Drawing.Size(257, 140)
        '
        'txtAciklama
        '
        Me.txtAciklama.Location = New System.Drawing.Point(90, 116)
        Me.txtAciklama.MaxLength = 50
        Me.txtAciklama.Multiline = True
        Me.txtAciklama.Name = "txtAciklama"
        Me.txtAciklama.Size = New System.Drawing.Size(133, 21)
        Me.txtAciklama.TabIndex = 79
        '
        'lblAciklama
        '
        Me.lblAciklama.Location = New System.Drawing.Point(13, 116)
        Me.lblAciklama.Name = "lblAciklama"
        Me.lblAciklama.Size = New System.Drawing.Size(67, 21)
        Me.lblAciklama.Text = "Açıklama"
        '
        'lblUrunBirim
        '
        Me.lblUrunBirim.Location = New System.Drawing.Point(168, 94)
        Me.lblUrunBirim.Name = "lblUrunBirim"
        Me.lblUrunBirim.Size = New System.Drawing.Size(54, 18)
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(167, 93)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(56, 20)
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
        Me.txtUrunMiktar.Location = New System.Drawing.Point(90, 93)
        Me.txtUrunMiktar.MaxLength = 13
        Me.txtUrunMiktar.Name = "txtUrunMiktar"
        Me.txtUrunMiktar.Size = New System.Drawing.Size(74, 21)
        Me.txtUrunMiktar.TabIndex = 7
        '
        'btnSakla
        '
        Me.btnSakla.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSakla.Enabled = False
        Me.btnSakla.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnSakla.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnSakla.Location = New System.Drawing.Point(113, 1)
        Me.btnSakla.Name = "btnSakla"
        Me.btnSakla.Size = New System.Drawing.Size(41, 21)
        Me.btnSakla.TabIndex = 1
        Me.btnSakla.TabStop = False
        Me.btnSakla.Text = "Sakla"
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
        Me.TabControl1.TabIndex = 14
        '
        'btnSatirSil
        '
        Me.btnSatirSil.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSatirSil.Enabled = False
        Me.btnSatirSil.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnSatirSil.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnSatirSil.Location = New System.Drawing.Point(86, 1)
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
        Me.btnYazdir.Location = New System.Drawing.Point(155, 1)
        Me.btnYazdir.Name = "btnYazdir"
        Me.btnYazdir.Size = New System.Drawing.Size(45, 21)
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
        'btnDuzelt
        '
        Me.btnDuzelt.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnDuzelt.Enabled = False
        Me.btnDuzelt.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnDuzelt.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnDuzelt.Location = New System.Drawing.Point(39, 1)
        Me.btnDuzelt.Name = "btnDuzelt"
        Me.btnDuzelt.Size = New System.Drawing.Size(46, 21)
        Me.btnDuzelt.TabIndex = 8
        Me.btnDuzelt.TabStop = False
        Me.btnDuzelt.Text = "Düzelt"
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
        'lblToplam
        '
        Me.lblToplam.BackColor = System.Drawing.SystemColors.Control
        Me.lblToplam.ForeColor = System.Drawing.Color.Red
        Me.lblToplam.Location = New System.Drawing.Point(163, 151)
        Me.lblToplam.Name = "lblToplam"
        Me.lblToplam.Size = New System.Drawing.Size(65, 16)
        Me.lblToplam.Text = "0,00000"
        Me.lblToplam.Visible = False
        '
        'frm_ReceteliUretim
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(257, 294)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.pnlButton)
        Me.KeyPreview = True
        Me.Name = "frm_ReceteliUretim"
        Me.Text = "Reçeteli Üretim"
        Me.TopMost = True
        Me.pnlListeyeEkle.ResumeLayout(False)
        Me.pnlMiktar.ResumeLayout(False)
        Me.pnlPartiLot.ResumeLayout(False)
        Me.pnlBarkod.ResumeLayout(False)
        Me.tbPgListe.ResumeLayout(False)
        Me.pnlTarih.ResumeLayout(False)
        Me.pnlIptal.ResumeLayout(False)
        Me.tbPgEvrak.ResumeLayout(False)
        Me.pnlEvrak.ResumeLayout(False)
        Me.pnlEvrakNo.ResumeLayout(False)
        Me.pnlParti.ResumeLayout(False)
        Me.pnlUrun.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.pnlButton.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
