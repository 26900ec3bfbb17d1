' Holds the frm_SiparisMalAktar class's private handlers, which take standard Windows Forms event
' signatures (Object sender plus EventArgs, KeyEventArgs or KeyPressEventArgs) and are grouped
' into regions for the menu buttons, the quantity and barcode inputs, the grdListe grid, waybill
' finishing and deletion, old order listing, and order barcode reading. The handlers share no
' fields and require no order of calls, and none carries a Handles clause, so any hookup to
' controls is done outside these lines.
Namespace FENBEDOR
Public Class frm_SiparisMalAktar


#Region "Menü Eventleri"
    Private Sub btnYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub btnYazdir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub btnSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub btnAracDurum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

#End Region

#Region "Miktar Eventleri"
    Private Sub txtBarkod_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub chkMiktar_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

    End Sub

    Private Sub chkMiktar_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub btnBarkodSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub txtMiktar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    End Sub

    Private Sub txtMiktar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub txtMiktar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    End Sub

    Private Sub txtMiktar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtMiktar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub cmbBirim_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    End Sub

    Private Sub btnEkle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub btnCikar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
#End Region


#Region "Grid Eventleri"
    Private Sub grdListe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    End Sub

    Private Sub grdListe_CurrentCellChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

#End Region

#Region "İrsaliye Bitirme, Silme ......"
    Private Sub btnIrsaliyeSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnIrsaliyeyiBitir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


#End Region

#Region "Eski Siparis Listeleme"
    Private Sub btnCekiList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
#End Region


#Region "Sipariş Barkod Okuma"
    Private Sub txtSipBarkod_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtSipBarkod_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    End Sub
#End Region



End Class

End Namespace
