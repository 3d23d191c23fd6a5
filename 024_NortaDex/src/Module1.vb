Imports MideVan

'-----------------------------------------------------------
' Avvio del programma, tipi e variabili globali del pendio
'-----------------------------------------------------------
Public Module Module1

    Friend g_dp As EstDatiProgramma

    <STAThread()>
    Public Sub Main()
        ' Impostazione modulo IS-Core
        Dim ind(0) As MideVan03.Chiave.IndiceModulo
        ind(0) = MideVan03.Chiave.IndiceModulo.NortaDex
        Const privilegiDemo As String = "0001"

        ' Informazioni programma: i file di progetto sono "gs_*.gst"
        g_dp = New EstDatiProgramma("", Est.LivelloProtezione.Demo, "IS GeoPendii", "gs", "gst", varGlo.RELEASE_CORRENTE, ind, privilegiDemo, _
                                    AddressOf CreaParametriDefault, New String() {"NortaDex"}, Nothing, Nothing)
        If Not g_dp.AvvioProgramma Then Return

        Application.EnableVisualStyles()
        Application.DoEvents()
        Application.Run(New Principale)
    End Sub

    ''' <summary>
    ''' Opzioni globali del programma: 0 finestra ingrandita all'avvio, 1 caratteri scalati dai 96 dpi.
    ''' </summary>
    Public Function CreaParametriDefault(ByVal nomcat As String) As PrmParametri
        If nomcat <> "NortaDex" Then Return Nothing
        Dim par As New PrmParametri("Opzioni IS GeoPendii")
        Dim car As PrmParCartella = par.AggiungiRamo("Interfaccia Utente").AggiungiCartella("Generale")
        car.AggiungiParBoolean(0, "Finestra principale ingrandita all'avvio.", False)
        car.AggiungiParBoolean(1, "Adatta i caratteri alla risoluzione dello schermo.", False)
        Return par
    End Function

#Region "Tipi"
    Public Enum SuperficiRottura As Integer
        circolare = 0
        generica = 1
    End Enum

    Public Enum SuperficiCircolari As Integer
        generica = 0
        limitata = 1
        tgsegmento = 2
        soprasegmento = 3
        perunpunto = 4
        perduepunti = 5
    End Enum

    Public Enum MetodiStrisce As Integer
        fellenius = 0
        bishop = 1
        janbusem = 2
        janbucom = 3
        morgprice = 4
        spencer = 5
        sarma = 6
    End Enum

    Public Enum Norma As Integer
        nessuna = 0
        dm88 = 1
        ec7 = 2
        ntc08 = 3
    End Enum

    Public Enum CosaDisegno As Integer
        nessuno = 0
        superfici = 1
        fsminimo = 2
        strisce = 3
        raggi = 4
        riassunto = 5
        coloraefiltro = 6
        maglia = 7
    End Enum

    ''' <summary>Tipo di intervento; il valore è anche il codice usato per i punti degli interventi.</summary>
    Public Enum InsIntervento As Integer
        muro = 0
        gradonatura = 1
        tirante = 2
        terrarinf = 3
        palificata = 4
    End Enum

    ''' <summary>Modo di inserimento di strati e punti: a mano, da coordinate, importati.</summary>
    Public Enum InserimStrati As Integer
        disegno = 0
        inscoord = 1
        impcoord = 2
        impdiseg = 3
    End Enum

    ''' <summary>Raggi per centro: uno solo (viaggio) o gp_ragninc incrementi di gp_raginc.</summary>
    Public Enum RaggioRotondo As Integer
        viaggio = 0
        incrementale = 1
    End Enum

    Public Enum DurataCarico As Integer
        permanente = 0
        variabile = 1
    End Enum

    Public Enum DirezCarico As Integer
        verticale = 0
        normale = 1
        inclinato = 2
    End Enum

    ''' <summary>Terreno trascinato dall'elenco dei terreni su uno strato.</summary>
    <Serializable()>
    Public Class TerreniLista
        Public Indice As Integer
        Public Sub New(ByVal ind As Integer)
            Indice = ind
        End Sub
    End Class

    ''' <summary>Tipo di intervento trascinato dall'elenco degli interventi sul disegno.</summary>
    <Serializable()>
    Public Class InterventoLista
        Public Tipo As InsIntervento
        Public Indice As Integer
        Public Sub New(ByVal tip As InsIntervento, ByVal ind As Integer)
            Tipo = tip
            Indice = ind
        End Sub
    End Class

    ''' <summary>Scavo o rinterro (Tipo 0) trascinato dall'elenco sul disegno.</summary>
    <Serializable()>
    Public Class ScaRinLista
        Public Tipo As Integer
        Public Indice As Integer
        Public Sub New(ByVal tip As Integer, ByVal ind As Integer)
            Tipo = tip
            Indice = ind
        End Sub
    End Class

    ''' <summary>Cosa disegnare della sezione del pendio.</summary>
    Public Class OpzioniDisegnoPendio
        Public Property DisegnaOrigineAssi As Boolean = True
        Public Property DisegnaAssiLimiti As Boolean = False
        Public Property DisegnaStratiNome As Boolean = True
        Public Property DisegnaStratiVertici As Boolean = False
        Public Property DisegnaStratiVerticiIndice As Boolean = False
        Public Property DisegnaStratiVerticiCoord As Boolean = False
        Public Property DisegnaFaldaNome As Boolean = False
        Public Property DisegnaFaldaVertici As Boolean = False
        Public Property DisegnaFaldaVerticiIndice As Boolean = False
        Public Property DisegnaFaldaVerticiCoord As Boolean = False
    End Class
