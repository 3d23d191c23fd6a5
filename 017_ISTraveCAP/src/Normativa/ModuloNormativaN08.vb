''' <summary>
''' Valori derivati NTC08 dei materiali della trave precompressa, letti da g_db (kg, cm). Negli
''' argomenti db e' la copia dei dati (0 in uso, 1 in modifica) e fase la fase di calcolo: -1 il
''' calcestruzzo a maturazione, sp3_stepDiTaglio_() quello al taglio dei cavi. Ancoraggio secondo
''' EC2 8.10.2, rilassamento secondo EC2 3.3.2.
''' </summary>
Public Module ModuloNormativaN08
    Public g_db As New DatabaseTrave

    ''' <summary>Copia i dati dei materiali dalla copia da alla copia a di g_db.</summary>
    Public Sub copiaDatabaseMateriali(ByVal da As Integer, ByVal a As Integer)
        For Each f As Reflection.FieldInfo In GetType(DatabaseTrave).GetFields()
            If Not f.FieldType.IsArray Then Continue For
            Dim v As Array = CType(f.GetValue(g_db), Array)
            'solo i dati che hanno una copia per ogni db (non le fasi sp2_tipo)
            If v.GetUpperBound(0) <> DatabaseTrave.NRODB Then Continue For
            If v.Rank = 1 Then
                v.SetValue(v.GetValue(da), a)
            Else
                For j As Integer = 0 To v.GetUpperBound(1)
                    v.SetValue(v.GetValue(da, j), a, j)
                Next
            End If
        Next
    End Sub

    ''' <summary>Prima fase di taglio dei cavi; -1 se non c'e'.</summary>
    Public Function sp3_stepDiTaglio_() As Integer
        For i As Integer = 0 To g_db.sp2_numero - 1
            If g_db.sp2_tipo(i) = DatabaseTrave.FASE_TAGLIO Then Return i
        Next
        Return -1
    End Function

    ''' <summary>Frazione delle perdite differite maturata nella fase i (perdite automatiche).</summary>
    Public Function pe3_MoltiplPerditeAutomatico_(ByVal i As Integer) As Double
        Select Case g_db.sp2_tipo(i)
            Case DatabaseTrave.FASE_TESATURA, DatabaseTrave.FASE_TAGLIO
                Return 0
            Case DatabaseTrave.FASE_TRASPORTO
                Return 0.2
            Case DatabaseTrave.FASE_GETTO
                Return 0.4
        End Select
        Return 1
    End Function

    '--------------------------------------------------------------- calcestruzzo
    Private Function Cls_(ByVal fck As Double, ByVal gammac As Double) As p_calsez.materialiCA08_funzioniedati.materiali08_dati
        Dim m As New p_calsez.materialiCA08_funzioniedati.materiali08_dati
        m.m81_puncla = 16
        m.m81_ClAfck = fck
        m.m81_ClAgammaC = gammac
        Return m
    End Function
    Private Function ClsTrave_(ByVal fase As Integer, ByVal db As Integer) As p_calsez.materialiCA08_funzioniedati.materiali08_dati
        Return Cls_(nr3_N08_clT_fck_(fase, db), g_db.nr2_N08_ClT_Gammac(db))
    End Function
    Private Function ClsGetto_(ByVal db As Integer) As p_calsez.materialiCA08_funzioniedati.materiali08_dati
        Return Cls_(nr3_N08_clG_fck_(db), 1.5)
    End Function
    Private Function RiduzioneSpessore_(ByVal db As Integer) As Double
        Return If(g_db.nr2_N08_SpeMin5cm(db) = 1, 0.8, 1.0)
    End Function

    ''' <summary>Rck della trave: al taglio dei cavi ridotta di nr2_RckMol se nr2_RckRid = 1.</summary>
    Public Function nr3_N08_clT_rck_(ByVal fase As Integer, ByVal db As Integer) As Double
        Dim rck As Double = p_calsez.materialiCA08_funzioniedati.m85_rck_(g_db.nr2_N08_ClT_Classe(db))
        If fase >= 0 AndAlso fase = sp3_stepDiTaglio_() AndAlso g_db.nr2_RckRid(db) = 1 Then rck *= g_db.nr2_RckMol(db)
        Return rck
    End Function
    Public Function nr3_N08_clT_fck_(ByVal fase As Integer, ByVal db As Integer) As Double
        Return 0.83 * nr3_N08_clT_rck_(fase, db)
    End Function
    Public Function nr3_N08_clT_fcd_(ByVal fase As Integer, ByVal db As Integer) As Double
        Return ClsTrave_(fase, db).m82_fcd_()
    End Function
    Public Function nr3_N08_clT_fcm_(ByVal fase As Integer, ByVal db As Integer) As Double
        Return ClsTrave_(fase, db).m82_fcm_()
    End Function
    Public Function nr3_N08_clT_fctm_(ByVal fase As Integer, ByVal db As Integer) As Double
        Return ClsTrave_(fase, db).m82_fctm_()
    End Function
    Public Function nr3_N08_clT_fctk_(ByVal fase As Integer, ByVal db As Integer) As Double
        Return ClsTrave_(fase, db).m82_fctk_()
    End Function
    Public Function nr3_N08_clT_fctd_(ByVal fase As Integer, ByVal db As Integer) As Double
        Return ClsTrave_(fase, db).m82_fctd_()
    End Function
    ''' <summary>Tensione di formazione delle fessure fctm / 1.2 (NTC08 4.1.2.2.4.1).</summary>
    Public Function nr3_N08_clT_stff_(ByVal fase As Integer, ByVal db As Integer) As Double
        Return nr3_N08_clT_fctm_(fase, db) / 1.2
    End Function
    Public Function nr3_N08_clT_ec2_(ByVal db As Integer) As Double
        Dim m As New p_calsez.materialiCA08_funzioniedati.materiali08_dati
        m.m81_puncla = g_db.nr2_N08_ClT_Classe(db)
        Return m.m82_ec2_()
    End Function
    Public Function nr3_N08_clT_ecu_(ByVal db As Integer) As Double
        Dim m As New p_calsez.materialiCA08_funzioniedati.materiali08_dati
        m.m81_puncla = g_db.nr2_N08_ClT_Classe(db)
        Return m.m82_ecu_()
    End Function
    ''' <summary>
    ''' Modulo elastico della trave: automatico = 1 quello da fcm, altrimenti quello assegnato
    ''' (al taglio dei cavi o a maturazione) se l'opzione e' attiva.
    ''' </summary>
    Public Function nr3_N08_ClT_Ecm_(ByVal fase As Integer, ByVal db As Integer, ByVal automatico As Integer) As Double
        If automatico <> 1 Then
            If fase >= 0 AndAlso fase = sp3_stepDiTaglio_() AndAlso g_db.nr2_RckRid(db) = 1 Then
                If g_db.nr2_N08_clT_EtaglioCome(db) = 1 Then Return g_db.nr2_N08_clT_EtaglioUte(db)
            ElseIf g_db.nr2_N08_clT_Ecome(db) = 1 Then
                Return g_db.nr2_N08_clT_Eute(db)
            End If
        End If
        Return ClsTrave_(fase, db).m82_ecm_()
    End Function
    ''' <summary>
    ''' Compressione massima in combinazione rara (NTC08 4.1.2.2.5.1: 0.60 fck) o, al taglio dei
    ''' cavi, iniziale (4.1.8.1.3: 0.70 fckj); conRckRidotta = 0 usa fck a maturazione. Ridotta del 20%
    ''' per spessori minori di 5 cm. coeff restituisce il coefficiente di fck.
    ''' </summary>
    Public Function nr3_N08_clT_EseRaraComp_Sc_(ByVal fase As Integer, ByVal db As Integer, ByRef coeff As Double, ByVal conRckRidotta As Integer) As Double
        coeff = If(fase >= 0 AndAlso fase = sp3_stepDiTaglio_(), 0.7, 0.6)
        Return coeff * nr3_N08_clT_fck_(If(conRckRidotta = 1, fase, -1), db) * RiduzioneSpessore_(db)
    End Function
    Public Function nr3_N08_clT_EseQPComp_Sc_(ByVal fase As Integer, ByVal db As Integer, ByRef coeff As Double) As Double
        coeff = 0.45
        Return coeff * nr3_N08_clT_fck_(fase, db) * RiduzioneSpessore_(db)
    End Function
    ''' <summary>
    ''' Trazione ammessa in combinazione frequente (armature sensibili, NTC08 tab. 4.1.IV): in
    ''' ambiente ordinario si verifica l'apertura delle fessure (999999 = nessun limite di
    ''' tensione), altrimenti la formazione delle fessure.
    ''' </summary>
    Public Function nr3_N08_clT_fesFreqTraz_Sc_(ByVal fase As Integer, ByVal db As Integer) As Double
        If g_db.nr2_N08_ambiente(db) = TipoAmbiente_N08.Ordinarie Then Return 999999
        Return nr3_N08_clT_stff_(fase, db)
    End Function
    ''' <summary>Combinazione quasi permanente: decompressione in ogni ambiente.</summary>
    Public Function nr3_N08_clT_fesQpTraz_Sc_(ByVal db As Integer) As Double
        Return 0
    End Function
    ''' <summary>Combinazione rara: formazione delle fessure, nessun limite se e' ammessa la parzializzazione.</summary>
    Public Function nr3_N08_clT_fesRareTraz_Sc_(ByVal fase As Integer, ByVal db As Integer) As Double
        If g_db.nr2_N08_parzializzazione(db) = 1 Then Return 999999
        Return nr3_N08_clT_stff_(fase, db)
    End Function
    ''' <summary>Apertura delle fessure ammessa in combinazione frequente (w1); 999999 se non si verifica.</summary>
    Public Function nr3_N08_fes_Freq_wd_(ByVal db As Integer) As Double
        If g_db.nr2_N08_ambiente(db) = TipoAmbiente_N08.Ordinarie Then Return p_calsez.materialiCA08_funzioniedati.m81_fessura_w1
        Return 999999
    End Function
    Public Function nr3_N08_fes_QP_wd_(ByVal db As Integer) As Double
        Return 999999
    End Function

    'getto in opera
    Public Function nr3_N08_clG_rck_(ByVal db As Integer) As Double
        Return p_calsez.materialiCA08_funzioniedati.m85_rck_(g_db.nr2_N08_ClG_Classe(db))
    End Function
    Public Function nr3_N08_clG_fck_(ByVal db As Integer) As Double
        Return 0.83 * nr3_N08_clG_rck_(db)
    End Function
    Public Function nr3_N08_clG_fcd_(ByVal db As Integer) As Double
        Return ClsGetto_(db).m82_fcd_()
    End Function
    Public Function nr3_N08_clG_fctk_(ByVal db As Integer) As Double
        Return ClsGetto_(db).m82_fctk_()
    End Function
    Public Function nr3_N08_clG_fctd_(ByVal db As Integer) As Double
        Return ClsGetto_(db).m82_fctd_()
    End Function
    Public Function nr3_N08_ClG_Ecm_(ByVal db As Integer) As Double
        Return ClsGetto_(db).m82_ecm_()
    End Function
    Public Function nr3_N08_clG_EseRaraComp_Sc_(ByVal db As Integer, ByRef coeff As Double) As Double
        coeff = 0.6
        Return coeff * nr3_N08_clG_fck_(db)
    End Function
    Public Function nr3_N08_clG_EseQPComp_Sc_(ByVal db As Integer, ByRef coeff As Double) As Double
        coeff = 0.45
        Return coeff * nr3_N08_clG_fck_(db)
    End Function

    '--------------------------------------------------------------- acciaio ordinario
    Private Function Ferri_(ByVal db As Integer) As p_calsez.materialiCA08_funzioniedati.materiali08_dati
        Dim m As New p_calsez.materialiCA08_funzioniedati.materiali08_dati
        Dim euk As Double = If(g_db.nr2_N08_Fer_Tipo(db) = TipoFerri_N08.B450A, 0.025, 0.075)
        m.m83_impostaMateriale(TipAcc:=2, AcAgammaS:=g_db.nr2_N08_Fer_Gammas(db), AcAfyk:=4500, AcAEs:=2100000, AcAK:=g_db.nr2_N08_Fer_Kappa(db), AcAEuk:=euk)
        Return m
    End Function
    Public Function nr3_N08_fer_fyk_(ByVal db As Integer) As Double
        Return Ferri_(db).m82_fyk_()
    End Function
    Public Function nr3_N08_fer_ftk_(ByVal db As Integer) As Double
        Return Ferri_(db).m82_ftk_()
    End Function
    Public Function nr3_N08_fer_fyd_(ByVal db As Integer) As Double
        Return Ferri_(db).m82_fyd_()
    End Function
    Public Function nr3_N08_fer_ftd_(ByVal db As Integer) As Double
        Return Ferri_(db).m82_ftd_()
    End Function
    Public Function nr3_N08_fer_fud_(ByVal db As Integer) As Double
        Return Ferri_(db).m82_fud_()
    End Function
    Public Function nr3_N08_fer_euk_(ByVal db As Integer) As Double
        Return Ferri_(db).m82_eukacc_()
    End Function
    Public Function nr3_N08_fer_eud_(ByVal db As Integer) As Double
        Return Ferri_(db).m82_eudacc_()
    End Function
    Public Function nr3_N08_fer_eyd_(ByVal db As Integer) As Double
        Return Ferri_(db).m82_eydacc_()
    End Function
    ''' <summary>Tensione massima in combinazione rara 0.8 fyk (NTC08 4.1.2.2.5.2).</summary>
    Public Function nr3_N08_fer_sRa_(ByVal db As Integer) As Double
        Return Ferri_(db).m82_SammAccRara_()
    End Function
    ''' <summary>
    ''' Modulo elastico dell'acciaio: reale = 1 quello del materiale; 0 quello delle verifiche in
    ''' esercizio, n Ecm della fase se il coefficiente n e' assegnato.
    ''' </summary>
    Public Function nr3_N08_fer_Es_(ByVal fase As Integer, ByVal db As Integer, ByVal reale As Integer) As Double
        If reale <> 1 AndAlso g_db.nr2_N08_Fer_UsaN(db) = 1 Then Return g_db.nr2_N08_Fer_Omogen(db) * nr3_N08_ClT_Ecm_(fase, db, 0)
        Return Ferri_(db).m82_esacc_()
    End Function

    '--------------------------------------------------------------- cavi
    Public Function nr3_N08_cav_Es_() As Double
        Return 1950000
    End Function
    Private Function Cavi_(ByVal db As Integer) As p_calsez.materialiCA08_funzioniedati.materiali08_dati
        Dim m As New p_calsez.materialiCA08_funzioniedati.materiali08_dati
        Dim fyk As Double = g_db.nr2_N08_Cav_fyk(db)
        m.m83_impostaMateriale(TipAcc:=2, AcAgammaS:=g_db.nr2_N08_Cav_Gammas(db), AcAfyk:=fyk, AcAEs:=nr3_N08_cav_Es_(), AcAK:=If(fyk > 0, g_db.nr2_N08_Cav_fptk(db) / fyk, 1), AcAEuk:=0.035)
        Return m
    End Function
    Public Function nr3_N08_cav_fyd_(ByVal db As Integer) As Double
        Return Cavi_(db).m82_fyd_()
    End Function
    Public Function nr3_N08_cav_ftd_(ByVal db As Integer) As Double
        Return Cavi_(db).m82_ftd_()
    End Function
    Public Function nr3_N08_cav_fud_(ByVal db As Integer) As Double
        Return Cavi_(db).m82_fud_()
    End Function
    Public Function nr3_N08_cav_euk_(ByVal db As Integer) As Double
        Return Cavi_(db).m82_eukacc_()
    End Function
    Public Function nr3_N08_cav_eud_(ByVal db As Integer) As Double
        Return Cavi_(db).m82_eudacc_()
    End Function
    Public Function nr3_N08_cav_eyd_(ByVal db As Integer) As Double
        Return Cavi_(db).m82_eydacc_()
    End Function
    ''' <summary>Tensione massima in esercizio, combinazione rara: 0.8 fp(1)k.</summary>
    Public Function nr3_N08_cav_sRa_(ByVal db As Integer) As Double
        Return Cavi_(db).m82_SammAccRara_()
    End Function
    ''' <summary>
    ''' Tensione iniziale di tesatura: limite = 0 min(0.80 fptk, 0.90 fp(0.1)k); limite = 1 la
    ''' sovratensione attorno allo snervamento 0.95 fp(0.1)k (EC2 5.10.2.1).
    ''' </summary>
    Public Function nr3_N08_cav_ssi_(ByVal db As Integer, ByVal limite As Integer) As Double
        If limite = 1 Then Return 0.95 * g_db.nr2_N08_Cav_fyk(db)
        Return Math.Min(0.8 * g_db.nr2_N08_Cav_fptk(db), 0.9 * g_db.nr2_N08_Cav_fyk(db))
    End Function
    ''' <summary>Tensione dopo il rilascio min(0.75 fptk, 0.85 fp(0.1)k) (EC2 5.10.3).</summary>
    Public Function nr3_N08_cav_svr_(ByVal db As Integer) As Double
        Return Math.Min(0.75 * g_db.nr2_N08_Cav_fptk(db), 0.85 * g_db.nr2_N08_Cav_fyk(db))
    End Function
    ''' <summary>Rapporto di aderenza tra cavo e barra ad aderenza migliorata (EC2 tab. 6.2).</summary>
    Public Function nr3_N08_cav_csi_(ByVal db As Integer) As Double
        If g_db.nr2_N08_Cav_Tipo(db) = TipoCavi_N08.Filo_Trafilato Then Return 0.7
        Return 0.6
    End Function

    '--------------------------------------------------------------- ancoraggio (EC2 8.10.2)
    Private Function TrefoloAncoraggio_(ByVal db As Integer) As Boolean
        Return g_db.nr2_N08_Cav_Tipo(db) <> TipoCavi_N08.Filo_Trafilato
    End Function
    ''' <summary>Tensione di aderenza al rilascio fbpt = etap1 fctd(t) (8.15).</summary>
    Public Function nr3_N08_anc_fbpt_(ByVal fase As Integer, ByVal db As Integer) As Double
        Return If(TrefoloAncoraggio_(db), 3.2, 2.7) * nr3_N08_clT_fctd_(fase, db)
    End Function
    ''' <summary>Tensione di aderenza allo SLU fbpd = etap2 fctd (8.20).</summary>
    Public Function nr3_N08_anc_fbpd_(ByVal db As Integer) As Double
        Return If(TrefoloAncoraggio_(db), 1.2, 1.4) * nr3_N08_clT_fctd_(-1, db)
    End Function
    ''' <summary>Lunghezza di trasmissione lpt = alfa1 alfa2 fi spm0 / fbpt (8.16), rilascio improvviso.</summary>
    Public Function nr3_N08_anc_lpt0_(ByVal fi As Double, ByVal spm0 As Double, ByVal fase As Integer, ByVal db As Integer) As Double
        Dim fbpt As Double = nr3_N08_anc_fbpt_(fase, db)
        If fbpt <= 0 Then Return 0
        Return 1.25 * If(TrefoloAncoraggio_(db), 0.19, 0.25) * fi * spm0 / fbpt
    End Function
    Public Function nr3_N08_anc_lpt1_(ByVal fi As Double, ByVal spm0 As Double, ByVal fase As Integer, ByVal db As Integer) As Double
        Return 0.8 * nr3_N08_anc_lpt0_(fi, spm0, fase, db)
    End Function
    Public Function nr3_N08_anc_lpt2_(ByVal fi As Double, ByVal spm0 As Double, ByVal fase As Integer, ByVal db As Integer) As Double
        Return 1.2 * nr3_N08_anc_lpt0_(fi, spm0, fase, db)
    End Function
    ''' <summary>Lunghezza di ancoraggio allo SLU lbpd = lpt2 + alfa2 fi (spd - spm) / fbpd (8.21).</summary>
    Public Function nr3_N08_anc_lbpd_(ByVal fi As Double, ByVal spm As Double, ByVal spd As Double, ByVal db As Integer) As Double
        Dim fbpd As Double = nr3_N08_anc_fbpd_(db)
        If fbpd <= 0 Then Return 0
        Return nr3_N08_anc_lpt2_(fi, spm, -1, db) + If(TrefoloAncoraggio_(db), 0.19, 0.25) * fi * (spd - spm) / fbpd
    End Function

    '--------------------------------------------------------------- rilassamento (EC2 3.3.2)
    ''' <summary>
    ''' Perdita finale per rilassamento (500000 ore) come frazione della tensione iniziale, per
    ''' mu = spi / fptk, con la classe dei cavi e il rho1000 (%) di g_db.
    ''' </summary>
    Public Function nr3_N08_CoeffRilass_(ByVal mu As Double, ByVal db As Integer) As Double
        Dim t As Double = 500000 / 1000
        If g_db.pe2_classecavi(db) = 1 Then
            Return 0.66 * g_db.pe2_ro1000(db, 1) * Math.Exp(9.1 * mu) * t ^ (0.75 * (1 - mu)) * 0.00001
        End If
        Return 5.39 * g_db.pe2_ro1000(db, 0) * Math.Exp(6.7 * mu) * t ^ (0.75 * (1 - mu)) * 0.00001
    End Function
End Module
