' Sets up a production entry form. The constructor clears the caller-supplied p-prefixed inputs
' and the m-prefixed working state before the designer builds the controls. Load then prepares the
' grids, user parameters, depot, machine, personnel and reason lists, and the dataset tables in
' that order. If a work order code was given, its production entry is fetched at once; otherwise
' the picked date is stored.
Imports TORTALIX.mod_Genel

Namespace TORTALIX
Partial Public Class frm_ReceteliUretimOnayli_MINEVAN
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        ' New clears pstrIsEmriKodu and Load reads it, so a caller must set it after New and
        ' before the form loads.
        pstrIsEmriKodu = ""
        pstrEvrakSeri = ""
        pstrUrunBarkod = ""
        pstrUrunParti = ""
        pintUrunLot = 0
        pstrUrunKodu = ""
        pstrUrunAdi = ""
        pintSevkDepo = -1
        pdblUrunMiktar = 0

        mintEvrakNo = 0
        mstrUrunKodu = ""
        mstrRenkKodu = ""
        mstrBedenKodu = ""
        mstrUrunMuhGrpKod = ""
        mstrUrunMuhKod = ""
        mstrUrunAdi = ""
        mstrStokKodu = ""
        mstrStokAdi = ""
        mstrBirim1 = ""
        mstrPartiKodu = ""
        mstrKayitliPartiKodu = ""
        mintLotNo = 0
        mintKayitliLotNo = 0
        mstrStokMuhHesap = ""
        mstrStokMuhArtikel = ""
        mdblStokMiktar = 0
        mdblStokMiktar1 = 0
        mdblUrunMiktar = 0
        mintStokHarRecNo = 0
        mintBirimPntr = 0
        mintUrunBirimPntr = 0
        mblnStokPartiLotTakip = False
        mblnDuzelt = False
        mblnKaydedildi = False
        mblnKontrolEvrakAnaBaslik = False
        mstrBirim = ""
        mdblOncekiMiktar = 0
        mdblKayitliMiktar = 0
        ' Becomes True only as the last step of Load.
        blnFormLoaded = False

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "FORM KONTROL FONKSION ve SUBLAR"

    Private Sub frm_ReceteliUretim_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F3 calls Button_Cikis; other keys are ignored here.
        If e.KeyCode = Keys.F3 Then Button_Cikis()
    End Sub

    Private Sub frm_Uretim_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Places lblToplam 5 pixels inside the top-right corner of TabControl1, with its left edge
        ' at the tab's right edge minus its own width minus 5.
        lblToplam.Location = New Point(TabControl1.Right - lblToplam.Width - 5, TabControl1.Top + 5)

        'ÜRÜN GRID Lari HAzirlaniyor
        GridKolonHazirla()
        GridKolonHazirlaUretim()
        GridKolonHazirlaFire()
        GridKolonHazirlaFireStok()

        'PARAMETRELER AlINIYOR
        KullaniciParametreAl()

        'DEPOLAR DOLDURULUYOR
        If ComboDepoDoldur(cmbSevkDepo, pstrParamSevkDepo) = False Then
            ' If the sevk depot list cannot be filled, the form closes and the rest of Load is
            ' skipped; the result for the cikis depot list below is not checked.
            Me.Close()
            Exit Sub
        End If
        ComboDepoDoldur(cmbCikisDepo, pstrParamCikisDepo)

        'MAKINELER
        ComboMakineDoldur()

        'PERSONELLER
        ComboPersonelDoldur()

        'NEDEN
        ComboNedenDoldur()

        'DATASETLER
        DatasetTabloHazirla()
        DatasetTabloHazirlaIsEmri()
        DatasetTabloHazirlaPlanlama()
        DatasetTabloHazirlaStokHar()
        DatasetTabloHazirlaBirim()
        DatasetTabloHazirlaUretimBilgileri()
        Temizle()

        txtUrunBarkod.Focus()

        If pstrIsEmriKodu <> "" Then
            'HIZLI ÜRETIM GIRISI ICIN
            UrunGirisGetir()
        Else
            ' With no work order, pdtTarih takes the date shown in dtpTarih at load time.
            pdtTarih = dtpTarih.Value
        End If
        blnFormLoaded = True


    End Sub

#End Region

End Class
End Namespace
