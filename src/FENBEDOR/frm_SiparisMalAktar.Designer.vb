Namespace FENBEDOR
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_SiparisMalAktar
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
        Me.btnAracDurum = New System.Windows.Forms.Button
        Me.btnSec = New System.Windows.Forms.Button
        Me.btnYazdir = New System.Windows.Forms.Button
        Me.btnCikis = New System.Windows.Forms.Button
        Me.btnYeni = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tbPgEskiSiparis = New System.Windows.Forms.TabPage
        Me.pnlEvrak = New System.Windows.Forms.Panel
        Me.pnlSiparis = New System.Windows.Forms.Panel
        Me.lblDurum2 = New System.Windows.Forms.Label
        Me.lblDurum1 = New System.Windows.Forms.Label
        Me.lblSipCariAdi = New System.Windows.Forms.Label
        Me.txtSipCariAdi = New System.Windows.Forms.TextBox
        Me.lblTeslimTarihi = New System.Windows.Forms.Label
        Me.dtpTeslimTarihi = New System.Windows.Forms.DateTimePicker
        Me.txtSipNo = New System.Windows.Forms.TextBox
        Me.txtSipSeri = New System.Windows.Forms.TextBox
        Me.lblSipCari = New System.Windows.Forms.Label
        Me.lblSipNo = New System.Windows.Forms.Label
        Me.lblSipTarih = New System.Windows.Forms.Label
        Me.txtSipCariKodu = New System.Windows.Forms.TextBox
        Me.dtpSipTarih = New System.Windows.Forms.DateTimePicker
        Me.pnlSipBarkod = New System.Windows.Forms.Panel
        Me.lblSipBarkod = New System.Windows.Forms.Label
        Me.txtSipBarkod = New System.Windows.Forms.TextBox
        Me.tbPgYeniSiparis = New System.Windows.Forms.TabPage
        Me.pnlIrsaliye = New System.Windows.Forms.Panel
        Me.tbPgListe = New System.Windows.Forms.TabPage
        Me.pnlListeyeEkle = New System.Windows.Forms.Panel
        Me.grdListe = New System.Windows.Forms.DataGrid
        Me.grdTableStyle = New System.Windows.Forms.DataGridTableStyle
        Me.pnlIslemler = New System.Windows.Forms.Panel
        Me.btnCikar = New System.Windows.Forms.Button
        Me.btnSil = New System.Windows.Forms.Button
        Me.btnEkle = New System.Windows.Forms.Button
        Me.pnlMiktar = New System.Windows.Forms.Panel
        Me.cmbBirim = New System.Windows.Forms.ComboBox
        Me.lblOncekiMiktar = New System.Windows.Forms.Label
        Me.txtMiktar = New System.Windows.Forms.TextBox
        Me.lblMiktar = New System.Windows.Forms.Label
        Me.pnlBarkod = New System.Windows.Forms.Panel
        Me.btnBarkodSil = New System.Windows.Forms.Button
        Me.chkMiktar = New System.Windows.Forms.CheckBox
        Me.txtBarkod = New System.Windows.Forms.TextBox
        Me.lblBarkod = New System.Windows.Forms.Label
        Me.txtIrsNo = New System.Windows.Forms.TextBox
        Me.txtIrsSeri = New System.Windows.Forms.TextBox
        Me.lblIrsaliyeNo = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label9 = New System.Windows.Forms.Label
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.pnlButton.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tbPgEskiSiparis.SuspendLayout()
        Me.pnlEvrak.SuspendLayout()
        Me.pnlSiparis.SuspendLayout()
        Me.pnlSipBarkod.SuspendLayout()
        Me.tbPgYeniSiparis.SuspendLayout()
        Me.pnlIrsaliye.SuspendLayout()
        Me.tbPgListe.SuspendLayout()
        Me.pnlListeyeEkle.SuspendLayout()
        Me.pnlIslemler.SuspendLayout()
        Me.pnlMiktar.SuspendLayout()
        Me.pnlBarkod.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlButton
        '
        Me.pnlButton.BackColor = System.Drawing.Color.White
        Me.pnlButton.Controls.Add(Me.btnAracDurum)
        Me.pnlButton.Controls.Add(Me.btnSec)
        Me.pnlButton.Controls.Add(Me.btnYazdir)
        Me.pnlButton.Controls.Add(Me.btnCikis)
        Me.pnlButton.Controls.Add(Me.btnYeni)
        Me.pnlButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButton.Location = New System.Drawing.Point(0, 297)
        Me.pnlButton.Name = "pnlButton"
        Me.pnlButton.Size = New System.Drawing.Size(240, 23)
        '
        'btnAracDurum
        '
        Me.btnAracDurum.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnAracDurum.Enabled = False
        Me.btnAracDurum.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnAracDurum.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnAracDurum.Location = New System.Drawing.Point(43, 1)
        Me.btnAracDurum.Name = "btnAracDurum"
        Me.btnAracDurum.Size = New System.Drawing.Size(72, 21)
        Me.btnAracDurum.TabIndex = 9
        Me.btnAracDurum.TabStop = False
        Me.btnAracDurum.Text = "Araç Durum"
        '
        'btnSec
        '
        Me.btnSec.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSec.Enabled = False
        Me.btnSec.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnSec.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnSec.Location = New System.Drawing.Point(116, 1)
        Me.btnSec.Name = "btnSec"
        Me.btnSec.Size = New System.Drawing.Size(40, 21)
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
        Me.btnYazdir.Location = New System.Drawing.Point(157, 1)
        Me.btnYazdir.Name = "btnYazdir"
        Me.btnYazdir.Size = New System.Drawing.Size(40, 21)
        Me.btnYazdir.TabIndex = 7
        Me.btnYazdir.TabStop = False
        Me.btnYazdir.Text = "Yazdır"
        '
        'btnCikis
        '
        Me.btnCikis.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnCikis.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnCikis.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnCikis.Location = New System.Drawing.Point(198, 1)
        Me.btnCikis.Name = "btnCikis"
        Me.btnCikis.Size = New System.Drawing.Size(40, 21)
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
        Me.btnYeni.Size = New System.Drawing.Size(40, 21)
        Me.btnYeni.TabIndex = 2
        Me.btnYeni.TabStop = False
        Me.btnYeni.Text = "Yeni"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tbPgEskiSiparis)
        Me.TabControl1.Controls.Add(Me.tbPgYeniSiparis)
        Me.TabControl1.Controls.Add(Me.tbPgListe)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(240, 297)
        Me.TabControl1.TabIndex = 4
        '
        'tbPgEskiSiparis
        '
        Me.tbPgEskiSiparis.Controls.Add(Me.pnlEvrak)
        Me.tbPgEskiSiparis.Location = New System.Drawing.Point(0, 0)
        Me.tbPgEskiSiparis.Name = "tbPgEskiSiparis"
        Me.tbPgEskiSiparis.Size = New System.Drawing.Size(240, 274)
        Me.tbPgEskiSiparis.Text = "Eski Sipariş"
        '
        'pnlEvrak
        '
        Me.pnlEvrak.BackColor = System.Drawing.Color.White
        Me.pnlEvrak.Controls.Add(Me.pnlSiparis)
        Me.pnlEvrak.Controls.Add(Me.pnlSipBarkod)
        Me.pnlEvrak.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlEvrak.Location = New System.Drawing.Point(0, 0)
        Me.pnlEvrak.Name = "pnlEvrak"
        Me.pnlEvrak.Size = New System.Drawing.Size(240, 274)
        '
        'pnlSiparis
        '
        Me.pnlSiparis.BackColor = System.Drawing.Color.White
        Me.pnlSiparis.Controls.Add(Me.txtIrsNo)
        Me.pnlSiparis.Controls.Add(Me.txtIrsSeri)
        Me.pnlSiparis.Controls.Add(Me.lblIrsaliyeNo)
        Me.pnlSiparis.Controls.Add(Me.lblDurum2)
        Me.pnlSiparis.Controls.Add(Me.lblDurum1)
        Me.pnlSiparis.Controls.Add(Me.lblSipCariAdi)
        Me.pnlSiparis.Controls.Add(Me.txtSipCariAdi)
        Me.pnlSiparis.Controls.Add(Me.lblTeslimTarihi)
        Me.pnlSiparis.Controls.Add(Me.dtpTeslimTarihi)
        Me.pnlSiparis.Controls.Add(Me.txtSipNo)
        Me.pnlSiparis.Controls.Add(Me.txtSipSeri)
        Me.pnlSiparis.Controls.Add(Me.lblSipCari)
        Me.pnlSiparis.Controls.Add(Me.lblSipNo)
        Me.pnlSiparis.Controls.Add(Me.lblSipTarih)
        Me.pnlSiparis.Controls.Add(Me.txtSipCariKodu)
        Me.pnlSiparis.Controls.Add(Me.dtpSipTarih)
        Me.pnlSiparis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSiparis.Enabled = False
        Me.pnlSiparis.Location = New System.Drawing.Point(0, 31)
        Me.pnlSiparis.Name = "pnlSiparis"
        Me.pnlSiparis.Size = New System.Drawing.Size(240, 243)
        '
        'lblDurum2
        '
        Me.lblDurum2.Location = New System.Drawing.Point(86, 186)
        Me.lblDurum2.Name = "lblDurum2"
        Me.lblDurum2.Size = New System.Drawing.Size(135, 15)
        Me.lblDurum2.Text = "İrsaliye tamamlandı"
        Me.lblDurum2.Visible = False
        '
        'lblDurum1
        '
        Me.lblDurum1.Location = New System.Drawing.Point(4, 186)
        Me.lblDurum1.Name = "lblDurum1"
        Me.lblDurum1.Size = New System.Drawing.Size(78, 15)
        Me.lblDurum1.Text = "Durum"
        Me.lblDurum1.Visible = False
        '
        'lblSipCariAdi
        '
        Me.lblSipCariAdi.Location = New System.Drawing.Point(4, 107)
        Me.lblSipCariAdi.Name = "lblSipCariAdi"
        Me.lblSipCariAdi.Size = New System.Drawing.Size(78, 15)
        Me.lblSipCariAdi.Text = "Cari İsmi"
        '
        'txtSipCariAdi
        '
        Me.txtSipCariAdi.Location = New System.Drawing.Point(86, 105)
        Me.txtSipCariAdi.Name = "txtSipCariAdi"
        Me.txtSipCariAdi.Size = New System.Drawing.Size(133, 21)
        Me.txtSipCariAdi.TabIndex = 55
        '
        'lblTeslimTarihi
        '
        Me.lblTeslimTarihi.Location = New System.Drawing.Point(4, 55)
        Me.lblTeslimTarihi.Name = "lblTeslimTarihi"
        Me.lblTeslimTarihi.Size = New System.Drawing.Size(78, 15)
        Me.lblTeslimTarihi.Text = "Teslim Tarihi"
        '
        'dtpTeslimTarihi
        '
        Me.dtpTeslimTarihi.CustomFormat = "dd.MM.yyyy"
        Me.dtpTeslimTarihi.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpTeslimTarihi.Location = New System.Drawing.Point(86, 52)
        Me.dtpTeslimTarihi.Name = "dtpTeslimTarihi"
        Me.dtpTeslimTarihi.Size = New System.Drawing.Size(112, 22)
        Me.dtpTeslimTarihi.TabIndex = 49
        Me.dtpTeslimTarihi.Value = New Date(2006, 8, 29, 0, 0, 0, 0)
        '
        'txtSipNo
        '
        Me.txtSipNo.Location = New System.Drawing.Point(131, 0)
        Me.txtSipNo.Name = "txtSipNo"
        Me.txtSipNo.Size = New System.Drawing.Size(66, 21)
        Me.txtSipNo.TabIndex = 5
        '
        'txtSipSeri
        '
        Me.txtSipSeri.AcceptsReturn = True
        Me.txtSipSeri.Location = New System.Drawing.Point(86, 0)
        Me.txtSipSeri.MaxLength = 4
        Me.txtSipSeri.Name = "txtSipSeri"
        Me.txtSipSeri.Size = New System.Drawing.Size(41, 21)
        Me.txtSipSeri.TabIndex = 4
        '
        'lblSipCari
        '
        Me.lblSipCari.Location = New System.Drawing.Point(4, 80)
        Me.lblSipCari.Name = "lblSipCari"
        Me.lblSipCari.Size = New System.Drawing.Size(78, 15)
        Me.lblSipCari.Text = "Cari Kodu"
        '
        'lblSipNo
        '
        Me.lblSipNo.Location = New System.Drawing.Point(4, 4)
        Me.lblSipNo.Name = "lblSipNo"
        Me.lblSipNo.Size = New System.Drawing.Size(78, 15)
        Me.lblSipNo.Text = "Sipariş No"
        '
        'lblSipTarih
        '
        Me.lblSipTarih.Location = New System.Drawing.Point(4, 30)
        Me.lblSipTarih.Name = "lblSipTarih"
        Me.lblSipTarih.Size = New System.Drawing.Size(78, 15)
        Me.lblSipTarih.Text = "Sip.Tarihi"
        '
        'txtSipCariKodu
        '
        Me.txtSipCariKodu.Location = New System.Drawing.Point(86, 78)
        Me.txtSipCariKodu.Name = "txtSipCariKodu"
        Me.txtSipCariKodu.Size = New System.Drawing.Size(133, 21)
        Me.txtSipCariKodu.TabIndex = 3
        '
        'dtpSipTarih
        '
        Me.dtpSipTarih.CustomFormat = "dd.MM.yyyy"
        Me.dtpSipTarih.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpSipTarih.Location = New System.Drawing.Point(86, 27)
        Me.dtpSipTarih.Name = "dtpSipTarih"
        Me.dtpSipTarih.Size = New System.Drawing.Size(112, 22)
        Me.dtpSipTarih.TabIndex = 6
        Me.dtpSipTarih.Value = New Date(2006, 8, 29, 0, 0, 0, 0)
        '
        'pnlSipBarkod
        '
        Me.pnlSipBarkod.BackColor = System.Drawing.Color.White
        Me.pnlSipBarkod.Controls.Add(Me.lblSipBarkod)
        Me.pnlSipBarkod.Controls.Add(Me.txtSipBarkod)
        Me.pnlSipBarkod.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSipBarkod.Location = New System.Drawing.Point(0, 0)
        Me.pnlSipBarkod.Name = "pnlSipBarkod"
        Me.pnlSipBarkod.Size = New System.Drawing.Size(240, 31)
        '
        'lblSipBarkod
        '
        Me.lblSipBarkod.Location = New System.Drawing.Point(4, 7)
        Me.lblSipBarkod.Name = "lblSipBarkod"
        Me.lblSipBarkod.Size = New System.Drawing.Size(72, 17)
        Me.lblSipBarkod.Text = "Sip.Barkod"
        '
        'txtSipBarkod
        '
        Me.txtSipBarkod.Location = New System.Drawing.Point(86, 4)
        Me.txtSipBarkod.Name = "txtSipBarkod"
        Me.txtSipBarkod.Size = New System.Drawing.Size(110, 21)
        Me.txtSipBarkod.TabIndex = 2
        '
        'tbPgYeniSiparis
        '
        Me.tbPgYeniSiparis.Controls.Add(Me.pnlIrsaliye)
        Me.tbPgYeniSiparis.Location = New System.Drawing.Point(0, 0)
        Me.tbPgYeniSiparis.Name = "tbPgYeniSiparis"
        Me.tbPgYeniSiparis.Size = New System.Drawing.Size(240, 274)
        Me.tbPgYeniSiparis.Text = "Yeni Sipariş"
        '
        'pnlIrsaliye
        '
        Me.pnlIrsaliye.BackColor = System.Drawing.Color.White
        Me.pnlIrsaliye.Controls.Add(Me.Panel1)
        Me.pnlIrsaliye.Controls.Add(Me.Panel2)
        Me.pnlIrsaliye.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlIrsaliye.Enabled = False
        Me.pnlIrsaliye.Location = New System.Drawing.Point(0, 0)
        Me.pnlIrsaliye.Name = "pnlIrsaliye"
        Me.pnlIrsaliye.Size = New System.Drawing.Size(240, 274)
        '
        'tbPgListe
        '
        Me.tbPgListe.Controls.Add(Me.pnlListeyeEkle)
        Me.tbPgListe.Location = New System.Drawing.Point(0, 0)
        Me.tbPgListe.Name = "tbPgListe"
        Me.tbPgListe.Size = New System.Drawing.Size(232, 271)
        Me.tbPgListe.Text = "Liste"
        '
        'pnlListeyeEkle
        '
        Me.pnlListeyeEkle.Controls.Add(Me.grdListe)
        Me.pnlListeyeEkle.Controls.Add(Me.pnlIslemler)
        Me.pnlListeyeEkle.Controls.Add(Me.pnlMiktar)
        Me.pnlListeyeEkle.Controls.Add(Me.pnlBarkod)
        Me.pnlListeyeEkle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlListeyeEkle.Location = New System.Drawing.Point(0, 0)
        Me.pnlListeyeEkle.Name = "pnlListeyeEkle"
        Me.pnlListeyeEkle.Size = New System.Drawing.Size(232, 271)
        '
        'grdListe
        '
        Me.grdListe.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.grdListe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdListe.GridLineColor = System.Drawing.SystemColors.ActiveCaption
        Me.grdListe.HeaderBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.grdListe.HeaderForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.grdListe.Location = New System.Drawing.Point(0, 90)
        Me.grdListe.Name = "grdListe"
        Me.grdListe.RowHeadersVisible = False
        Me.grdListe.Size = New System.Drawing.Size(232, 181)
        Me.grdListe.TabIndex = 12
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
        Me.pnlIslemler.Size = New System.Drawing.Size(232, 22)
        Me.pnlIslemler.Visible = False
        '
        'btnCikar
        '
        Me.btnCikar.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnCikar.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnCikar.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnCikar.Location = New System.Drawing.Point(106, 0)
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
        Me.btnSil.Location = New System.Drawing.Point(167, 0)
        Me.btnSil.Name = "btnSil"
        Me.btnSil.Size = New System.Drawing.Size(54, 21)
        Me.btnSil.TabIndex = 39
        Me.btnSil.TabStop = False
        Me.btnSil.Text = "Sil (F2)"
        '
        'btnEkle
        '
        Me.btnEkle.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnEkle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnEkle.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnEkle.Location = New System.Drawing.Point(45, 0)
        Me.btnEkle.Name = "btnEkle"
        Me.btnEkle.Size = New System.Drawing.Size(60, 21)
        Me.btnEkle.TabIndex = 38
        Me.btnEkle.TabStop = False
        Me.btnEkle.Text = "Ekle (Ent)"
        '
        'pnlMiktar
        '
        Me.pnlMiktar.BackColor = System.Drawing.Color.White
        Me.pnlMiktar.Controls.Add(Me.cmbBirim)
        Me.pnlMiktar.Controls.Add(Me.lblOncekiMiktar)
        Me.pnlMiktar.Controls.Add(Me.txtMiktar)
        Me.pnlMiktar.Controls.Add(Me.lblMiktar)
        Me.pnlMiktar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMiktar.Enabled = False
        Me.pnlMiktar.Location = New System.Drawing.Point(0, 44)
        Me.pnlMiktar.Name = "pnlMiktar"
        Me.pnlMiktar.Size = New System.Drawing.Size(232, 24)
        Me.pnlMiktar.Visible = False
        '
        'cmbBirim
        '
        Me.cmbBirim.Location = New System.Drawing.Point(106, 0)
        Me.cmbBirim.Name = "cmbBirim"
        Me.cmbBirim.Size = New System.Drawing.Size(49, 22)
        Me.cmbBirim.TabIndex = 40
        '
        'lblOncekiMiktar
        '
        Me.lblOncekiMiktar.ForeColor = System.Drawing.Color.Red
        Me.lblOncekiMiktar.Location = New System.Drawing.Point(157, 2)
        Me.lblOncekiMiktar.Name = "lblOncekiMiktar"
        Me.lblOncekiMiktar.Size = New System.Drawing.Size(79, 17)
        '
        'txtMiktar
        '
        Me.txtMiktar.AcceptsReturn = True
        Me.txtMiktar.Location = New System.Drawing.Point(45, 0)
        Me.txtMiktar.MaxLength = 18
        Me.txtMiktar.Name = "txtMiktar"
        Me.txtMiktar.Size = New System.Drawing.Size(60, 21)
        Me.txtMiktar.TabIndex = 10
        Me.txtMiktar.Text = "300000"
        '
        'lblMiktar
        '
        Me.lblMiktar.Location = New System.Drawing.Point(2, 0)
        Me.lblMiktar.Name = "lblMiktar"
        Me.lblMiktar.Size = New System.Drawing.Size(43, 19)
        Me.lblMiktar.Text = "Miktar"
        '
        'pnlBarkod
        '
        Me.pnlBarkod.BackColor = System.Drawing.Color.White
        Me.pnlBarkod.Controls.Add(Me.btnBarkodSil)
        Me.pnlBarkod.Controls.Add(Me.chkMiktar)
        Me.pnlBarkod.Controls.Add(Me.txtBarkod)
        Me.pnlBarkod.Controls.Add(Me.lblBarkod)
        Me.pnlBarkod.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlBarkod.Location = New System.Drawing.Point(0, 0)
        Me.pnlBarkod.Name = "pnlBarkod"
        Me.pnlBarkod.Size = New System.Drawing.Size(232, 44)
        '
        'btnBarkodSil
        '
        Me.btnBarkodSil.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnBarkodSil.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnBarkodSil.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnBarkodSil.Location = New System.Drawing.Point(196, 20)
        Me.btnBarkodSil.Name = "btnBarkodSil"
        Me.btnBarkodSil.Size = New System.Drawing.Size(26, 22)
        Me.btnBarkodSil.TabIndex = 69
        Me.btnBarkodSil.TabStop = False
        Me.btnBarkodSil.Text = "Sil"
        '
        'chkMiktar
        '
        Me.chkMiktar.Location = New System.Drawing.Point(45, 2)
        Me.chkMiktar.Name = "chkMiktar"
        Me.chkMiktar.Size = New System.Drawing.Size(160, 17)
        Me.chkMiktar.TabIndex = 9
        Me.chkMiktar.Text = "Miktar otomatik eklensin"
        '
        'txtBarkod
        '
        Me.txtBarkod.AcceptsReturn = True
        Me.txtBarkod.Location = New System.Drawing.Point(45, 20)
        Me.txtBarkod.MaxLength = 13
        Me.txtBarkod.Name = "txtBarkod"
        Me.txtBarkod.Size = New System.Drawing.Size(150, 21)
        Me.txtBarkod.TabIndex = 7
        '
        'lblBarkod
        '
        Me.lblBarkod.Location = New System.Drawing.Point(2, 20)
        Me.lblBarkod.Name = "lblBarkod"
        Me.lblBarkod.Size = New System.Drawing.Size(45, 19)
        Me.lblBarkod.Text = "Barkod"
        '
        'txtIrsNo
        '
        Me.txtIrsNo.Location = New System.Drawing.Point(131, 132)
        Me.txtIrsNo.Name = "txtIrsNo"
        Me.txtIrsNo.Size = New System.Drawing.Size(67, 21)
        Me.txtIrsNo.TabIndex = 64
        '
        'txtIrsSeri
        '
        Me.txtIrsSeri.AcceptsReturn = True
        Me.txtIrsSeri.Location = New System.Drawing.Point(86, 132)
        Me.txtIrsSeri.MaxLength = 4
        Me.txtIrsSeri.Name = "txtIrsSeri"
        Me.txtIrsSeri.Size = New System.Drawing.Size(41, 21)
        Me.txtIrsSeri.TabIndex = 63
        '
        'lblIrsaliyeNo
        '
        Me.lblIrsaliyeNo.Location = New System.Drawing.Point(4, 135)
        Me.lblIrsaliyeNo.Name = "lblIrsaliyeNo"
        Me.lblIrsaliyeNo.Size = New System.Drawing.Size(78, 15)
        Me.lblIrsaliyeNo.Text = "İrsaliye No"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.TextBox1)
        Me.Panel1.Controls.Add(Me.TextBox2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.TextBox3)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.DateTimePicker1)
        Me.Panel1.Controls.Add(Me.TextBox4)
        Me.Panel1.Controls.Add(Me.TextBox5)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.TextBox6)
        Me.Panel1.Controls.Add(Me.DateTimePicker2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Enabled = False
        Me.Panel1.Location = New System.Drawing.Point(0, 31)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 243)
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(131, 132)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(67, 21)
        Me.TextBox1.TabIndex = 64
        '
        'TextBox2
        '
        Me.TextBox2.AcceptsReturn = True
        Me.TextBox2.Location = New System.Drawing.Point(86, 132)
        Me.TextBox2.MaxLength = 4
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(41, 21)
        Me.TextBox2.TabIndex = 63
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(4, 135)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 15)
        Me.Label1.Text = "İrsaliye No"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(86, 186)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(135, 15)
        Me.Label2.Text = "İrsaliye tamamlandı"
        Me.Label2.Visible = False
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(4, 186)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 15)
        Me.Label3.Text = "Durum"
        Me.Label3.Visible = False
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(4, 107)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 15)
        Me.Label4.Text = "Cari İsmi"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(86, 105)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(133, 21)
        Me.TextBox3.TabIndex = 55
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(4, 55)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 15)
        Me.Label5.Text = "Teslim Tarihi"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.CustomFormat = "dd.MM.yyyy"
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(86, 52)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(112, 22)
        Me.DateTimePicker1.TabIndex = 49
        Me.DateTimePicker1.Value = New Date(2006, 8, 29, 0, 0, 0, 0)
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(131, 0)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(66, 21)
        Me.TextBox4.TabIndex = 5
        '
        'TextBox5
        '
        Me.TextBox5.AcceptsReturn = True
        Me.TextBox5.Location = New System.Drawing.Point(86, 0)
        Me.TextBox5.MaxLength = 4
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(41, 21)
        Me.TextBox5.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(4, 80)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 15)
        Me.Label6.Text = "Cari Kodu"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(4, 4)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(78, 15)
        Me.Label7.Text = "Sipariş No"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(4, 30)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(78, 15)
        Me.Label8.Text = "Sip.Tarihi"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(86, 78)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(133, 21)
        Me.TextBox6.TabIndex = 3
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.CustomFormat = "dd.MM.yyyy"
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker2.Location = New System.Drawing.Point(86, 27)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(112, 22)
        Me.DateTimePicker2.TabIndex = 6
        Me.DateTimePicker2.Value = New Date(2006, 8, 29, 0, 0, 0, 0)
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.TextBox7)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(240, 31)
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(4, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 17)
        Me.Label9.Text = "Sip.Barkod"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(86, 4)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(110, 21)
        Me.TextBox7.TabIndex = 2
        '
        'frm_SiparisMalAktar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 320)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.pnlButton)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Name = "frm_SiparisMalAktar"
        Me.Text = "Sipariş Aktar"
        Me.TopMost = True
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlButton.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.tbPgEskiSiparis.ResumeLayout(False)
        Me.pnlEvrak.ResumeLayout(False)
        Me.pnlSiparis.ResumeLayout(False)
        Me.pnlSipBarkod.ResumeLayout(False)
        Me.tbPgYeniSiparis.ResumeLayout(False)
        Me.pnlIrsaliye.ResumeLayout(False)
        Me.tbPgListe.ResumeLayout(False)
        Me.pnlListeyeEkle.ResumeLayout(False)
        Me.pnlIslemler.ResumeLayout(False)
        Me.pnlMiktar.ResumeLayout(False)
        Me.pnlBarkod.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    Friend WithEvents btnAracDurum As System.Windows.Forms.Button
    Friend WithEvents btnSec As System.Windows.Forms.Button
    Friend WithEvents btnYazdir As System.Windows.Forms.Button
    Friend WithEvents btnCikis As System.Windows.Forms.Button
    Friend WithEvents btnYeni As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tbPgEskiSiparis As System.Windows.Forms.TabPage
    Friend WithEvents pnlEvrak As System.Windows.Forms.Panel
    Friend WithEvents pnlSiparis As System.Windows.Forms.Panel
    Friend WithEvents lblDurum2 As System.Windows.Forms.Label
    Friend WithEvents lblDurum1 As System.Windows.Forms.Label
    Friend WithEvents lblSipCariAdi As System.Windows.Forms.Label
    Friend WithEvents txtSipCariAdi As System.Windows.Forms.TextBox
    Friend WithEvents lblTeslimTarihi As System.Windows.Forms.Label
    Friend WithEvents dtpTeslimTarihi As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtSipNo As System.Windows.Forms.TextBox
    Friend WithEvents txtSipSeri As System.Windows.Forms.TextBox
    Friend WithEvents lblSipCari As System.Windows.Forms.Label
    Friend WithEvents lblSipNo As System.Windows.Forms.Label
    Friend WithEvents lblSipTarih As System.Windows.Forms.Label
    Friend WithEvents txtSipCariKodu As System.Windows.Forms.TextBox
    Friend WithEvents dtpSipTarih As System.Windows.Forms.DateTimePicker
    Friend WithEvents pnlSipBarkod As System.Windows.Forms.Panel
    Friend WithEvents lblSipBarkod As System.Windows.Forms.Label
    Friend WithEvents txtSipBarkod As System.Windows.Forms.TextBox
    Friend WithEvents tbPgYeniSiparis As System.Windows.Forms.TabPage
    Friend WithEvents pnlIrsaliye As System.Windows.Forms.Panel
    Friend WithEvents tbPgListe As System.Windows.Forms.TabPage
    Friend WithEvents pnlListeyeEkle As System.Windows.Forms.Panel
    Friend WithEvents grdListe As System.Windows.Forms.DataGrid
    Friend WithEvents grdTableStyle As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents pnlIslemler As System.Windows.Forms.Panel
    Friend WithEvents btnCikar As System.Windows.Forms.Button
    Friend WithEvents btnSil As System.Windows.Forms.Button
    Friend WithEvents btnEkle As System.Windows.Forms.Button
    Friend WithEvents pnlMiktar As System.Windows.Forms.Panel
    Friend WithEvents cmbBirim As System.Windows.Forms.ComboBox
    Friend WithEvents lblOncekiMiktar As System.Windows.Forms.Label
    Friend WithEvents txtMiktar As System.Windows.Forms.TextBox
    Friend WithEvents lblMiktar As System.Windows.Forms.Label
    Private WithEvents pnlBarkod As System.Windows.Forms.Panel
    Friend WithEvents btnBarkodSil As System.Windows.Forms.Button
    Friend WithEvents chkMiktar As System.Windows.Forms.CheckBox
    Friend WithEvents txtBarkod As System.Windows.Forms.TextBox
    Friend WithEvents lblBarkod As System.Windows.Forms.Label
    Friend WithEvents txtIrsNo As System.Windows.Forms.TextBox
    Friend WithEvents txtIrsSeri As System.Windows.Forms.TextBox
    Friend WithEvents lblIrsaliyeNo As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
End Class
End Namespace
