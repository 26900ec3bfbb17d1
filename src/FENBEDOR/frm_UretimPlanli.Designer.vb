Namespace FENBEDOR
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_UretimPlanli
#Region " Windows Form Designer generated code "


    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
Me.pnlIsEmri = New System.Windows.Forms.Panel
Me.txtIsEmri = New System.Windows.Forms.TextBox
Me.lblIsEmri = New System.Windows.Forms.Label
Me.lblTxtEvrakNo = New System.Windows.Forms.Label
Me.Label17 = New System.Windows.Forms.Label
Me.lblEvrakNo = New System.Windows.Forms.Label
Me.lblTxtEvrakSeri = New System.Windows.Forms.Label
Me.Label14 = New System.Windows.Forms.Label
Me.pnlTarih = New System.Windows.Forms.Panel
Me.lblTxtBirim = New System.Windows.Forms.Label
Me.Label4 = New System.Windows.Forms.Label
Me.lblTxtUrunMiktar = New System.Windows.Forms.Label
Me.Label3 = New System.Windows.Forms.Label
Me.dtpTarih = New System.Windows.Forms.DateTimePicker
Me.lblUrunMiktar = New System.Windows.Forms.Label
Me.lblTxtUrunAdi = New System.Windows.Forms.Label
Me.Label13 = New System.Windows.Forms.Label
Me.Label9 = New System.Windows.Forms.Label
Me.lblTxtDepo = New System.Windows.Forms.Label
Me.Label7 = New System.Windows.Forms.Label
Me.Label8 = New System.Windows.Forms.Label
Me.Label2 = New System.Windows.Forms.Label
Me.Label5 = New System.Windows.Forms.Label
Me.lblTxtUrunKodu = New System.Windows.Forms.Label
Me.Label10 = New System.Windows.Forms.Label
Me.pnlEvrakNo = New System.Windows.Forms.Panel
Me.Panel3 = New System.Windows.Forms.Panel
Me.pnlButton = New System.Windows.Forms.Panel
Me.btnCikis = New System.Windows.Forms.Button
Me.btnYeni = New System.Windows.Forms.Button
Me.TabControl1 = New System.Windows.Forms.TabControl
Me.tbPgEvrak = New System.Windows.Forms.TabPage
Me.tbPgListe = New System.Windows.Forms.TabPage
Me.pnlListeyeEkle = New System.Windows.Forms.Panel
Me.grdListe = New System.Windows.Forms.DataGrid
Me.grdTableStyle = New System.Windows.Forms.DataGridTableStyle
Me.lblStokAdi = New System.Windows.Forms.Label
Me.pnlKomut = New System.Windows.Forms.Panel
Me.txtKomut = New System.Windows.Forms.TextBox
Me.Label37 = New System.Windows.Forms.Label
Me.pnlMiktar = New System.Windows.Forms.Panel
Me.btnUygula = New System.Windows.Forms.Button
Me.cmbBirim = New System.Windows.Forms.ComboBox
Me.txtGercekMiktar = New System.Windows.Forms.TextBox
Me.Label34 = New System.Windows.Forms.Label
Me.inputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
Me.pnlIsEmri.SuspendLayout()
Me.pnlTarih.SuspendLayout()
Me.pnlEvrakNo.SuspendLayout()
Me.pnlButton.SuspendLayout()
Me.TabControl1.SuspendLayout()
Me.tbPgEvrak.SuspendLayout()
Me.tbPgListe.SuspendLayout()
Me.pnlListeyeEkle.SuspendLayout()
Me.pnlKomut.SuspendLayout()
Me.pnlMiktar.SuspendLayout()
Me.SuspendLayout()
'
'pnlIsEmri
'
Me.pnlIsEmri.BackColor = System.Drawing.Color.White
Me.pnlIsEmri.Controls.Add(Me.txtIsEmri)
Me.pnlIsEmri.Controls.Add(Me.lblIsEmri)
Me.pnlIsEmri.Dock = System.Windows.Forms.DockStyle.Top
Me.pnlIsEmri.Location = New System.Drawing.Point(0, 0)
Me.pnlIsEmri.Name = "pnlIsEmri"
Me.pnlIsEmri.Size = New System.Drawing.Size(240, 30)
'
'txtIsEmri
'
Me.txtIsEmri.BackColor = System.Drawing.Color.White
Me.txtIsEmri.Location = New System.Drawing.Point(90, 5)
Me.txtIsEmri.MaxLength = 13
Me.txtIsEmri.Name = "txtIsEmri"
Me.txtIsEmri.Size = New System.Drawing.Size(133, 21)
Me.txtIsEmri.TabIndex = 8
'
'lblIsEmri
'
Me.lblIsEmri.Location = New System.Drawing.Point(12, 6)
Me.lblIsEmri.Name = "lblIsEmri"
Me.lblIsEmri.Size = New System.Drawing.Size(76, 18)
Me.lblIsEmri.Text = "İş Emri"
'
'lblTxtEvrakNo
'
Me.lblTxtEvrakNo.ForeColor = System.Drawing.Color.Red
Me.lblTxtEvrakNo.Location = New System.Drawing.Point(130, 8)
Me.lblTxtEvrakNo.Name = "lblTxtEvrakNo"
Me.lblTxtEvrakNo.Size = New System.Drawing.Size(92, 19)
'
'Label17
'
Me.Label17.BackColor = System.Drawing.SystemColors.ControlText
Me.Label17.Location = New System.Drawing.Point(129, 7)
Me.Label17.Name = "Label17"
Me.Label17.Size = New System.Drawing.Size(94, 21)
'
'lblEvrakNo
'
Me.lblEvrakNo.Location = New System.Drawing.Point(12, 9)
Me.lblEvrakNo.Name = "lblEvrakNo"
Me.lblEvrakNo.Size = New System.Drawing.Size(54, 21)
Me.lblEvrakNo.Text = "Evrak No"
'
'lblTxtEvrakSeri
'
Me.lblTxtEvrakSeri.ForeColor = System.Drawing.Color.Red
Me.lblTxtEvrakSeri.Location = New System.Drawing.Point(91, 8)
Me.lblTxtEvrakSeri.Name = "lblTxtEvrakSeri"
Me.lblTxtEvrakSeri.Size = New System.Drawing.Size(36, 19)
'
'Label14
'
Me.Label14.BackColor = System.Drawing.SystemColors.ControlText
Me.Label14.Location = New System.Drawing.Point(90, 7)
Me.Label14.Name = "Label14"
Me.Label14.Size = New System.Drawing.Size(38, 21)
'
'pnlTarih
'
Me.pnlTarih.BackColor = System.Drawing.Color.White
Me.pnlTarih.Controls.Add(Me.lblTxtBirim)
Me.pnlTarih.Controls.Add(Me.Label4)
Me.pnlTarih.Controls.Add(Me.lblTxtUrunMiktar)
Me.pnlTarih.Controls.Add(Me.Label3)
Me.pnlTarih.Controls.Add(Me.dtpTarih)
Me.pnlTarih.Controls.Add(Me.lblUrunMiktar)
Me.pnlTarih.Controls.Add(Me.lblTxtUrunAdi)
Me.pnlTarih.Controls.Add(Me.Label13)
Me.pnlTarih.Controls.Add(Me.Label9)
Me.pnlTarih.Controls.Add(Me.lblTxtDepo)
Me.pnlTarih.Controls.Add(Me.Label7)
Me.pnlTarih.Controls.Add(Me.Label8)
Me.pnlTarih.Controls.Add(Me.Label2)
Me.pnlTarih.Controls.Add(Me.Label5)
Me.pnlTarih.Controls.Add(Me.lblTxtUrunKodu)
Me.pnlTarih.Controls.Add(Me.Label10)
Me.pnlTarih.Dock = System.Windows.Forms.DockStyle.Top
Me.pnlTarih.Location = New System.Drawing.Point(0, 30)
Me.pnlTarih.Name = "pnlTarih"
Me.pnlTarih.Size = New System.Drawing.Size(240, 155)
'
'lblTxtBirim
'
Me.lblTxtBirim.ForeColor = System.Drawing.Color.Red
Me.lblTxtBirim.Location = New System.Drawing.Point(158, 133)
Me.lblTxtBirim.Name = "lblTxtBirim"
Me.lblTxtBirim.Size = New System.Drawing.Size(64, 19)
'
'Label4
'
Me.Label4.BackColor = System.Drawing.SystemColors.ControlText
Me.Label4.Location = New System.Drawing.Point(157, 132)
Me.Label4.Name = "Label4"
Me.Label4.Size = New System.Drawing.Size(66, 21)
'
'lblTxtUrunMiktar
'
Me.lblTxtUrunMiktar.ForeColor = System.Drawing.Color.Red
Me.lblTxtUrunMiktar.Location = New System.Drawing.Point(91, 133)
Me.lblTxtUrunMiktar.Name = "lblTxtUrunMiktar"
Me.lblTxtUrunMiktar.Size = New System.Drawing.Size(64, 19)
'
'Label3
'
Me.Label3.BackColor = System.Drawing.SystemColors.ControlText
Me.Label3.Location = New System.Drawing.Point(90, 132)
Me.Label3.Name = "Label3"
Me.Label3.Size = New System.Drawing.Size(66, 21)
'
'dtpTarih
'
Me.dtpTarih.CustomFormat = "dd.MM.yyyy"
Me.dtpTarih.Format = System.Windows.Forms.DateTimePickerFormat.Custom
Me.dtpTarih.Location = New System.Drawing.Point(90, 1)
Me.dtpTarih.Name = "dtpTarih"
Me.dtpTarih.Size = New System.Drawing.Size(133, 22)
Me.dtpTarih.TabIndex = 96
Me.dtpTarih.Value = New Date(2006, 6, 28, 0, 0, 0, 0)
'
'lblUrunMiktar
'
Me.lblUrunMiktar.Location = New System.Drawing.Point(12, 132)
Me.lblUrunMiktar.Name = "lblUrunMiktar"
Me.lblUrunMiktar.Size = New System.Drawing.Size(76, 19)
Me.lblUrunMiktar.Text = "Ürün Miktarı"
'
'lblTxtUrunAdi
'
Me.lblTxtUrunAdi.ForeColor = System.Drawing.Color.Red
Me.lblTxtUrunAdi.Location = New System.Drawing.Point(91, 69)
Me.lblTxtUrunAdi.Name = "lblTxtUrunAdi"
Me.lblTxtUrunAdi.Size = New System.Drawing.Size(131, 61)
'
'Label13
'
Me.Label13.BackColor = System.Drawing.SystemColors.ControlText
Me.Label13.Location = New System.Drawing.Point(90, 68)
Me.Label13.Name = "Label13"
Me.Label13.Size = New System.Drawing.Size(133, 63)
'
'Label9
'
Me.Label9.Location = New System.Drawing.Point(12, 69)
Me.Label9.Name = "Label9"
Me.Label9.Size = New System.Drawing.Size(76, 21)
Me.Label9.Text = "Ürün Adı"
'
'lblTxtDepo
'
Me.lblTxtDepo.ForeColor = System.Drawing.Color.Red
Me.lblTxtDepo.Location = New System.Drawing.Point(91, 25)
Me.lblTxtDepo.Name = "lblTxtDepo"
Me.lblTxtDepo.Size = New System.Drawing.Size(131, 19)
'
'Label7
'
Me.Label7.BackColor = System.Drawing.SystemColors.ControlText
Me.Label7.Location = New System.Drawing.Point(90, 24)
Me.Label7.Name = "Label7"
Me.Label7.Size = New System.Drawing.Size(133, 21)
'
'Label8
'
Me.Label8.Location = New System.Drawing.Point(12, 47)
Me.Label8.Name = "Label8"
Me.Label8.Size = New System.Drawing.Size(67, 21)
Me.Label8.Text = "Ürün Kodu"
'
'Label2
'
Me.Label2.Location = New System.Drawing.Point(12, 6)
Me.Label2.Name = "Label2"
Me.Label2.Size = New System.Drawing.Size(54, 18)
Me.Label2.Text = "Tarih"
'
'Label5
'
Me.Label5.Location = New System.Drawing.Point(12, 25)
Me.Label5.Name = "Label5"
Me.Label5.Size = New System.Drawing.Size(72, 21)
Me.Label5.Text = "Sevk.Depo"
'
'lblTxtUrunKodu
'
Me.lblTxtUrunKodu.ForeColor = System.Drawing.Color.Red
Me.lblTxtUrunKodu.Location = New System.Drawing.Point(91, 47)
Me.lblTxtUrunKodu.Name = "lblTxtUrunKodu"
Me.lblTxtUrunKodu.Size = New System.Drawing.Size(131, 19)
'
'Label10
'
Me.Label10.BackColor = System.Drawing.SystemColors.ControlText
Me.Label10.Location = New System.Drawing.Point(90, 46)
Me.Label10.Name = "Label10"
Me.Label10.Size = New System.Drawing.Size(133, 21)
'
'pnlEvrakNo
'
Me.pnlEvrakNo.BackColor = System.Drawing.Color.White
Me.pnlEvrakNo.Controls.Add(Me.Panel3)
Me.pnlEvrakNo.Controls.Add(Me.lblEvrakNo)
Me.pnlEvrakNo.Controls.Add(Me.lblTxtEvrakNo)
Me.pnlEvrakNo.Controls.Add(Me.Label17)
Me.pnlEvrakNo.Controls.Add(Me.lblTxtEvrakSeri)
Me.pnlEvrakNo.Controls.Add(Me.Label14)
Me.pnlEvrakNo.Dock = System.Windows.Forms.DockStyle.Top
Me.pnlEvrakNo.Location = New System.Drawing.Point(0, 185)
Me.pnlEvrakNo.Name = "pnlEvrakNo"
Me.pnlEvrakNo.Size = New System.Drawing.Size(240, 36)
'
'Panel3
'
Me.Panel3.BackColor = System.Drawing.Color.Black
Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
Me.Panel3.Location = New System.Drawing.Point(0, 0)
Me.Panel3.Name = "Panel3"
Me.Panel3.Size = New System.Drawing.Size(240, 1)
'
'pnlButton
'
Me.pnlButton.BackColor = System.Drawing.Color.White
Me.pnlButton.Controls.Add(Me.btnCikis)
Me.pnlButton.Controls.Add(Me.btnYeni)
Me.pnlButton.Dock = System.Windows.Forms.DockStyle.Bottom
Me.pnlButton.Location = New System.Drawing.Point(0, 297)
Me.pnlButton.Name = "pnlButton"
Me.pnlButton.Size = New System.Drawing.Size(240, 23)
'
'btnCikis
'
Me.btnCikis.BackColor = System.Drawing.SystemColors.ActiveCaption
Me.btnCikis.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
Me.btnCikis.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
Me.btnCikis.Location = New System.Drawing.Point(189, 1)
Me.btnCikis.Name = "btnCikis"
Me.btnCikis.Size = New System.Drawing.Size(50, 21)
Me.btnCikis.TabIndex = 3
Me.btnCikis.TabStop = False
Me.btnCikis.Text = "Çıkış"
'
'btnYeni
'
Me.btnYeni.BackColor = System.Drawing.SystemColors.ActiveCaption
Me.btnYeni.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
Me.btnYeni.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
Me.btnYeni.Location = New System.Drawing.Point(1, 1)
Me.btnYeni.Name = "btnYeni"
Me.btnYeni.Size = New System.Drawing.Size(50, 21)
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
Me.TabControl1.TabIndex = 12
'
'tbPgEvrak
'
Me.tbPgEvrak.BackColor = System.Drawing.Color.White
Me.tbPgEvrak.Controls.Add(Me.pnlEvrakNo)
Me.tbPgEvrak.Controls.Add(Me.pnlTarih)
Me.tbPgEvrak.Controls.Add(Me.pnlIsEmri)
Me.tbPgEvrak.Location = New System.Drawing.Point(0, 0)
Me.tbPgEvrak.Name = "tbPgEvrak"
Me.tbPgEvrak.Size = New System.Drawing.Size(240, 274)
Me.tbPgEvrak.Text = "Ürün Bilgileri"
'
'tbPgListe
'
Me.tbPgListe.BackColor = System.Drawing.Color.White
Me.tbPgListe.Controls.Add(Me.pnlListeyeEkle)
Me.tbPgListe.Location = New System.Drawing.Point(0, 0)
Me.tbPgListe.Name = "tbPgListe"
Me.tbPgListe.Size = New System.Drawing.Size(240, 274)
Me.tbPgListe.Text = "Tüketilenler"
'
'pnlListeyeEkle
'
Me.pnlListeyeEkle.Controls.Add(Me.grdListe)
Me.pnlListeyeEkle.Controls.Add(Me.lblStokAdi)
Me.pnlListeyeEkle.Controls.Add(Me.pnlKomut)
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
Me.grdListe.HeaderForeColor = System.Drawing.SystemColors.ActiveCaptionText
Me.grdListe.Location = New System.Drawing.Point(0, 53)
Me.grdListe.Name = "grdListe"
Me.grdListe.Size = New System.Drawing.Size(240, 192)
Me.grdListe.TabIndex = 40
Me.grdListe.TableStyles.Add(Me.grdTableStyle)
'
'grdTableStyle
'
Me.grdTableStyle.MappingName = "STOKHAR"
'
'lblStokAdi
'
Me.lblStokAdi.BackColor = System.Drawing.Color.White
Me.lblStokAdi.Dock = System.Windows.Forms.DockStyle.Bottom
Me.lblStokAdi.ForeColor = System.Drawing.Color.Red
Me.lblStokAdi.Location = New System.Drawing.Point(0, 245)
Me.lblStokAdi.Name = "lblStokAdi"
Me.lblStokAdi.Size = New System.Drawing.Size(240, 29)
'
'pnlKomut
'
Me.pnlKomut.BackColor = System.Drawing.Color.White
Me.pnlKomut.Controls.Add(Me.txtKomut)
Me.pnlKomut.Controls.Add(Me.Label37)
Me.pnlKomut.Dock = System.Windows.Forms.DockStyle.Top
Me.pnlKomut.Location = New System.Drawing.Point(0, 27)
Me.pnlKomut.Name = "pnlKomut"
Me.pnlKomut.Size = New System.Drawing.Size(240, 26)
'
'txtKomut
'
Me.txtKomut.AcceptsReturn = True
Me.txtKomut.Location = New System.Drawing.Point(61, 2)
Me.txtKomut.MaxLength = 13
Me.txtKomut.Name = "txtKomut"
Me.txtKomut.Size = New System.Drawing.Size(167, 21)
Me.txtKomut.TabIndex = 12
'
'Label37
'
Me.Label37.Location = New System.Drawing.Point(12, 2)
Me.Label37.Name = "Label37"
Me.Label37.Size = New System.Drawing.Size(43, 19)
Me.Label37.Text = "Komut"
'
'pnlMiktar
'
Me.pnlMiktar.BackColor = System.Drawing.Color.White
Me.pnlMiktar.Controls.Add(Me.btnUygula)
Me.pnlMiktar.Controls.Add(Me.cmbBirim)
Me.pnlMiktar.Controls.Add(Me.txtGercekMiktar)
Me.pnlMiktar.Controls.Add(Me.Label34)
Me.pnlMiktar.Dock = System.Windows.Forms.DockStyle.Top
Me.pnlMiktar.Location = New System.Drawing.Point(0, 0)
Me.pnlMiktar.Name = "pnlMiktar"
Me.pnlMiktar.Size = New System.Drawing.Size(240, 27)
'
'btnUygula
'
Me.btnUygula.BackColor = System.Drawing.SystemColors.ActiveCaption
Me.btnUygula.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
Me.btnUygula.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
Me.btnUygula.Location = New System.Drawing.Point(178, 4)
Me.btnUygula.Name = "btnUygula"
Me.btnUygula.Size = New System.Drawing.Size(50, 21)
Me.btnUygula.TabIndex = 85
Me.btnUygula.TabStop = False
Me.btnUygula.Text = "Uygula"
'
'cmbBirim
'
Me.cmbBirim.Location = New System.Drawing.Point(112, 4)
Me.cmbBirim.Name = "cmbBirim"
Me.cmbBirim.Size = New System.Drawing.Size(65, 22)
Me.cmbBirim.TabIndex = 83
'
'txtGercekMiktar
'
Me.txtGercekMiktar.AcceptsReturn = True
Me.txtGercekMiktar.Location = New System.Drawing.Point(61, 4)
Me.txtGercekMiktar.MaxLength = 18
Me.txtGercekMiktar.Name = "txtGercekMiktar"
Me.txtGercekMiktar.Size = New System.Drawing.Size(50, 21)
Me.txtGercekMiktar.TabIndex = 16
'
'Label34
'
Me.Label34.Location = New System.Drawing.Point(12, 4)
Me.Label34.Name = "Label34"
Me.Label34.Size = New System.Drawing.Size(43, 19)
Me.Label34.Text = "Miktar"
'
'DataGridTableStyle1
'
Me.DataGridTableStyle1.MappingName = "STOKHAR"
'
'frm_UretimPlanli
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
Me.Name = "frm_UretimPlanli"
Me.Text = "Planlı Üretim"
Me.TopMost = True
Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
Me.pnlIsEmri.ResumeLayout(False)
Me.pnlTarih.ResumeLayout(False)
Me.pnlEvrakNo.ResumeLayout(False)
Me.pnlButton.ResumeLayout(False)
Me.TabControl1.ResumeLayout(False)
Me.tbPgEvrak.ResumeLayout(False)
Me.tbPgListe.ResumeLayout(False)
Me.pnlListeyeEkle.ResumeLayout(False)
Me.pnlKomut.ResumeLayout(False)
Me.pnlMiktar.ResumeLayout(False)
Me.ResumeLayout(False)

