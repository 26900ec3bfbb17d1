Imports System.Data.SqlServerCe
Imports Microsoft.WindowsCE.Forms
Imports System.IO.Ports
Imports OpenNETCF.Net

Namespace TORTALIX
Partial Public Class frm_ReceteliUretimOnayli_MINEVAN
    Inherits System.Windows.Forms.Form

    'Windows Form Designer generated code 

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblTxtIsEmri = New System.Windows.Forms.Label()
        Me.pnlTarih = New System.Windows.Forms.Panel()
        Me.dtpTarih = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lblTxtEvrakNo = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.pnlEvrakNo = New System.Windows.Forms.Panel()
        Me.lblDurum = New System.Windows.Forms.Label()
        Me.lblTxtEvrakSeri = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lblIsEmri = New System.Windows.Forms.Label()
        Me.lblEvrakNo = New System.Windows.Forms.Label()
        Me.pnlEvrak = New System.Windows.Forms.Panel()
        Me.pnlRecete = New System.Windows.Forms.Panel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmbRecete = New System.Windows.Forms.ComboBox()
        Me.btnRecete = New System.Windows.Forms.Button()
        Me.pnlUrun = New System.Windows.Forms.Panel()
        Me.cmbBeden = New System.Windows.Forms.ComboBox()
        Me.cmbRenk = New System.Windows.Forms.ComboBox()
        Me.txtUrunParti = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnUrunBarSil = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblUrunMiktar = New System.Windows.Forms.Label()
        Me.txtUrunAdi = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbSevkDepo = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtUrunKodu = New System.Windows.Forms.TextBox()
        Me.txtUrunBarkod = New System.Windows.Forms.TextBox()
        Me.txtUrunMiktar = New System.Windows.Forms.TextBox()
        Me.lblUrunBirim = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblRenkBeden = New System.Windows.Forms.Label()
        Me.tbPgEvrak = New System.Windows.Forms.TabPage()
        Me.btnYeni = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tbPgListe = New System.Windows.Forms.TabPage()
        Me.lblToplam = New System.Windows.Forms.Label()
        Me.pnlListeyeEkle = New System.Windows.Forms.Panel()
        Me.grdListe = New System.Windows.Forms.DataGrid()
        Me.grdTableStyle = New System.Windows.Forms.DataGridTableStyle()
        Me.pnlMiktar = New System.Windows.Forms.Panel()
        Me.cmbBirim = New System.Windows.Forms.ComboBox()
        Me.btnBarkodTemizle = New System.Windows.Forms.Button()
        Me.cmbCikisDepo = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtMiktar = New System.Windows.Forms.TextBox()
        Me.btnEkle = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.pnlPartiLot = New System.Windows.Forms.Panel()
        Me.btnParti = New System.Windows.Forms.Button()
        Me.txtParti = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlBarkod = New System.Windows.Forms.Panel()
        Me.txtBarkod = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.tbPgMakine = New System.Windows.Forms.TabPage()
        Me.pnlUretimBilgileri = New System.Windows.Forms.Panel()
        Me.grdMakine = New System.Windows.Forms.DataGrid()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnUrtKaydet = New System.Windows.Forms.Button()
        Me.btnUrtSil = New System.Windows.Forms.Button()
        Me.btnUrtTemizle = New System.Windows.Forms.Button()
        Me.btnUrtEkle = New System.Windows.Forms.Button()
        Me.cmbMakine = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cmbPersonel = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.dtpBitSaat = New System.Windows.Forms.DateTimePicker()
        Me.dtpBasSaat = New System.Windows.Forms.DateTimePicker()
        Me.dtpBitTarih = New System.Windows.Forms.DateTimePicker()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.dtpBasTarih = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tbPgFire = New System.Windows.Forms.TabPage()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.grdFire = New System.Windows.Forms.DataGrid()
        Me.DataGridTableStyle2 = New System.Windows.Forms.DataGridTableStyle()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pnlFire = New System.Windows.Forms.Panel()
        Me.btnFireSatirSil = New System.Windows.Forms.Button()
        Me.btnFireEkle = New System.Windows.Forms.Button()
        Me.btnFireYeni = New System.Windows.Forms.Button()
        Me.txtFireMiktar = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cmbNeden = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.grdFireStok = New System.Windows.Forms.DataGrid()
        Me.DataGridTableStyle3 = New System.Windows.Forms.DataGridTableStyle()
        Me.btnDuzelt = New System.Windows.Forms.Button()
        Me.pnlButton = New System.Windows.Forms.Panel()
        Me.btnSatirSil = New System.Windows.Forms.Button()
        Me.btnYazdir = New System.Windows.Forms.Button()
        Me.btnCikis = New System.Windows.Forms.Button()
        Me.btnSakla = New System.Windows.Forms.Button()
        Me.inputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel()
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
        Me.tbPgMakine.SuspendLayout()
        Me.pnlUretimBilgileri.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tbPgFire.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlFire.SuspendLayout()
        Me.pnlButton.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTxtIsEmri
        '
        Me.lblTxtIsEmri.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lblTxtIsEmri.ForeColor = System.Drawing.Color.Red
        Me.lblTxtIsEmri.Location = New System.Drawing.Point(91, 26)
        Me.lblTxtIsEmri.Name = "lblTxtIsEmri"
        Me.lblTxtIsEmri.Size = New System.Drawing.Size(131, 19)
        '
        'pnlTarih
        '
        Me.pnlTarih.BackColor = System.Drawing.Color.White
        Me.pnlTarih.Controls.Add(Me.dtpTarih)
        Me.pnlTarih.Controls.Add(Me.Label2)
        Me.pnlTarih.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTarih.Location = New System.Drawing.Point(0, 0)
        Me.pnlTarih.Name = "pnlTarih"
        Me.pnlTarih.Size = New System.Drawing.Size(257, 25)
        '
        'dtpTarih
        '
        Me.dtpTarih.CustomFormat = "dd.MM.yyyy"
        Me.dtpTarih.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.dtpTarih.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpTarih.Location = New System.Drawing.Point(90, 2)
        Me.dtpTarih.Name = "dtpTarih"
        Me.dtpTarih.Size = New System.Drawing.Size(105, 20)
        Me.dtpTarih.TabIndex = 1
        Me.dtpTarih.Value = New Date(2006, 6, 28, 0, 0, 0, 0)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 18)
        Me.Label2.Text = "Tarih"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(90, 25)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(133, 21)
        '
        'lblTxtEvrakNo
        '
        Me.lblTxtEvrakNo.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lblTxtEvrakNo.ForeColor = System.Drawing.Color.Red
        Me.lblTxtEvrakNo.Location = New System.Drawing.Point(131, 3)
        Me.lblTxtEvrakNo.Name = "lblTxtEvrakNo"
        Me.lblTxtEvrakNo.Size = New System.Drawing.Size(91, 19)
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(130, 2)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(93, 21)
        '
        'pnlEvrakNo
        '
        Me.pnlEvrakNo.BackColor = System.Drawing.Color.White
        Me.pnlEvrakNo.Controls.Add(Me.lblDurum)
        Me.pnlEvrakNo.Controls.Add(Me.lblTxtIsEmri)
        Me.pnlEvrakNo.Controls.Add(Me.Label19)
        Me.pnlEvrakNo.Controls.Add(Me.lblTxtEvrakNo)
        Me.pnlEvrakNo.Controls.Add(Me.Label17)
        Me.pnlEvrakNo.Controls.Add(Me.lblTxtEvrakSeri)
        Me.pnlEvrakNo.Controls.Add(Me.Label14)
        Me.pnlEvrakNo.Controls.Add(Me.Panel3)
        Me.pnlEvrakNo.Controls.Add(Me.lblIsEmri)
        Me.pnlEvrakNo.Controls.Add(Me.lblEvrakNo)
        Me.pnlEvrakNo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEvrakNo.Location = New System.Drawing.Point(0, 173)
        Me.pnlEvrakNo.Name = "pnlEvrakNo"
        Me.pnlEvrakNo.Size = New System.Drawing.Size(257, 47)
        Me.pnlEvrakNo.Visible = False
        '
        'lblDurum
        '
        Me.lblDurum.ForeColor = System.Drawing.Color.Red
        Me.lblDurum.Location = New System.Drawing.Point(12, 53)
        Me.lblDurum.Name = "lblDurum"
        Me.lblDurum.Size = New System.Drawing.Size(211, 20)
        Me.lblDurum.Text = "Yeni Fiş"
        '
        'lblTxtEvrakSeri
        '
        Me.lblTxtEvrakSeri.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lblTxtEvrakSeri.ForeColor = System.Drawing.Color.Red
        Me.lblTxtEvrakSeri.Location = New System.Drawing.Point(91, 3)
        Me.lblTxtEvrakSeri.Name = "lblTxtEvrakSeri"
        Me.lblTxtEvrakSeri.Size = New System.Drawing.Size(36, 19)
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(90, 2)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(38, 21)
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Black
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(257, 1)
        '
        'lblIsEmri
        '
        Me.lblIsEmri.Location = New System.Drawing.Point(12, 29)
        Me.lblIsEmri.Name = "lblIsEmri"
        Me.lblIsEmri.Size = New System.Drawing.Size(76, 18)
        Me.lblIsEmri.Text = "İş Emri Kodu"
        '
        'lblEvrakNo
        '
        Me.lblEvrakNo.Location = New System.Drawing.Point(12, 4)
        Me.lblEvrakNo.Name = "lblEvrakNo"
        Me.lblEvrakNo.Size = New System.Drawing.Size(54, 21)
        Me.lblEvrakNo.Text = "Evrak No"
        '
        'pnlEvrak
        '
        Me.pnlEvrak.BackColor = System.Drawing.Color.White
        Me.pnlEvrak.Controls.Add(Me.pnlRecete)
        Me.pnlEvrak.Controls.Add(Me.pnlEvrakNo)
        Me.pnlEvrak.Controls.Add(Me.pnlUrun)
        Me.pnlEvrak.Controls.Add(Me.pnlTarih)
        Me.pnlEvrak.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlEvrak.Location = New System.Drawing.Point(0, 0)
        Me.pnlEvrak.Name = "pnlEvrak"
        Me.pnlEvrak.Size = New System.Drawing.Size(257, 241)
        '
        'pnlRecete
        '
        Me.pnlRecete.BackColor = System.Drawing.Color.White
        Me.pnlRecete.Controls.Add(Me.Label18)
        Me.pnlRecete.Controls.Add(Me.cmbRecete)
        Me.pnlRecete.Controls.Add(Me.btnRecete)
        Me.pnlRecete.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlRecete.Location = New System.Drawing.Point(0, 220)
        Me.pnlRecete.Name = "pnlRecete"
        Me.pnlRecete.Size = New System.Drawing.Size(257, 23)
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(12, 4)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(76, 18)
        Me.Label18.Text = "Reçete"
        '
        'cmbRecete
        '
        Me.cmbRecete.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.cmbRecete.Items.Add("Normal")
        Me.cmbRecete.Items.Add("EU")
        Me.cmbRecete.Items.Add("D1")
        Me.cmbRecete.Items.Add("D2")
        Me.cmbRecete.Items.Add("D3")
        Me.cmbRecete.Location = New System.Drawing.Point(90, 1)
        Me.cmbRecete.Name = "cmbRecete"
        Me.cmbRecete.Size = New System.Drawing.Size(90, 20)
        Me.cmbRecete.TabIndex = 5
        '
        'btnRecete
        '
        Me.btnRecete.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnRecete.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnRecete.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnRecete.Location = New System.Drawing.Point(182, 1)
        Me.btnRecete.Name = "btnRecete"
        Me.btnRecete.Size = New System.Drawing.Size(40, 20)
        Me.btnRecete.TabIndex = 4
        Me.btnRecete.TabStop = False
        Me.btnRecete.Text = "Getir"
        '
        'pnlUrun
        '
        Me.pnlUrun.BackColor = System.Drawing.Color.White
        Me.pnlUrun.Controls.Add(Me.cmbBeden)
        Me.pnlUrun.Controls.Add(Me.cmbRenk)
        Me.pnlUrun.Controls.Add(Me.txtUrunParti)
        Me.pnlUrun.Controls.Add(Me.Label3)
        Me.pnlUrun.Controls.Add(Me.btnUrunBarSil)
        Me.pnlUrun.Controls.Add(Me.Label9)
        Me.pnlUrun.Controls.Add(Me.lblUrunMiktar)
        Me.pnlUrun.Controls.Add(Me.txtUrunAdi)
        Me.pnlUrun.Controls.Add(Me.Label8)
        Me.pnlUrun.Controls.Add(Me.Label6)
        Me.pnlUrun.Controls.Add(Me.cmbSevkDepo)
        Me.pnlUrun.Controls.Add(Me.Label5)
        Me.pnlUrun.Controls.Add(Me.txtUrunKodu)
        Me.pnlUrun.Controls.Add(Me.txtUrunBarkod)
        Me.pnlUrun.Controls.Add(Me.txtUrunMiktar)
        Me.pnlUrun.Controls.Add(Me.lblUrunBirim)
        Me.pnlUrun.Controls.Add(Me.Label12)
        Me.pnlUrun.Controls.Add(Me.lblRenkBeden)
        Me.pnlUrun.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlUrun.Location = New System.Drawing.Point(0, 25)
        Me.pnlUrun.Name = "pnlUrun"
        Me.pnlUrun.Size = New System.Drawing.Size(257, 148)
        '
        'cmbBeden
        '
        Me.cmbBeden.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.cmbBeden.Location = New System.Drawing.Point(139, 127)
        Me.cmbBeden.Name = "cmbBeden"
        Me.cmbBeden.Size = New System.Drawing.Size(84, 20)
        Me.cmbBeden.TabIndex = 87
        '
        'cmbRenk
        '
        Me.cmbRenk.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.cmbRenk.Location = New System.Drawing.Point(51, 127)
        Me.cmbRenk.Name = "cmbRenk"
        Me.cmbRenk.Size = New System.Drawing.Size(84, 20)
        Me.cmbRenk.TabIndex = 86
        '
        'txtUrunParti
        '
        Me.txtUrunParti.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtUrunParti.Location = New System.Drawing.Point(90, 106)
        Me.txtUrunParti.MaxLength = 25
        Me.txtUrunParti.Name = "txtUrunParti"
        Me.txtUrunParti.Size = New System.Drawing.Size(133, 19)
        Me.txtUrunParti.TabIndex = 77
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 107)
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
        Me.btnUrunBarSil.Location = New System.Drawing.Point(197, 23)
        Me.btnUrunBarSil.Name = "btnUrunBarSil"
        Me.btnUrunBarSil.Size = New System.Drawing.Size(26, 20)
        Me.btnUrunBarSil.TabIndex = 68
        Me.btnUrunBarSil.TabStop = False
        Me.btnUrunBarSil.Text = "Sil"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(12, 67)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(76, 21)
        Me.Label9.Text = "Ürün Adı"
        '
        'lblUrunMiktar
        '
        Me.lblUrunMiktar.Location = New System.Drawing.Point(12, 87)
        Me.lblUrunMiktar.Name = "lblUrunMiktar"
        Me.lblUrunMiktar.Size = New System.Drawing.Size(76, 19)
        Me.lblUrunMiktar.Text = "Ürün Miktarı"
        '
        'txtUrunAdi
        '
        Me.txtUrunAdi.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtUrunAdi.Location = New System.Drawing.Point(90, 65)
        Me.txtUrunAdi.MaxLength = 40
        Me.txtUrunAdi.Name = "txtUrunAdi"
        Me.txtUrunAdi.Size = New System.Drawing.Size(133, 19)
        Me.txtUrunAdi.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(12, 47)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(67, 21)
        Me.Label8.Text = "Ürün Kodu"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(67, 21)
        Me.Label6.Text = "Barkod"
        '
        'cmbSevkDepo
        '
        Me.cmbSevkDepo.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.cmbSevkDepo.Location = New System.Drawing.Point(90, 0)
        Me.cmbSevkDepo.Name = "cmbSevkDepo"
        Me.cmbSevkDepo.Size = New System.Drawing.Size(105, 20)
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
        Me.txtUrunKodu.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtUrunKodu.Location = New System.Drawing.Point(90, 44)
        Me.txtUrunKodu.Name = "txtUrunKodu"
        Me.txtUrunKodu.Size = New System.Drawing.Size(133, 19)
        Me.txtUrunKodu.TabIndex = 65
        '
        'txtUrunBarkod
        '
        Me.txtUrunBarkod.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtUrunBarkod.Location = New System.Drawing.Point(90, 23)
        Me.txtUrunBarkod.MaxLength = 13
        Me.txtUrunBarkod.Name = "txtUrunBarkod"
        Me.txtUrunBarkod.Size = New System.Drawing.Size(105, 19)
        Me.txtUrunBarkod.TabIndex = 5
        '
        'txtUrunMiktar
        '
        Me.txtUrunMiktar.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtUrunMiktar.Location = New System.Drawing.Point(90, 85)
        Me.txtUrunMiktar.MaxLength = 13
        Me.txtUrunMiktar.Name = "txtUrunMiktar"
        Me.txtUrunMiktar.Size = New System.Drawing.Size(73, 19)
        Me.txtUrunMiktar.TabIndex = 7
        '
        'lblUrunBirim
        '
        Me.lblUrunBirim.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lblUrunBirim.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblUrunBirim.Location = New System.Drawing.Point(166, 85)
        Me.lblUrunBirim.Name = "lblUrunBirim"
        Me.lblUrunBirim.Size = New System.Drawing.Size(56, 19)
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label12.Location = New System.Drawing.Point(165, 84)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(58, 21)
        '
        'lblRenkBeden
        '
        Me.lblRenkBeden.Location = New System.Drawing.Point(12, 128)
        Me.lblRenkBeden.Name = "lblRenkBeden"
        Me.lblRenkBeden.Size = New System.Drawing.Size(54, 18)
        Me.lblRenkBeden.Text = "R/E"
        '
        'tbPgEvrak
        '
        Me.tbPgEvrak.Controls.Add(Me.pnlEvrak)
        Me.tbPgEvrak.Location = New System.Drawing.Point(0, 0)
        Me.tbPgEvrak.Name = "tbPgEvrak"
        Me.tbPgEvrak.Size = New System.Drawing.Size(257, 241)
        Me.tbPgEvrak.Text = "Ürün Bilgileri"
        '
        'btnYeni
        '
        Me.btnYeni.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnYeni.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnYeni.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnYeni.Location = New System.Drawing.Point(1, 1)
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
        Me.TabControl1.Controls.Add(Me.tbPgMakine)
        Me.TabControl1.Controls.Add(Me.tbPgFire)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(257, 264)
        Me.TabControl1.TabIndex = 17
        '
        'tbPgListe
        '
        Me.tbPgListe.Controls.Add(Me.lblToplam)
        Me.tbPgListe.Controls.Add(Me.pnlListeyeEkle)
        Me.tbPgListe.Location = New System.Drawing.Point(0, 0)
        Me.tbPgListe.Name = "tbPgListe"
        Me.tbPgListe.Size = New System.Drawing.Size(249, 238)
        Me.tbPgListe.Text = "Tüketilenler"
        '
        'lblToplam
        '
        Me.lblToplam.BackColor = System.Drawing.SystemColors.Control
        Me.lblToplam.ForeColor = System.Drawing.Color.Red
        Me.lblToplam.Location = New System.Drawing.Point(192, 252)
        Me.lblToplam.Name = "lblToplam"
        Me.lblToplam.Size = New System.Drawing.Size(65, 16)
        Me.lblToplam.Text = "0,00000"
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
        Me.pnlListeyeEkle.Size = New System.Drawing.Size(249, 238)
        '
        'grdListe
        '
        Me.grdListe.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.grdListe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdListe.GridLineColor = System.Drawing.SystemColors.ActiveCaption
        Me.grdListe.HeaderBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.grdListe.HeaderForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.grdListe.Location = New System.Drawing.Point(0, 97)
        Me.grdListe.Name = "grdListe"
        Me.grdListe.RowHeadersVisible = False
        Me.grdListe.Size = New System.Drawing.Size(249, 141)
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
        Me.pnlMiktar.Location = New System.Drawing.Point(0, 50)
        Me.pnlMiktar.Name = "pnlMiktar"
        Me.pnlMiktar.Size = New System.Drawing.Size(249, 47)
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
        Me.Label11.Location = New System.Drawing.Point(4, 2)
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
        Me.pnlPartiLot.Controls.Add(Me.btnParti)
        Me.pnlPartiLot.Controls.Add(Me.txtParti)
        Me.pnlPartiLot.Controls.Add(Me.Label1)
        Me.pnlPartiLot.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPartiLot.Location = New System.Drawing.Point(0, 26)
        Me.pnlPartiLot.Name = "pnlPartiLot"
        Me.pnlPartiLot.Size = New System.Drawing.Size(249, 24)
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
        Me.pnlBarkod.Controls.Add(Me.Label15)
        Me.pnlBarkod.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlBarkod.Location = New System.Drawing.Point(0, 0)
        Me.pnlBarkod.Name = "pnlBarkod"
        Me.pnlBarkod.Size = New System.Drawing.Size(249, 26)
        '
        'txtBarkod
        '
        Me.txtBarkod.AcceptsReturn = True
        Me.txtBarkod.Location = New System.Drawing.Point(61, 2)
        Me.txtBarkod.MaxLength = 39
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
        'tbPgMakine
        '
        Me.tbPgMakine.Controls.Add(Me.pnlUretimBilgileri)
        Me.tbPgMakine.Location = New System.Drawing.Point(0, 0)
        Me.tbPgMakine.Name = "tbPgMakine"
        Me.tbPgMakine.Size = New System.Drawing.Size(257, 241)
        Me.tbPgMakine.Text = "Üretim Bilgileri"
        '
        'pnlUretimBilgileri
        '
        Me.pnlUretimBilgileri.Controls.Add(Me.grdMakine)
        Me.pnlUretimBilgileri.Controls.Add(Me.Panel1)
        Me.pnlUretimBilgileri.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlUretimBilgileri.Location = New System.Drawing.Point(0, 0)
        Me.pnlUretimBilgileri.Name = "pnlUretimBilgileri"
        Me.pnlUretimBilgileri.Size = New System.Drawing.Size(257, 241)
        '
        'grdMakine
        '
        Me.grdMakine.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.grdMakine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdMakine.GridLineColor = System.Drawing.SystemColors.ActiveCaption
        Me.grdMakine.HeaderBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.grdMakine.HeaderForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.grdMakine.Location = New System.Drawing.Point(0, 131)
        Me.grdMakine.Name = "grdMakine"
        Me.grdMakine.RowHeadersVisible = False
        Me.grdMakine.Size = New System.Drawing.Size(257, 110)
        Me.grdMakine.TabIndex = 41
        Me.grdMakine.TableStyles.Add(Me.DataGridTableStyle1)
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.MappingName = "URETIM"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.btnUrtKaydet)
        Me.Panel1.Controls.Add(Me.btnUrtSil)
        Me.Panel1.Controls.Add(Me.btnUrtTemizle)
        Me.Panel1.Controls.Add(Me.btnUrtEkle)
        Me.Panel1.Controls.Add(Me.cmbMakine)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.cmbPersonel)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.dtpBitSaat)
        Me.Panel1.Controls.Add(Me.dtpBasSaat)
        Me.Panel1.Controls.Add(Me.dtpBitTarih)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.dtpBasTarih)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(257, 131)
        '
        'btnUrtKaydet
        '
        Me.btnUrtKaydet.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnUrtKaydet.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnUrtKaydet.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnUrtKaydet.Location = New System.Drawing.Point(182, 105)
        Me.btnUrtKaydet.Name = "btnUrtKaydet"
        Me.btnUrtKaydet.Size = New System.Drawing.Size(56, 21)
        Me.btnUrtKaydet.TabIndex = 58
        Me.btnUrtKaydet.TabStop = False
        Me.btnUrtKaydet.Text = "Kaydet"
        '
        'btnUrtSil
        '
        Me.btnUrtSil.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnUrtSil.Enabled = False
        Me.btnUrtSil.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnUrtSil.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnUrtSil.Location = New System.Drawing.Point(140, 105)
        Me.btnUrtSil.Name = "btnUrtSil"
        Me.btnUrtSil.Size = New System.Drawing.Size(39, 21)
        Me.btnUrtSil.TabIndex = 53
        Me.btnUrtSil.TabStop = False
        Me.btnUrtSil.Text = "Sil"
        '
        'btnUrtTemizle
        '
        Me.btnUrtTemizle.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnUrtTemizle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnUrtTemizle.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnUrtTemizle.Location = New System.Drawing.Point(56, 105)
        Me.btnUrtTemizle.Name = "btnUrtTemizle"
        Me.btnUrtTemizle.Size = New System.Drawing.Size(39, 21)
        Me.btnUrtTemizle.TabIndex = 48
        Me.btnUrtTemizle.TabStop = False
        Me.btnUrtTemizle.Text = "Yeni"
        '
        'btnUrtEkle
        '
        Me.btnUrtEkle.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnUrtEkle.Enabled = False
        Me.btnUrtEkle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnUrtEkle.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnUrtEkle.Location = New System.Drawing.Point(98, 105)
        Me.btnUrtEkle.Name = "btnUrtEkle"
        Me.btnUrtEkle.Size = New System.Drawing.Size(39, 21)
        Me.btnUrtEkle.TabIndex = 47
        Me.btnUrtEkle.TabStop = False
        Me.btnUrtEkle.Text = "Ekle"
        '
        'cmbMakine
        '
        Me.cmbMakine.Location = New System.Drawing.Point(56, 56)
        Me.cmbMakine.Name = "cmbMakine"
        Me.cmbMakine.Size = New System.Drawing.Size(182, 22)
        Me.cmbMakine.TabIndex = 14
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(2, 56)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(60, 21)
        Me.Label16.Text = "Makine"
        '
        'cmbPersonel
        '
        Me.cmbPersonel.Location = New System.Drawing.Point(56, 81)
        Me.cmbPersonel.Name = "cmbPersonel"
        Me.cmbPersonel.Size = New System.Drawing.Size(182, 22)
        Me.cmbPersonel.TabIndex = 11
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(2, 81)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(60, 21)
        Me.Label13.Text = "Personel"
        '
        'dtpBitSaat
        '
        Me.dtpBitSaat.CustomFormat = "HH:mm"
        Me.dtpBitSaat.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpBitSaat.Location = New System.Drawing.Point(142, 31)
        Me.dtpBitSaat.Name = "dtpBitSaat"
        Me.dtpBitSaat.ShowUpDown = True
        Me.dtpBitSaat.Size = New System.Drawing.Size(71, 22)
        Me.dtpBitSaat.TabIndex = 9
        Me.dtpBitSaat.Value = New Date(2006, 6, 28, 0, 0, 0, 0)
        '
        'dtpBasSaat
        '
        Me.dtpBasSaat.CustomFormat = "HH:mm"
        Me.dtpBasSaat.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpBasSaat.Location = New System.Drawing.Point(142, 5)
        Me.dtpBasSaat.Name = "dtpBasSaat"
        Me.dtpBasSaat.ShowUpDown = True
        Me.dtpBasSaat.Size = New System.Drawing.Size(71, 22)
        Me.dtpBasSaat.TabIndex = 8
        Me.dtpBasSaat.Value = New Date(2006, 6, 28, 0, 0, 0, 0)
        '
        'dtpBitTarih
        '
        Me.dtpBitTarih.CustomFormat = "dd.MM.yyyy"
        Me.dtpBitTarih.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpBitTarih.Location = New System.Drawing.Point(56, 31)
        Me.dtpBitTarih.Name = "dtpBitTarih"
        Me.dtpBitTarih.Size = New System.Drawing.Size(83, 22)
        Me.dtpBitTarih.TabIndex = 6
        Me.dtpBitTarih.Value = New Date(2006, 6, 28, 0, 0, 0, 0)
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(2, 31)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 18)
        Me.Label7.Text = "Bitiş"
        '
        'dtpBasTarih
        '
        Me.dtpBasTarih.CustomFormat = "dd.MM.yyyy"
        Me.dtpBasTarih.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpBasTarih.Location = New System.Drawing.Point(56, 5)
        Me.dtpBasTarih.Name = "dtpBasTarih"
        Me.dtpBasTarih.Size = New System.Drawing.Size(83, 22)
        Me.dtpBasTarih.TabIndex = 3
        Me.dtpBasTarih.Value = New Date(2006, 6, 28, 0, 0, 0, 0)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(2, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 18)
        Me.Label4.Text = "Başlangıç"
        '
        'tbPgFire
        '
        Me.tbPgFire.Controls.Add(Me.Panel4)
        Me.tbPgFire.Controls.Add(Me.Panel2)
        Me.tbPgFire.Location = New System.Drawing.Point(0, 0)
        Me.tbPgFire.Name = "tbPgFire"
        Me.tbPgFire.Size = New System.Drawing.Size(249, 238)
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.grdFire)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 140)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(249, 98)
        '
        'grdFire
        '
        Me.grdFire.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.grdFire.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdFire.GridLineColor = System.Drawing.SystemColors.ActiveCaption
        Me.grdFire.HeaderBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.grdFire.HeaderForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.grdFire.Location = New System.Drawing.Point(0, 0)
        Me.grdFire.Name = "grdFire"
        Me.grdFire.RowHeadersVisible = False
        Me.grdFire.Size = New System.Drawing.Size(249, 98)
        Me.grdFire.TabIndex = 42
        Me.grdFire.TableStyles.Add(Me.DataGridTableStyle2)
        '
        'DataGridTableStyle2
        '
        Me.DataGridTableStyle2.MappingName = "FIRE"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.pnlFire)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(249, 140)
        '
        'pnlFire
        '
        Me.pnlFire.Controls.Add(Me.btnFireSatirSil)
        Me.pnlFire.Controls.Add(Me.btnFireEkle)
        Me.pnlFire.Controls.Add(Me.btnFireYeni)
        Me.pnlFire.Controls.Add(Me.txtFireMiktar)
        Me.pnlFire.Controls.Add(Me.Label21)
        Me.pnlFire.Controls.Add(Me.cmbNeden)
        Me.pnlFire.Controls.Add(Me.Label20)
        Me.pnlFire.Controls.Add(Me.grdFireStok)
        Me.pnlFire.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFire.Location = New System.Drawing.Point(0, 0)
        Me.pnlFire.Name = "pnlFire"
        Me.pnlFire.Size = New System.Drawing.Size(249, 140)
        '
        'btnFireSatirSil
        '
        Me.btnFireSatirSil.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnFireSatirSil.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnFireSatirSil.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnFireSatirSil.Location = New System.Drawing.Point(156, 116)
        Me.btnFireSatirSil.Name = "btnFireSatirSil"
        Me.btnFireSatirSil.Size = New System.Drawing.Size(37, 21)
        Me.btnFireSatirSil.TabIndex = 65
        Me.btnFireSatirSil.TabStop = False
        Me.btnFireSatirSil.Text = "Sil"
        '
        'btnFireEkle
        '
        Me.btnFireEkle.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnFireEkle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnFireEkle.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnFireEkle.Location = New System.Drawing.Point(116, 116)
        Me.btnFireEkle.Name = "btnFireEkle"
        Me.btnFireEkle.Size = New System.Drawing.Size(39, 21)
        Me.btnFireEkle.TabIndex = 65
        Me.btnFireEkle.TabStop = False
        Me.btnFireEkle.Text = "Ekle"
        '
        'btnFireYeni
        '
        Me.btnFireYeni.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnFireYeni.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnFireYeni.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnFireYeni.Location = New System.Drawing.Point(194, 116)
        Me.btnFireYeni.Name = "btnFireYeni"
        Me.btnFireYeni.Size = New System.Drawing.Size(39, 21)
        Me.btnFireYeni.TabIndex = 60
        Me.btnFireYeni.TabStop = False
        Me.btnFireYeni.Text = "Yeni"
        '
        'txtFireMiktar
        '
        Me.txtFireMiktar.AcceptsReturn = True
        Me.txtFireMiktar.Location = New System.Drawing.Point(47, 116)
        Me.txtFireMiktar.MaxLength = 18
        Me.txtFireMiktar.Name = "txtFireMiktar"
        Me.txtFireMiktar.Size = New System.Drawing.Size(63, 21)
        Me.txtFireMiktar.TabIndex = 20
        Me.txtFireMiktar.Text = "1"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(3, 117)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(52, 16)
        Me.Label21.Text = "Miktar"
        '
        'cmbNeden
        '
        Me.cmbNeden.Location = New System.Drawing.Point(47, 91)
        Me.cmbNeden.Name = "cmbNeden"
        Me.cmbNeden.Size = New System.Drawing.Size(186, 22)
        Me.cmbNeden.TabIndex = 16
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(2, 91)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(52, 16)
        Me.Label20.Text = "Nedeni"
        '
        'grdFireStok
        '
        Me.grdFireStok.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.grdFireStok.Dock = System.Windows.Forms.DockStyle.Top
        Me.grdFireStok.GridLineColor = System.Drawing.SystemColors.ActiveCaption
        Me.grdFireStok.HeaderBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.grdFireStok.HeaderForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.grdFireStok.Location = New System.Drawing.Point(0, 0)
        Me.grdFireStok.Name = "grdFireStok"
        Me.grdFireStok.RowHeadersVisible = False
        Me.grdFireStok.Size = New System.Drawing.Size(249, 88)
        Me.grdFireStok.TabIndex = 43
        Me.grdFireStok.TableStyles.Add(Me.DataGridTableStyle3)
        '
        'DataGridTableStyle3
        '
        Me.DataGridTableStyle3.MappingName = "FIRESTOK"
        '
        'btnDuzelt
        '
        Me.btnDuzelt.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnDuzelt.Enabled = False
        Me.btnDuzelt.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnDuzelt.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnDuzelt.Location = New System.Drawing.Point(37, 1)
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
        Me.pnlButton.Location = New System.Drawing.Point(0, 264)
        Me.pnlButton.Name = "pnlButton"
        Me.pnlButton.Size = New System.Drawing.Size(257, 30)
        '
        'btnSatirSil
        '
        Me.btnSatirSil.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSatirSil.Enabled = False
        Me.btnSatirSil.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnSatirSil.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnSatirSil.Location = New System.Drawing.Point(80, 1)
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
        Me.btnYazdir.Location = New System.Drawing.Point(161, 1)
        Me.btnYazdir.Name = "btnYazdir"
        Me.btnYazdir.Size = New System.Drawing.Size(41, 21)
        Me.btnYazdir.TabIndex = 5
        Me.btnYazdir.TabStop = False
        Me.btnYazdir.Text = "Yazdır"
        Me.btnYazdir.Visible = False
        '
        'btnCikis
        '
        Me.btnCikis.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnCikis.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnCikis.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnCikis.Location = New System.Drawing.Point(203, 1)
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
        Me.btnSakla.Location = New System.Drawing.Point(107, 1)
        Me.btnSakla.Name = "btnSakla"
        Me.btnSakla.Size = New System.Drawing.Size(53, 21)
        Me.btnSakla.TabIndex = 1
        Me.btnSakla.TabStop = False
        Me.btnSakla.Text = "Gönder"
        '
        'frm_ReceteliUretimOnayli_MINEVAN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(257, 294)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.pnlButton)
        Me.KeyPreview = True
        Me.Name = "frm_ReceteliUretimOnayli_MINEVAN"
        Me.Text = "Onaylı Reçeteli Üretim"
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
        Me.tbPgMakine.ResumeLayout(False)
        Me.pnlUretimBilgileri.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.tbPgFire.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.pnlFire.ResumeLayout(False)
        Me.pnlButton.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
