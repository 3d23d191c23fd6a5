' Sets up and fills a form panel of design settings: environment, loss method, a loss grid,
' concrete, reinforcing steel, tendons and cover. PannelloImposta loads the fixed choice lists and
' sizes and titles the loss grid. PannelloScrivi then copies the values of record db1 from g_db
' into the controls. PannelloImposta must run first, because PannelloScrivi picks list entries by
' position and writes grid cells by row and column. Both methods set m_DisattivaEvento to True
' while they work and set it back to False at the end.
Imports MideVan
Imports p_calsez

Partial Public Class DlgNormaN08
    Inherits System.Windows.Forms.Form

    '''
    ''' Pannello di impostazione dei dati dipendenti NON da db1
    '''
    Private Sub PannelloImposta()
        m_DisattivaEvento = True

        c_ambiente.Items.Clear()
        c_ambiente.Items.Add("Ordinarie")
        c_ambiente.Items.Add("Aggressive")
        c_ambiente.Items.Add("Molto aggressive")

        c_perditeCome.Items.Clear()
        c_perditeCome.Items.Add("manuali indistinte")
        c_perditeCome.Items.Add("manuali distinte")
        c_perditeCome.Items.Add("automatiche")

        ' The grid gets one row per g_db.sp2_numero entry and five columns, in the order used by
        ' PannelloScrivi: shrinkage, creep, relaxation, total, automatic. When sp2_numero is 0 the
        ' row loop below does nothing.
        c_CtrGriPerdite.GriImposta(g_db.sp2_numero, 5, False)
        c_CtrGriPerdite.GriTitoloColonne(0).Titolo = "Rit."
        c_CtrGriPerdite.GriTitoloColonne(1).Titolo = "Flu."
        c_CtrGriPerdite.GriTitoloColonne(2).Titolo = "Ril."
        c_CtrGriPerdite.GriTitoloColonne(3).Titolo = "Tot."
        c_CtrGriPerdite.GriTitoloColonne(4).Titolo = "Aut."
        c_CtrGriPerdite.GriTitoloColonne(0).Descrizione = "Solo ritiro."
        c_CtrGriPerdite.GriTitoloColonne(1).Descrizione = "Solo fluage."
        c_CtrGriPerdite.GriTitoloColonne(2).Descrizione = "Solo rilassamento."
        c_CtrGriPerdite.GriTitoloColonne(3).Descrizione = "Totali indistinte."
        c_CtrGriPerdite.GriTitoloColonne(4).Descrizione = "Automatiche indistinte."
        c_CtrGriPerdite.GriTitoloColLar = 63
        For i As Int32 = 0 To 4
            c_CtrGriPerdite.GriTitoloColonne(i).TipoDatoGrandezza = UMisGrandezza.Nessuna
            c_CtrGriPerdite.GriTitoloColonne(i).TipoDato = CtrGriStringhe.TabTipoDato.Double
            c_CtrGriPerdite.GriTitoloColonne(i).Larghezza = 30
        Next
        For i As Int32 = 0 To g_db.sp2_numero - 1
            ' Row titles are numbered from 1, so row i=0 shows "1) " followed by the short text
            ' for that row's sp2_tipo. The description uses the long text.
            c_CtrGriPerdite.GriTitoloRighe(i).Titolo = String.Format("{0}) " & g_db.sp3_testo_ristretto_tipo_(g_db.sp2_tipo(i)), i + 1)
            c_CtrGriPerdite.GriTitoloRighe(i).Descrizione = String.Format("{0})" & g_db.sp3_testo_esteso_tipo_(g_db.sp2_tipo(i)), i + 1)
        Next

        c_clstra_classe.Items.Clear()
        ' The loop adds 16 class names, indices 0 to 15. The class indices read from g_db in
        ' PannelloScrivi must fall in this range.
        For i As Int32 = 0 To 15
            c_clstra_classe.Items.Add(materialiCA08_funzioniedati.m85_NomCla_(i))
        Next

        c_fer_tip.Items.Clear()
        ' Only two steel types are listed, so nr2_N08_Fer_Tipo must be 0 or 1.
        For i As Int32 = 0 To 1
            c_fer_tip.Items.Add(materialiCA08_funzioniedati.m85_NomAcc_(i))
        Next

        c_cav_tip.Items.Clear()
        ' nr2_N08_Cav_Tipo is applied as a position in this list. Position 0 is Filo_Trafilato, 1
        ' is Treccia and 2 is Trefolo.
        c_cav_tip.Items.Add(TipoCavi_N08.Filo_Trafilato.ToString)
        c_cav_tip.Items.Add(TipoCavi_N08.Treccia.ToString)
        c_cav_tip.Items.Add(TipoCavi_N08.Trefolo.ToString)

        c_clsget_classe.Items.Clear()
        For i As Int32 = 0 To 15
            c_clsget_classe.Items.Add(materialiCA08_funzioniedati.m85_NomCla_(i))
        Next

        m_DisattivaEvento = False
    End Sub

    '''
    ''' Pannello di inserimento dei dati relativi a db1
    '''
    Private Sub PannelloScrivi(Optional ByVal db1 As Integer = 1)
        ' db1 selects which record of the g_db arrays is shown, and it defaults to 1.
        m_DisattivaEvento = True

        c_ambiente.SelectedIndex = g_db.nr2_N08_ambiente(db1)
        c_parzializzazione.Checked = BooleanoDaIntero_(g_db.nr2_N08_parzializzazione(db1))
        ' The stored value is a position in the three items added in PannelloImposta.
        c_perditeCome.SelectedIndex = g_db.sp2_perdite(db1) '0=totali, 1=distinte, 2=automatiche

        ' The stored strain is multiplied by MOLEPS for display. The grid cells and c_rckmol are
        ' scaled the same way.
        c_epsCS.Text = CStr(g_db.pe2_epsCS(db1) * MOLEPS)
        c_fiFluage.Text = CStr(g_db.pe2_fiFluage(db1))
        ' Only a stored value of exactly 1 ticks the box, and any other value clears it. The same
        ' rule holds for c_attivaRiduzEC2 and ck_tg2_tetavariabile.
        If g_db.pe2_classecavi(db1) = 1 Then c_classecavi2.Checked = True Else c_classecavi2.Checked = False
        c_ro1000_cl1.Text = CStr(g_db.pe2_ro1000(db1, 0))
        c_ro1000_cl2.Text = CStr(g_db.pe2_ro1000(db1, 1))
        c_ril_coefRid.Text = CStr(g_db.pe2_ril_coefRid(db1))
        If g_db.pe2_attivaRiduzEC2(db1) = 1 Then c_attivaRiduzEC2.Checked = True Else c_attivaRiduzEC2.Checked = False

        ' Columns 0 to 3 come from record db1. Column 4 comes from
        ' pe3_MoltiplPerditeAutomatico_(i), which takes no db1, so it shows the same numbers for
        ' every record.
        For i As Int32 = 0 To g_db.sp2_numero - 1
            c_CtrGriPerdite.GriValoreNumero(i, 0) = g_db.sp2_ritiro(db1, i) * MOLEPS
            c_CtrGriPerdite.GriValoreNumero(i, 1) = g_db.sp2_fluage(db1, i) * MOLEPS
            c_CtrGriPerdite.GriValoreNumero(i, 2) = g_db.sp2_rilass(db1, i) * MOLEPS
            c_CtrGriPerdite.GriValoreNumero(i, 3) = g_db.sp2_pertot(db1, i) * MOLEPS
            c_CtrGriPerdite.GriValoreNumero(i, 4) = pe3_MoltiplPerditeAutomatico_(i) * MOLEPS
        Next
        If g_db.tg2_tetavariabile(db1) = 1 Then ck_tg2_tetavariabile.Checked = True Else ck_tg2_tetavariabile.Checked = False
        tb_tg2_Mz_trasl_tetafis.Text = CStr(g_db.tg2_Mz_trasl_tetafis(db1))
        tb_tg2_Mz_trasl_tetavar.Text = CStr(g_db.tg2_Mz_trasl_tetavar(db1))
        tb_tg2_scabrezza_c.Text = CStr(g_db.tg2_scabrezza_c(db1))
        tb_tg2_scabrezza_mu.Text = CStr(g_db.tg2_scabrezza_mu(db1))

        c_clstra_classe.SelectedIndex = g_db.nr2_N08_ClT_Classe(db1)
        c_clstra_gc.Text = CStr(g_db.nr2_N08_ClT_Gammac(db1))
        c_clstra_SpeMin5cm.Checked = BooleanoDaIntero_(g_db.nr2_N08_SpeMin5cm(db1))
        c_clstra_Ecome.Checked = BooleanoDaIntero_(g_db.nr2_N08_clT_Ecome(db1))
        c_clstra_Eute.Text = CStr(g_db.nr2_N08_clT_Eute(db1))
        c_rckvariabile.Checked = BooleanoDaIntero_(g_db.nr2_RckRid(db1))
        c_rckmol.Text = CStr(g_db.nr2_RckMol(db1) * MOLEPS)
        c_clstra_EtaglioCome.Checked = BooleanoDaIntero_(g_db.nr2_N08_clT_EtaglioCome(db1))
        c_clstra_EtaglioUte.Text = CStr(g_db.nr2_N08_clT_EtaglioUte(db1))

        c_fer_tip.SelectedIndex = g_db.nr2_N08_Fer_Tipo(db1)
        c_fer_gs.Text = CStr(g_db.nr2_N08_Fer_Gammas(db1))
        c_fer_k.Text = CStr(g_db.nr2_N08_Fer_Kappa(db1))
        c_fer_nute.Checked = BooleanoDaIntero_(g_db.nr2_N08_Fer_UsaN(db1))
        c_fer_omogen.Text = CStr(g_db.nr2_N08_Fer_Omogen(db1))

        c_cav_tip.SelectedIndex = g_db.nr2_N08_Cav_Tipo(db1)
        c_cav_gs.Text = CStr(g_db.nr2_N08_Cav_Gammas(db1))
        c_cav_moltDc.Text = CStr(g_db.nr2_N08_Cav_moltDc(db1))
        c_cav_fptk.Text = CStr(g_db.nr2_N08_Cav_fptk(db1))
        c_cav_fyk.Text = CStr(g_db.nr2_N08_Cav_fyk(db1))
        c_cav_incl.Checked = BooleanoDaIntero_(g_db.nr2_N08_Cav_DiaIncl(db1))
        c_cav_usaSvr.Checked = BooleanoDaIntero_(g_db.nr2_N08_Cav_usaSvr(db1))

        c_anc_automatico.Checked = BooleanoDaIntero_(g_db.nr2_N08_Anc_automatico(db1))

        c_coprsup.Text = CStr(g_db.nr2_N08_coprsup(db1))
        c_coprinf.Text = CStr(g_db.nr2_N08_coprinf(db1))

        c_clsget_classe.SelectedIndex = g_db.nr2_N08_ClG_Classe(db1)

        ' This runs after every control holds the record's values, and while m_DisattivaEvento is
        ' still True.
        PannelloDipendenzeFisse()

        ' The flag is cleared only at the very end, after all assignments and
        ' PannelloDipendenzeFisse have run.
        m_DisattivaEvento = False
    End Sub

End Class
