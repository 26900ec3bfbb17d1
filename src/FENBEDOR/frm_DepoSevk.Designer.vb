Option Strict On
Option Explicit On 
Namespace FENBEDOR
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frm_DepoSevk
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
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.pnlButton = New System.Windows.Forms.Panel
        Me.btnSatirSil = New System.Windows.Forms.Button
        Me.btnYazdir = New System.Windows.Forms.Button
        Me.btnCikis = New System.Windows.Forms.Button
        Me.btnYeni = New System.Windows.Forms.Button
        Me.btnSakla = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tbPgEvrak = New System.Windows.Forms.TabPage
        Me.pnlEvrakSil = New System.Windows.Forms.Panel
        Me.btnEvrakSil = New System.Windows.Forms.Button
        Me.pnlEvrak = New System.Windows.Forms.Panel
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtTalepNo = New System.Windows.Forms.TextBox
        Me.lblDurum = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblEvrakNo = New System.Windows.Forms.Label
        Me.txtEvrakNo = New System.Windows.Forms.TextBox
        Me.cmbHedefDepo = New System.Windows.Forms.ComboBox
        Me.cmbKaynakDepo = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.dtpBelgeTarihi = New System.Windows.Forms.DateTimePicker
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.dtpTarih = New System.Windows.Forms.DateTimePicker
        Me.txtBelgeNo = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.tbPgListe = New System.Windows.Forms.TabPage
        Me.pnlListeyeEkle = New System.Windows.Forms.Panel
        Me.grdListe = New System.Windows.Forms.DataGrid
        Me.grdTableStyle = New System.Windows.Forms.DataGridTableStyle
        Me.pnlMiktar = New System.Windows.Forms.Panel
        Me.cmbBirim = New System.Windows.Forms.ComboBox
        Me.txtMiktar = New System.Windows.Forms.TextBox
        Me.btnEkle = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.pnlNeden = New System.Windows.Forms.Panel
        Me.cmbNeden = New System.Windows.Forms.ComboBox
        Me.lblNeden = New System.Windows.Forms.Label
        Me.pnlPartiLot = New System.Windows.Forms.Panel
        Me.txtLot = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtParti = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlBarkod = New System.Windows.Forms.Panel
        Me.chkMiktar = New System.Windows.Forms.CheckBox
        Me.txtBarkod = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.inputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.pnlButton.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tbPgEvrak.SuspendLayout()
        Me.pnlEvrakSil.SuspendLayout()
        Me.pnlEvrak.SuspendLayout()
        Me.tbPgListe.SuspendLayout()
        Me.pnlListeyeEkle.SuspendLayout()
        Me.pnlMiktar.SuspendLayout()
        Me.pnlNeden.SuspendLayout()
        Me.pnlPartiLot.SuspendLayout()
        Me.pnlBarkod.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlButton
        '
        Me.pnlButton.BackColor = System.Drawing.Color.White
        Me.pnlButton.Controls.Add(Me.btnSatirSil)
        Me.pnlButton.Controls.Add(Me.btnYazdir)
        Me.pnlButton.Controls.Add(Me.btnCikis)
        Me.pnlButton.Controls.Add(Me.btnYeni)
        Me.pnlButton.Controls.Add(Me.btnSakla)
        Me.pnlButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButton.Location = New System.Drawing.Point(0, 297)
        Me.pnlButton.Name = "pnlButton"
        Me.pnlButton.Size = New System.Drawing.Size(240, 23)
        '
        'btnSatirSil
        '
        Me.btnSatirSil.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSatirSil.Enabled = False
        Me.btnSatirSil.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnSatirSil.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnSatirSil.Location = New System.Drawing.Point(47, 1)
        Me.btnSatirSil.Name = "btnSatirSil"
        Me.btnSatirSil.Size = New System.Drawing.Size(54, 21)
        Me.btnSatirSil.TabIndex = 7
        Me.btnSatirSil.TabStop = False
        Me.btnSatirSil.Text = "Satır Sil"
        '
        'btnYazdir
        '
        Me.btnYazdir.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnYazdir.Enabled = False
        Me.btnYazdir.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnYazdir.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnYazdir.Location = New System.Drawing.Point(150, 1)
        Me.btnYazdir.Name = "btnYazdir"
        Me.btnYazdir.Size = New System.Drawing.Size(50, 21)
        Me.btnYazdir.TabIndex = 5
        Me.btnYazdir.TabStop = False
        Me.btnYazdir.Text = "Yazdır"
        '
        'btnCikis
        '
        Me.btnCikis.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCikis.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnCikis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnCikis.Location = New System.Drawing.Point(201, 1)
        Me.btnCikis.Name = "btnCikis"
        Me.btnCikis.Size = New System.Drawing.Size(37, 21)
        Me.btnCikis.TabIndex = 3
        Me.btnCikis.TabStop = False
        Me.btnCikis.Text = "Çıkış"
        '
        'btnYeni
        '
        Me.btnYeni.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnYeni.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnYeni.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnYeni.Location = New System.Drawing.Point(2, 1)
        Me.btnYeni.Name = "btnYeni"
        Me.btnYeni.Size = New System.Drawing.Size(44, 21)
        Me.btnYeni.TabIndex = 2
        Me.btnYeni.TabStop = False
        Me.btnYeni.Text = "Yeni"
        '
        'btnSakla
        '
        Me.btnSakla.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSakla.Enabled = False
        Me.btnSakla.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnSakla.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnSakla.Location = New System.Drawing.Point(102, 1)
        Me.btnSakla.Name = "btnSakla"
        Me.btnSakla.Size = New System.Drawing.Size(47, 21)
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
        Me.TabControl1.Size = New System.Drawing.Size(240, 297)
        Me.TabControl1.TabIndex = 0
        '
        'tbPgEvrak
        '
        Me.tbPgEvrak.Controls.Add(Me.pnlEvrakSil)
        Me.tbPgEvrak.Controls.Add(Me.pnlEvrak)
        Me.tbPgEvrak.Location = New System.Drawing.Point(0, 0)
        Me.tbPgEvrak.Name = "tbPgEvrak"
        Me.tbPgEvrak.Size = New System.Drawing.Size(240, 274)
        Me.tbPgEvrak.Text = "Evrak Bilgileri"
        '
        'pnlEvrakSil
        '
        Me.pnlEvrakSil.BackColor = System.Drawing.Color.White
        Me.pnlEvrakSil.Controls.Add(Me.btnEvrakSil)
        Me.pnlEvrakSil.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlEvrakSil.Location = New System.Drawing.Point(0, 251)
        Me.pnlEvrakSil.Name = "pnlEvrakSil"
        Me.pnlEvrakSil.Size = New System.Drawing.Size(240, 23)
        '
        'btnEvrakSil
        '
        Me.btnEvrakSil.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnEvrakSil.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnEvrakSil.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnEvrakSil.Location = New System.Drawing.Point(2, 0)
        Me.btnEvrakSil.Name = "btnEvrakSil"
        Me.btnEvrakSil.Size = New System.Drawing.Size(69, 21)
        Me.btnEvrakSil.TabIndex = 1
        Me.btnEvrakSil.TabStop = False
        Me.btnEvrakSil.Text = "Evrak Sil"
        '
        'pnlEvrak
        '
        Me.pnlEvrak.BackColor = System.Drawing.Color.White
        Me.pnlEvrak.Controls.Add(Me.Label9)
        Me.pnlEvrak.Controls.Add(Me.txtTalepNo)
        Me.pnlEvrak.Controls.Add(Me.lblDurum)
        Me.pnlEvrak.Controls.Add(Me.Label8)
        Me.pnlEvrak.Controls.Add(Me.lblEvrakNo)
        Me.pnlEvrak.Controls.Add(Me.txtEvrakNo)
        Me.pnlEvrak.Controls.Add(Me.cmbHedefDepo)
        Me.pnlEvrak.Controls.Add(Me.cmbKaynakDepo)
        Me.pnlEvrak.Controls.Add(Me.Label6)
        Me.pnlEvrak.Controls.Add(Me.Label5)
        Me.pnlEvrak.Controls.Add(Me.dtpBelgeTarihi)
        Me.pnlEvrak.Controls.Add(Me.Label4)
        Me.pnlEvrak.Controls.Add(Me.Label3)
        Me.pnlEvrak.Controls.Add(Me.dtpTarih)
        Me.pnlEvrak.Controls.Add(Me.txtBelgeNo)
        Me.pnlEvrak.Controls.Add(Me.Label2)
        Me.pnlEvrak.Location = New System.Drawing.Point(0, 0)
        Me.pnlEvrak.Name = "pnlEvrak"
        Me.pnlEvrak.Size = New System.Drawing.Size(240, 250)
        '
        'Label9
        '
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(7, 32)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(54, 21)
        Me.Label9.Text = "Talep No"
        '
        'txtTalepNo
        '
        Me.txtTalepNo.Location = New System.Drawing.Point(92, 32)
        Me.txtTalepNo.Name = "txtTalepNo"
        Me.txtTalepNo.Size = New System.Drawing.Size(104, 21)
        Me.txtTalepNo.TabIndex = 2
        '
        'lblDurum
        '
        Me.lblDurum.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblDurum.Location = New System.Drawing.Point(55, 184)
        Me.lblDurum.Name = "lblDurum"
        Me.lblDurum.Size = New System.Drawing.Size(173, 21)
        Me.lblDurum.Text = "Yeni Fiş"
        '
        'Label8
        '
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(7, 184)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(50, 21)
        Me.Label8.Text = "Durum :"
        '
        'lblEvrakNo
        '
        Me.lblEvrakNo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblEvrakNo.Location = New System.Drawing.Point(7, 8)
        Me.lblEvrakNo.Name = "lblEvrakNo"
        Me.lblEvrakNo.Size = New System.Drawing.Size(54, 21)
        Me.lblEvrakNo.Text = "Evrak No"
        Me.lblEvrakNo.Visible = False
        '
        'txtEvrakNo
        '
        Me.txtEvrakNo.Location = New System.Drawing.Point(92, 8)
        Me.txtEvrakNo.Name = "txtEvrakNo"
        Me.txtEvrakNo.Size = New System.Drawing.Size(104, 21)
        Me.txtEvrakNo.TabIndex = 1
        Me.txtEvrakNo.Visible = False
        '
        'cmbHedefDepo
        '
        Me.cmbHedefDepo.Location = New System.Drawing.Point(92, 105)
        Me.cmbHedefDepo.Name = "cmbHedefDepo"
        Me.cmbHedefDepo.Size = New System.Drawing.Size(133, 22)
        Me.cmbHedefDepo.TabIndex = 5
        '
        'cmbKaynakDepo
        '
        Me.cmbKaynakDepo.Location = New System.Drawing.Point(92, 81)
        Me.cmbKaynakDepo.Name = "cmbKaynakDepo"
        Me.cmbKaynakDepo.Size = New System.Drawing.Size(133, 22)
        Me.cmbKaynakDepo.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(7, 105)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(76, 21)
        Me.Label6.Text = "Hedef Depo"
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(7, 81)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 21)
        Me.Label5.Text = "Kaynak Depo"
        '
        'dtpBelgeTarihi
        '
        Me.dtpBelgeTarihi.CustomFormat = "dd.MM.yyyy"
        Me.dtpBelgeTarihi.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpBelgeTarihi.Location = New System.Drawing.Point(92, 153)
        Me.dtpBelgeTarihi.Name = "dtpBelgeTarihi"
        Me.dtpBelgeTarihi.Size = New System.Drawing.Size(104, 22)
        Me.dtpBelgeTarihi.TabIndex = 7
        Me.dtpBelgeTarihi.Value = New Date(2006, 6, 28, 0, 0, 0, 0)
        Me.dtpBelgeTarihi.Visible = False
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(7, 153)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(79, 21)
        Me.Label4.Text = "Belge Tarihi"
        Me.Label4.Visible = False
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(7, 130)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 21)
        Me.Label3.Text = "Belge No"
        Me.Label3.Visible = False
        '
        'dtpTarih
        '
        Me.dtpTarih.CustomFormat = "dd.MM.yyyy"
        Me.dtpTarih.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpTarih.Location = New System.Drawing.Point(92, 57)
        Me.dtpTarih.Name = "dtpTarih"
        Me.dtpTarih.Size = New System.Drawing.Size(104, 22)
        Me.dtpTarih.TabIndex = 3
        Me.dtpTarih.Value = New Date(2006, 6, 28, 0, 0, 0, 0)
        '
        'txtBelgeNo
        '
        Me.txtBelgeNo.Location = New System.Drawing.Point(92, 130)
        Me.txtBelgeNo.MaxLength = 8
        Me.txtBelgeNo.Name = "txtBelgeNo"
        Me.txtBelgeNo.Size = New System.Drawing.Size(104, 21)
        Me.txtBelgeNo.TabIndex = 6
        Me.txtBelgeNo.Visible = False
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(7, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 21)
        Me.Label2.Text = "Tarih"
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
        Me.pnlListeyeEkle.Controls.Add(Me.pnlNeden)
        Me.pnlListeyeEkle.Controls.Add(Me.pnlPartiLot)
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
        Me.grdListe.Location = New System.Drawing.Point(0, 140)
        Me.grdListe.Name = "grdListe"
        Me.grdListe.RowHeadersVisible = False
        Me.grdListe.Size = New System.Drawing.Size(240, 134)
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
        Me.pnlMiktar.Location = New System.Drawing.Point(0, 116)
        Me.pnlMiktar.Name = "pnlMiktar"
        Me.pnlMiktar.Size = New System.Drawing.Size(240, 24)
        '
        'cmbBirim
        '
        Me.cmbBirim.Location = New System.Drawing.Point(110, 0)
        Me.cmbBirim.Name = "cmbBirim"
        Me.cmbBirim.Size = New System.Drawing.Size(71, 22)
        Me.cmbBirim.TabIndex = 14
        '
        'txtMiktar
        '
        Me.txtMiktar.AcceptsReturn = True
        Me.txtMiktar.Location = New System.Drawing.Point(47, 0)
        Me.txtMiktar.MaxLength = 18
        Me.txtMiktar.Name = "txtMiktar"
        Me.txtMiktar.Size = New System.Drawing.Size(62, 21)
        Me.txtMiktar.TabIndex = 13
        Me.txtMiktar.Text = "1"
        '
        'btnEkle
        '
        Me.btnEkle.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnEkle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnEkle.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnEkle.Location = New System.Drawing.Point(182, 0)
        Me.btnEkle.Name = "btnEkle"
        Me.btnEkle.Size = New System.Drawing.Size(42, 21)
        Me.btnEkle.TabIndex = 15
        Me.btnEkle.TabStop = False
        Me.btnEkle.Text = "Ekle"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(43, 19)
        Me.Label10.Text = "Miktar"
        '
        'pnlNeden
        '
        Me.pnlNeden.BackColor = System.Drawing.Color.White
        Me.pnlNeden.Controls.Add(Me.cmbNeden)
        Me.pnlNeden.Controls.Add(Me.lblNeden)
        Me.pnlNeden.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlNeden.Enabled = False
        Me.pnlNeden.Location = New System.Drawing.Point(0, 92)
        Me.pnlNeden.Name = "pnlNeden"
        Me.pnlNeden.Size = New System.Drawing.Size(240, 24)
        '
        'cmbNeden
        '
        Me.cmbNeden.Location = New System.Drawing.Point(47, 0)
        Me.cmbNeden.Name = "cmbNeden"
        Me.cmbNeden.Size = New System.Drawing.Size(177, 22)
        Me.cmbNeden.TabIndex = 12
        '
        'lblNeden
        '
        Me.lblNeden.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNeden.Location = New System.Drawing.Point(4, 1)
        Me.lblNeden.Name = "lblNeden"
        Me.lblNeden.Size = New System.Drawing.Size(43, 17)
        Me.lblNeden.Text = "Neden"
        '
        'pnlPartiLot
        '
        Me.pnlPartiLot.BackColor = System.Drawing.Color.White
        Me.pnlPartiLot.Controls.Add(Me.txtLot)
        Me.pnlPartiLot.Controls.Add(Me.Label7)
        Me.pnlPartiLot.Controls.Add(Me.txtParti)
        Me.pnlPartiLot.Controls.Add(Me.Label1)
        Me.pnlPartiLot.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPartiLot.Location = New System.Drawing.Point(0, 44)
        Me.pnlPartiLot.Name = "pnlPartiLot"
        Me.pnlPartiLot.Size = New System.Drawing.Size(240, 48)
        Me.pnlPartiLot.Visible = False
        '
        'txtLot
        '
        Me.txtLot.AcceptsReturn = True
        Me.txtLot.Location = New System.Drawing.Point(47, 24)
        Me.txtLot.MaxLength = 3
        Me.txtLot.Name = "txtLot"
        Me.txtLot.Size = New System.Drawing.Size(177, 21)
        Me.txtLot.TabIndex = 11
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
        Me.txtParti.Location = New System.Drawing.Point(47, 0)
        Me.txtParti.MaxLength = 5
        Me.txtParti.Name = "txtParti"
        Me.txtParti.Size = New System.Drawing.Size(177, 21)
        Me.txtParti.TabIndex = 10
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
        Me.pnlBarkod.Controls.Add(Me.chkMiktar)
        Me.pnlBarkod.Controls.Add(Me.txtBarkod)
        Me.pnlBarkod.Controls.Add(Me.Label15)
        Me.pnlBarkod.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlBarkod.Location = New System.Drawing.Point(0, 0)
        Me.pnlBarkod.Name = "pnlBarkod"
        Me.pnlBarkod.Size = New System.Drawing.Size(240, 44)
        '
        'chkMiktar
        '
        Me.chkMiktar.Location = New System.Drawing.Point(47, 3)
        Me.chkMiktar.Name = "chkMiktar"
        Me.chkMiktar.Size = New System.Drawing.Size(175, 17)
        Me.chkMiktar.TabIndex = 8
        Me.chkMiktar.TabStop = False
        Me.chkMiktar.Text = "Miktar otomatik 1 eklensin"
        '
        'txtBarkod
        '
        Me.txtBarkod.AcceptsReturn = True
        Me.txtBarkod.Location = New System.Drawing.Point(47, 20)
        Me.txtBarkod.MaxLength = 13
        Me.txtBarkod.Name = "txtBarkod"
        Me.txtBarkod.Size = New System.Drawing.Size(177, 21)
        Me.txtBarkod.TabIndex = 9
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(4, 20)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(43, 19)
        Me.Label15.Text = "Barkod"
        '
        'frm_DepoSevk
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(240, 320)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.pnlButton)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(0, 0)
        Me.MinimizeBox = False
        Me.Name = "frm_DepoSevk"
        Me.Tag = "frm_DepoSevk"
        Me.Text = "Depolararası Sevk Fişi"
        Me.TopMost = True
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlButton.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.tbPgEvrak.ResumeLayout(False)
        Me.pnlEvrakSil.ResumeLayout(False)
        Me.pnlEvrak.ResumeLayout(False)
        Me.tbPgListe.ResumeLayout(False)
        Me.pnlListeyeEkle.ResumeLayout(False)
        Me.pnlMiktar.ResumeLayout(False)
        Me.pnlNeden.ResumeLayout(False)
        Me.pnlPartiLot.ResumeLayout(False)
        Me.pnlBarkod.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    Friend WithEvents btnYazdir As System.Windows.Forms.Button
    Friend WithEvents btnCikis As System.Windows.Forms.Button
    Friend WithEvents btnYeni As System.Windows.Forms.Button
    Friend WithEvents btnSakla As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tbPgEvrak As System.Windows.Forms.TabPage
    Friend WithEvents pnlEvrak As System.Windows.Forms.Panel
    Friend WithEvents lblEvrakNo As System.Windows.Forms.Label
    Friend WithEvents txtEvrakNo As System.Windows.Forms.TextBox
    Friend WithEvents cmbHedefDepo As System.Windows.Forms.ComboBox
    Friend WithEvents cmbKaynakDepo As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dtpBelgeTarihi As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dtpTarih As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtBelgeNo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbPgListe As System.Windows.Forms.TabPage
    Friend WithEvents pnlListeyeEkle As System.Windows.Forms.Panel
    Friend WithEvents grdListe As System.Windows.Forms.DataGrid
    Friend WithEvents pnlMiktar As System.Windows.Forms.Panel
    Friend WithEvents txtMiktar As System.Windows.Forms.TextBox
    Friend WithEvents btnEkle As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtLot As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtParti As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents pnlBarkod As System.Windows.Forms.Panel
    Friend WithEvents txtBarkod As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents grdTableStyle As System.Windows.Forms.DataGridTableStyle
    Private WithEvents pnlPartiLot As System.Windows.Forms.Panel
    Friend WithEvents inputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents btnSatirSil As System.Windows.Forms.Button
    Friend WithEvents pnlEvrakSil As System.Windows.Forms.Panel
    Friend WithEvents btnEvrakSil As System.Windows.Forms.Button
    Friend WithEvents lblDurum As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbBirim As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtTalepNo As System.Windows.Forms.TextBox
    Friend WithEvents chkMiktar As System.Windows.Forms.CheckBox
    Friend WithEvents pnlNeden As System.Windows.Forms.Panel
    Friend WithEvents cmbNeden As System.Windows.Forms.ComboBox
    Friend WithEvents lblNeden As System.Windows.Forms.Label

End Class
End Namespace
