Namespace TORTALIX
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_SiparisIrsaliyeFark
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
        Me.btnSec = New System.Windows.Forms.Button
        Me.btnKontrolEt = New System.Windows.Forms.Button
        Me.btnCikis = New System.Windows.Forms.Button
        Me.btnUygula = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tbPgIrsaliye = New System.Windows.Forms.TabPage
        Me.pnlEvrak = New System.Windows.Forms.Panel
        Me.pnlSiparis = New System.Windows.Forms.Panel
        Me.txtIrsDepo = New System.Windows.Forms.TextBox
        Me.txtIrsDovizCinsi = New System.Windows.Forms.TextBox
        Me.txtIrsTarihi = New System.Windows.Forms.TextBox
        Me.txtIrsNo = New System.Windows.Forms.TextBox
        Me.lblIrsaliyeNo = New System.Windows.Forms.Label
        Me.lblIrsCariAdi = New System.Windows.Forms.Label
        Me.txtIrsCariAdi = New System.Windows.Forms.TextBox
        Me.lblIrsTarihi = New System.Windows.Forms.Label
        Me.lblIrsCariKodu = New System.Windows.Forms.Label
        Me.txtIrsCariKodu = New System.Windows.Forms.TextBox
        Me.lblIrsDoviz = New System.Windows.Forms.Label
        Me.lblIrsDepo = New System.Windows.Forms.Label
        Me.tbPgListe = New System.Windows.Forms.TabPage
        Me.pnlListeyeEkle = New System.Windows.Forms.Panel
        Me.grdListe = New System.Windows.Forms.DataGrid
        Me.grdTableStyle = New System.Windows.Forms.DataGridTableStyle
        Me.pnlIslemler = New System.Windows.Forms.Panel
        Me.btnGuncelle = New System.Windows.Forms.Button
        Me.btnCikar = New System.Windows.Forms.Button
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
        Me.inputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.pnlButton.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tbPgIrsaliye.SuspendLayout()
        Me.pnlEvrak.SuspendLayout()
        Me.pnlSiparis.SuspendLayout()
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
        Me.pnlButton.Controls.Add(Me.btnSec)
        Me.pnlButton.Controls.Add(Me.btnKontrolEt)
        Me.pnlButton.Controls.Add(Me.btnCikis)
        Me.pnlButton.Controls.Add(Me.btnUygula)
        Me.pnlButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButton.Location = New System.Drawing.Point(0, 297)
        Me.pnlButton.Name = "pnlButton"
        Me.pnlButton.Size = New System.Drawing.Size(240, 23)
        '
        'btnSec
        '
        Me.btnSec.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSec.Enabled = False
        Me.btnSec.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnSec.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnSec.Location = New System.Drawing.Point(151, 1)
        Me.btnSec.Name = "btnSec"
        Me.btnSec.Size = New System.Drawing.Size(43, 21)
        Me.btnSec.TabIndex = 9
        Me.btnSec.TabStop = False
        Me.btnSec.Text = "Seç"
        '
        'btnKontrolEt
        '
        Me.btnKontrolEt.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnKontrolEt.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnKontrolEt.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnKontrolEt.Location = New System.Drawing.Point(1, 1)
        Me.btnKontrolEt.Name = "btnKontrolEt"
        Me.btnKontrolEt.Size = New System.Drawing.Size(78, 21)
        Me.btnKontrolEt.TabIndex = 8
        Me.btnKontrolEt.TabStop = False
        Me.btnKontrolEt.Text = "Kontrol Et"
        '
        'btnCikis
        '
        Me.btnCikis.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnCikis.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnCikis.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnCikis.Location = New System.Drawing.Point(195, 1)
        Me.btnCikis.Name = "btnCikis"
        Me.btnCikis.Size = New System.Drawing.Size(43, 21)
        Me.btnCikis.TabIndex = 4
        Me.btnCikis.TabStop = False
        Me.btnCikis.Text = "Çıkış"
        '
        'btnUygula
        '
        Me.btnUygula.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnUygula.Enabled = False
        Me.btnUygula.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnUygula.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnUygula.Location = New System.Drawing.Point(80, 1)
        Me.btnUygula.Name = "btnUygula"
        Me.btnUygula.Size = New System.Drawing.Size(70, 21)
        Me.btnUygula.TabIndex = 2
        Me.btnUygula.TabStop = False
        Me.btnUygula.Text = "Uygula"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tbPgIrsaliye)
        Me.TabControl1.Controls.Add(Me.tbPgListe)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(240, 297)
        Me.TabControl1.TabIndex = 3
        '
        'tbPgIrsaliye
        '
        Me.tbPgIrsaliye.Controls.Add(Me.pnlEvrak)
        Me.tbPgIrsaliye.Location = New System.Drawing.Point(0, 0)
        Me.tbPgIrsaliye.Name = "tbPgIrsaliye"
        Me.tbPgIrsaliye.Size = New System.Drawing.Size(240, 274)
        Me.tbPgIrsaliye.Text = "İrsaliye"
        '
        'pnlEvrak
        '
        Me.pnlEvrak.BackColor = System.Drawing.Color.White
        Me.pnlEvrak.Controls.Add(Me.pnlSiparis)
        Me.pnlEvrak.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlEvrak.Location = New System.Drawing.Point(0, 0)
        Me.pnlEvrak.Name = "pnlEvrak"
        Me.pnlEvrak.Size = New System.Drawing.Size(240, 274)
        '
        'pnlSiparis
        '
        Me.pnlSiparis.BackColor = System.Drawing.Color.White
        Me.pnlSiparis.Controls.Add(Me.txtIrsDepo)
        Me.pnlSiparis.Controls.Add(Me.txtIrsDovizCinsi)
        Me.pnlSiparis.Controls.Add(Me.txtIrsTarihi)
        Me.pnlSiparis.Controls.Add(Me.txtIrsNo)
        Me.pnlSiparis.Controls.Add(Me.lblIrsaliyeNo)
        Me.pnlSiparis.Controls.Add(Me.lblIrsCariAdi)
        Me.pnlSiparis.Controls.Add(Me.txtIrsCariAdi)
        Me.pnlSiparis.Controls.Add(Me.lblIrsTarihi)
        Me.pnlSiparis.Controls.Add(Me.lblIrsCariKodu)
        Me.pnlSiparis.Controls.Add(Me.txtIrsCariKodu)
        Me.pnlSiparis.Controls.Add(Me.lblIrsDoviz)
        Me.pnlSiparis.Controls.Add(Me.lblIrsDepo)
        Me.pnlSiparis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSiparis.Enabled = False
        Me.pnlSiparis.Location = New System.Drawing.Point(0, 0)
        Me.pnlSiparis.Name = "pnlSiparis"
        Me.pnlSiparis.Size = New System.Drawing.Size(240, 274)
        '
        'txtIrsDepo
        '
        Me.txtIrsDepo.Location = New System.Drawing.Point(89, 144)
        Me.txtIrsDepo.Name = "txtIrsDepo"
        Me.txtIrsDepo.Size = New System.Drawing.Size(133, 21)
        Me.txtIrsDepo.TabIndex = 81
        '
        'txtIrsDovizCinsi
        '
        Me.txtIrsDovizCinsi.Location = New System.Drawing.Point(89, 117)
        Me.txtIrsDovizCinsi.Name = "txtIrsDovizCinsi"
        Me.txtIrsDovizCinsi.Size = New System.Drawing.Size(133, 21)
        Me.txtIrsDovizCinsi.TabIndex = 80
        '
        'txtIrsTarihi
        '
        Me.txtIrsTarihi.Location = New System.Drawing.Point(89, 36)
        Me.txtIrsTarihi.Name = "txtIrsTarihi"
        Me.txtIrsTarihi.Size = New System.Drawing.Size(133, 21)
        Me.txtIrsTarihi.TabIndex = 79
        '
        'txtIrsNo
        '
        Me.txtIrsNo.Location = New System.Drawing.Point(89, 9)
        Me.txtIrsNo.MaxLength = 4
        Me.txtIrsNo.Name = "txtIrsNo"
        Me.txtIrsNo.Size = New System.Drawing.Size(133, 21)
        Me.txtIrsNo.TabIndex = 71
        '
        'lblIrsaliyeNo
        '
        Me.lblIrsaliyeNo.Location = New System.Drawing.Point(7, 10)
        Me.lblIrsaliyeNo.Name = "lblIrsaliyeNo"
        Me.lblIrsaliyeNo.Size = New System.Drawing.Size(78, 21)
        Me.lblIrsaliyeNo.Text = "İrsaliye No"
        '
        'lblIrsCariAdi
        '
        Me.lblIrsCariAdi.Location = New System.Drawing.Point(7, 90)
        Me.lblIrsCariAdi.Name = "lblIrsCariAdi"
        Me.lblIrsCariAdi.Size = New System.Drawing.Size(78, 21)
        Me.lblIrsCariAdi.Text = "Cari İsmi"
        '
        'txtIrsCariAdi
        '
        Me.txtIrsCariAdi.Location = New System.Drawing.Point(89, 90)
        Me.txtIrsCariAdi.Name = "txtIrsCariAdi"
        Me.txtIrsCariAdi.Size = New System.Drawing.Size(133, 21)
        Me.txtIrsCariAdi.TabIndex = 70
        '
        'lblIrsTarihi
        '
        Me.lblIrsTarihi.BackColor = System.Drawing.Color.White
        Me.lblIrsTarihi.Location = New System.Drawing.Point(7, 36)
        Me.lblIrsTarihi.Name = "lblIrsTarihi"
        Me.lblIrsTarihi.Size = New System.Drawing.Size(82, 21)
        Me.lblIrsTarihi.Text = "İrsaliye Tarihi"
        '
        'lblIrsCariKodu
        '
        Me.lblIrsCariKodu.Location = New System.Drawing.Point(7, 63)
        Me.lblIrsCariKodu.Name = "lblIrsCariKodu"
        Me.lblIrsCariKodu.Size = New System.Drawing.Size(78, 21)
        Me.lblIrsCariKodu.Text = "Cari Kodu"
        '
        'txtIrsCariKodu
        '
        Me.txtIrsCariKodu.Location = New System.Drawing.Point(89, 63)
        Me.txtIrsCariKodu.Name = "txtIrsCariKodu"
        Me.txtIrsCariKodu.Size = New System.Drawing.Size(133, 21)
        Me.txtIrsCariKodu.TabIndex = 66
        '
        'lblIrsDoviz
        '
        Me.lblIrsDoviz.Location = New System.Drawing.Point(7, 117)
        Me.lblIrsDoviz.Name = "lblIrsDoviz"
        Me.lblIrsDoviz.Size = New System.Drawing.Size(78, 21)
        Me.lblIrsDoviz.Text = "Döviz Cinsi"
        '
        'lblIrsDepo
        '
        Me.lblIrsDepo.Location = New System.Drawing.Point(7, 144)
        Me.lblIrsDepo.Name = "lblIrsDepo"
        Me.lblIrsDepo.Size = New System.Drawing.Size(78, 21)
        Me.lblIrsDepo.Text = "Depo"
        '
        'tbPgListe
        '
        Me.tbPgListe.Controls.Add(Me.pnlListeyeEkle)
        Me.tbPgListe.Location = New System.Drawing.Point(0, 0)
        Me.tbPgListe.Name = "tbPgListe"
        Me.tbPgListe.Size = New System.Drawing.Size(240, 274)
        Me.tbPgListe.Text = "Fark Listesi"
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
        Me.pnlListeyeEkle.Size = New System.Drawing.Size(240, 274)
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
        Me.grdListe.Size = New System.Drawing.Size(240, 184)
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
        Me.pnlIslemler.Controls.Add(Me.btnGuncelle)
        Me.pnlIslemler.Controls.Add(Me.btnCikar)
        Me.pnlIslemler.Controls.Add(Me.btnEkle)
        Me.pnlIslemler.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlIslemler.Location = New System.Drawing.Point(0, 68)
        Me.pnlIslemler.Name = "pnlIslemler"
        Me.pnlIslemler.Size = New System.Drawing.Size(240, 22)
        Me.pnlIslemler.Visible = False
        '
        'btnGuncelle
        '
        Me.btnGuncelle.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnGuncelle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnGuncelle.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnGuncelle.Location = New System.Drawing.Point(171, 0)
        Me.btnGuncelle.Name = "btnGuncelle"
        Me.btnGuncelle.Size = New System.Drawing.Size(64, 21)
        Me.btnGuncelle.TabIndex = 41
        Me.btnGuncelle.TabStop = False
        Me.btnGuncelle.Text = "Günc.(F2)"
        '
        'btnCikar
        '
        Me.btnCikar.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnCikar.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnCikar.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnCikar.Location = New System.Drawing.Point(106, 0)
        Me.btnCikar.Name = "btnCikar"
        Me.btnCikar.Size = New System.Drawing.Size(64, 21)
        Me.btnCikar.TabIndex = 40
        Me.btnCikar.TabStop = False
        Me.btnCikar.Text = "Çıkar (Ent)"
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
        Me.btnEkle.Text = "Ekle (F1)"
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
        Me.pnlMiktar.Size = New System.Drawing.Size(240, 24)
        Me.pnlMiktar.Visible = False
        '
        'cmbBirim
        '
        Me.cmbBirim.Location = New System.Drawing.Point(106, 0)
        Me.cmbBirim.Name = "cmbBirim"
        Me.cmbBirim.Size = New System.Drawing.Size(64, 22)
        Me.cmbBirim.TabIndex = 40
        '
        'lblOncekiMiktar
        '
        Me.lblOncekiMiktar.ForeColor = System.Drawing.Color.Red
        Me.lblOncekiMiktar.Location = New System.Drawing.Point(173, 2)
        Me.lblOncekiMiktar.Name = "lblOncekiMiktar"
        Me.lblOncekiMiktar.Size = New System.Drawing.Size(63, 17)
        '
        'txtMiktar
        '
        Me.txtMiktar.AcceptsReturn = True
        Me.txtMiktar.Location = New System.Drawing.Point(45, 0)
        Me.txtMiktar.MaxLength = 18
        Me.txtMiktar.Name = "txtMiktar"
        Me.txtMiktar.Size = New System.Drawing.Size(60, 21)
        Me.txtMiktar.TabIndex = 10
        Me.txtMiktar.Text = "0"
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
        Me.pnlBarkod.Size = New System.Drawing.Size(240, 44)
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
        'frm_SiparisIrsaliyeFark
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
        Me.Name = "frm_SiparisIrsaliyeFark"
        Me.Text = "İrsaliye Düzelt"
        Me.TopMost = True
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlButton.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.tbPgIrsaliye.ResumeLayout(False)
        Me.pnlEvrak.ResumeLayout(False)
        Me.pnlSiparis.ResumeLayout(False)
        Me.tbPgListe.ResumeLayout(False)
        Me.pnlListeyeEkle.ResumeLayout(False)
        Me.pnlIslemler.ResumeLayout(False)
        Me.pnlMiktar.ResumeLayout(False)
        Me.pnlBarkod.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    Friend WithEvents btnKontrolEt As System.Windows.Forms.Button
    Friend WithEvents btnCikis As System.Windows.Forms.Button
    Friend WithEvents btnUygula As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents pnlEvrak As System.Windows.Forms.Panel
    Friend WithEvents pnlSiparis As System.Windows.Forms.Panel
    Friend WithEvents tbPgIrsaliye As System.Windows.Forms.TabPage
    Friend WithEvents tbPgListe As System.Windows.Forms.TabPage
    Friend WithEvents pnlListeyeEkle As System.Windows.Forms.Panel
    Friend WithEvents grdListe As System.Windows.Forms.DataGrid
    Friend WithEvents grdTableStyle As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents pnlIslemler As System.Windows.Forms.Panel
    Friend WithEvents btnCikar As System.Windows.Forms.Button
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
    Friend WithEvents lblIrsaliyeNo As System.Windows.Forms.Label
    Friend WithEvents lblIrsCariAdi As System.Windows.Forms.Label
    Friend WithEvents txtIrsCariAdi As System.Windows.Forms.TextBox
    Friend WithEvents lblIrsTarihi As System.Windows.Forms.Label
    Friend WithEvents lblIrsCariKodu As System.Windows.Forms.Label
    Friend WithEvents txtIrsCariKodu As System.Windows.Forms.TextBox
    Friend WithEvents lblIrsDoviz As System.Windows.Forms.Label
    Friend WithEvents lblIrsDepo As System.Windows.Forms.Label
    Friend WithEvents txtIrsDepo As System.Windows.Forms.TextBox
    Friend WithEvents txtIrsDovizCinsi As System.Windows.Forms.TextBox
    Friend WithEvents txtIrsTarihi As System.Windows.Forms.TextBox
    Friend WithEvents btnSec As System.Windows.Forms.Button
    Friend WithEvents btnGuncelle As System.Windows.Forms.Button
    Friend WithEvents inputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
End Class
End Namespace
