' Shows SPT test points in a four-column grid: depth, blow count, correction factor and corrected
' blow count. On load the grid is filled from the shared arrays gs_zspt and gs_nspt for gs_numspt
' points. Whether a depth correction is applied depends on gs_puncor. The form only displays these
' values and writes nothing back.
Imports MideVan
Imports MideVan.CtrGriStringhe

Public Class SPTcorrezione
    Dim b_eventoff As Boolean

    Private Sub SPTcorrezione_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The flag stays True for the whole first fill and is cleared only after AggiornaTabella
        ' returns.
        b_eventoff = True
        AggiornaTabella()
        b_eventoff = False
    End Sub

    Private Sub AggiornaTabella()
        ' The grid structure and column setup are rebuilt only when the row count or column count
        ' differs from the expected size. The row values below are rewritten on every call.
        If gri_spt.GriNumRig <> gs_numspt Or gri_spt.GriNumCol <> 4 Then
            gri_spt.GriTitoloRigAlt = 24
            gri_spt.GriTitoloColLar = 21
            gri_spt.GriImposta(gs_numspt, 4, False)
            'colonne
            gri_spt.GriTitoloColonne(0).Larghezza = 69
            gri_spt.GriTitoloColonne(0).ColSfondo = Color.FromArgb(255, 232, 255, 232)
            gri_spt.GriTitoloColonne(0).Titolo = "Z"
            gri_spt.GriTitoloColonne(0).Descrizione = "|Profondità sondaggio|"
            gri_spt.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.Numero
            gri_spt.GriTitoloColonne(0).TipoDatoGrandezza = UMisGrandezza.Lunghezza
            gri_spt.GriTitoloColonne(0).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza1)
            gri_spt.GriTitoloColonne(0).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Normale
            gri_spt.GriTitoloColonne(0).TipoDatoOpzioniNumero.Decimali = 2

            gri_spt.GriTitoloColonne(1).Larghezza = 69
            gri_spt.GriTitoloColonne(1).ColSfondo = Color.FromArgb(255, 232, 255, 232)
            gri_spt.GriTitoloColonne(1).Titolo = "Nspt"
            gri_spt.GriTitoloColonne(1).Descrizione = "|Numero di colpi|"
            gri_spt.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.Numero
            gri_spt.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Nessuna
            gri_spt.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Normale
            gri_spt.GriTitoloColonne(1).TipoDatoOpzioniNumero.Decimali = 1


            gri_spt.GriTitoloColonne(2).Larghezza = 69
            gri_spt.GriTitoloColonne(2).ColSfondo = Color.FromArgb(255, 232, 255, 232)
            gri_spt.GriTitoloColonne(2).Titolo = "Correzione"
            gri_spt.GriTitoloColonne(2).Descrizione = "|Valore da applicare al numero di colpi|"
            gri_spt.GriTitoloColonne(2).TipoDato = CtrGriStringhe.TabTipoDato.Numero
            gri_spt.GriTitoloColonne(2).TipoDatoGrandezza = UMisGrandezza.Nessuna
            gri_spt.GriTitoloColonne(2).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Normale
            gri_spt.GriTitoloColonne(2).TipoDatoOpzioniNumero.Decimali = 1


            gri_spt.GriTitoloColonne(3).Larghezza = 69
            gri_spt.GriTitoloColonne(3).ColSfondo = Color.FromArgb(255, 232, 255, 232)
            gri_spt.GriTitoloColonne(3).Titolo = "Nspt corretto"
            gri_spt.GriTitoloColonne(3).Descrizione = "|Numero di colpi in seguito all'applicazione della correzione|"
            gri_spt.GriTitoloColonne(3).TipoDato = CtrGriStringhe.TabTipoDato.Numero
            gri_spt.GriTitoloColonne(3).TipoDatoGrandezza = UMisGrandezza.Nessuna
            gri_spt.GriTitoloColonne(3).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Normale
            gri_spt.GriTitoloColonne(3).TipoDatoOpzioniNumero.Decimali = 1

        End If
        'righe dinamiche
        For Indice As Integer = 0 To gs_numspt - 1 Step 1
            gri_spt.GriTitoloRighe(Indice).ColSfondo = Color.FromArgb(255, 232, 255, 232)
            ' Row titles are 1-based, so index 0 is shown as point 1.
            gri_spt.GriTitoloRighe(Indice).Titolo = CStr(Indice + 1)
            gri_spt.GriTitoloRighe(Indice).Descrizione = "Punto " & CStr(Indice + 1)
            'valori
            gri_spt.GriValoreNumero(Indice, 0) = gs_zspt(Indice) * 100
            gri_spt.GriValoreNumero(Indice, 1) = gs_nspt(Indice)
            ' Only gs_puncor = 1 applies the depth correction. For example, Nspt 20 with a factor
            ' of 0.8 gives a corrected value of 16. Any other value shows a factor of 1 and copies
            ' the raw count into column 3.
            If gs_puncor = 1 Then
                gri_spt.GriValoreNumero(Indice, 2) = CorrezioneSptTotale(gs_zspt(Indice))
                gri_spt.GriValoreNumero(Indice, 3) = gs_nspt(Indice) * CorrezioneSptTotale(gs_zspt(Indice))
            Else
                gri_spt.GriValoreNumero(Indice, 2) = 1
                gri_spt.GriValoreNumero(Indice, 3) = gs_nspt(Indice)
            End If

        Next Indice
    End Sub

    ''' <summary>
    ''' Closing the form discards nothing, because the grid edits are never copied back to the
    ''' shared arrays.
    ''' </summary>
    Private Sub Esci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Esci.Click
        Me.Close()
    End Sub
End Class
