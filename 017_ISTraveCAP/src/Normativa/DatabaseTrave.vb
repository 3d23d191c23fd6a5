''' <summary>Tipi di cavo da precompressione (NTC08 11.3.3), nell'ordine della lista del dialogo.</summary>
Public Enum TipoCavi_N08
    Filo_Trafilato = 0
    Treccia = 1
    Trefolo = 2
End Enum

''' <summary>Condizioni ambientali (NTC08 4.1.2.2.4.2).</summary>
Public Enum TipoAmbiente_N08
    Ordinarie = 0
    Aggressive = 1
    Molto_Aggressive = 2
End Enum

''' <summary>Acciai per cemento armato (NTC08 11.3.2).</summary>
Public Enum TipoFerri_N08
    B450A = 0
    B450C = 1
End Enum

''' <summary>
''' Dati normativi NTC08 dei materiali della trave precompressa (kg, cm). Ogni dato ha due copie:
''' 0 e' quella in uso nel lavoro, 1 quella in modifica nel dialogo DlgNormaN08;
''' copiaDatabaseMateriali passa dall'una all'altra. Le fasi (sp2_*) sono i passi della vita
''' della trave in cui si calcolano le perdite.
''' </summary>
Public Class DatabaseTrave
    Public Const NRODB As Integer = 1
    Public Const MAXFASI As Integer = 20

    'tipi di fase
    Public Const FASE_TESATURA As Integer = 0
    Public Const FASE_TAGLIO As Integer = 1
    Public Const FASE_TRASPORTO As Integer = 2
    Public Const FASE_GETTO As Integer = 3
    Public Const FASE_ESERCIZIO As Integer = 4

    'generali
    Public nr2_N08_ambiente(NRODB) As TipoAmbiente_N08
    Public nr2_N08_parzializzazione(NRODB) As Integer
    Public nr2_N08_SpeMin5cm(NRODB) As Integer
    Public nr2_N08_coprsup(NRODB) As Double
    Public nr2_N08_coprinf(NRODB) As Double
    'calcestruzzo della trave
    Public nr2_N08_ClT_Classe(NRODB) As Integer
    Public nr2_N08_ClT_Gammac(NRODB) As Double
    Public nr2_N08_clT_Ecome(NRODB) As Integer         '1 = modulo elastico assegnato
    Public nr2_N08_clT_Eute(NRODB) As Double
    Public nr2_N08_clT_EtaglioCome(NRODB) As Integer   '1 = modulo al taglio dei cavi assegnato
    Public nr2_N08_clT_EtaglioUte(NRODB) As Double
    Public nr2_RckRid(NRODB) As Integer                '1 = Rck ridotta al taglio dei cavi
    Public nr2_RckMol(NRODB) As Double                 'frazione di Rck al taglio dei cavi
    'calcestruzzo del getto in opera
    Public nr2_N08_ClG_Classe(NRODB) As Integer
    'acciaio ordinario
    Public nr2_N08_Fer_Tipo(NRODB) As TipoFerri_N08
    Public nr2_N08_Fer_Gammas(NRODB) As Double
    Public nr2_N08_Fer_Kappa(NRODB) As Double
    Public nr2_N08_Fer_UsaN(NRODB) As Integer          '1 = omogeneizzazione con n assegnato
    Public nr2_N08_Fer_Omogen(NRODB) As Double
    'cavi da precompressione
    Public nr2_N08_Cav_Tipo(NRODB) As TipoCavi_N08
    Public nr2_N08_Cav_Gammas(NRODB) As Double
    Public nr2_N08_Cav_fptk(NRODB) As Double
    Public nr2_N08_Cav_fyk(NRODB) As Double            'fp(0.1)k o fp(1)k
    Public nr2_N08_Cav_moltDc(NRODB) As Double
    Public nr2_N08_Cav_DiaIncl(NRODB) As Integer
    Public nr2_N08_Cav_usaSvr(NRODB) As Integer        '1 = tensione iniziale fino a 0.95 fp(0.1)k
    Public nr2_N08_Anc_automatico(NRODB) As Integer
    'perdite
    Public pe2_epsCS(NRODB) As Double                  'ritiro finale
    Public pe2_fiFluage(NRODB) As Double               'coefficiente di viscosita' finale
    Public pe2_classecavi(NRODB) As Integer            '1 = cavi di classe 2 (basso rilassamento)
    Public pe2_ro1000(NRODB, 1) As Double              'rilassamento a 1000 ore (%) per classe 1 e 2
    Public pe2_ril_coefRid(NRODB) As Double
    Public pe2_attivaRiduzEC2(NRODB) As Integer
    'fasi
    Public sp2_numero As Integer
    Public sp2_tipo(MAXFASI) As Integer
    Public sp2_perdite(NRODB) As Integer               '0 = totali, 1 = distinte, 2 = automatiche
    Public sp2_ritiro(NRODB, MAXFASI) As Double
    Public sp2_fluage(NRODB, MAXFASI) As Double
    Public sp2_rilass(NRODB, MAXFASI) As Double
    Public sp2_pertot(NRODB, MAXFASI) As Double
    'taglio
    Public tg2_tetavariabile(NRODB) As Integer
    Public tg2_Mz_trasl_tetafis(NRODB) As Double
    Public tg2_Mz_trasl_tetavar(NRODB) As Double
    Public tg2_scabrezza_c(NRODB) As Double
    Public tg2_scabrezza_mu(NRODB) As Double

    Sub New()
        For db As Integer = 0 To NRODB
            nr2_N08_ambiente(db) = TipoAmbiente_N08.Ordinarie
            nr2_N08_coprsup(db) = 3
            nr2_N08_coprinf(db) = 3
            nr2_N08_ClT_Classe(db) = 8
            nr2_N08_ClT_Gammac(db) = 1.5
            nr2_RckMol(db) = 0.7
            nr2_N08_ClG_Classe(db) = 4
            nr2_N08_Fer_Tipo(db) = TipoFerri_N08.B450C
            nr2_N08_Fer_Gammas(db) = 1.15
            nr2_N08_Fer_Kappa(db) = 1.15
            nr2_N08_Fer_Omogen(db) = 15
            nr2_N08_Cav_Tipo(db) = TipoCavi_N08.Trefolo
            nr2_N08_Cav_Gammas(db) = 1.15
            nr2_N08_Cav_fptk(db) = 19000
            nr2_N08_Cav_fyk(db) = 16700
            nr2_N08_Cav_moltDc(db) = 1
            nr2_N08_Anc_automatico(db) = 1
            pe2_epsCS(db) = 0.0003
            pe2_fiFluage(db) = 2
            pe2_ro1000(db, 0) = 8
            pe2_ro1000(db, 1) = 2.5
            pe2_classecavi(db) = 1
            pe2_ril_coefRid(db) = 1
            sp2_perdite(db) = 2
        Next
        sp2_numero = 4
        sp2_tipo(0) = FASE_TAGLIO
        sp2_tipo(1) = FASE_TRASPORTO
        sp2_tipo(2) = FASE_GETTO
        sp2_tipo(3) = FASE_ESERCIZIO
    End Sub

    Public Function sp3_testo_ristretto_tipo_(ByVal tipo As Integer) As String
        Select Case tipo
            Case FASE_TESATURA : Return "Tes."
            Case FASE_TAGLIO : Return "Tagl."
            Case FASE_TRASPORTO : Return "Trasp."
            Case FASE_GETTO : Return "Getto"
            Case FASE_ESERCIZIO : Return "Eser."
        End Select
        Return ""
    End Function

    Public Function sp3_testo_esteso_tipo_(ByVal tipo As Integer) As String
        Select Case tipo
            Case FASE_TESATURA : Return "Tesatura dei cavi"
            Case FASE_TAGLIO : Return "Taglio dei cavi (trasferimento della precompressione)"
            Case FASE_TRASPORTO : Return "Trasporto e posa"
            Case FASE_GETTO : Return "Getto in opera"
            Case FASE_ESERCIZIO : Return "Esercizio a tempo infinito"
        End Select
        Return ""
    End Function
End Class
