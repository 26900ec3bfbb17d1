Namespace TORTALIX
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_CekiListesi
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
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
        Me.btnFark = New System.Windows.Forms.Button
        Me.btnSec = New System.Windows.Forms.Button
        Me.btnYazdir = New System.Windows.Forms.Button
        Me.btnCikis = New System.Windows.Forms.Button
        Me.btnYeni = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tbPgEvrak = New System.Windows.Forms.TabPage
        Me.pnlEvrak = New System.Windows.Forms.Panel
        Me.pnlSiparis = New System.Windows.Forms.Panel
        Me.lblDurum2 = New System.Windows.Forms.Label
        Me.lblDurum1 = New System.Windows.Forms.Label
        Me.lblSipCariAdi = New System.Windows.Forms.Label
        Me.txtSipCariAdi = New System.Windows.Forms.TextBox
        Me.txtSipNo = New System.Windows.Forms.TextBox
        Me.txtSipSeri = New System.Windows.Forms.TextBox
        Me.lblSipCari = New System.Windows.Forms.Label
        Me.lblSipNo = New System.Windows.Forms.Label
        Me.txtSipCariKodu = New System.Windows.Forms.TextBox
        Me.pnlBirlestir = New System.Windows.Forms.Panel
        Me.btnHazir = New System.Windows.Forms.Button
        Me.btnCekiSil = New System.Windows.Forms.Button
        Me.btnCekiBirlestir = New System.Windows.Forms.Button
        Me.pnlSipBarkod = New System.Windows.Forms.Panel
        Me.Label5 = New System.Windows.Forms.Label
        Me.chkNetBrutGir = New System.Windows.Forms.CheckBox
        Me.cmbTip = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblSipBarkod = New System.Windows.Forms.Label
        Me.txtSipBarkod = New System.Windows.Forms.TextBox
        Me.tbPgListe = New System.Windows.Forms.TabPage
        Me.pnlListeyeEkle = New System.Windows.Forms.Panel
        Me.grdListe = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.lblStokAdi = New System.Windows.Forms.Label
        Me.pnlIslemler = New System.Windows.Forms.Panel
        Me.btnYeniKoli = New System.Windows.Forms.Button
        Me.btnSil = New System.Windows.Forms.Button
        Me.btnEkle = New System.Windows.Forms.Button
        Me.pnlOlcu = New System.Windows.Forms.Panel
        Me.txtBrut = New System.Windows.Forms.TextBox
        Me.txtYukseklik = New System.Windows.Forms.TextBox
        Me.txtBoy = New System.Windows.Forms.TextBox
        Me.txtEn = New System.Windows.Forms.TextBox
        Me.txtNet = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.pnlMiktar = New System.Windows.Forms.Panel
        Me.txtKatsayi = New System.Windows.Forms.TextBox
        Me.lblBrut = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblNet = New System.Windows.Forms.Label
        Me.cmbBirim = New System.Windows.Forms.ComboBox
        Me.txtMiktar = New System.Windows.Forms.TextBox
        Me.pnlBarkod = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtBarkod = New System.Windows.Forms.TextBox
        Me.btnBarkodSil = New System.Windows.Forms.Button
        Me.lblBarkod = New System.Windows.Forms.Label
        Me.pnlKoliNo = New System.Windows.Forms.Panel
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtKoliBarkod = New System.Windows.Forms.TextBox
        Me.txtKoliNo = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtSatir = New System.Windows.Forms.TextBox
        Me.inputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.pnlButton.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tbPgEvrak.SuspendLayout()
        Me.pnlEvrak.SuspendLayout()
        Me.pnlSiparis.SuspendLayout()
        Me.pnlBirlestir.SuspendLayout()
        Me.pnlSipBarkod.SuspendLayout()
        Me.tbPgListe.SuspendLayout()
        Me.pnlListeyeEkle.SuspendLayout()
        Me.pnlIslemler.SuspendLayout()
        Me.pnlOlcu.SuspendLayout()
        Me.pnlMiktar.SuspendLayout()
        Me.pnlBarkod.SuspendLayout()
        Me.pnlKoliNo.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlButton
        '
        Me.pnlButton.BackColor = System.Drawing.Color.White
        Me.pnlButton.Controls.Add(Me.btnFark)
        Me.pnlButton.Controls.Add(Me.btnSec)
        Me.pnlButton.Controls.Add(Me.btnYazdir)
        Me.pnlButton.Controls.Add(Me.btnCikis)
        Me.pnlButton.Controls.Add(Me.btnYeni)
        Me.pnlButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButton.Location = New System.Drawing.Point(0, 271)
        Me.pnlButton.Name = "pnlButton"
        Me.pnlButton.Size = New System.Drawing.Size(240, 23)
        '
        'btnFark
        '
        Me.btnFark.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnFark.Enabled = False
        Me.btnFark.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnFark.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnFark.Location = New System.Drawing.Point(157, 1)
        Me.btnFark.Name = "btnFark"
        Me.btnFark.Size = New System.Drawing.Size(40, 21)
        Me.btnFark.TabIndex = 11
        Me.btnFark.TabStop = False
        Me.btnFark.Text = "Fark"
        '
        'btnSec
        '
        Me.btnSec.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSec.Enabled = False
        Me.btnSec.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnSec.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnSec.Location = New System.Drawing.Point(51, 1)
        Me.btnSec.Name = "btnSec"
        Me.btnSec.Size = New System.Drawing.Size(40, 21)
        Me.btnSec.TabIndex = 10
        Me.btnSec.TabStop = False
        Me.btnSec.Text = "Seç"
        '
        'btnYazdir
        '
        Me.btnYazdir.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnYazdir.Enabled = False
        Me.btnYazdir.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnYazdir.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnYazdir.Location = New System.Drawing.Point(92, 1)
        Me.btnYazdir.Name = "btnYazdir"
        Me.btnYazdir.Size = New System.Drawing.Size(64, 21)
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
        Me.btnYeni.Size = New System.Drawing.Size(48, 21)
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
        Me.TabControl1.TabIndex = 13
        '
        'tbPgEvrak
        '
        Me.tbPgEvrak.Controls.Add(Me.pnlEvrak)
        Me.tbPgEvrak.Location = New System.Drawing.Point(0, 0)
        Me.tbPgEvrak.Name = "tbPgEvrak"
        Me.tbPgEvrak.Size = New System.Drawing.Size(240, 248)
        Me.tbPgEvrak.Text = "Sipariş"
        '
        'pnlEvrak
        '
        Me.pnlEvrak.BackColor = System.Drawing.Color.White
        Me.pnlEvrak.Controls.Add(Me.pnlSiparis)
        Me.pnlEvrak.Controls.Add(Me.pnlBirlestir)
        Me.pnlEvrak.Controls.Add(Me.pnlSipBarkod)
        Me.pnlEvrak.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlEvrak.Location = New System.Drawing.Point(0, 0)
        Me.pnlEvrak.Name = "pnlEvrak"
        Me.pnlEvrak.Size = New System.Drawing.Size(240, 248)
        '
        'pnlSiparis
        '
        Me.pnlSiparis.BackColor = System.Drawing.Color.White
        Me.pnlSiparis.Controls.Add(Me.lblDurum2)
        Me.pnlSiparis.Controls.Add(Me.lblDurum1)
        Me.pnlSiparis.Controls.Add(Me.lblSipCariAdi)
        Me.pnlSiparis.Controls.Add(Me.txtSipCariAdi)
        Me.pnlSiparis.Controls.Add(Me.txtSipNo)
        Me.pnlSiparis.Controls.Add(Me.txtSipSeri)
        Me.pnlSiparis.Controls.Add(Me.lblSipCari)
        Me.pnlSiparis.Controls.Add(Me.lblSipNo)
        Me.pnlSiparis.Controls.Add(Me.txtSipCariKodu)
        Me.pnlSiparis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSiparis.Enabled = False
        Me.pnlSiparis.Location = New System.Drawing.Point(0, 72)
        Me.pnlSiparis.Name = "pnlSiparis"
        Me.pnlSiparis.Size = New System.Drawing.Size(240, 76)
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
        Me.lblSipCariAdi.Location = New System.Drawing.Point(8, 51)
        Me.lblSipCariAdi.Name = "lblSipCariAdi"
        Me.lblSipCariAdi.Size = New System.Drawing.Size(78, 15)
        Me.lblSipCariAdi.Text = "Cari İsmi"
        '
        'txtSipCariAdi
        '
        Me.txtSipCariAdi.Location = New System.Drawing.Point(86, 49)
        Me.txtSipCariAdi.Name = "txtSipCariAdi"
        Me.txtSipCariAdi.Size = New System.Drawing.Size(133, 21)
        Me.txtSipCariAdi.TabIndex = 55
        '
        'txtSipNo
        '
        Me.txtSipNo.Location = New System.Drawing.Point(129, 3)
        Me.txtSipNo.Name = "txtSipNo"
        Me.txtSipNo.Size = New System.Drawing.Size(68, 21)
        Me.txtSipNo.TabIndex = 5
        '
        'txtSipSeri
        '
        Me.txtSipSeri.AcceptsReturn = True
        Me.txtSipSeri.Location = New System.Drawing.Point(86, 3)
        Me.txtSipSeri.MaxLength = 4
        Me.txtSipSeri.Name = "txtSipSeri"
        Me.txtSipSeri.Size = New System.Drawing.Size(41, 21)
        Me.txtSipSeri.TabIndex = 4
        '
        'lblSipCari
        '
        Me.lblSipCari.Location = New System.Drawing.Point(8, 28)
        Me.lblSipCari.Name = "lblSipCari"
        Me.lblSipCari.Size = New System.Drawing.Size(78, 15)
        Me.lblSipCari.Text = "Cari Kodu"
        '
        'lblSipNo
        '
        Me.lblSipNo.Location = New System.Drawing.Point(8, 7)
        Me.lblSipNo.Name = "lblSipNo"
        Me.lblSipNo.Size = New System.Drawing.Size(78, 15)
        Me.lblSipNo.Text = "Sipariş No"
        '
        'txtSipCariKodu
        '
        Me.txtSipCariKodu.Location = New System.Drawing.Point(86, 26)
        Me.txtSipCariKodu.Name = "txtSipCariKodu"
        Me.txtSipCariKodu.Size = New System.Drawing.Size(133, 21)
        Me.txtSipCariKodu.TabIndex = 3
        '
        'pnlBirlestir
        '
        Me.pnlBirlestir.BackColor = System.Drawing.Color.White
        Me.pnlBirlestir.Controls.Add(Me.btnHazir)
        Me.pnlBirlestir.Controls.Add(Me.btnCekiSil)
        Me.pnlBirlestir.Controls.Add(Me.btnCekiBirlestir)
        Me.pnlBirlestir.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBirlestir.Location = New System.Drawing.Point(0, 148)
        Me.pnlBirlestir.Name = "pnlBirlestir"
        Me.pnlBirlestir.Size = New System.Drawing.Size(240, 100)
        '
        'btnHazir
        '
        Me.btnHazir.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnHazir.Enabled = False
        Me.btnHazir.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnHazir.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnHazir.Location = New System.Drawing.Point(86, 33)
        Me.btnHazir.Name = "btnHazir"
        Me.btnHazir.Size = New System.Drawing.Size(132, 21)
        Me.btnHazir.TabIndex = 13
        Me.btnHazir.TabStop = False
        Me.btnHazir.Text = "Çeki Listesi Hazır"
        '
        'btnCekiSil
        '
        Me.btnCekiSil.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnCekiSil.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnCekiSil.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnCekiSil.Location = New System.Drawing.Point(86, 6)
        Me.btnCekiSil.Name = "btnCekiSil"
        Me.btnCekiSil.Size = New System.Drawing.Size(132, 21)
        Me.btnCekiSil.TabIndex = 12
        Me.btnCekiSil.TabStop = False
        Me.btnCekiSil.Text = "Çeki Listesi Sil"
        '
        'btnCekiBirlestir
        '
        Me.btnCekiBirlestir.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnCekiBirlestir.Enabled = False
        Me.btnCekiBirlestir.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnCekiBirlestir.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnCekiBirlestir.Location = New System.Drawing.Point(86, 60)
        Me.btnCekiBirlestir.Name = "btnCekiBirlestir"
        Me.btnCekiBirlestir.Size = New System.Drawing.Size(132, 21)
        Me.btnCekiBirlestir.TabIndex = 11
        Me.btnCekiBirlestir.TabStop = False
        Me.btnCekiBirlestir.Text = "Birleştir ve Düzenle"
        '
        'pnlSipBarkod
        '
        Me.pnlSipBarkod.BackColor = System.Drawing.Color.White
        Me.pnlSipBarkod.Controls.Add(Me.Label5)
        Me.pnlSipBarkod.Controls.Add(Me.chkNetBrutGir)
        Me.pnlSipBarkod.Controls.Add(Me.cmbTip)
        Me.pnlSipBarkod.Controls.Add(Me.Label8)
        Me.pnlSipBarkod.Controls.Add(Me.lblSipBarkod)
        Me.pnlSipBarkod.Controls.Add(Me.txtSipBarkod)
        Me.pnlSipBarkod.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSipBarkod.Location = New System.Drawing.Point(0, 0)
        Me.pnlSipBarkod.Name = "pnlSipBarkod"
        Me.pnlSipBarkod.Size = New System.Drawing.Size(240, 72)
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Black
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label5.Location = New System.Drawing.Point(0, 71)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(240, 1)
        Me.Label5.Text = "Label5"
        '
        'chkNetBrutGir
        '
        Me.chkNetBrutGir.Location = New System.Drawing.Point(86, 29)
        Me.chkNetBrutGir.Name = "chkNetBrutGir"
        Me.chkNetBrutGir.Size = New System.Drawing.Size(137, 18)
        Me.chkNetBrutGir.TabIndex = 8
        Me.chkNetBrutGir.Text = "Ağırlık girilecek"
        '
        'cmbTip
        '
        Me.cmbTip.Items.Add("Tümü")
        Me.cmbTip.Items.Add("Koli")
        Me.cmbTip.Items.Add("Paket")
        Me.cmbTip.Items.Add("Stand/Tester")
        Me.cmbTip.Items.Add("Roxanne")
        Me.cmbTip.Location = New System.Drawing.Point(86, 7)
        Me.cmbTip.Name = "cmbTip"
        Me.cmbTip.Size = New System.Drawing.Size(112, 22)
        Me.cmbTip.TabIndex = 7
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 13)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 16)
        Me.Label8.Text = "Tip"
        '
        'lblSipBarkod
        '
        Me.lblSipBarkod.Location = New System.Drawing.Point(8, 51)
        Me.lblSipBarkod.Name = "lblSipBarkod"
        Me.lblSipBarkod.Size = New System.Drawing.Size(72, 17)
        Me.lblSipBarkod.Text = "Sip.Barkod"
        '
        'txtSipBarkod
        '
        Me.txtSipBarkod.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtSipBarkod.Location = New System.Drawing.Point(86, 48)
        Me.txtSipBarkod.Name = "txtSipBarkod"
        Me.txtSipBarkod.Size = New System.Drawing.Size(112, 21)
        Me.txtSipBarkod.TabIndex = 2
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
        Me.pnlListeyeEkle.Controls.Add(Me.grdListe)
        Me.pnlListeyeEkle.Controls.Add(Me.lblStokAdi)
        Me.pnlListeyeEkle.Controls.Add(Me.pnlIslemler)
        Me.pnlListeyeEkle.Controls.Add(Me.pnlOlcu)
        Me.pnlListeyeEkle.Controls.Add(Me.pnlMiktar)
        Me.pnlListeyeEkle.Controls.Add(Me.pnlBarkod)
        Me.pnlListeyeEkle.Controls.Add(Me.pnlKoliNo)
        Me.pnlListeyeEkle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlListeyeEkle.Location = New System.Drawing.Point(0, 0)
        Me.pnlListeyeEkle.Name = "pnlListeyeEkle"
        Me.pnlListeyeEkle.Size = New System.Drawing.Size(240, 248)
        '
        'grdListe
        '
        Me.grdListe.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.grdListe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdListe.HeaderBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.grdListe.HeaderForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.grdListe.Location = New System.Drawing.Point(0, 126)
        Me.grdListe.Name = "grdListe"
        Me.grdListe.RowHeadersVisible = False
        Me.grdListe.Size = New System.Drawing.Size(240, 122)
        Me.grdListe.TabIndex = 14
        Me.grdListe.TableStyles.Add(Me.DataGridTableStyle1)
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.MappingName = "CEKI"
        '
        'lblStokAdi
        '
        Me.lblStokAdi.BackColor = System.Drawing.Color.White
        Me.lblStokAdi.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblStokAdi.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lblStokAdi.ForeColor = System.Drawing.Color.Red
        Me.lblStokAdi.Location = New System.Drawing.Point(0, 111)
        Me.lblStokAdi.Name = "lblStokAdi"
        Me.lblStokAdi.Size = New System.Drawing.Size(240, 15)
        '
        'pnlIslemler
        '
        Me.pnlIslemler.BackColor = System.Drawing.Color.White
        Me.pnlIslemler.Controls.Add(Me.btnYeniKoli)
        Me.pnlIslemler.Controls.Add(Me.btnSil)
        Me.pnlIslemler.Controls.Add(Me.btnEkle)
        Me.pnlIslemler.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlIslemler.Location = New System.Drawing.Point(0, 89)
        Me.pnlIslemler.Name = "pnlIslemler"
        Me.pnlIslemler.Size = New System.Drawing.Size(240, 22)
        Me.pnlIslemler.Visible = False
        '
        'btnYeniKoli
        '
        Me.btnYeniKoli.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnYeniKoli.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnYeniKoli.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnYeniKoli.Location = New System.Drawing.Point(161, 0)
        Me.btnYeniKoli.Name = "btnYeniKoli"
        Me.btnYeniKoli.Size = New System.Drawing.Size(54, 21)
        Me.btnYeniKoli.TabIndex = 15
        Me.btnYeniKoli.TabStop = False
        Me.btnYeniKoli.Text = "Yeni Koli"
        '
        'btnSil
        '
        Me.btnSil.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSil.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnSil.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnSil.Location = New System.Drawing.Point(106, 0)
        Me.btnSil.Name = "btnSil"
        Me.btnSil.Size = New System.Drawing.Size(54, 21)
        Me.btnSil.TabIndex = 14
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
        Me.btnEkle.TabIndex = 13
        Me.btnEkle.TabStop = False
        Me.btnEkle.Text = "Ekle (Ent)"
        '
        'pnlOlcu
        '
        Me.pnlOlcu.BackColor = System.Drawing.Color.White
        Me.pnlOlcu.Controls.Add(Me.txtBrut)
        Me.pnlOlcu.Controls.Add(Me.txtYukseklik)
        Me.pnlOlcu.Controls.Add(Me.txtBoy)
        Me.pnlOlcu.Controls.Add(Me.txtEn)
        Me.pnlOlcu.Controls.Add(Me.txtNet)
        Me.pnlOlcu.Controls.Add(Me.Label3)
        Me.pnlOlcu.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlOlcu.Location = New System.Drawing.Point(0, 66)
        Me.pnlOlcu.Name = "pnlOlcu"
        Me.pnlOlcu.Size = New System.Drawing.Size(240, 23)
        '
        'txtBrut
        '
        Me.txtBrut.AcceptsReturn = True
        Me.txtBrut.Location = New System.Drawing.Point(195, 1)
        Me.txtBrut.MaxLength = 5
        Me.txtBrut.Name = "txtBrut"
        Me.txtBrut.Size = New System.Drawing.Size(38, 21)
        Me.txtBrut.TabIndex = 12
        '
        'txtYukseklik
        '
        Me.txtYukseklik.AcceptsReturn = True
        Me.txtYukseklik.Location = New System.Drawing.Point(119, 1)
        Me.txtYukseklik.MaxLength = 5
        Me.txtYukseklik.Name = "txtYukseklik"
        Me.txtYukseklik.Size = New System.Drawing.Size(36, 21)
        Me.txtYukseklik.TabIndex = 10
        '
        'txtBoy
        '
        Me.txtBoy.AcceptsReturn = True
        Me.txtBoy.Location = New System.Drawing.Point(82, 1)
        Me.txtBoy.MaxLength = 5
        Me.txtBoy.Name = "txtBoy"
        Me.txtBoy.Size = New System.Drawing.Size(36, 21)
        Me.txtBoy.TabIndex = 9
        '
        'txtEn
        '
        Me.txtEn.AcceptsReturn = True
        Me.txtEn.Location = New System.Drawing.Point(45, 1)
        Me.txtEn.MaxLength = 5
        Me.txtEn.Name = "txtEn"
        Me.txtEn.Size = New System.Drawing.Size(36, 21)
        Me.txtEn.TabIndex = 8
        '
        'txtNet
        '
        Me.txtNet.AcceptsReturn = True
        Me.txtNet.Location = New System.Drawing.Point(156, 1)
        Me.txtNet.MaxLength = 5
        Me.txtNet.Name = "txtNet"
        Me.txtNet.Size = New System.Drawing.Size(38, 21)
        Me.txtNet.TabIndex = 11
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(2, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 16)
        Me.Label3.Text = "ExBxY"
        '
        'pnlMiktar
        '
        Me.pnlMiktar.BackColor = System.Drawing.Color.White
        Me.pnlMiktar.Controls.Add(Me.txtKatsayi)
        Me.pnlMiktar.Controls.Add(Me.lblBrut)
        Me.pnlMiktar.Controls.Add(Me.Label4)
        Me.pnlMiktar.Controls.Add(Me.lblNet)
        Me.pnlMiktar.Controls.Add(Me.cmbBirim)
        Me.pnlMiktar.Controls.Add(Me.txtMiktar)
        Me.pnlMiktar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMiktar.Enabled = False
        Me.pnlMiktar.Location = New System.Drawing.Point(0, 44)
        Me.pnlMiktar.Name = "pnlMiktar"
        Me.pnlMiktar.Size = New System.Drawing.Size(240, 22)
        '
        'txtKatsayi
        '
        Me.txtKatsayi.AcceptsReturn = True
        Me.txtKatsayi.Location = New System.Drawing.Point(119, 1)
        Me.txtKatsayi.MaxLength = 5
        Me.txtKatsayi.Name = "txtKatsayi"
        Me.txtKatsayi.Size = New System.Drawing.Size(36, 21)
        Me.txtKatsayi.TabIndex = 7
        '
        'lblBrut
        '
        Me.lblBrut.Location = New System.Drawing.Point(199, 5)
        Me.lblBrut.Name = "lblBrut"
        Me.lblBrut.Size = New System.Drawing.Size(27, 16)
        Me.lblBrut.Text = "Brüt"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(2, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 18)
        Me.Label4.Text = "Miktar"
        '
        'lblNet
        '
        Me.lblNet.Location = New System.Drawing.Point(162, 5)
        Me.lblNet.Name = "lblNet"
        Me.lblNet.Size = New System.Drawing.Size(24, 16)
        Me.lblNet.Text = "Net"
        '
        'cmbBirim
        '
        Me.cmbBirim.Items.Add("Adet")
        Me.cmbBirim.Items.Add("Koli")
        Me.cmbBirim.Location = New System.Drawing.Point(82, 1)
        Me.cmbBirim.Name = "cmbBirim"
        Me.cmbBirim.Size = New System.Drawing.Size(36, 22)
        Me.cmbBirim.TabIndex = 6
        '
        'txtMiktar
        '
        Me.txtMiktar.AcceptsReturn = True
        Me.txtMiktar.Location = New System.Drawing.Point(45, 1)
        Me.txtMiktar.MaxLength = 18
        Me.txtMiktar.Name = "txtMiktar"
        Me.txtMiktar.Size = New System.Drawing.Size(36, 21)
        Me.txtMiktar.TabIndex = 5
        '
        'pnlBarkod
        '
        Me.pnlBarkod.BackColor = System.Drawing.Color.White
        Me.pnlBarkod.Controls.Add(Me.Label1)
        Me.pnlBarkod.Controls.Add(Me.txtBarkod)
        Me.pnlBarkod.Controls.Add(Me.btnBarkodSil)
        Me.pnlBarkod.Controls.Add(Me.lblBarkod)
        Me.pnlBarkod.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlBarkod.Location = New System.Drawing.Point(0, 22)
        Me.pnlBarkod.Name = "pnlBarkod"
        Me.pnlBarkod.Size = New System.Drawing.Size(240, 22)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 19)
        Me.Label1.Text = "Parti"
        '
        'txtBarkod
        '
        Me.txtBarkod.AcceptsReturn = True
        Me.txtBarkod.Location = New System.Drawing.Point(45, 1)
        Me.txtBarkod.MaxLength = 18
        Me.txtBarkod.Name = "txtBarkod"
        Me.txtBarkod.Size = New System.Drawing.Size(150, 21)
        Me.txtBarkod.TabIndex = 4
        '
        'btnBarkodSil
        '
        Me.btnBarkodSil.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnBarkodSil.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnBarkodSil.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnBarkodSil.Location = New System.Drawing.Point(196, 1)
        Me.btnBarkodSil.Name = "btnBarkodSil"
        Me.btnBarkodSil.Size = New System.Drawing.Size(21, 22)
        Me.btnBarkodSil.TabIndex = 18
        Me.btnBarkodSil.TabStop = False
        Me.btnBarkodSil.Text = "Sil"
        '
        'lblBarkod
        '
        Me.lblBarkod.Location = New System.Drawing.Point(2, 4)
        Me.lblBarkod.Name = "lblBarkod"
        Me.lblBarkod.Size = New System.Drawing.Size(45, 17)
        Me.lblBarkod.Text = "Barkod"
        '
        'pnlKoliNo
        '
        Me.pnlKoliNo.BackColor = System.Drawing.Color.White
        Me.pnlKoliNo.Controls.Add(Me.Label7)
        Me.pnlKoliNo.Controls.Add(Me.txtKoliBarkod)
        Me.pnlKoliNo.Controls.Add(Me.txtKoliNo)
        Me.pnlKoliNo.Controls.Add(Me.Label2)
        Me.pnlKoliNo.Controls.Add(Me.txtSatir)
        Me.pnlKoliNo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlKoliNo.Location = New System.Drawing.Point(0, 0)
        Me.pnlKoliNo.Name = "pnlKoliNo"
        Me.pnlKoliNo.Size = New System.Drawing.Size(240, 22)
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(111, 5)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(24, 16)
        Me.Label7.Text = "Koli"
        '
        'txtKoliBarkod
        '
        Me.txtKoliBarkod.AcceptsReturn = True
        Me.txtKoliBarkod.Location = New System.Drawing.Point(137, 1)
        Me.txtKoliBarkod.MaxLength = 18
        Me.txtKoliBarkod.Name = "txtKoliBarkod"
        Me.txtKoliBarkod.Size = New System.Drawing.Size(96, 21)
        Me.txtKoliBarkod.TabIndex = 3
        '
        'txtKoliNo
        '
        Me.txtKoliNo.AcceptsReturn = True
        Me.txtKoliNo.Location = New System.Drawing.Point(78, 1)
        Me.txtKoliNo.MaxLength = 5
        Me.txtKoliNo.Name = "txtKoliNo"
        Me.txtKoliNo.Size = New System.Drawing.Size(33, 21)
        Me.txtKoliNo.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(2, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 16)
        Me.Label2.Text = "Str-No"
        '
        'txtSatir
        '
        Me.txtSatir.AcceptsReturn = True
        Me.txtSatir.Location = New System.Drawing.Point(45, 1)
        Me.txtSatir.MaxLength = 5
        Me.txtSatir.Name = "txtSatir"
        Me.txtSatir.Size = New System.Drawing.Size(32, 21)
        Me.txtSatir.TabIndex = 1
        '
        'frm_CekiListesi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 294)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.pnlButton)
        Me.KeyPreview = True
        Me.Name = "frm_CekiListesi"
        Me.Text = "Çeki Listesi Hazırla"
        Me.TopMost = True
        Me.pnlButton.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.tbPgEvrak.ResumeLayout(False)
        Me.pnlEvrak.ResumeLayout(False)
        Me.pnlSiparis.ResumeLayout(False)
        Me.pnlBirlestir.ResumeLayout(False)
        Me.pnlSipBarkod.ResumeLayout(False)
        Me.tbPgListe.ResumeLayout(False)
        Me.pnlListeyeEkle.ResumeLayout(False)
        Me.pnlIslemler.ResumeLayout(False)
        Me.pnlOlcu.ResumeLayout(False)
        Me.pnlMiktar.ResumeLayout(False)
        Me.pnlBarkod.ResumeLayout(False)
        Me.pnlKoliNo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    Friend WithEvents btnYazdir As System.Windows.Forms.Button
    Friend WithEvents btnCikis As System.Windows.Forms.Button
    Friend WithEvents btnYeni As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tbPgEvrak As System.Windows.Forms.TabPage
    Friend WithEvents pnlEvrak As System.Windows.Forms.Panel
    Friend WithEvents pnlSiparis As System.Windows.Forms.Panel
    Friend WithEvents lblSipCariAdi As System.Windows.Forms.Label
    Friend WithEvents txtSipCariAdi As System.Windows.Forms.TextBox
    Friend WithEvents txtSipNo As System.Windows.Forms.TextBox
    Friend WithEvents txtSipSeri As System.Windows.Forms.TextBox
    Friend WithEvents lblSipCari As System.Windows.Forms.Label
    Friend WithEvents lblSipNo As System.Windows.Forms.Label
    Friend WithEvents txtSipCariKodu As System.Windows.Forms.TextBox
    Friend WithEvents pnlSipBarkod As System.Windows.Forms.Panel
    Friend WithEvents lblSipBarkod As System.Windows.Forms.Label
    Friend WithEvents txtSipBarkod As System.Windows.Forms.TextBox
    Friend WithEvents tbPgListe As System.Windows.Forms.TabPage
    Friend WithEvents pnlListeyeEkle As System.Windows.Forms.Panel
    Friend WithEvents grdListe As System.Windows.Forms.DataGrid
    Friend WithEvents pnlIslemler As System.Windows.Forms.Panel
    Friend WithEvents btnSil As System.Windows.Forms.Button
    Friend WithEvents btnCekiSil As System.Windows.Forms.Button
    Friend WithEvents btnEkle As System.Windows.Forms.Button
    Friend WithEvents pnlMiktar As System.Windows.Forms.Panel
    Friend WithEvents cmbBirim As System.Windows.Forms.ComboBox
    Friend WithEvents txtMiktar As System.Windows.Forms.TextBox
    Private WithEvents pnlBarkod As System.Windows.Forms.Panel
    Friend WithEvents btnBarkodSil As System.Windows.Forms.Button
    Friend WithEvents txtBarkod As System.Windows.Forms.TextBox
    Friend WithEvents lblBarkod As System.Windows.Forms.Label
    Friend WithEvents inputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents lblDurum2 As System.Windows.Forms.Label
    Friend WithEvents lblDurum1 As System.Windows.Forms.Label
    Friend WithEvents btnSec As System.Windows.Forms.Button
    Friend WithEvents lblStokAdi As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Private WithEvents pnlKoliNo As System.Windows.Forms.Panel
    Friend WithEvents txtKoliNo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents pnlOlcu As System.Windows.Forms.Panel
    Friend WithEvents txtBrut As System.Windows.Forms.TextBox
    Friend WithEvents txtNet As System.Windows.Forms.TextBox
    Friend WithEvents txtYukseklik As System.Windows.Forms.TextBox
    Friend WithEvents txtBoy As System.Windows.Forms.TextBox
    Friend WithEvents txtEn As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtKoliBarkod As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblBrut As System.Windows.Forms.Label
    Friend WithEvents lblNet As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnYeniKoli As System.Windows.Forms.Button
    Friend WithEvents txtSatir As System.Windows.Forms.TextBox
    Friend WithEvents txtKatsayi As System.Windows.Forms.TextBox
    Friend WithEvents btnFark As System.Windows.Forms.Button
    Friend WithEvents cmbTip As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chkNetBrutGir As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pnlBirlestir As System.Windows.Forms.Panel
    Friend WithEvents btnCekiBirlestir As System.Windows.Forms.Button
    Friend WithEvents btnHazir As System.Windows.Forms.Button
End Class
End Namespace