End Sub
#End Region
    Friend WithEvents pnlIsEmri As System.Windows.Forms.Panel
    Friend WithEvents lblTxtEvrakNo As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lblIsEmri As System.Windows.Forms.Label
    Friend WithEvents lblEvrakNo As System.Windows.Forms.Label
    Friend WithEvents lblTxtEvrakSeri As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents pnlTarih As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pnlEvrakNo As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblUrunMiktar As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblTxtUrunKodu As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblTxtDepo As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblTxtUrunAdi As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    Friend WithEvents btnCikis As System.Windows.Forms.Button
    Friend WithEvents btnYeni As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tbPgEvrak As System.Windows.Forms.TabPage
    Friend WithEvents tbPgListe As System.Windows.Forms.TabPage
    Friend WithEvents pnlListeyeEkle As System.Windows.Forms.Panel
    Friend WithEvents grdListe As System.Windows.Forms.DataGrid
    Friend WithEvents pnlMiktar As System.Windows.Forms.Panel
    Friend WithEvents txtGercekMiktar As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Private WithEvents pnlKomut As System.Windows.Forms.Panel
    Friend WithEvents txtKomut As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents cmbBirim As System.Windows.Forms.ComboBox
    Friend WithEvents txtIsEmri As System.Windows.Forms.TextBox
    Friend WithEvents dtpTarih As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnUygula As System.Windows.Forms.Button
    Friend WithEvents inputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents lblStokAdi As System.Windows.Forms.Label
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents grdTableStyle As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents lblTxtBirim As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblTxtUrunMiktar As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
End Namespace
