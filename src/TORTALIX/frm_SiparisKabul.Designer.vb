Namespace TORTALIX
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_SiparisKabul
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
        Me.txtCariKodu = New System.Windows.Forms.TextBox
        Me.lblEvrakNo = New System.Windows.Forms.Label
        Me.cmbDepo = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.dtpTarih = New System.Windows.Forms.DateTimePicker
        Me.btnTamam = New System.Windows.Forms.Button
        Me.txtMiktar = New System.Windows.Forms.TextBox
        Me.pnlMiktar = New System.Windows.Forms.Panel
        Me.txtParti = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbBirim = New System.Windows.Forms.ComboBox
        Me.txtStokKodu = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.inputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.btnCari = New System.Windows.Forms.Button
        Me.cmbDoviz = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtCariAdi = New System.Windows.Forms.TextBox
        Me.grdTableStyle = New System.Windows.Forms.DataGridTableStyle
        Me.btnYazdir = New System.Windows.Forms.Button
        Me.btnCikis = New System.Windows.Forms.Button
        Me.tbPgEvrak = New System.Windows.Forms.TabPage
        Me.pnlEvrak = New System.Windows.Forms.Panel
        Me.pnlEvrakNo = New System.Windows.Forms.Panel
        Me.txtOdemeGun = New System.Windows.Forms.TextBox
        Me.cmbOdeme = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtEvrakNo = New System.Windows.Forms.TextBox
        Me.txtEvrakSeri = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.pnlSiparis = New System.Windows.Forms.Panel
        Me.btnIrsaliye = New System.Windows.Forms.Button
        Me.btnSiparis = New System.Windows.Forms.Button
        Me.pnlCari = New System.Windows.Forms.Panel
        Me.btnBarkodSil = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtBarkod = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnEvrakSil = New System.Windows.Forms.Button
        Me.btnYeni = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tbPgListe = New System.Windows.Forms.TabPage
        Me.pnlListeyeEkle = New System.Windows.Forms.Panel
        Me.grdListe = New System.Windows.Forms.DataGrid
        Me.btnSec = New System.Windows.Forms.Button
        Me.pnlButton = New System.Windows.Forms.Panel
        Me.btnSakla = New System.Windows.Forms.Button
        Me.pnlMiktar.SuspendLayout()
        Me.tbPgEvrak.SuspendLayout()
        Me.pnlEvrak.SuspendLayout()
        Me.pnlEvrakNo.SuspendLayout()
        Me.pnlSiparis.SuspendLayout()
        Me.pnlCari.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tbPgListe.SuspendLayout()
        Me.pnlListeyeEkle.SuspendLayout()
        Me.pnlButton.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtCariKodu
        '
        Me.txtCariKodu.Location = New System.Drawing.Point(77, 11)
        Me.txtCariKodu.Name = "txtCariKodu"
        Me.txtCariKodu.Size = New System.Drawing.Size(110, 21)
        Me.txtCariKodu.TabIndex = 2
        '
        'lblEvrakNo
        '
        Me.lblEvrakNo.Location = New System.Drawing.Point(4, 1)
        Me.lblEvrakNo.Name = "lblEvrakNo"
        Me.lblEvrakNo.Size = New System.Drawing.Size(64, 19)
        Me.lblEvrakNo.Text = "Evrak No"
        '
        'cmbDepo
        '
        Me.cmbDepo.Location = New System.Drawing.Point(77, 73)
        Me.cmbDepo.Name = "cmbDepo"
        Me.cmbDepo.Size = New System.Drawing.Size(135, 22)
        Me.cmbDepo.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(4, 73)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 21)
        Me.Label5.Text = "Depo"
        '
        'dtpTarih
        '
        Me.dtpTarih.CustomFormat = "dd.MM.yyyy"
        Me.dtpTarih.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpTarih.Location = New System.Drawing.Point(77, 25)
        Me.dtpTarih.Name = "dtpTarih"
        Me.dtpTarih.Size = New System.Drawing.Size(112, 22)
        Me.dtpTarih.TabIndex = 6
        Me.dtpTarih.Value = New Date(2006, 8, 29, 0, 0, 0, 0)
        '
        'btnTamam
        '
        Me.btnTamam.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnTamam.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnTamam.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnTamam.Location = New System.Drawing.Point(174, 49)
        Me.btnTamam.Name = "btnTamam"
        Me.btnTamam.Size = New System.Drawing.Size(48, 21)
        Me.btnTamam.TabIndex = 38
        Me.btnTamam.TabStop = False
        Me.btnTamam.Text = "Tamam"
        '
        'txtMiktar
        '
        Me.txtMiktar.AcceptsReturn = True
        Me.txtMiktar.Location = New System.Drawing.Point(45, 49)
        Me.txtMiktar.MaxLength = 18
        Me.txtMiktar.Name = "txtMiktar"
        Me.txtMiktar.Size = New System.Drawing.Size(64, 21)
        Me.txtMiktar.TabIndex = 10
        Me.txtMiktar.Text = "1"
        '
        'pnlMiktar
        '
        Me.pnlMiktar.BackColor = System.Drawing.Color.White
        Me.pnlMiktar.Controls.Add(Me.txtParti)
        Me.pnlMiktar.Controls.Add(Me.Label6)
        Me.pnlMiktar.Controls.Add(Me.btnTamam)
        Me.pnlMiktar.Controls.Add(Me.cmbBirim)
        Me.pnlMiktar.Controls.Add(Me.txtStokKodu)
        Me.pnlMiktar.Controls.Add(Me.Label1)
        Me.pnlMiktar.Controls.Add(Me.txtMiktar)
        Me.pnlMiktar.Controls.Add(Me.Label10)
        Me.pnlMiktar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMiktar.Enabled = False
        Me.pnlMiktar.Location = New System.Drawing.Point(0, 0)
        Me.pnlMiktar.Name = "pnlMiktar"
        Me.pnlMiktar.Size = New System.Drawing.Size(240, 74)
        '
        'txtParti
        '
        Me.txtParti.Location = New System.Drawing.Point(46, 26)
        Me.txtParti.MaxLength = 25
        Me.txtParti.Name = "txtParti"
        Me.txtParti.Size = New System.Drawing.Size(176, 21)
        Me.txtParti.TabIndex = 42
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(3, 26)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(43, 19)
        Me.Label6.Text = "Parti"
        '
        'cmbBirim
        '
        Me.cmbBirim.Location = New System.Drawing.Point(111, 49)
        Me.cmbBirim.Name = "cmbBirim"
        Me.cmbBirim.Size = New System.Drawing.Size(62, 22)
        Me.cmbBirim.TabIndex = 11
        '
        'txtStokKodu
        '
        Me.txtStokKodu.Location = New System.Drawing.Point(46, 3)
        Me.txtStokKodu.MaxLength = 13
        Me.txtStokKodu.Name = "txtStokKodu"
        Me.txtStokKodu.Size = New System.Drawing.Size(176, 21)
        Me.txtStokKodu.TabIndex = 9
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 19)
        Me.Label1.Text = "Stok"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(2, 49)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(43, 19)
        Me.Label10.Text = "Miktar"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(4, 35)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 21)
        Me.Label9.Text = "Cari İsmi"
        '
        'btnCari
        '
        Me.btnCari.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnCari.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnCari.Location = New System.Drawing.Point(189, 11)
        Me.btnCari.Name = "btnCari"
        Me.btnCari.Size = New System.Drawing.Size(21, 23)
        Me.btnCari.TabIndex = 4
        Me.btnCari.TabStop = False
        Me.btnCari.Text = "..."
        '
        'cmbDoviz
        '
        Me.cmbDoviz.Location = New System.Drawing.Point(77, 49)
        Me.cmbDoviz.Name = "cmbDoviz"
        Me.cmbDoviz.Size = New System.Drawing.Size(135, 22)
        Me.cmbDoviz.TabIndex = 7
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(4, 48)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(64, 21)
        Me.Label11.Text = "Döviz Cinsi"
        '
        'txtCariAdi
        '
        Me.txtCariAdi.Location = New System.Drawing.Point(77, 36)
        Me.txtCariAdi.Name = "txtCariAdi"
        Me.txtCariAdi.Size = New System.Drawing.Size(133, 21)
        Me.txtCariAdi.TabIndex = 3
        Me.txtCariAdi.Text = "MAMUL BARKOD"
        '
        'grdTableStyle
        '
        Me.grdTableStyle.MappingName = "STOKHAR"
        '
        'btnYazdir
        '
        Me.btnYazdir.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnYazdir.Enabled = False
        Me.btnYazdir.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnYazdir.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnYazdir.Location = New System.Drawing.Point(149, 1)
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
        Me.btnCikis.Location = New System.Drawing.Point(198, 1)
        Me.btnCikis.Name = "btnCikis"
        Me.btnCikis.Size = New System.Drawing.Size(40, 21)
        Me.btnCikis.TabIndex = 4
        Me.btnCikis.TabStop = False
        Me.btnCikis.Text = "Çıkış"
        '
        'tbPgEvrak
        '
        Me.tbPgEvrak.Controls.Add(Me.pnlEvrak)
        Me.tbPgEvrak.Controls.Add(Me.Panel1)
        Me.tbPgEvrak.Location = New System.Drawing.Point(0, 0)
        Me.tbPgEvrak.Name = "tbPgEvrak"
        Me.tbPgEvrak.Size = New System.Drawing.Size(240, 274)
        Me.tbPgEvrak.Text = "Evrak Bilgileri"
        '
        'pnlEvrak
        '
        Me.pnlEvrak.BackColor = System.Drawing.Color.White
        Me.pnlEvrak.Controls.Add(Me.pnlEvrakNo)
        Me.pnlEvrak.Controls.Add(Me.pnlSiparis)
        Me.pnlEvrak.Controls.Add(Me.pnlCari)
        Me.pnlEvrak.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlEvrak.Location = New System.Drawing.Point(0, 0)
        Me.pnlEvrak.Name = "pnlEvrak"
        Me.pnlEvrak.Size = New System.Drawing.Size(240, 251)
        '
        'pnlEvrakNo
        '
        Me.pnlEvrakNo.BackColor = System.Drawing.Color.White
        Me.pnlEvrakNo.Controls.Add(Me.txtOdemeGun)
        Me.pnlEvrakNo.Controls.Add(Me.cmbOdeme)
        Me.pnlEvrakNo.Controls.Add(Me.Label3)
        Me.pnlEvrakNo.Controls.Add(Me.txtEvrakNo)
        Me.pnlEvrakNo.Controls.Add(Me.txtEvrakSeri)
        Me.pnlEvrakNo.Controls.Add(Me.lblEvrakNo)
        Me.pnlEvrakNo.Controls.Add(Me.Label2)
        Me.pnlEvrakNo.Controls.Add(Me.cmbDoviz)
        Me.pnlEvrakNo.Controls.Add(Me.dtpTarih)
        Me.pnlEvrakNo.Controls.Add(Me.Label11)
        Me.pnlEvrakNo.Controls.Add(Me.Label5)
        Me.pnlEvrakNo.Controls.Add(Me.cmbDepo)
        Me.pnlEvrakNo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEvrakNo.Location = New System.Drawing.Point(0, 110)
        Me.pnlEvrakNo.Name = "pnlEvrakNo"
        Me.pnlEvrakNo.Size = New System.Drawing.Size(240, 124)
        Me.pnlEvrakNo.Visible = False
        '
        'txtOdemeGun
        '
        Me.txtOdemeGun.AcceptsReturn = True
        Me.txtOdemeGun.Location = New System.Drawing.Point(175, 97)
        Me.txtOdemeGun.MaxLength = 3
        Me.txtOdemeGun.Name = "txtOdemeGun"
        Me.txtOdemeGun.Size = New System.Drawing.Size(36, 21)
        Me.txtOdemeGun.TabIndex = 42
        Me.txtOdemeGun.Visible = False
        '
        'cmbOdeme
        '
        Me.cmbOdeme.Location = New System.Drawing.Point(77, 97)
        Me.cmbOdeme.Name = "cmbOdeme"
        Me.cmbOdeme.Size = New System.Drawing.Size(96, 22)
        Me.cmbOdeme.TabIndex = 41
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(4, 97)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 21)
        Me.Label3.Text = "Ödeme Pl."
        '
        'txtEvrakNo
        '
        Me.txtEvrakNo.Location = New System.Drawing.Point(120, 0)
        Me.txtEvrakNo.Name = "txtEvrakNo"
        Me.txtEvrakNo.Size = New System.Drawing.Size(69, 21)
        Me.txtEvrakNo.TabIndex = 5
        '
        'txtEvrakSeri
        '
        Me.txtEvrakSeri.AcceptsReturn = True
        Me.txtEvrakSeri.Location = New System.Drawing.Point(77, 0)
        Me.txtEvrakSeri.MaxLength = 4
        Me.txtEvrakSeri.Name = "txtEvrakSeri"
        Me.txtEvrakSeri.Size = New System.Drawing.Size(41, 21)
        Me.txtEvrakSeri.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(4, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 21)
        Me.Label2.Text = "Tarih"
        '
        'pnlSiparis
        '
        Me.pnlSiparis.BackColor = System.Drawing.Color.White
        Me.pnlSiparis.Controls.Add(Me.btnIrsaliye)
        Me.pnlSiparis.Controls.Add(Me.btnSiparis)
        Me.pnlSiparis.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSiparis.Location = New System.Drawing.Point(0, 86)
        Me.pnlSiparis.Name = "pnlSiparis"
        Me.pnlSiparis.Size = New System.Drawing.Size(240, 24)
        '
        'btnIrsaliye
        '
        Me.btnIrsaliye.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnIrsaliye.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnIrsaliye.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnIrsaliye.Location = New System.Drawing.Point(144, 0)
        Me.btnIrsaliye.Name = "btnIrsaliye"
        Me.btnIrsaliye.Size = New System.Drawing.Size(66, 21)
        Me.btnIrsaliye.TabIndex = 27
        Me.btnIrsaliye.TabStop = False
        Me.btnIrsaliye.Text = "İrsaliye"
        '
        'btnSiparis
        '
        Me.btnSiparis.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSiparis.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnSiparis.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnSiparis.Location = New System.Drawing.Point(77, 0)
        Me.btnSiparis.Name = "btnSiparis"
        Me.btnSiparis.Size = New System.Drawing.Size(66, 21)
        Me.btnSiparis.TabIndex = 26
        Me.btnSiparis.TabStop = False
        Me.btnSiparis.Text = "Sipariş"
        '
        'pnlCari
        '
        Me.pnlCari.BackColor = System.Drawing.Color.White
        Me.pnlCari.Controls.Add(Me.btnBarkodSil)
        Me.pnlCari.Controls.Add(Me.Label4)
        Me.pnlCari.Controls.Add(Me.txtBarkod)
        Me.pnlCari.Controls.Add(Me.Label8)
        Me.pnlCari.Controls.Add(Me.txtCariKodu)
        Me.pnlCari.Controls.Add(Me.Label9)
        Me.pnlCari.Controls.Add(Me.btnCari)
        Me.pnlCari.Controls.Add(Me.txtCariAdi)
        Me.pnlCari.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCari.Location = New System.Drawing.Point(0, 0)
        Me.pnlCari.Name = "pnlCari"
        Me.pnlCari.Size = New System.Drawing.Size(240, 86)
        '
        'btnBarkodSil
        '
        Me.btnBarkodSil.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnBarkodSil.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnBarkodSil.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnBarkodSil.Location = New System.Drawing.Point(189, 61)
        Me.btnBarkodSil.Name = "btnBarkodSil"
        Me.btnBarkodSil.Size = New System.Drawing.Size(21, 23)
        Me.btnBarkodSil.TabIndex = 8
        Me.btnBarkodSil.TabStop = False
        Me.btnBarkodSil.Text = "Sil"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(4, 60)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 21)
        Me.Label4.Text = "Barkod"
        '
        'txtBarkod
        '
        Me.txtBarkod.Location = New System.Drawing.Point(77, 61)
        Me.txtBarkod.MaxLength = 13
        Me.txtBarkod.Name = "txtBarkod"
        Me.txtBarkod.Size = New System.Drawing.Size(110, 21)
        Me.txtBarkod.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(4, 10)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(60, 21)
        Me.Label8.Text = "Cari Kodu"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.btnEvrakSil)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 251)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 23)
        '
        'btnEvrakSil
        '
        Me.btnEvrakSil.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnEvrakSil.Enabled = False
        Me.btnEvrakSil.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnEvrakSil.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnEvrakSil.Location = New System.Drawing.Point(1, 1)
        Me.btnEvrakSil.Name = "btnEvrakSil"
        Me.btnEvrakSil.Size = New System.Drawing.Size(69, 21)
        Me.btnEvrakSil.TabIndex = 1
        Me.btnEvrakSil.TabStop = False
        Me.btnEvrakSil.Text = "Evrak Sil"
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
        Me.TabControl1.Size = New System.Drawing.Size(240, 297)
        Me.TabControl1.TabIndex = 1
        '
        'tbPgListe
        '
        Me.tbPgListe.Controls.Add(Me.pnlListeyeEkle)
        Me.tbPgListe.Location = New System.Drawing.Point(0, 0)
        Me.tbPgListe.Name = "tbPgListe"
        Me.tbPgListe.Size = New System.Drawing.Size(240, 274)
        Me.tbPgListe.Text = "Liste"
        '
        'pnlListeyeEkle
        '
        Me.pnlListeyeEkle.Controls.Add(Me.grdListe)
        Me.pnlListeyeEkle.Controls.Add(Me.pnlMiktar)
        Me.pnlListeyeEkle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlListeyeEkle.Location = New System.Drawing.Point(0, 0)
        Me.pnlListeyeEkle.Name = "pnlListeyeEkle"
        Me.pnlListeyeEkle.Size = New System.Drawing.Size(240, 274)
        '
        'grdListe
        '
        Me.grdListe.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.grdListe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdListe.GridLineColor = System.Drawing.SystemColors.ActiveCaption
        Me.grdListe.HeaderBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.grdListe.HeaderForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.grdListe.Location = New System.Drawing.Point(0, 74)
        Me.grdListe.Name = "grdListe"
        Me.grdListe.RowHeadersVisible = False
        Me.grdListe.Size = New System.Drawing.Size(240, 200)
        Me.grdListe.TabIndex = 12
        Me.grdListe.TableStyles.Add(Me.grdTableStyle)
        '
        'btnSec
        '
        Me.btnSec.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSec.Enabled = False
        Me.btnSec.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnSec.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnSec.Location = New System.Drawing.Point(51, 1)
        Me.btnSec.Name = "btnSec"
        Me.btnSec.Size = New System.Drawing.Size(48, 21)
        Me.btnSec.TabIndex = 8
        Me.btnSec.TabStop = False
        Me.btnSec.Text = "Seç"
        '
        'pnlButton
        '
        Me.pnlButton.BackColor = System.Drawing.Color.White
        Me.pnlButton.Controls.Add(Me.btnSakla)
        Me.pnlButton.Controls.Add(Me.btnSec)
        Me.pnlButton.Controls.Add(Me.btnYazdir)
        Me.pnlButton.Controls.Add(Me.btnCikis)
        Me.pnlButton.Controls.Add(Me.btnYeni)
        Me.pnlButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButton.Location = New System.Drawing.Point(0, 297)
        Me.pnlButton.Name = "pnlButton"
        Me.pnlButton.Size = New System.Drawing.Size(240, 23)
        '
        'btnSakla
        '
        Me.btnSakla.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSakla.Enabled = False
        Me.btnSakla.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnSakla.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnSakla.Location = New System.Drawing.Point(100, 1)
        Me.btnSakla.Name = "btnSakla"
        Me.btnSakla.Size = New System.Drawing.Size(48, 21)
        Me.btnSakla.TabIndex = 9
        Me.btnSakla.TabStop = False
        Me.btnSakla.Text = "Sakla"
        '
        'frm_SiparisKabul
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
        Me.Name = "frm_SiparisKabul"
        Me.Text = "Sipariş Kabul"
        Me.TopMost = True
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlMiktar.ResumeLayout(False)
        Me.tbPgEvrak.ResumeLayout(False)
        Me.pnlEvrak.ResumeLayout(False)
        Me.pnlEvrakNo.ResumeLayout(False)
        Me.pnlSiparis.ResumeLayout(False)
        Me.pnlCari.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.tbPgListe.ResumeLayout(False)
        Me.pnlListeyeEkle.ResumeLayout(False)
        Me.pnlButton.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtCariKodu As System.Windows.Forms.TextBox
    Friend WithEvents lblEvrakNo As System.Windows.Forms.Label
    Friend WithEvents cmbDepo As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dtpTarih As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnTamam As System.Windows.Forms.Button
    Friend WithEvents txtMiktar As System.Windows.Forms.TextBox
    Friend WithEvents pnlMiktar As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents inputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents btnCari As System.Windows.Forms.Button
    Friend WithEvents cmbDoviz As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtCariAdi As System.Windows.Forms.TextBox
    Friend WithEvents grdTableStyle As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents btnYazdir As System.Windows.Forms.Button
    Friend WithEvents btnCikis As System.Windows.Forms.Button
    Friend WithEvents tbPgEvrak As System.Windows.Forms.TabPage
    Friend WithEvents pnlEvrak As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnEvrakSil As System.Windows.Forms.Button
    Friend WithEvents btnYeni As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tbPgListe As System.Windows.Forms.TabPage
    Friend WithEvents pnlListeyeEkle As System.Windows.Forms.Panel
    Friend WithEvents grdListe As System.Windows.Forms.DataGrid
    Friend WithEvents btnSec As System.Windows.Forms.Button
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtStokKodu As System.Windows.Forms.TextBox
    Friend WithEvents cmbBirim As System.Windows.Forms.ComboBox
    Friend WithEvents pnlEvrakNo As System.Windows.Forms.Panel
    Friend WithEvents pnlSiparis As System.Windows.Forms.Panel
    Friend WithEvents btnSiparis As System.Windows.Forms.Button
    Friend WithEvents pnlCari As System.Windows.Forms.Panel
    Friend WithEvents btnSakla As System.Windows.Forms.Button
    Friend WithEvents txtEvrakSeri As System.Windows.Forms.TextBox
    Friend WithEvents txtEvrakNo As System.Windows.Forms.TextBox
    Friend WithEvents btnIrsaliye As System.Windows.Forms.Button
    Friend WithEvents txtOdemeGun As System.Windows.Forms.TextBox
    Friend WithEvents cmbOdeme As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtBarkod As System.Windows.Forms.TextBox
    Friend WithEvents btnBarkodSil As System.Windows.Forms.Button
    Friend WithEvents txtParti As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label

End Class
End Namespace
