Namespace TORTALIX
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_AlinanSiparis
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlButton = New System.Windows.Forms.Panel
        Me.btnMail = New System.Windows.Forms.Button
        Me.btnSec = New System.Windows.Forms.Button
        Me.btnYazdir = New System.Windows.Forms.Button
        Me.btnCikis = New System.Windows.Forms.Button
        Me.btnYeni = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tbPgEvrak = New System.Windows.Forms.TabPage
        Me.pnlEvrak = New System.Windows.Forms.Panel
        Me.txtAciklama = New System.Windows.Forms.TextBox
        Me.lblAciklama = New System.Windows.Forms.Label
        Me.btnEvrakNo = New System.Windows.Forms.Button
        Me.btnCari = New System.Windows.Forms.Button
        Me.cmbDoviz = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtCariAdi = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtCariKodu = New System.Windows.Forms.TextBox
        Me.txtEvrakSeri = New System.Windows.Forms.TextBox
        Me.lblEvrakNo = New System.Windows.Forms.Label
        Me.txtEvrakNo = New System.Windows.Forms.TextBox
        Me.cmbDepo = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.dtpTarih = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnEvrakSil = New System.Windows.Forms.Button
        Me.tbPgListe = New System.Windows.Forms.TabPage
        Me.pnlListeyeEkle = New System.Windows.Forms.Panel
        Me.lblToplam = New System.Windows.Forms.Label
        Me.grdListe = New System.Windows.Forms.DataGrid
        Me.grdTableStyle = New System.Windows.Forms.DataGridTableStyle
        Me.pnlIslemler = New System.Windows.Forms.Panel
        Me.btnCikar = New System.Windows.Forms.Button
        Me.btnSil = New System.Windows.Forms.Button
        Me.btnEkle = New System.Windows.Forms.Button
        Me.pnlMiktar = New System.Windows.Forms.Panel
        Me.lblOncekiMiktar = New System.Windows.Forms.Label
        Me.txtMiktar = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblBirim = New System.Windows.Forms.Label
        Me.pnlBarkod = New System.Windows.Forms.Panel
        Me.btnBarkodSil = New System.Windows.Forms.Button
        Me.chkMiktar = New System.Windows.Forms.CheckBox
        Me.txtBarkod = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.inputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.pnlButton.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tbPgEvrak.SuspendLayout()
        Me.pnlEvrak.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tbPgListe.SuspendLayout()
        Me.pnlListeyeEkle.SuspendLayout()
        Me.pnlIslemler.SuspendLayout()
        Me.pnlMiktar.SuspendLayout()
        Me.pnlBarkod.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlButton
        '
        Me.pnlButton.BackColor = System.Drawing.Color.White
        Me.pnlButton.Controls.Add(Me.btnMail)
        Me.pnlButton.Controls.Add(Me.btnSec)
        Me.pnlButton.Controls.Add(Me.btnYazdir)
        Me.pnlButton.Controls.Add(Me.btnCikis)
        Me.pnlButton.Controls.Add(Me.btnYeni)
        Me.pnlButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButton.Location = New System.Drawing.Point(0, 271)
        Me.pnlButton.Name = "pnlButton"
        Me.pnlButton.Size = New System.Drawing.Size(240, 23)
        '
        'btnMail
        '
        Me.btnMail.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnMail.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnMail.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnMail.Location = New System.Drawing.Point(94, 1)
        Me.btnMail.Name = "btnMail"
        Me.btnMail.Size = New System.Drawing.Size(45, 21)
        Me.btnMail.TabIndex = 10
        Me.btnMail.TabStop = False
        Me.btnMail.Text = "Mail"
        '
        'btnSec
        '
        Me.btnSec.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSec.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnSec.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnSec.Location = New System.Drawing.Point(48, 1)
        Me.btnSec.Name = "btnSec"
        Me.btnSec.Size = New System.Drawing.Size(45, 21)
        Me.btnSec.TabIndex = 8
        Me.btnSec.TabStop = False
        Me.btnSec.Text = "Seç"
        '
        'btnYazdir
        '
        Me.btnYazdir.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnYazdir.Enabled = False
        Me.btnYazdir.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnYazdir.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnYazdir.Location = New System.Drawing.Point(140, 1)
        Me.btnYazdir.Name = "btnYazdir"
        Me.btnYazdir.Size = New System.Drawing.Size(48, 21)
        Me.btnYazdir.TabIndex = 7
        Me.btnYazdir.TabStop = False
        Me.btnYazdir.Text = "Yazdır"
        '
        'btnCikis
        '
        Me.btnCikis.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnCikis.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnCikis.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnCikis.Location = New System.Drawing.Point(189, 1)
        Me.btnCikis.Name = "btnCikis"
        Me.btnCikis.Size = New System.Drawing.Size(50, 21)
        Me.btnCikis.TabIndex = 4
        Me.btnCikis.TabStop = False
        Me.btnCikis.Text = "Çıkış"
        '
        'btnYeni
        '
        Me.btnYeni.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnYeni.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnYeni.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnYeni.Location = New System.Drawing.Point(2, 1)
        Me.btnYeni.Name = "btnYeni"
        Me.btnYeni.Size = New System.Drawing.Size(45, 21)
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
        Me.TabControl1.Size = New System.Drawing.Size(240, 271)
        Me.TabControl1.TabIndex = 20
        '
        'tbPgEvrak
        '
        Me.tbPgEvrak.Controls.Add(Me.pnlEvrak)
        Me.tbPgEvrak.Controls.Add(Me.Panel1)
        Me.tbPgEvrak.Location = New System.Drawing.Point(0, 0)
        Me.tbPgEvrak.Name = "tbPgEvrak"
        Me.tbPgEvrak.Size = New System.Drawing.Size(240, 248)
        Me.tbPgEvrak.Text = "Evrak Bilgileri"
        '
        'pnlEvrak
        '
        Me.pnlEvrak.BackColor = System.Drawing.Color.White
        Me.pnlEvrak.Controls.Add(Me.txtAciklama)
        Me.pnlEvrak.Controls.Add(Me.lblAciklama)
        Me.pnlEvrak.Controls.Add(Me.btnEvrakNo)
        Me.pnlEvrak.Controls.Add(Me.btnCari)
        Me.pnlEvrak.Controls.Add(Me.cmbDoviz)
        Me.pnlEvrak.Controls.Add(Me.Label11)
        Me.pnlEvrak.Controls.Add(Me.txtCariAdi)
        Me.pnlEvrak.Controls.Add(Me.Label9)
        Me.pnlEvrak.Controls.Add(Me.txtCariKodu)
        Me.pnlEvrak.Controls.Add(Me.txtEvrakSeri)
        Me.pnlEvrak.Controls.Add(Me.lblEvrakNo)
        Me.pnlEvrak.Controls.Add(Me.txtEvrakNo)
        Me.pnlEvrak.Controls.Add(Me.cmbDepo)
        Me.pnlEvrak.Controls.Add(Me.Label5)
        Me.pnlEvrak.Controls.Add(Me.dtpTarih)
        Me.pnlEvrak.Controls.Add(Me.Label2)
        Me.pnlEvrak.Controls.Add(Me.Label8)
        Me.pnlEvrak.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlEvrak.Location = New System.Drawing.Point(0, 0)
        Me.pnlEvrak.Name = "pnlEvrak"
        Me.pnlEvrak.Size = New System.Drawing.Size(240, 225)
        '
        'txtAciklama
        '
        Me.txtAciklama.Location = New System.Drawing.Point(80, 150)
        Me.txtAciklama.MaxLength = 40
        Me.txtAciklama.Multiline = True
        Me.txtAciklama.Name = "txtAciklama"
        Me.txtAciklama.Size = New System.Drawing.Size(133, 31)
        Me.txtAciklama.TabIndex = 21
        Me.txtAciklama.Tag = ""
        '
        'lblAciklama
        '
        Me.lblAciklama.Location = New System.Drawing.Point(7, 149)
        Me.lblAciklama.Name = "lblAciklama"
        Me.lblAciklama.Size = New System.Drawing.Size(60, 21)
        Me.lblAciklama.Text = "Açıklama"
        '
        'btnEvrakNo
        '
        Me.btnEvrakNo.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnEvrakNo.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnEvrakNo.Location = New System.Drawing.Point(192, 3)
        Me.btnEvrakNo.Name = "btnEvrakNo"
        Me.btnEvrakNo.Size = New System.Drawing.Size(21, 22)
        Me.btnEvrakNo.TabIndex = 13
        Me.btnEvrakNo.TabStop = False
        Me.btnEvrakNo.Text = "..."
        '
        'btnCari
        '
        Me.btnCari.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnCari.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnCari.Location = New System.Drawing.Point(192, 52)
        Me.btnCari.Name = "btnCari"
        Me.btnCari.Size = New System.Drawing.Size(21, 22)
        Me.btnCari.TabIndex = 4
        Me.btnCari.TabStop = False
        Me.btnCari.Text = "..."
        Me.btnCari.Visible = False
        '
        'cmbDoviz
        '
        Me.cmbDoviz.Location = New System.Drawing.Point(80, 102)
        Me.cmbDoviz.Name = "cmbDoviz"
        Me.cmbDoviz.Size = New System.Drawing.Size(135, 22)
        Me.cmbDoviz.TabIndex = 6
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(7, 101)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(64, 21)
        Me.Label11.Text = "Döviz Cinsi"
        '
        'txtCariAdi
        '
        Me.txtCariAdi.Location = New System.Drawing.Point(80, 77)
        Me.txtCariAdi.Name = "txtCariAdi"
        Me.txtCariAdi.Size = New System.Drawing.Size(133, 21)
        Me.txtCariAdi.TabIndex = 5
        Me.txtCariAdi.Text = "MAMUL BARKOD"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(7, 76)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 21)
        Me.Label9.Text = "Cari İsmi"
        '
        'txtCariKodu
        '
        Me.txtCariKodu.Location = New System.Drawing.Point(80, 52)
        Me.txtCariKodu.Name = "txtCariKodu"
        Me.txtCariKodu.ReadOnly = True
        Me.txtCariKodu.Size = New System.Drawing.Size(110, 21)
        Me.txtCariKodu.TabIndex = 4
        Me.txtCariKodu.Text = "120.MM.000"
        '
        'txtEvrakSeri
        '
        Me.txtEvrakSeri.AcceptsReturn = True
        Me.txtEvrakSeri.Location = New System.Drawing.Point(80, 3)
        Me.txtEvrakSeri.MaxLength = 4
        Me.txtEvrakSeri.Name = "txtEvrakSeri"
        Me.txtEvrakSeri.Size = New System.Drawing.Size(35, 21)
        Me.txtEvrakSeri.TabIndex = 1
        Me.txtEvrakSeri.Text = "EBI"
        '
        'lblEvrakNo
        '
        Me.lblEvrakNo.Location = New System.Drawing.Point(7, 3)
        Me.lblEvrakNo.Name = "lblEvrakNo"
        Me.lblEvrakNo.Size = New System.Drawing.Size(54, 21)
        Me.lblEvrakNo.Text = "Evrak No"
        '
        'txtEvrakNo
        '
        Me.txtEvrakNo.Location = New System.Drawing.Point(117, 3)
        Me.txtEvrakNo.Name = "txtEvrakNo"
        Me.txtEvrakNo.Size = New System.Drawing.Size(73, 21)
        Me.txtEvrakNo.TabIndex = 2
        '
        'cmbDepo
        '
        Me.cmbDepo.Location = New System.Drawing.Point(80, 126)
        Me.cmbDepo.Name = "cmbDepo"
        Me.cmbDepo.Size = New System.Drawing.Size(135, 22)
        Me.cmbDepo.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(7, 126)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 21)
        Me.Label5.Text = "Depo"
        '
        'dtpTarih
        '
        Me.dtpTarih.CustomFormat = "dd.MM.yyyy"
        Me.dtpTarih.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpTarih.Location = New System.Drawing.Point(80, 28)
        Me.dtpTarih.Name = "dtpTarih"
        Me.dtpTarih.Size = New System.Drawing.Size(112, 22)
        Me.dtpTarih.TabIndex = 3
        Me.dtpTarih.Value = New Date(2006, 8, 29, 0, 0, 0, 0)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(7, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 21)
        Me.Label2.Text = "Tarih"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(7, 51)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(60, 21)
        Me.Label8.Text = "Cari Kodu"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.btnEvrakSil)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 225)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 23)
        '
        'btnEvrakSil
        '
        Me.btnEvrakSil.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnEvrakSil.Enabled = False
        Me.btnEvrakSil.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnEvrakSil.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnEvrakSil.Location = New System.Drawing.Point(2, 1)
        Me.btnEvrakSil.Name = "btnEvrakSil"
        Me.btnEvrakSil.Size = New System.Drawing.Size(69, 21)
        Me.btnEvrakSil.TabIndex = 1
        Me.btnEvrakSil.TabStop = False
        Me.btnEvrakSil.Text = "Evrak Sil"
        '
        'tbPgListe
        '
        Me.tbPgListe.Controls.Add(Me.pnlListeyeEkle)
        Me.tbPgListe.Location = New System.Drawing.Point(0, 0)
        Me.tbPgListe.Name = "tbPgListe"
        Me.tbPgListe.Size = New System.Drawing.Size(240, 248)
        Me.tbPgListe.Text = "Liste"
        '
        'pnlListeyeEkle
        '
        Me.pnlListeyeEkle.Controls.Add(Me.lblToplam)
        Me.pnlListeyeEkle.Controls.Add(Me.grdListe)
        Me.pnlListeyeEkle.Controls.Add(Me.pnlIslemler)
        Me.pnlListeyeEkle.Controls.Add(Me.pnlMiktar)
        Me.pnlListeyeEkle.Controls.Add(Me.pnlBarkod)
        Me.pnlListeyeEkle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlListeyeEkle.Location = New System.Drawing.Point(0, 0)
        Me.pnlListeyeEkle.Name = "pnlListeyeEkle"
        Me.pnlListeyeEkle.Size = New System.Drawing.Size(240, 248)
        '
        'lblToplam
        '
        Me.lblToplam.BackColor = System.Drawing.SystemColors.Control
        Me.lblToplam.ForeColor = System.Drawing.Color.Red
        Me.lblToplam.Location = New System.Drawing.Point(140, 208)
        Me.lblToplam.Name = "lblToplam"
        Me.lblToplam.Size = New System.Drawing.Size(65, 16)
        Me.lblToplam.Text = "0,00"
        '
        'grdListe
        '
        Me.grdListe.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.grdListe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdListe.HeaderBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.grdListe.HeaderForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.grdListe.Location = New System.Drawing.Point(0, 91)
        Me.grdListe.Name = "grdListe"
        Me.grdListe.RowHeadersVisible = False
        Me.grdListe.Size = New System.Drawing.Size(240, 157)
        Me.grdListe.TabIndex = 40
        Me.grdListe.TableStyles.Add(Me.grdTableStyle)
        '
        'grdTableStyle
        '
        Me.grdTableStyle.MappingName = "STOKHAR"
        '
        'pnlIslemler
        '
        Me.pnlIslemler.BackColor = System.Drawing.Color.White
        Me.pnlIslemler.Controls.Add(Me.btnCikar)
        Me.pnlIslemler.Controls.Add(Me.btnSil)
        Me.pnlIslemler.Controls.Add(Me.btnEkle)
        Me.pnlIslemler.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlIslemler.Location = New System.Drawing.Point(0, 68)
        Me.pnlIslemler.Name = "pnlIslemler"
        Me.pnlIslemler.Size = New System.Drawing.Size(240, 23)
        '
        'btnCikar
        '
        Me.btnCikar.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnCikar.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnCikar.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnCikar.Location = New System.Drawing.Point(111, 0)
        Me.btnCikar.Name = "btnCikar"
        Me.btnCikar.Size = New System.Drawing.Size(60, 21)
        Me.btnCikar.TabIndex = 40
        Me.btnCikar.TabStop = False
        Me.btnCikar.Text = "Çıkar (F1)"
        '
        'btnSil
        '
        Me.btnSil.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSil.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnSil.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnSil.Location = New System.Drawing.Point(172, 0)
        Me.btnSil.Name = "btnSil"
        Me.btnSil.Size = New System.Drawing.Size(51, 21)
        Me.btnSil.TabIndex = 39
        Me.btnSil.TabStop = False
        Me.btnSil.Text = "Sil (F2)"
        '
        'btnEkle
        '
        Me.btnEkle.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnEkle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnEkle.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnEkle.Location = New System.Drawing.Point(47, 0)
        Me.btnEkle.Name = "btnEkle"
        Me.btnEkle.Size = New System.Drawing.Size(63, 21)
        Me.btnEkle.TabIndex = 38
        Me.btnEkle.TabStop = False
        Me.btnEkle.Text = "Ekle (Ent)"
        '
        'pnlMiktar
        '
        Me.pnlMiktar.BackColor = System.Drawing.Color.White
        Me.pnlMiktar.Controls.Add(Me.lblOncekiMiktar)
        Me.pnlMiktar.Controls.Add(Me.txtMiktar)
        Me.pnlMiktar.Controls.Add(Me.Label10)
        Me.pnlMiktar.Controls.Add(Me.lblBirim)
        Me.pnlMiktar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMiktar.Enabled = False
        Me.pnlMiktar.Location = New System.Drawing.Point(0, 44)
        Me.pnlMiktar.Name = "pnlMiktar"
        Me.pnlMiktar.Size = New System.Drawing.Size(240, 24)
        '
        'lblOncekiMiktar
        '
        Me.lblOncekiMiktar.ForeColor = System.Drawing.Color.Red
        Me.lblOncekiMiktar.Location = New System.Drawing.Point(151, 2)
        Me.lblOncekiMiktar.Name = "lblOncekiMiktar"
        Me.lblOncekiMiktar.Size = New System.Drawing.Size(79, 17)
        Me.lblOncekiMiktar.Text = "Okt : 3"
        '
        'txtMiktar
        '
        Me.txtMiktar.AcceptsReturn = True
        Me.txtMiktar.Location = New System.Drawing.Point(47, 0)
        Me.txtMiktar.MaxLength = 18
        Me.txtMiktar.Name = "txtMiktar"
        Me.txtMiktar.Size = New System.Drawing.Size(55, 21)
        Me.txtMiktar.TabIndex = 10
        Me.txtMiktar.Text = "1"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(43, 19)
        Me.Label10.Text = "Miktar"
        '
        'lblBirim
        '
        Me.lblBirim.Location = New System.Drawing.Point(108, 2)
        Me.lblBirim.Name = "lblBirim"
        Me.lblBirim.Size = New System.Drawing.Size(38, 18)
        Me.lblBirim.Text = "ADET"
        '
        'pnlBarkod
        '
        Me.pnlBarkod.BackColor = System.Drawing.Color.White
        Me.pnlBarkod.Controls.Add(Me.btnBarkodSil)
        Me.pnlBarkod.Controls.Add(Me.chkMiktar)
        Me.pnlBarkod.Controls.Add(Me.txtBarkod)
        Me.pnlBarkod.Controls.Add(Me.Label15)
        Me.pnlBarkod.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlBarkod.Location = New System.Drawing.Point(0, 0)
        Me.pnlBarkod.Name = "pnlBarkod"
        Me.pnlBarkod.Size = New System.Drawing.Size(240, 44)
        '
        'btnBarkodSil
        '
        Me.btnBarkodSil.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnBarkodSil.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnBarkodSil.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnBarkodSil.Location = New System.Drawing.Point(198, 20)
        Me.btnBarkodSil.Name = "btnBarkodSil"
        Me.btnBarkodSil.Size = New System.Drawing.Size(26, 22)
        Me.btnBarkodSil.TabIndex = 69
        Me.btnBarkodSil.TabStop = False
        Me.btnBarkodSil.Text = "Sil"
        '
        'chkMiktar
        '
        Me.chkMiktar.Checked = True
        Me.chkMiktar.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMiktar.Location = New System.Drawing.Point(47, 2)
        Me.chkMiktar.Name = "chkMiktar"
        Me.chkMiktar.Size = New System.Drawing.Size(160, 17)
        Me.chkMiktar.TabIndex = 9
        Me.chkMiktar.Text = "Miktar otomatik eklensin"
        '
        'txtBarkod
        '
        Me.txtBarkod.Location = New System.Drawing.Point(47, 20)
        Me.txtBarkod.MaxLength = 13
        Me.txtBarkod.Name = "txtBarkod"
        Me.txtBarkod.Size = New System.Drawing.Size(150, 21)
        Me.txtBarkod.TabIndex = 7
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(4, 20)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(45, 19)
        Me.Label15.Text = "Barkod"
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.MappingName = "STOKHAR"
        '
        'frm_AlinanSiparis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(240, 294)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.pnlButton)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frm_AlinanSiparis"
        Me.Text = "Alınan Sipariş Fişi"
        Me.TopMost = True
        Me.pnlButton.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.tbPgEvrak.ResumeLayout(False)
        Me.pnlEvrak.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.tbPgListe.ResumeLayout(False)
        Me.pnlListeyeEkle.ResumeLayout(False)
        Me.pnlIslemler.ResumeLayout(False)
        Me.pnlMiktar.ResumeLayout(False)
        Me.pnlBarkod.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    Friend WithEvents btnCikis As System.Windows.Forms.Button
    Friend WithEvents btnYeni As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tbPgEvrak As System.Windows.Forms.TabPage
    Friend WithEvents tbPgListe As System.Windows.Forms.TabPage
    Friend WithEvents pnlListeyeEkle As System.Windows.Forms.Panel
    Friend WithEvents grdListe As System.Windows.Forms.DataGrid
    Friend WithEvents pnlMiktar As System.Windows.Forms.Panel
    Friend WithEvents txtMiktar As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblBirim As System.Windows.Forms.Label
    Private WithEvents pnlBarkod As System.Windows.Forms.Panel
    Friend WithEvents chkMiktar As System.Windows.Forms.CheckBox
    Friend WithEvents txtBarkod As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btnYazdir As System.Windows.Forms.Button
    Friend WithEvents pnlEvrak As System.Windows.Forms.Panel
    Friend WithEvents btnEvrakNo As System.Windows.Forms.Button
    Friend WithEvents btnCari As System.Windows.Forms.Button
    Friend WithEvents cmbDoviz As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtCariAdi As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtCariKodu As System.Windows.Forms.TextBox
    Friend WithEvents txtEvrakSeri As System.Windows.Forms.TextBox
    Friend WithEvents lblEvrakNo As System.Windows.Forms.Label
    Friend WithEvents txtEvrakNo As System.Windows.Forms.TextBox
    Friend WithEvents cmbDepo As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dtpTarih As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnEvrakSil As System.Windows.Forms.Button
    Friend WithEvents inputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents lblToplam As System.Windows.Forms.Label
    Friend WithEvents pnlIslemler As System.Windows.Forms.Panel
    Friend WithEvents btnCikar As System.Windows.Forms.Button
    Friend WithEvents btnSil As System.Windows.Forms.Button
    Friend WithEvents btnEkle As System.Windows.Forms.Button
    Friend WithEvents lblOncekiMiktar As System.Windows.Forms.Label
    Friend WithEvents btnBarkodSil As System.Windows.Forms.Button
    Friend WithEvents btnSec As System.Windows.Forms.Button
    Friend WithEvents txtAciklama As System.Windows.Forms.TextBox
    Friend WithEvents lblAciklama As System.Windows.Forms.Label
    Friend WithEvents btnMail As System.Windows.Forms.Button

    Friend WithEvents grdTableStyle As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
End Class
End Namespace
