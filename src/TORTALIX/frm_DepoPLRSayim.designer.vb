Namespace TORTALIX
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_DepoPLRSayim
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
        Me.btnCikis = New System.Windows.Forms.Button
        Me.btnYeni = New System.Windows.Forms.Button
        Me.btnBitir = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tbPgEvrak = New System.Windows.Forms.TabPage
        Me.pnlEvrakSil = New System.Windows.Forms.Panel
        Me.pnlEvrak = New System.Windows.Forms.Panel
        Me.btnRaf = New System.Windows.Forms.Button
        Me.txtRaf = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblTxtEvrakNo = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.lblTxtEvrakSeri = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.lblDurum = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmbKaynakDepo = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.dtpTarih = New System.Windows.Forms.DateTimePicker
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
        Me.pnlPartiLot = New System.Windows.Forms.Panel
        Me.btnParti = New System.Windows.Forms.Button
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
        Me.pnlEvrak.SuspendLayout()
        Me.tbPgListe.SuspendLayout()
        Me.pnlListeyeEkle.SuspendLayout()
        Me.pnlMiktar.SuspendLayout()
        Me.pnlPartiLot.SuspendLayout()
        Me.pnlBarkod.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlButton
        '
        Me.pnlButton.BackColor = System.Drawing.Color.White
        Me.pnlButton.Controls.Add(Me.btnCikis)
        Me.pnlButton.Controls.Add(Me.btnYeni)
        Me.pnlButton.Controls.Add(Me.btnBitir)
        Me.pnlButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButton.Location = New System.Drawing.Point(0, 271)
        Me.pnlButton.Name = "pnlButton"
        Me.pnlButton.Size = New System.Drawing.Size(240, 23)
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
        'btnYeni
        '
        Me.btnYeni.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnYeni.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnYeni.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnYeni.Location = New System.Drawing.Point(2, 1)
        Me.btnYeni.Name = "btnYeni"
        Me.btnYeni.Size = New System.Drawing.Size(46, 21)
        Me.btnYeni.TabIndex = 2
        Me.btnYeni.TabStop = False
        Me.btnYeni.Text = "Yeni"
        '
        'btnBitir
        '
        Me.btnBitir.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnBitir.Enabled = False
        Me.btnBitir.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnBitir.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnBitir.Location = New System.Drawing.Point(125, 1)
        Me.btnBitir.Name = "btnBitir"
        Me.btnBitir.Size = New System.Drawing.Size(75, 21)
        Me.btnBitir.TabIndex = 1
        Me.btnBitir.TabStop = False
        Me.btnBitir.Text = "Bitir"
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
        Me.TabControl1.TabIndex = 0
        '
        'tbPgEvrak
        '
        Me.tbPgEvrak.Controls.Add(Me.pnlEvrakSil)
        Me.tbPgEvrak.Controls.Add(Me.pnlEvrak)
        Me.tbPgEvrak.Location = New System.Drawing.Point(0, 0)
        Me.tbPgEvrak.Name = "tbPgEvrak"
        Me.tbPgEvrak.Size = New System.Drawing.Size(240, 248)
        Me.tbPgEvrak.Text = "Evrak Bilgileri"
        '
        'pnlEvrakSil
        '
        Me.pnlEvrakSil.BackColor = System.Drawing.Color.White
        Me.pnlEvrakSil.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlEvrakSil.Location = New System.Drawing.Point(0, 225)
        Me.pnlEvrakSil.Name = "pnlEvrakSil"
        Me.pnlEvrakSil.Size = New System.Drawing.Size(240, 23)
        '
        'pnlEvrak
        '
        Me.pnlEvrak.BackColor = System.Drawing.Color.White
        Me.pnlEvrak.Controls.Add(Me.btnRaf)
        Me.pnlEvrak.Controls.Add(Me.txtRaf)
        Me.pnlEvrak.Controls.Add(Me.Label4)
        Me.pnlEvrak.Controls.Add(Me.lblTxtEvrakNo)
        Me.pnlEvrak.Controls.Add(Me.Label17)
        Me.pnlEvrak.Controls.Add(Me.Label11)
        Me.pnlEvrak.Controls.Add(Me.lblTxtEvrakSeri)
        Me.pnlEvrak.Controls.Add(Me.Label14)
        Me.pnlEvrak.Controls.Add(Me.lblDurum)
        Me.pnlEvrak.Controls.Add(Me.Label8)
        Me.pnlEvrak.Controls.Add(Me.cmbKaynakDepo)
        Me.pnlEvrak.Controls.Add(Me.Label5)
        Me.pnlEvrak.Controls.Add(Me.dtpTarih)
        Me.pnlEvrak.Controls.Add(Me.Label2)
        Me.pnlEvrak.Location = New System.Drawing.Point(0, 0)
        Me.pnlEvrak.Name = "pnlEvrak"
        Me.pnlEvrak.Size = New System.Drawing.Size(240, 250)
        '
        'btnRaf
        '
        Me.btnRaf.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnRaf.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnRaf.Location = New System.Drawing.Point(198, 78)
        Me.btnRaf.Name = "btnRaf"
        Me.btnRaf.Size = New System.Drawing.Size(21, 22)
        Me.btnRaf.TabIndex = 25
        Me.btnRaf.TabStop = False
        Me.btnRaf.Text = "..."
        '
        'txtRaf
        '
        Me.txtRaf.Location = New System.Drawing.Point(92, 78)
        Me.txtRaf.MaxLength = 11
        Me.txtRaf.Name = "txtRaf"
        Me.txtRaf.Size = New System.Drawing.Size(104, 21)
        Me.txtRaf.TabIndex = 13
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(7, 78)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 19)
        Me.Label4.Text = "Raf"
        '
        'lblTxtEvrakNo
        '
        Me.lblTxtEvrakNo.ForeColor = System.Drawing.Color.Red
        Me.lblTxtEvrakNo.Location = New System.Drawing.Point(133, 8)
        Me.lblTxtEvrakNo.Name = "lblTxtEvrakNo"
        Me.lblTxtEvrakNo.Size = New System.Drawing.Size(62, 19)
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(132, 7)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(64, 21)
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(7, 7)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(54, 21)
        Me.Label11.Text = "Evrak No"
        '
        'lblTxtEvrakSeri
        '
        Me.lblTxtEvrakSeri.ForeColor = System.Drawing.Color.Red
        Me.lblTxtEvrakSeri.Location = New System.Drawing.Point(93, 8)
        Me.lblTxtEvrakSeri.Name = "lblTxtEvrakSeri"
        Me.lblTxtEvrakSeri.Size = New System.Drawing.Size(36, 19)
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(92, 7)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(38, 21)
        '
        'lblDurum
        '
        Me.lblDurum.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblDurum.Location = New System.Drawing.Point(55, 123)
        Me.lblDurum.Name = "lblDurum"
        Me.lblDurum.Size = New System.Drawing.Size(173, 21)
        Me.lblDurum.Text = "Yeni Fiş"
        '
        'Label8
        '
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(7, 123)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(50, 21)
        Me.Label8.Text = "Durum :"
        '
        'cmbKaynakDepo
        '
        Me.cmbKaynakDepo.Location = New System.Drawing.Point(92, 54)
        Me.cmbKaynakDepo.Name = "cmbKaynakDepo"
        Me.cmbKaynakDepo.Size = New System.Drawing.Size(127, 22)
        Me.cmbKaynakDepo.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(7, 54)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 21)
        Me.Label5.Text = "Depo"
        '
        'dtpTarih
        '
        Me.dtpTarih.CustomFormat = "dd.MM.yyyy"
        Me.dtpTarih.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpTarih.Location = New System.Drawing.Point(92, 30)
        Me.dtpTarih.Name = "dtpTarih"
        Me.dtpTarih.Size = New System.Drawing.Size(104, 22)
        Me.dtpTarih.TabIndex = 3
        Me.dtpTarih.Value = New Date(2006, 6, 28, 0, 0, 0, 0)
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(7, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 21)
        Me.Label2.Text = "Tarih"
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
        Me.pnlListeyeEkle.Controls.Add(Me.pnlMiktar)
        Me.pnlListeyeEkle.Controls.Add(Me.pnlPartiLot)
        Me.pnlListeyeEkle.Controls.Add(Me.pnlBarkod)
        Me.pnlListeyeEkle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlListeyeEkle.Location = New System.Drawing.Point(0, 0)
        Me.pnlListeyeEkle.Name = "pnlListeyeEkle"
        Me.pnlListeyeEkle.Size = New System.Drawing.Size(240, 248)
        '
        'grdListe
        '
        Me.grdListe.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.grdListe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdListe.GridLineColor = System.Drawing.SystemColors.ActiveCaption
        Me.grdListe.HeaderBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.grdListe.HeaderForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.grdListe.Location = New System.Drawing.Point(0, 93)
        Me.grdListe.Name = "grdListe"
        Me.grdListe.RowHeadersVisible = False
        Me.grdListe.Size = New System.Drawing.Size(240, 155)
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
        Me.pnlMiktar.Location = New System.Drawing.Point(0, 69)
        Me.pnlMiktar.Name = "pnlMiktar"
        Me.pnlMiktar.Size = New System.Drawing.Size(240, 24)
        '
        'cmbBirim
        '
        Me.cmbBirim.Location = New System.Drawing.Point(106, 0)
        Me.cmbBirim.Name = "cmbBirim"
        Me.cmbBirim.Size = New System.Drawing.Size(71, 22)
        Me.cmbBirim.TabIndex = 14
        '
        'txtMiktar
        '
        Me.txtMiktar.AcceptsReturn = True
        Me.txtMiktar.Location = New System.Drawing.Point(43, 0)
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
        Me.btnEkle.Location = New System.Drawing.Point(178, 0)
        Me.btnEkle.Name = "btnEkle"
        Me.btnEkle.Size = New System.Drawing.Size(49, 21)
        Me.btnEkle.TabIndex = 15
        Me.btnEkle.TabStop = False
        Me.btnEkle.Text = "Ekle"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(2, 0)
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
        Me.pnlPartiLot.Location = New System.Drawing.Point(0, 45)
        Me.pnlPartiLot.Name = "pnlPartiLot"
        Me.pnlPartiLot.Size = New System.Drawing.Size(240, 24)
        '
        'btnParti
        '
        Me.btnParti.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnParti.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnParti.Location = New System.Drawing.Point(204, 0)
        Me.btnParti.Name = "btnParti"
        Me.btnParti.Size = New System.Drawing.Size(23, 22)
        Me.btnParti.TabIndex = 17
        Me.btnParti.TabStop = False
        Me.btnParti.Text = "..."
        '
        'txtParti
        '
        Me.txtParti.Location = New System.Drawing.Point(43, 0)
        Me.txtParti.MaxLength = 25
        Me.txtParti.Name = "txtParti"
        Me.txtParti.Size = New System.Drawing.Size(160, 21)
        Me.txtParti.TabIndex = 10
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(2, 0)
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
        Me.pnlBarkod.Size = New System.Drawing.Size(240, 45)
        '
        'chkMiktar
        '
        Me.chkMiktar.Location = New System.Drawing.Point(43, 3)
        Me.chkMiktar.Name = "chkMiktar"
        Me.chkMiktar.Size = New System.Drawing.Size(175, 17)
        Me.chkMiktar.TabIndex = 12
        Me.chkMiktar.Text = "Miktar otomatik 1 eklensin"
        '
        'txtBarkod
        '
        Me.txtBarkod.AcceptsReturn = True
        Me.txtBarkod.Location = New System.Drawing.Point(43, 22)
        Me.txtBarkod.MaxLength = 39
        Me.txtBarkod.Name = "txtBarkod"
        Me.txtBarkod.Size = New System.Drawing.Size(160, 21)
        Me.txtBarkod.TabIndex = 9
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(2, 22)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(43, 19)
        Me.Label15.Text = "Barkod"
        '
        'frm_DepoPLRSayim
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
        Me.Name = "frm_DepoPLRSayim"
        Me.Tag = "frm_DepoSevk"
        Me.Text = "Depo Raf Sayımı"
        Me.TopMost = True
        Me.pnlButton.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.tbPgEvrak.ResumeLayout(False)
        Me.pnlEvrak.ResumeLayout(False)
        Me.tbPgListe.ResumeLayout(False)
        Me.pnlListeyeEkle.ResumeLayout(False)
        Me.pnlMiktar.ResumeLayout(False)
        Me.pnlPartiLot.ResumeLayout(False)
        Me.pnlBarkod.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    Friend WithEvents btnCikis As System.Windows.Forms.Button
    Friend WithEvents btnYeni As System.Windows.Forms.Button
    Friend WithEvents btnBitir As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tbPgEvrak As System.Windows.Forms.TabPage
    Friend WithEvents pnlEvrak As System.Windows.Forms.Panel
    Friend WithEvents cmbKaynakDepo As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dtpTarih As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbPgListe As System.Windows.Forms.TabPage
    Friend WithEvents pnlListeyeEkle As System.Windows.Forms.Panel
    Friend WithEvents grdListe As System.Windows.Forms.DataGrid
    Friend WithEvents pnlMiktar As System.Windows.Forms.Panel
    Friend WithEvents txtMiktar As System.Windows.Forms.TextBox
    Friend WithEvents btnEkle As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtParti As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents pnlBarkod As System.Windows.Forms.Panel
    Friend WithEvents txtBarkod As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents grdTableStyle As System.Windows.Forms.DataGridTableStyle
    Private WithEvents pnlPartiLot As System.Windows.Forms.Panel
    Friend WithEvents inputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents pnlEvrakSil As System.Windows.Forms.Panel
    Friend WithEvents lblDurum As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbBirim As System.Windows.Forms.ComboBox
    Friend WithEvents lblTxtEvrakNo As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblTxtEvrakSeri As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents btnParti As System.Windows.Forms.Button
    Friend WithEvents txtRaf As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnRaf As System.Windows.Forms.Button
    Friend WithEvents chkMiktar As System.Windows.Forms.CheckBox
End Class
End Namespace
