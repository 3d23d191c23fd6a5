Imports na101
Imports Xunit
Imports gest = p_gest.gest

''' <summary>
''' Un nodo IPE160 su IPE300 (piastra 220 x 200 x 15, bulloni M20 8.8, fazzoletti 180 x 120 x 10)
''' nella cartella di lavoro di un modello 3D scritto dal test: la trave principale (aste 1 e 2) e
''' l'asta verticale di collegamento 3 nel nodo 2; un caso SLU con due sestetti e un caso SLE.
''' </summary>
Public Class NodoTests
    Implements IDisposable

    Private ReadOnly m_root As String = IO.Path.Combine(IO.Path.GetTempPath(), "na101_" & Guid.NewGuid.ToString("N"))
    Private ReadOnly m_lav As String

    Public Sub New()
        m_lav = IO.Path.Combine(m_root, "Lavori", "nodo")
        IO.Directory.CreateDirectory(m_lav)
        Scrivi("struttur.str",
               "4.01 release",
               "4 coordinate", "-300 0 0", "0 0 0", "300 0 0", "0 0 50",
               "4 nodi", "0 0 1", "1 1 0", "1 0 1", "2 0 0", "2 0 1", "3 1 0", "3 0 1", "4 0 0",
               "3 aste", "0 1 0 1", "1 0 0 0 0 0 0", "1 2 0 1", "2 0 0 0 0 0 0", "1 3 0 1", "3 0 0 0 0 0 0",
               "0 gusci",
               "1 sezioni", "R 1 20 10",
               "0", "0",
               "1 condizioni", "Permanenti", "1.0 0 G",
               "0", "0", "0", "0", "0",
               "-", "-", "-", "-", "-", "-", "0",
               "0",
               "0 solai",
               "0", "0",
               "0 campiture")
        Scrivi("casi.str", "2 2",
               "1 2", "Carichi verticali", "|TIPOVER=SLU|contenuto=(G1)(Q1)|",
               "2 1", "Rara", "|TIPOVER=SLE_RA|contenuto=(G1)(Q1)|")
        ' asta, sestetto, stazione, N Ty Tz Mt My Mz: alla base dell'asta 3 (stazione 0, nel nodo 2)
        Scrivi("solaste.001", "12 3 2",
               "3 0 0 2000 4000 3000 0 0 0", "3 1 0 -5000 1000 0 0 0 0",
               "3 0 1 2000 4000 3000 0 0 0", "3 1 1 -5000 1000 0 0 0 0",
               "3 0 2 2000 4000 3000 0 0 0", "3 1 2 -5000 1000 0 0 0 0",
               "1 0 2 9 9 9 9 9 9", "1 1 2 9 9 9 9 9 9",
               "2 0 0 9 9 9 9 9 9", "2 1 0 9 9 9 9 9 9",
               "1 0 0 9 9 9 9 9 9", "1 1 0 9 9 9 9 9 9")
        Scrivi("solaste.002", "6 3 1",
               "3 0 0 100 100 100 0 0 0", "3 0 1 100 100 100 0 0 0", "3 0 2 100 100 100 0 0 0",
               "1 0 0 9 9 9 9 9 9", "1 0 1 9 9 9 9 9 9", "1 0 2 9 9 9 9 9 9")
    End Sub

    Private Sub Scrivi(ByVal nome As String, ByVal ParamArray righe() As String)
        IO.File.WriteAllLines(IO.Path.Combine(m_lav, nome), righe)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        IO.Directory.Delete(m_root, True)
    End Sub

    ''' <summary>
    ''' Quello che fa il Load del pannello dopo il controllo del codice di lancio: cartelle,
    ''' archivio dei profili accanto al programma, dati di default, modello 3D e casi SLU.
    ''' </summary>
    Private Sub ApriNodo()
        Dim r As Integer
        gest.Gestionale.ge3_DefinisciGenerali("NODO TRAVE SU TRAVE", "NA1", "15")
        gest.Gestionale.ge3_DefinisciCartelleDefault("|diroot=" & m_root & "|lavoro=nodo|", r)
        Assert.Equal(1, r)
        gest.Gestionale.ge2_dir.dirpro = IO.Path.GetDirectoryName(GetType(NA1_20_sol).Assembly.Location)
        NA1_50_gen_inizializza()
        NA1_34_inp3d = 1
        NA1_50_sol_leggi_modello_3d(r, 0)
        Assert.Equal(1, r)
        NA1_50_sol_casi_default(0)
        NA1_32_sol(0).nronod_3d = 1
        NA1_32_sol(0).nomnod_3d(0) = 2
    End Sub

    <Fact>
    Public Sub NodoDal3D_VerificatoERelazioneConTaglioBulloni()
        Dim r As Integer
        ApriNodo()
        Assert.Equal("IPE300", NA1_32_trv.Nome)
        Assert.Equal(7.1, NA1_32_trv.a)

        NA1_50_sol_da_3d(0, r, 0)
        Assert.Equal(1, r)
        ' Solo il caso SLU e solo l'asta verticale nel nodo: due sestetti, momenti trasportati di h/2.
        Assert.Equal(2, NA1_32_sol(0).Numero)
        Assert.Equal(4000.0, NA1_32_sol(0).Ty(0))
        Assert.Equal(15.0 * 3000.0, NA1_32_sol(0).MomY(0), 6)
        Assert.Equal(-15.0 * 4000.0, NA1_32_sol(0).MomZ(0), 6)

        NA1_34_rel_rtf = 0
        NA1_50_ver_principale(1, r)
        Assert.Equal(1, r)

        ' Taglio sul bullone: radq((4000/4)^2 + (3000/4)^2) = 1250; FvRd = 0.6 * 8000 * 2.45 / 1.25.
        Assert.Equal(1250.0, NA1_34_ver_bul_FvEd_tot(0, 2), 6)
        Assert.Equal(9408.0, NA1_34_ver_bul_FvRd, 6)
        Dim relazione As String = IO.File.ReadAllText(re1.RL5_nomefile_tmp_(0))
        Assert.Contains("BULLONI", relazione)
        Assert.Contains("Fv,Ed |Fv,Rd|", relazione)
        Assert.Contains("1250.0| 9408|", relazione)
        Assert.Contains("TRAVE - FLESSIONE FLANGIA", relazione)
    End Sub

    <Fact>
    Public Sub NodoVerificato_EsitoNellaFinestraDelleVerifiche()
        Dim r As Integer
        ApriNodo()
        NA1_50_sol_da_3d(0, r, 0)
        ' Come il pulsante Verifiche: la relazione RTF e' scritta e caricata nella finestra.
        NA1_50_ver_principale(0, r)
        Assert.Equal(1, r)
        Dim finestra As String = Global.na101.My.MyProject.Forms.NA1_00_verifiche.RT_verifiche.Text
        Assert.Contains("BULLONI", finestra)
        Assert.Contains("1250.0", finestra)
    End Sub

    <Fact>
    Public Sub Modello3D_SalvatoPerIlVisualizzatore()
        Dim r As Integer
        ApriNodo()
        NA1_31_nerv_num = 1
        NA1_50_vis3d_riempidatabase(r, 0)
        Assert.Equal(1, r)
        Assert.Equal(1, NA1_34_vis3d_eseguito)

        ' Riletto come lo legge il visualizzatore: quattro bulloni (testa, gambo, dado), piastra,
        ' fazzoletti, saldature, arcareccio, trave e le due nervature.
        vis3d_db_50_reset()
        vis3d_db_50_leggidatabase(vis3d_na_50_nomefile_(), r, 0)
        Assert.Equal(1, r)
        Dim descrizioni As New List(Of String)
        For i As Integer = 0 To vis3d_db_31_estrusi_numero - 1
            descrizioni.Add(vis3d_db_31_estrusi_descri(i))
        Next
        Assert.Contains("piastra", descrizioni)
        Assert.Contains("fazzoletto sx", descrizioni)
        Assert.Contains("nervatura_Xpos", descrizioni)
        Assert.Equal(12, descrizioni.FindAll(Function(d) d.Contains("bullone")).Count)
        ' trave e arcareccio dal profilario, con il tipo che il meshatore del visualizzatore riconosce
        Assert.Contains("P_IPE300", vis3d_db_31_sezioni_tipo)
    End Sub

    <Fact>
    Public Sub ControlliGeometrici_DistanzaDalBordoInsufficiente_Segnalata()
        Dim numero As Integer
        Dim testo(NA1_30_VER_MAXCONTROLLIGEOMETRICI) As String
        ApriNodo()
        NA1_50_ver_msg_imposta()
        NA1_50_ver_msg_reset()
        NA1_50_ver_controlli_geometrici(numero, testo)
        Assert.Equal(0, NA1_50_ver_esiste_almeno_un_messaggio_(2))
        Assert.Equal(6, numero)

        ' e1 = 20 < 1.2 d0 = 26.4 (foro 22 del M20); con una nervatura due righe in piu'.
        NA1_31_bul_e1 = 20
        NA1_31_nerv_num = 1
        NA1_31_nerv_spe = 5
        NA1_50_ver_controlli_geometrici(numero, testo)
        Assert.Equal(8, numero)
        Assert.Equal(2, NA1_34_ver_msg_attivo(12))
        Assert.Equal(0, NA1_34_ver_msg_attivo(13))
        Assert.Equal(2, NA1_34_ver_msg_attivo(16))
        Assert.Equal(2, NA1_34_ver_msg_attivo(17))
        Assert.EndsWith("NO", testo(1))
    End Sub

    <Fact>
    Public Sub Flangia_LunghezzeEfficaciEModoPrevalente()
        Dim r As Integer
        ApriNodo()
        NA1_50_ver_bul_Rd(r)
        NA1_50_ver_flangia_principale(r)
        Assert.Equal(1, r)
        ' m = 100 - 60 - 7.1/2 - 0.8 * 15 = 24.45; e = 75 - 40 = 35; p = 220 - 80 = 140
        Dim m As Double = 24.45
        Assert.Equal(m, NA1_34_ver_flangia_leff_emme, 6)
        Assert.Equal(35.0, NA1_34_ver_flangia_leff_e0, 6)
        ' Fila interna: il minimo e' il gruppo non circolare 2m + 0.625e + 0.5p.
        Assert.Equal(3, NA1_34_ver_flangia_leff_punmin(1))
        Assert.Equal(2 * m + 0.625 * 35 + 70, NA1_34_ver_flangia_leff_val(3), 6)
        Assert.Equal(2.0 * NA1_34_ver_flangia_MplRd(1) / (m * 0.1), NA1_34_ver_flangia_FT12Rd, 6)
        Assert.Equal(1, NA1_50_ver_flangia_leff_modo_prevalente_())

        ' All'estremita' della trave entrano i percorsi 4-7 con e1 = 40.
        NA1_31_flan_fine_trave = 1
        NA1_50_ver_flangia_principale(r)
        Assert.True(NA1_34_ver_flangia_leff_punmin(1) >= 4)
        Assert.Equal(Math.Min(2 * m + 0.625 * 35 + 70, 40 + 70), NA1_34_ver_flangia_leff_val(7), 6)

        ' Con una nervatura niente gruppi; alfa tra 4.45 e 8.
        NA1_31_nerv_num = 1
        NA1_31_flan_fine_trave = 0
        NA1_50_ver_flangia_principale(r)
        Assert.InRange(NA1_34_ver_flangia_leff_alfa, 4.45, 8.0)
        Assert.Contains(NA1_34_ver_flangia_leff_punmin(1), New Integer() {0, 1})
        Assert.Equal(8.0, NA1_50_ver_flangia_leff_alfa_(0.1, 0.1))
        Assert.Equal(4.45, NA1_50_ver_flangia_leff_alfa_(0.9, 1.5))
    End Sub

    <Fact>
    Public Sub AnimaEFazzoletti_SestettoPiuCompressoEForzaNormaleUniforme()
        Dim r As Integer
        ApriNodo()
        NA1_50_sol_aggiungi_(0, 2000, 0, 0, 0, 0, 0, "trazione")
        NA1_50_sol_aggiungi_(0, -8000, 0, 0, 0, 0, 0, "compressione")
        NA1_50_sol_aggiungi_(0, -3000, 0, 0, 0, 0, 0, "")

        NA1_50_ver_anima_no_nervature(r)
        Assert.Equal(1, r)
        Assert.Equal(-8000.0, NA1_34_ver_anima_FcwEd)
        Assert.Equal(1, NA1_34_ver_anima_punses_com)
        Assert.Equal(2000.0, NA1_34_ver_anima_FtwEd)
        Assert.True(NA1_34_ver_anima_FcwcRd < 0 And NA1_34_ver_anima_FtwcRd > 0)

        ' Due fazzoletti 18 x 1 cm: sigma = N / 36 in tutti e sei i punti, senza taglio.
        NA1_50_ver_fazzoletti(r)
        For j As Integer = 0 To 5
            Assert.Equal(-8000.0 / 36.0, NA1_34_ver_faz_sigma(1, j), 6)
            Assert.Equal(0.0, NA1_34_ver_faz_tau(1, j))
        Next
        Dim ps, pp As Integer
        NA1_50_ver_faz_sigid_max(ps, pp)
        Assert.Equal(1, ps)
    End Sub

    <Fact>
    Public Sub SaldaturePiastra_RientroDeiFazzolettiInCentimetri()
        Dim r As Integer
        ApriNodo()
        NA1_50_sol_aggiungi_(0, 0, 0, 0, 0, 10000, 0, "flessione")
        NA1_50_ver_saldature_piastra(r)
        Assert.Equal(1, r)
        ' Gola a = 0.6 / radq(2) = 0.4243, L = 18: cordoni esterni a d1 = 8.2 / 2 - 0.5 + a / 2 =
        ' 3.8121, interni a d2 = d1 - a - 1 = 2.3879; Jf = 4 L a^3 / 12 + 2 a L (d1^2 + d2^2) =
        ' 309.506; nello spigolo 0 (Y = -(d1 + a / 2)) n = 10000 * 4.0243 / Jf.
        Assert.Equal(130.022, NA1_34_ver_sal_n_orto(0, 0, 0), 3)
    End Sub

    <Fact>
    Public Sub FileNodo_SalvatoERiletto()
        Dim r As Integer
        ApriNodo()
        NA1_31_faz_incl = 7.5
        NA1_32_bul_dati.tipo = 8
        MA4_acc_tipo(0) = 2
        NA1_50_sol_aggiungi_(0, 1, 2, 3, 4, 5, 6, "prova")
        Dim nomfil As String = IO.Path.Combine(m_lav, "nodo1.na101")
        NA1_50_fil_salvafile(nomfil, r)
        Assert.Equal(1, r)

        NA1_50_dati_default()
        NA1_50_fil_leggifile(nomfil, r)
        Assert.Equal(1, r)
        Assert.Equal(7.5, NA1_31_faz_incl)
        Assert.Equal(8, NA1_32_bul_dati.tipo)
        Assert.Equal(2, MA4_acc_tipo(0))
        Assert.Equal(1, NA1_32_sol(0).Numero)
        Assert.Equal(6.0, NA1_32_sol(0).MomZ(0))
        Assert.Equal("prova", NA1_32_sol(0).descr(0))
        Assert.Equal(1, NA1_32_sol(0).cas_attivo_3d(0))
        Assert.Equal(0, NA1_32_sol(0).cas_attivo_3d(1))
        Assert.Equal(nomfil, NA1_31_nomenodo)
    End Sub

End Class