#End Region

#Region "Dimensioni"
    Public Const MAXSTR As Integer = 50      ' strati
    Public Const MAXPUN As Integer = 200     ' vertici di uno strato o della falda
    Public Const MAXTER As Integer = 50      ' terreni
    Public Const MAXCAR As Integer = 20      ' carichi
    Public Const MAXINT As Integer = 50      ' tipi e posizioni di ogni intervento
    Public Const MAXCEN As Integer = 2600    ' centri
    Public Const MAXSUP As Integer = 50      ' superfici per centro, superfici generiche
    Public Const MAXSEG As Integer = 50      ' punti del segmento tangente e delle superfici generiche
    Public Const MAXPSG As Integer = 200     ' punti di una superficie generica
    Public Const MAXSTI As Integer = 200     ' strisce
    Public Const GAMMA_ACQUA As Double = 9.81
#End Region

#Region "Globali"
    ' stato del programma
    Public gp_calces As Boolean                 ' calcolo eseguito
    Public gp_calcatt As Boolean                ' calcolo o generazione in corso
    Public gp_cosdisegn As CosaDisegno
    Public gp_datast As Boolean                 ' strisce da ricalcolare
    Public gp_selez As Boolean                  ' superficie scelta (gp_censel, gp_supsel)
    Public gp_censel As Integer, gp_supsel As Integer
    Public gp_snap As Boolean
    Public gp_indTrovP As Integer = -1, gp_indTrovS As Integer = -1
    Public gp_strclik As Integer = -1
    Public gp_segmtg As Boolean
    Public gp_supgen As Boolean
    Public gp_palsce As Integer                 ' striscia scelta
    Public gp_polig As Boolean                  ' strisce disegnate come poligoni
    Public gp_profil As InserimStrati
    Public gp_verso As Integer = 1              ' +1 il pendio scende verso x crescenti, -1 verso x decrescenti

    ' dati generali del progetto
    Public gp_titolo, gp_commit, gp_locali, gp_proget As String

    ' normativa, sisma e fattori parziali
    Public gp_norma As Norma
    Public gp_attsis As Boolean, gp_kh As Double, gp_kv As Double

    ' metodi scelti, metodi calcolati, metodo mostrato
    Public gp_fellen, gp_bishop, gp_janbus, gp_janbuc, gp_morpri, gp_spence, gp_sarma As Boolean
    Public gp_fellen_on, gp_bishop_on, gp_janbus_on, gp_janbuc_on, gp_morpri_on, gp_spence_on, gp_sarma_on As Boolean
    Public gp_metodo As MetodiStrisce
    Public gp_nfs As Integer

    ' azioni attive nei calcoli
    Public gp_attcar, gp_attfal, gp_attint, gp_attgra, gp_attrin As Boolean

    ' strati: vertici (punto, strato), terreno e nome
    Public gp_numstra As Integer
    Public gp_punstr(MAXSTR) As Integer
    Public gp_xistra(MAXPUN, MAXSTR) As Double, gp_yistra(MAXPUN, MAXSTR) As Double
    Public gp_terstr(MAXSTR) As Integer
    Public gp_nomstr(MAXSTR) As String

    ' terreni: nome, colore, retino, pesi di volume [kN/m3], coesione e coesione non drenata [kPa], attrito [°]
    Public gp_numter As Integer
    Public gp_nomter(MAXTER) As String
    Public gp_colore(MAXTER) As Color
    Public gp_punret(MAXTER) As Integer
    Public gp_gamter(MAXTER) As Double, gp_gamsat(MAXTER) As Double
    Public gp_coeter(MAXTER) As Double, gp_fiater(MAXTER) As Double, gp_cunter(MAXTER) As Double
    Public gp_nondre(MAXTER) As Boolean         ' analisi non drenata (cu, attrito nullo)

    ' falda: poligono dell'acqua
    Public gp_npfalda As Integer
    Public gp_xfalda(MAXPUN) As Double, gp_yfalda(MAXPUN) As Double

    ' carichi: tipo 0 concentrato [kN/m], 1 distribuito [kPa] da xinizi a xfinal
    Public gp_numcar As Integer, gp_carsel As Integer
    Public gp_caratt(MAXCAR) As Boolean
    Public gp_nomcar(MAXCAR) As String
    Public gp_colcar(MAXCAR) As Color
    Public gp_tipcar(MAXCAR) As Integer
    Public gp_durcar(MAXCAR) As DurataCarico
    Public gp_xinizi(MAXCAR), gp_xfinal(MAXCAR), gp_yinizi(MAXCAR), gp_yfinal(MAXCAR) As Double
    Public gp_qinizi(MAXCAR), gp_qfinal(MAXCAR) As Double
    Public gp_inserx(MAXCAR), gp_insery(MAXCAR) As Integer  ' 1 posizione scelta sul disegno
    Public gp_dircar(MAXCAR) As DirezCarico
    Public gp_inccar(MAXCAR) As Double          ' inclinazione sulla verticale [°]

    ' interventi: posizioni (x, y, tipo) e tipi
    Public gp_interv As InsIntervento
    ' muri: base, altezza e testa [m], peso di volume [kN/m3]
    Public gp_nmur As Integer, gp_murind As Integer, gp_numtmu As Integer
    Public gp_xmur(MAXINT), gp_ymur(MAXINT) As Double, gp_punmur(MAXINT) As Integer
    Public gp_murnom(MAXINT) As String
    Public gp_murbas(MAXINT), gp_muralt(MAXINT), gp_murtes(MAXINT), gp_murgam(MAXINT) As Double
    ' gradonature: numero di gradoni, pedata e alzata [m]
    Public gp_ngra As Integer, gp_graind As Integer, gp_numtgr As Integer
    Public gp_xgra(MAXINT), gp_ygra(MAXINT) As Double, gp_pungra(MAXINT) As Integer
    Public gp_granom(MAXINT) As String
    Public gp_granum(MAXINT) As Integer, gp_grapda(MAXINT), gp_graalz(MAXINT) As Double
    ' tiranti: inclinazione sull'orizzontale [°], lunghezza libera e del bulbo, diametro del bulbo [m],
    ' tiro [kN], interasse [m], area dell'acciaio [cm2], tensione d'esercizio [MPa], aderenza del bulbo [kPa]
    Public gp_ntir As Integer, gp_tirind As Integer, gp_numtti As Integer
    Public gp_xtir(MAXINT), gp_ytir(MAXINT) As Double, gp_puntir(MAXINT) As Integer
    Public gp_tirnom(MAXINT) As String
    Public gp_tirinc(MAXINT), gp_tirlib(MAXINT), gp_tirbul(MAXINT), gp_tirdia(MAXINT) As Double
    Public gp_tirtir(MAXINT), gp_tirint(MAXINT), gp_tirare(MAXINT), gp_tirsig(MAXINT), gp_tiradr(MAXINT) As Double
    ' terre rinforzate: base e altezza [m], livelli di rinforzo, resistenza del rinforzo [kN/m],
    ' peso di volume [kN/m3] e attrito [°] del riempimento
    Public gp_nter As Integer, gp_terind As Integer, gp_numtte As Integer
    Public gp_xter(MAXINT), gp_yter(MAXINT) As Double, gp_punter(MAXINT) As Integer
    Public gp_ternom(MAXINT) As String
    Public gp_terlar(MAXINT), gp_teralt(MAXINT), gp_terres(MAXINT), gp_tergam(MAXINT), gp_terfia(MAXINT) As Double
    Public gp_ternli(MAXINT) As Integer
    ' palificate: lunghezza, interasse, diametro [m]; limiti strutturali di taglio [kN] e momento [kNm]
    Public gp_npal As Integer, gp_palind As Integer, gp_numtpa As Integer
    Public gp_xpal(MAXINT), gp_ypal(MAXINT) As Double, gp_punpal(MAXINT) As Integer
    Public gp_palnom(MAXINT) As String
    Public gp_pallun(MAXINT), gp_palint(MAXINT), gp_paldia(MAXINT) As Double
    Public gp_rstagu(MAXINT), gp_rsmomu(MAXINT) As Integer
    Public gp_rstagv(MAXINT), gp_rsmomv(MAXINT) As Double
    ' rinterri: larghezza in sommità e altezza [m], pendenza delle scarpate [°], terreno
    Public gp_nrin As Integer, gp_rinind As Integer, gp_numtri As Integer
    Public gp_xrin(MAXINT), gp_yrin(MAXINT) As Double, gp_punrin(MAXINT) As Integer
    Public gp_rinnom(MAXINT) As String
    Public gp_rinlar(MAXINT), gp_rinalt(MAXINT), gp_rinsca(MAXINT) As Double
    Public gp_rinter(MAXINT) As Integer

    ' superfici di scivolamento
    Public gp_suprot As SuperficiRottura
    Public gp_supcir As SuperficiCircolari
    Public gp_nstrisce As Integer = 30
    ' maglia dei centri: origine, passi, numero di passi, rotazione [°]
    Public gp_xorigi, gp_yorigi, gp_xpasso, gp_ypasso, gp_rotcent As Double
    Public gp_xnum, gp_ynum As Integer
    ' raggi
    Public gp_raggio, gp_raginc As Double, gp_ragninc As Integer
    Public gp_tiprag As RaggioRotondo
    ' punti e limiti delle superfici circolari
    Public gp_x1punt, gp_y1punt, gp_x2punt, gp_y2punt As Double
    ' segmento tangente
    Public gp_segnum As Integer
    Public gp_segmex(MAXSEG), gp_segmey(MAXSEG) As Double
    ' centri e superfici generate: (superficie, centro)
    Public gp_ncentri As Integer, gp_nsuptot As Integer
    Public gp_xcentro(MAXCEN), gp_ycentro(MAXCEN) As Double
    Public gp_numsup(MAXCEN) As Integer
    Public gp_ragsup(MAXSUP, MAXCEN) As Double
    Public gp_xpmin(MAXSUP, MAXCEN), gp_ypmin(MAXSUP, MAXCEN) As Double
    Public gp_xpmed(MAXSUP, MAXCEN), gp_ypmed(MAXSUP, MAXCEN) As Double
    Public gp_xpmax(MAXSUP, MAXCEN), gp_ypmax(MAXSUP, MAXCEN) As Double
    ' superfici generiche: la 0 è quella inserita, le altre sue traslazioni
    Public gp_insnpu As InserimStrati
    Public gp_nsuper As Integer
    Public gp_ntrasl As Integer, gp_dxtras As Double, gp_dytras As Double
    Public gp_numpunt(MAXSUP) As Integer
    Public gp_xspunto(MAXPSG, MAXSUP), gp_yspunto(MAXPSG, MAXSUP) As Double

    ' fattori di sicurezza (superficie, centro); per le superfici generiche il centro è 0
    Public gp_fsfellen(MAXSUP, MAXCEN), gp_fsbishop(MAXSUP, MAXCEN), gp_fsjanbus(MAXSUP, MAXCEN), gp_fsjanbuc(MAXSUP, MAXCEN) As Double
    Public gp_fsmorpri(MAXSUP, MAXCEN), gp_fsspence(MAXSUP, MAXCEN), gp_fssarma(MAXSUP, MAXCEN) As Double
    Public gp_fsfell_min, gp_fsbish_min, gp_fsjanb_s_min, gp_fsjanb_c_min, gp_fsmopr_min, gp_fsspen_min, gp_fssarm_min As Double
    Public gp_supfel_min, gp_supbis_min, gp_supjan_s_min, gp_supjan_c_min, gp_supmpr_min, gp_supspe_min, gp_supsar_min As Integer
    Public gp_cenfel_min, gp_cenbis_min, gp_cenjan_s_min, gp_cenjan_c_min, gp_cenmpr_min, gp_censpe_min, gp_censar_min As Integer
    ' filtro delle superfici mostrate
    Public gp_filmin As Double = 0, gp_filmax As Double = 1000

    ' strisce della superficie calcolata per ultima: paletti (x, y base, y sommità) e valori
    Public gp_numpal As Integer
    Public gp_xpalet(MAXSTI), gp_ypalet(MAXSTI), gp_ysupal(MAXSTI) As Double
    ' per striscia: larghezza, inclinazione della base [°], peso [kN/m], pressione neutra [kPa],
    ' coesione [kPa], attrito [°], forza normale e di taglio alla base [kN/m], tensioni [kPa]
    Public gp_stb(MAXSTI), gp_stalfa(MAXSTI), gp_stpeso(MAXSTI), gp_stu(MAXSTI), gp_stc(MAXSTI), gp_stfi(MAXSTI) As Double
    Public gp_stn(MAXSTI), gp_stt(MAXSTI), gp_stsig(MAXSTI), gp_sttau(MAXSTI) As Double

    ' disegno
    Public gp_hcoord As Double, gp_hcoor_aut As Boolean
    Public gp_col_scritic, gp_col_scritik, gp_col_strisce, gp_col_superfi As Color
    Public gp_spe_scritic, gp_spe_strisce, gp_spe_superfi As Single

    ' limiti e origine del pendio, passo della griglia [m]
    Public gp_minx, gp_maxx, gp_miny, gp_maxy, gp_originx, gp_originy, gp_pasgrx, gp_pasgry As Double
#End Region

End Module
