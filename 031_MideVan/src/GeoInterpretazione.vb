''' <summary>
''' Interpretazione delle prove in sito: opzioni di calcolo e di relazione, lettura corretta delle
''' prove (qc, qt, Nspt, N60, N78, (N1)60), analisi statistica del campione e valori
''' caratteristici, correlazioni per Dr, fi, Su e Vs con nome, simbolo e descrizione per la
''' relazione. Unità: tensioni in kPa, quote in m, angoli in gradi, Dr in %, Vs in m/s.
''' </summary>
Public Module GeoInterpretazione

  ' Tensione di 1 kg/cm² e di 1 t/m² in kPa, per le correlazioni nate in quelle unità.
  Private Const KgCm2 As Double = 98.0665
  Private Const TM2 As Double = 9.80665

#Region "Opzioni"

  ''' <summary>Scelta del valore tra quelli delle correlazioni attive.</summary>
  <Serializable()> Public Enum MetodoSceltaValore
    PiuSevero
    Medio
  End Enum

  ''' <summary>
  ''' Situazione di progetto per i valori caratteristici: Indefinito non fa analisi statistica;
  ''' VolumeSignificativoGrande stima la media (rottura che coinvolge molto terreno),
  ''' VolumeSignificativoPiccolo il frattile del 5% (rottura locale).
  ''' </summary>
  <Serializable()> Public Enum MetodoStatisticoSituazione
    Indefinito
    VolumeSignificativoGrande
    VolumeSignificativoPiccolo
  End Enum

  ''' <summary>
  ''' Numerosità del campione: Indefinito la decide confrontando il numero di dati con la soglia
  ''' delle opzioni; Numeroso usa la distribuzione normale, Scarso quella t di Student.
  ''' </summary>
  <Serializable()> Public Enum MetodoStatisticoNumerosita
    Indefinito
    Numeroso
    Scarso
  End Enum

  ''' <summary>Opzioni dell'analisi statistica dei valori interpretati.</summary>
  <Serializable()> Public NotInheritable Class OpzStatistica
    Public Property ApproccioStatisticoSituazione As MetodoStatisticoSituazione = MetodoStatisticoSituazione.VolumeSignificativoGrande
    Public Property ApproccioStatisticoNumerosita As MetodoStatisticoNumerosita = MetodoStatisticoNumerosita.Indefinito
    ''' <summary>Numero di dati oltre il quale il campione è numeroso.</summary>
    Public Property ApproccioStatisticoNumerositaDiscriminante As Integer = 30
  End Class

  ''' <summary>Opzioni di lettura delle prove CPT.</summary>
  <Serializable()> Public NotInheritable Class OpzCalcoloCpt
    ''' <summary>Correzione della resistenza di punta del piezocono.</summary>
    Public Property MetCorrezioneQc As Geo.CptuCorrezioneQc = Geo.CptuCorrezioneQc.Nessuno
  End Class

  ''' <summary>
  ''' Opzioni di lettura delle prove SPT: le correzioni dipendono dallo strumento della prova.
  ''' </summary>
  <Serializable()> Public NotInheritable Class OpzCalcoloSpt
  End Class

  ''' <summary>Opzioni di calcolo dell'interpretazione delle prove.</summary>
  <Serializable()> Public NotInheritable Class OpzCalcolo
    Public Property OpzioniCpt As New OpzCalcoloCpt
    Public Property OpzioniSpt As New OpzCalcoloSpt
    Public Property OpzioniStatistica As New OpzStatistica
  End Class

  ''' <summary>Destinazione e unità di misura della relazione di calcolo.</summary>
  Public NotInheritable Class OpzRelazione
    Public Property Relazione As IRelInsElementi
    Public Property UMConvenzioni As UMisConvenzioni

    Public Sub New()
      Me.New(New RelRelazione, UMisConvenzioni.Predefinito)
    End Sub

    Public Sub New(ByVal rel As IRelInsElementi, ByVal umc As UMisConvenzioni)
      Relazione = rel
      UMConvenzioni = umc
    End Sub

    ''' <summary>Sistema di unità delle convenzioni.</summary>
    Public ReadOnly Property UMSistema As UMisSistema
      Get
        Return UMConvenzioni.Sistema
      End Get
    End Property
  End Class

#End Region

#Region "Lettura delle prove"

  ''' <summary>
  ''' Resistenza di punta da usare nelle correlazioni: quella corretta qt per il piezocono quando
  ''' le opzioni lo chiedono, altrimenti quella misurata.
  ''' </summary>
  Public Function CalcolaQc(ByVal str As IGeoSondaggioVerticale, ByVal cpt As IGeoProvaCPT, ByVal i As Integer, ByVal opz As OpzCalcoloCpt) As Double
    If cpt.DatiStrumento.TipoPunta = Geo.CptTipoPunta.Piezocono AndAlso opz.MetCorrezioneQc <> Geo.CptuCorrezioneQc.Nessuno Then
      Return CalcolaQt(str, cpt, i, opz)
    End If
    Return cpt.Qc(i)
  End Function

  ''' <summary>
  ''' Resistenza di punta corretta per la pressione interstiziale: qt = qc + (1 - a) u2, con a
  ''' rapporto tra l'area netta e quella della punta; per la punta meccanica qt = qc.
  ''' </summary>
  Public Function CalcolaQt(ByVal str As IGeoSondaggioVerticale, ByVal cpt As IGeoProvaCPT, ByVal i As Integer, ByVal opz As OpzCalcoloCpt) As Double
    If cpt.DatiStrumento.TipoPunta <> Geo.CptTipoPunta.Piezocono Then Return cpt.Qc(i)
    Return cpt.Qc(i) + (1.0 - cpt.DatiStrumento.RapportoAreePunta) * cpt.U2(i)
  End Function

  ''' <summary>Parametro di pressione interstiziale Bq = (u2 - u0) / (qt - sv0).</summary>
  Public Function CptCalcolaBq(ByVal qt As Double, ByVal u2 As Double, ByVal sv0 As Double, ByVal u0 As Double) As Double
    If qt - sv0 <= 0.0 Then Return 0.0
    Return (u2 - u0) / (qt - sv0)
  End Function

  ''' <summary>
  ''' Coefficienti correttivi della prova SPT alla quota z: k60 = ER/60 e k78 = ER/78
  ''' (rendimento del maglio), kd per il diametro del foro, ks per il campionatore e kr per la
  ''' lunghezza delle aste (profondità più un metro fuori terra).
  ''' </summary>
  Public Sub CalcolaCoefficientiCorrezione(ByVal str As IGeoSondaggioVerticale, ByVal ds As GeoDatiStrumentoSpt, ByVal z As Double, ByVal opz As OpzCalcoloSpt, _
                                           ByRef k60 As Double, ByRef kd As Double, ByRef ks As Double, ByRef k78 As Double, ByRef kr As Double)
    Dim er As Double = ds.Rendimento
    If er <= 0.0 Then er = 60.0
    k60 = er / 60.0
    k78 = er / 78.0
    ' Diametro del foro in cm: fino a 11.5 cm nessuna correzione, 15 cm 1.05, oltre 1.15.
    If ds.DiametroForo <= 11.5 Then
      kd = 1.0
    ElseIf ds.DiametroForo <= 15.0 Then
      kd = 1.05
    Else
      kd = 1.15
    End If
    ks = 1.0
    Dim la As Double = Math.Max(str.ZCampagna() - z, 0.0) + 1.0
    If la < 4.0 Then
      kr = 0.75
    ElseIf la < 6.0 Then
      kr = 0.85
    ElseIf la < 10.0 Then
      kr = 0.95
    Else
      kr = 1.0
    End If
  End Sub

  ''' <summary>Numero di colpi Nspt misurato alla lettura i.</summary>
  Public Function CalcolaNspt(ByVal str As IGeoSondaggioVerticale, ByVal spt As IGeoProvaSPT, ByVal i As Integer, ByVal opz As OpzCalcoloSpt) As Double
    Return Geo.NInd(spt, i)
  End Function

  ''' <summary>Numero di colpi corretto al rendimento del 60%: N60 = N k60 kd ks kr.</summary>
  Public Function CalcolaN60(ByVal str As IGeoSondaggioVerticale, ByVal spt As IGeoProvaSPT, ByVal i As Integer, ByVal opz As OpzCalcoloSpt) As Double
    Dim k60, kd, ks, k78, kr As Double
    CalcolaCoefficientiCorrezione(str, spt.DatiStrumento, spt(i), opz, k60, kd, ks, k78, kr)
    Return Geo.NInd(spt, i) * k60 * kd * ks * kr
  End Function

  ''' <summary>Numero di colpi corretto al rendimento del 78%: N78 = N k78 kd ks kr.</summary>
  Public Function CalcolaN78(ByVal str As IGeoSondaggioVerticale, ByVal spt As IGeoProvaSPT, ByVal i As Integer, ByVal opz As OpzCalcoloSpt) As Double
    Dim k60, kd, ks, k78, kr As Double
    CalcolaCoefficientiCorrezione(str, spt.DatiStrumento, spt(i), opz, k60, kd, ks, k78, kr)
    Return Geo.NInd(spt, i) * k78 * kd * ks * kr
  End Function

  ''' <summary>
  ''' Numero di colpi normalizzato (N1)60 = CN N60, con CN = (pa/s'v)^0.5 non oltre 1.7 (Liao e
  ''' Whitman).
  ''' </summary>
  Public Function CalcolaN160(ByVal str As IGeoSondaggioVerticale, ByVal spt As IGeoProvaSPT, ByVal i As Integer, ByVal opz As OpzCalcoloSpt) As Double
    Dim s1v As Double = str.TensSigma1v(spt(i))
    Dim cn As Double = 1.7
    If s1v > 0.0 Then cn = Math.Min(Math.Sqrt(Geo.PressioneAtmosferica / s1v), 1.7)
    Return cn * CalcolaN60(str, spt, i, opz)
  End Function

  Private Sub TestoN(ByVal simb As String, ByVal n As Double, ByVal rc As RelTabCella)
    rc.Inserisci("N")
    If simb.Length > 0 Then rc.Inserisci(simb, RelStileTes.RelPosTesto.Pedice)
    rc.Inserisci(String.Format(" = {0:N1}", n))
  End Sub

  ''' <summary>Scrive nella cella "Nspt = n".</summary>
  Public Sub TestoNspt(ByVal n As Double, ByVal opz As OpzCalcoloSpt, ByVal rc As RelTabCella, ByVal umc As UMisConvenzioni)
    TestoN("spt", n, rc)
  End Sub

  ''' <summary>Scrive nella cella "N60 = n".</summary>
  Public Sub TestoN60(ByVal n As Double, ByVal opz As OpzCalcoloSpt, ByVal rc As RelTabCella, ByVal umc As UMisConvenzioni)
    TestoN("60", n, rc)
  End Sub

  ''' <summary>Scrive nella cella "N78 = n".</summary>
  Public Sub TestoN78(ByVal n As Double, ByVal opz As OpzCalcoloSpt, ByVal rc As RelTabCella, ByVal umc As UMisConvenzioni)
    TestoN("78", n, rc)
  End Sub

  ''' <summary>Scrive nella cella "N1,60 = n".</summary>
  Public Sub TestoN160(ByVal n As Double, ByVal opz As OpzCalcoloSpt, ByVal rc As RelTabCella, ByVal umc As UMisConvenzioni)
    TestoN("1,60", n, rc)
  End Sub

#End Region

#Region "Statistica"

  ''' <summary>Indici statistici dei valori f calcolati sulle letture CPT da i0 a i1 comprese.</summary>
  Public Function CalcolaIndiciStatistici(ByVal str As IGeoSondaggioVerticale, ByVal cpt As IGeoProvaCPT, ByVal opz As OpzCalcoloCpt, _
                                          ByVal f As Func(Of IGeoSondaggioVerticale, IGeoProvaCPT, Integer, OpzCalcoloCpt, Double), _
                                          ByVal i0 As Integer, ByVal i1 As Integer) As StatIndici
    Dim si As New StatIndici
    si.Calcola(Function(i As Integer) f(str, cpt, i, opz), i0, i1)
    Return si
  End Function

  ''' <summary>Indici statistici dei valori f calcolati sulle letture SPT da i0 a i1 comprese.</summary>
  Public Function CalcolaIndiciStatistici(ByVal str As IGeoSondaggioVerticale, ByVal spt As IGeoProvaSPT, ByVal opz As OpzCalcoloSpt, _
                                          ByVal f As Func(Of IGeoSondaggioVerticale, IGeoProvaSPT, Integer, OpzCalcoloSpt, Double), _
                                          ByVal i0 As Integer, ByVal i1 As Integer) As StatIndici
    Dim si As New StatIndici
    si.Calcola(Function(i As Integer) f(str, spt, i, opz), i0, i1)
    Return si
  End Function

  ' Quantili al 95% della t di Student a una coda per 1..30 gradi di libertà.
  Private ReadOnly m_t95() As Double = {6.314, 2.92, 2.353, 2.132, 2.015, 1.943, 1.895, 1.86, 1.833, 1.812, _
                                        1.796, 1.782, 1.771, 1.761, 1.753, 1.746, 1.74, 1.734, 1.729, 1.725, _
                                        1.721, 1.717, 1.714, 1.711, 1.708, 1.706, 1.703, 1.701, 1.699, 1.697}
  Private Const Z95 As Double = 1.645

  ' Coefficiente di variazione di riferimento del parametro, usato quando il campione non
  ' permette di stimarlo (un solo dato).
  Private Function CoefficienteVariazione(ByVal cter As GeoClasseTerreno, ByVal par As Geo.Parametro) As Double
    Select Case par
      Case Geo.Parametro.Fi
        If cter.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaGrossa Then Return 0.1
        Return 0.15
      Case Geo.Parametro.Dr
        Return 0.15
      Case Geo.Parametro.Su
        Return 0.3
      Case Else
        Return 0.2
    End Select
  End Function

  ''' <summary>
  ''' Valori caratteristici inferiore (5%) e superiore (95%) del campione: m -/+ kn s. Per un
  ''' volume significativo grande kn = t/radq(n), per uno piccolo kn = t radq(1 + 1/n); t è il
  ''' quantile della normale per un campione numeroso, della t di Student (n - 1 gradi di libertà)
  ''' per uno scarso. Con un solo dato lo scarto si stima dal coefficiente di variazione tipico del
  ''' parametro e si usa la normale. Senza analisi statistica entrambi valgono la media.
  ''' </summary>
  Public Sub CalcolaValoriCaratteristici(ByVal si As StatIndici, ByVal opz As OpzStatistica, ByVal cter As GeoClasseTerreno, ByVal par As Geo.Parametro, _
                                         ByRef k05 As Double, ByRef k95 As Double)
    Dim n As Integer = si.Numerosita
    Dim m As Double = si.IndiciPosizione.MediaAritmetica
    k05 = m
    k95 = m
    If n <= 0 OrElse opz.ApproccioStatisticoSituazione = MetodoStatisticoSituazione.Indefinito Then Return
    Dim s As Double
    Dim t As Double
    If n = 1 Then
      s = CoefficienteVariazione(cter, par) * Math.Abs(m)
      t = Z95
    Else
      s = si.IndiciVariabilita.ScartoQuadraticoMedioN1
      Dim numeroso As Boolean = (opz.ApproccioStatisticoNumerosita = MetodoStatisticoNumerosita.Numeroso) OrElse _
        (opz.ApproccioStatisticoNumerosita = MetodoStatisticoNumerosita.Indefinito AndAlso n > opz.ApproccioStatisticoNumerositaDiscriminante)
      If numeroso OrElse n - 1 > m_t95.Length Then
        t = Z95
      Else
        t = m_t95(n - 2)
      End If
    End If
    Dim kn As Double
    If opz.ApproccioStatisticoSituazione = MetodoStatisticoSituazione.VolumeSignificativoPiccolo Then
      kn = t * Math.Sqrt(1.0 + 1.0 / n)
    Else
      kn = t / Math.Sqrt(n)
    End If
    k05 = m - kn * s
    k95 = m + kn * s
  End Sub

#End Region

#Region "CPT - densità relativa"

  ''' <summary>Schmertmann (1978): Dr = -97.8 + 36.6 ln qc - 26.9 ln s'v (qc e s'v in kg/cm²).</summary>
  Public Function CptDrSchmertmann78(ByVal qc As Double, ByVal s1v As Double) As Double
    If qc <= 0.0 OrElse s1v <= 0.0 Then Return 0.0
    Return LimitaDr(-97.8 + 36.6 * Math.Log(qc / KgCm2) - 26.9 * Math.Log(s1v / KgCm2))
  End Function

  ''' <summary>Lancellotta (1983): Dr = -98 + 66 log10(qc / radq(s'v)) (qc e s'v in t/m²).</summary>
  Public Function CptDrLancellotta83(ByVal qc As Double, ByVal s1v As Double) As Double
    If qc <= 0.0 OrElse s1v <= 0.0 Then Return 0.0
    Return LimitaDr(-98.0 + 66.0 * Math.Log10((qc / TM2) / Math.Sqrt(s1v / TM2)))
  End Function

  ''' <summary>Jamiolkowski e altri (1985): Dr = 68 (log10(qc / radq(pa s'v)) - 1).</summary>
  Public Function CptDrJamiolkowski85(ByVal qc As Double, ByVal s1v As Double) As Double
    If qc <= 0.0 OrElse s1v <= 0.0 Then Return 0.0
    Return LimitaDr(68.0 * (Math.Log10(qc / Math.Sqrt(Geo.PressioneAtmosferica * s1v)) - 1.0))
  End Function

  ''' <summary>
  ''' Baldi e altri (1986): Dr = ln(qc / (C0 s'v^C1)) / C2 (kPa), con C0 = 157, C1 = 0.55, C2 =
  ''' 2.41 per sabbie normalconsolidate (tp = 0) e C0 = 181, C1 = 0.55, C2 = 2.61 per sabbie
  ''' sovraconsolidate (tp = 1).
  ''' </summary>
  Public Function CptDrBaldi86(ByVal qc As Double, ByVal s1v As Double, ByVal tp As Integer) As Double
    If qc <= 0.0 OrElse s1v <= 0.0 Then Return 0.0
    Dim c0 As Double = 157.0, c1 As Double = 0.55, c2 As Double = 2.41
    If tp = 1 Then c0 = 181.0 : c2 = 2.61
    Return LimitaDr(100.0 * Math.Log(qc / (c0 * Math.Pow(s1v, c1))) / c2)
  End Function

  Private Function LimitaDr(ByVal dr As Double) As Double
    Return Math.Max(0.0, Math.Min(100.0, dr))
  End Function

  Public Function CptDrNome(ByVal m As Geo.CptCorrelazioneDr) As String
    Select Case m
      Case Geo.CptCorrelazioneDr.Schmertmann78 : Return "Schmertmann (1978)"
      Case Geo.CptCorrelazioneDr.Lancellotta83 : Return "Lancellotta (1983)"
      Case Geo.CptCorrelazioneDr.Jamiolkowski85 : Return "Jamiolkowski e altri (1985)"
      Case Geo.CptCorrelazioneDr.Baldi86 : Return "Baldi e altri (1986)"
    End Select
    Return ""
  End Function

  Public Function CptDrSimbolo(ByVal m As Geo.CptCorrelazioneDr) As String
    Select Case m
      Case Geo.CptCorrelazioneDr.Schmertmann78 : Return "SCH78"
      Case Geo.CptCorrelazioneDr.Lancellotta83 : Return "LAN83"
      Case Geo.CptCorrelazioneDr.Jamiolkowski85 : Return "JAM85"
      Case Geo.CptCorrelazioneDr.Baldi86 : Return "BAL86"
    End Select
    Return ""
  End Function

  Public Sub CptDrDescrizione(ByVal m As Geo.CptCorrelazioneDr, ByVal p As RelEParagrafo)
    Select Case m
      Case Geo.CptCorrelazioneDr.Schmertmann78
        p.Inserisci("Correlazione per sabbie normalconsolidate: Dr = -97.8 + 36.6 ln q")
        p.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(" - 26.9 ln s", RelStileTes.RelCarTipo.Greco)
        p.Inserisci("'v0", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(" (tensioni in kg/cm²).")
      Case Geo.CptCorrelazioneDr.Lancellotta83
        p.Inserisci("Correlazione per sabbie normalconsolidate: Dr = -98 + 66 log(q")
        p.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(" / s", RelStileTes.RelCarTipo.Greco)
        p.Inserisci("'v0", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci("^0.5) (tensioni in t/m²).")
      Case Geo.CptCorrelazioneDr.Jamiolkowski85
        p.Inserisci("Correlazione per sabbie silicee: Dr = 68 [log(q")
        p.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(" / (p")
        p.Inserisci("a", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(" s", RelStileTes.RelCarTipo.Greco)
        p.Inserisci("'v0", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(")^0.5) - 1].")
      Case Geo.CptCorrelazioneDr.Baldi86
        p.Inserisci("Correlazione da prove in camera di calibrazione: Dr = ln[q")
        p.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(" / (C0 s", RelStileTes.RelCarTipo.Greco)
        p.Inserisci("'v0", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci("^C1)] / C2, con C0 = 157, C1 = 0.55, C2 = 2.41 per sabbie normalconsolidate e C0 = 181, C1 = 0.55, C2 = 2.61 per sabbie sovraconsolidate (tensioni in kPa).")
    End Select
  End Sub

#End Region

#Region "CPT - angolo di resistenza al taglio"

  ''' <summary>Durgunoglu e Mitchell (1975): fi = 14.4 + 4.8 ln qc - 4.5 ln s'v (kg/cm²).</summary>
  Public Function CptFiDurgunogluMitchell75(ByVal qc As Double, ByVal s1v As Double) As Double
    If qc <= 0.0 OrElse s1v <= 0.0 Then Return 0.0
    Return 14.4 + 4.8 * Math.Log(qc / KgCm2) - 4.5 * Math.Log(s1v / KgCm2)
  End Function

  ''' <summary>Robertson e Campanella (1983): tan fi = 0.1 + 0.38 log10(qc / s'v).</summary>
  Public Function CptFiRobertsonCampanella83(ByVal qc As Double, ByVal s1v As Double) As Double
    If qc <= 0.0 OrElse s1v <= 0.0 Then Return 0.0
    Return Math.Atan(0.1 + 0.38 * Math.Log10(qc / s1v)) * 180.0 / Math.PI
  End Function

  Public Function CptFiNome(ByVal m As Geo.CptCorrelazioneFi) As String
    Select Case m
      Case Geo.CptCorrelazioneFi.DurgunogluMitchell75 : Return "Durgunoglu e Mitchell (1975)"
      Case Geo.CptCorrelazioneFi.RobertsonCampanella83 : Return "Robertson e Campanella (1983)"
    End Select
    Return ""
  End Function

  Public Function CptFiSimbolo(ByVal m As Geo.CptCorrelazioneFi) As String
    Select Case m
      Case Geo.CptCorrelazioneFi.DurgunogluMitchell75 : Return "DM75"
      Case Geo.CptCorrelazioneFi.RobertsonCampanella83 : Return "RC83"
    End Select
    Return ""
  End Function

  Public Sub CptFiDescrizione(ByVal m As Geo.CptCorrelazioneFi, ByVal p As RelEParagrafo)
    Select Case m
      Case Geo.CptCorrelazioneFi.DurgunogluMitchell75
        p.Inserisci("Correlazione per sabbie: f", RelStileTes.RelCarTipo.Greco)
        p.Inserisci("' = 14.4 + 4.8 ln q")
        p.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(" - 4.5 ln s", RelStileTes.RelCarTipo.Greco)
        p.Inserisci("'v0", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(" (tensioni in kg/cm²).")
      Case Geo.CptCorrelazioneFi.RobertsonCampanella83
        p.Inserisci("Correlazione per sabbie quarzose non cementate: tan f", RelStileTes.RelCarTipo.Greco)
        p.Inserisci("' = 0.1 + 0.38 log(q")
        p.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(" / s", RelStileTes.RelCarTipo.Greco)
        p.Inserisci("'v0", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(").")
    End Select
  End Sub

#End Region

#Region "CPT - resistenza al taglio non drenata"

  ''' <summary>
  ''' AGI (1977): Su = qc / Nk, con Nk tra 15 e 20 scelto dal coefficiente cmm (0 dà 15, 1 dà 20).
  ''' </summary>
  Public Function CptSuAgi77(ByVal qc As Double, ByVal cmm As Double) As Double
    Return qc / (15.0 + 5.0 * cmm)
  End Function

  ''' <summary>Baligh (1980): Su = (qc - sv0) / Nk.</summary>
  Public Function CptSuBaligh80(ByVal qc As Double, ByVal sv0 As Double, ByVal nk As Double) As Double
    If nk <= 0.0 Then Return 0.0
    Return Math.Max(qc - sv0, 0.0) / nk
  End Function

  ''' <summary>Senneset e altri (1982): Su = (qt - u2) / Nke.</summary>
  Public Function CptSuSenneset82(ByVal qt As Double, ByVal u2 As Double, ByVal nke As Double) As Double
    If nke <= 0.0 Then Return 0.0
    Return Math.Max(qt - u2, 0.0) / nke
  End Function

  ''' <summary>
  ''' Karlsrud e altri (1996): Su = (qt - u2) / Nke, con Nke = 11.8 - 14 Bq +/- 2 secondo il
  ''' coefficiente cmm (0 dà il limite inferiore, 1 quello superiore), non meno di 1.
  ''' </summary>
  Public Function CptSuKarlsrud96(ByVal qt As Double, ByVal u2 As Double, ByVal bq As Double, ByVal cmm As Double) As Double
    Dim nke As Double = Math.Max(9.8 - 14.0 * bq + 4.0 * cmm, 1.0)
    Return Math.Max(qt - u2, 0.0) / nke
  End Function

  Public Function CptSuNome(ByVal m As Geo.CptCorrelazioneSu) As String
    Select Case m
      Case Geo.CptCorrelazioneSu.Agi77 : Return "AGI (1977)"
      Case Geo.CptCorrelazioneSu.Baligh80 : Return "Baligh (1980)"
      Case Geo.CptCorrelazioneSu.Senneset82 : Return "Senneset e altri (1982)"
      Case Geo.CptCorrelazioneSu.Karlsrud96 : Return "Karlsrud e altri (1996)"
    End Select
    Return ""
  End Function

  Public Function CptSuSimbolo(ByVal m As Geo.CptCorrelazioneSu) As String
    Select Case m
      Case Geo.CptCorrelazioneSu.Agi77 : Return "AGI77"
      Case Geo.CptCorrelazioneSu.Baligh80 : Return "BAL80"
      Case Geo.CptCorrelazioneSu.Senneset82 : Return "SEN82"
      Case Geo.CptCorrelazioneSu.Karlsrud96 : Return "KAR96"
    End Select
    Return ""
  End Function

  Public Sub CptSuDescrizione(ByVal m As Geo.CptCorrelazioneSu, ByVal p As RelEParagrafo)
    Select Case m
      Case Geo.CptCorrelazioneSu.Agi77
        p.Inserisci("Su = q")
        p.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(" / N")
        p.Inserisci("k", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(", con N")
        p.Inserisci("k", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(" compreso tra 15 e 20.")
      Case Geo.CptCorrelazioneSu.Baligh80
        p.Inserisci("Su = (q")
        p.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(" - s", RelStileTes.RelCarTipo.Greco)
        p.Inserisci("v0", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(") / N")
        p.Inserisci("k", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(".")
      Case Geo.CptCorrelazioneSu.Senneset82
        p.Inserisci("Correlazione per prove con piezocono: Su = (q")
        p.Inserisci("t", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(" - u")
        p.Inserisci("2", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(") / N")
        p.Inserisci("ke", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(".")
      Case Geo.CptCorrelazioneSu.Karlsrud96
        p.Inserisci("Correlazione per prove con piezocono: Su = (q")
        p.Inserisci("t", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(" - u")
        p.Inserisci("2", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(") / N")
        p.Inserisci("ke", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(", con N")
        p.Inserisci("ke", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(" = 11.8 - 14 B")
        p.Inserisci("q", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(" (± 2).")
    End Select
  End Sub

#End Region

#Region "CPT - velocità delle onde di taglio"

  ''' <summary>
  ''' Rix e Stokoe (1992): G0 = 1634 qc (qc / radq(s'v))^-0.75 (kPa), Vs = radq(G0 / rho) con rho
  ''' = gt / g.
  ''' </summary>
  Public Function CptVsRixStokoe92(ByVal qc As Double, ByVal gt As Double, ByVal s1v As Double) As Double
    If qc <= 0.0 OrElse s1v <= 0.0 OrElse gt <= 0.0 Then Return 0.0
    Dim g0 As Double = 1634.0 * qc * Math.Pow(qc / Math.Sqrt(s1v), -0.75)
    Return Math.Sqrt(g0 / (gt / 9.80665))
  End Function

  Public Function CptVsNome(ByVal m As Geo.CptCorrelazioneVs) As String
    If m = Geo.CptCorrelazioneVs.RixStokoe92 Then Return "Rix e Stokoe (1992)"
    Return ""
  End Function

  Public Function CptVsSimbolo(ByVal m As Geo.CptCorrelazioneVs) As String
    If m = Geo.CptCorrelazioneVs.RixStokoe92 Then Return "RS92"
    Return ""
  End Function

  Public Sub CptVsDescrizione(ByVal m As Geo.CptCorrelazioneVs, ByVal p As RelEParagrafo)
    If m = Geo.CptCorrelazioneVs.RixStokoe92 Then
      p.Inserisci("Correlazione per sabbie: G")
      p.Inserisci("0", RelStileTes.RelPosTesto.Pedice)
      p.Inserisci(" = 1634 q")
      p.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
      p.Inserisci(" (q")
      p.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
      p.Inserisci(" / s", RelStileTes.RelCarTipo.Greco)
      p.Inserisci("'v0", RelStileTes.RelPosTesto.Pedice)
      p.Inserisci("^0.5)^-0.75 (kPa) e V")
      p.Inserisci("s", RelStileTes.RelPosTesto.Pedice)
      p.Inserisci(" = (G")
      p.Inserisci("0", RelStileTes.RelPosTesto.Pedice)
      p.Inserisci(" / r", RelStileTes.RelCarTipo.Greco)
      p.Inserisci(")^0.5.")
    End If
  End Sub

#End Region

#Region "SPT - densità relativa"

  ''' <summary>Gibbs e Holtz (1957): Dr = 21 radq(N / (s'v + 0.7)) (s'v in kg/cm²).</summary>
  Public Function SptDrGibbsHoltz57(ByVal n As Double, ByVal s1v As Double) As Double
    Return LimitaDr(21.0 * Math.Sqrt(Math.Max(n, 0.0) / (Math.Max(s1v, 0.0) / KgCm2 + 0.7)))
  End Function

  ''' <summary>Meyerhof (1957): Dr = 100 radq(N / (17 + 24 s'v)) (s'v in kg/cm²).</summary>
  Public Function SptDrMeyerhof57(ByVal n As Double, ByVal s1v As Double) As Double
    Return LimitaDr(100.0 * Math.Sqrt(Math.Max(n, 0.0) / (17.0 + 24.0 * Math.Max(s1v, 0.0) / KgCm2)))
  End Function

  ''' <summary>
  ''' Bazaraa (1967): Dr = 100 radq(N / (20 (1 + 4.1 s'v))) fino a s'v = 0.732 kg/cm², 100 radq(N /
  ''' (20 (3.24 + 1.024 s'v))) oltre.
  ''' </summary>
  Public Function SptDrBazaraa67(ByVal n As Double, ByVal s1v As Double) As Double
    Dim s As Double = Math.Max(s1v, 0.0) / KgCm2
    Dim d As Double
    If s <= 0.732 Then
      d = 20.0 * (1.0 + 4.1 * s)
    Else
      d = 20.0 * (3.24 + 1.024 * s)
    End If
    Return LimitaDr(100.0 * Math.Sqrt(Math.Max(n, 0.0) / d))
  End Function

  ''' <summary>Skempton (1986): Dr = 100 radq((N1)60 / 60).</summary>
  Public Function SptDrSkempton86(ByVal n160 As Double) As Double
    Return LimitaDr(100.0 * Math.Sqrt(Math.Max(n160, 0.0) / 60.0))
  End Function

  ''' <summary>
  ''' Cubrinowski e Ishihara (1998): Dr = 100 radq(N78 (0.23 + 0.06/D50)^1.7 / 9 (98/s'v)^0.5),
  ''' con D50 in mm (d50 in m).
  ''' </summary>
  Public Function SptDrCubrinowskiIshiara98(ByVal n78 As Double, ByVal s1v As Double, ByVal d50 As Double) As Double
    If s1v <= 0.0 OrElse d50 <= 0.0 Then Return 0.0
    Dim dmm As Double = d50 * 1000.0
    Return LimitaDr(100.0 * Math.Sqrt(Math.Max(n78, 0.0) * Math.Pow(0.23 + 0.06 / dmm, 1.7) / 9.0 * Math.Sqrt(98.0 / s1v)))
  End Function

  Public Function SptDrNome(ByVal m As Geo.SptCorrelazioneDr) As String
    Select Case m
      Case Geo.SptCorrelazioneDr.GibbsHoltz57 : Return "Gibbs e Holtz (1957)"
      Case Geo.SptCorrelazioneDr.Meyerhof57 : Return "Meyerhof (1957)"
      Case Geo.SptCorrelazioneDr.Bazaraa67 : Return "Bazaraa (1967)"
      Case Geo.SptCorrelazioneDr.Skempton86 : Return "Skempton (1986)"
      Case Geo.SptCorrelazioneDr.CubrinowskiIshiara98 : Return "Cubrinowski e Ishihara (1998)"
    End Select
    Return ""
  End Function

  Public Function SptDrSimbolo(ByVal m As Geo.SptCorrelazioneDr) As String
    Select Case m
      Case Geo.SptCorrelazioneDr.GibbsHoltz57 : Return "GH57"
      Case Geo.SptCorrelazioneDr.Meyerhof57 : Return "MY57"
      Case Geo.SptCorrelazioneDr.Bazaraa67 : Return "BZ67"
      Case Geo.SptCorrelazioneDr.Skempton86 : Return "SK86"
      Case Geo.SptCorrelazioneDr.CubrinowskiIshiara98 : Return "CI98"
    End Select
    Return ""
  End Function

  Public Sub SptDrDescrizione(ByVal m As Geo.SptCorrelazioneDr, ByVal p As RelEParagrafo)
    Select Case m
      Case Geo.SptCorrelazioneDr.GibbsHoltz57
        p.Inserisci("Dr = 21 [N / (s", RelStileTes.RelCarTipo.Greco)
        p.Inserisci("'v0", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(" + 0.7)]^0.5 (tensioni in kg/cm²).")
      Case Geo.SptCorrelazioneDr.Meyerhof57
        p.Inserisci("Dr = 100 [N / (17 + 24 s", RelStileTes.RelCarTipo.Greco)
        p.Inserisci("'v0", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(")]^0.5 (tensioni in kg/cm²).")
      Case Geo.SptCorrelazioneDr.Bazaraa67
        p.Inserisci("Dr = 100 [N / (20 (1 + 4.1 s", RelStileTes.RelCarTipo.Greco)
        p.Inserisci("'v0", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci("))]^0.5 fino a 0.732 kg/cm², Dr = 100 [N / (20 (3.24 + 1.024 s", RelStileTes.RelCarTipo.Greco)
        p.Inserisci("'v0", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci("))]^0.5 oltre.")
      Case Geo.SptCorrelazioneDr.Skempton86
        p.Inserisci("Correlazione per sabbie normalconsolidate: Dr = 100 [(N")
        p.Inserisci("1", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(")")
        p.Inserisci("60", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(" / 60]^0.5.")
      Case Geo.SptCorrelazioneDr.CubrinowskiIshiara98
        p.Inserisci("Dr = 100 [N")
        p.Inserisci("78", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(" (0.23 + 0.06 / D")
        p.Inserisci("50", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(")^1.7 / 9 (98 / s", RelStileTes.RelCarTipo.Greco)
        p.Inserisci("'v0", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(")^0.5]^0.5 (D50 in mm, tensioni in kPa).")
    End Select
  End Sub

#End Region

#Region "SPT - angolo di resistenza al taglio"

  ''' <summary>De Mello (1971): fi = 19 - 0.38 s'v + 8.73 log10 N (s'v in t/m²).</summary>
  Public Function SptFiDeMello71(ByVal n As Double, ByVal s1v As Double) As Double
    If n <= 0.0 Then Return 0.0
    Return 19.0 - 0.38 * Math.Max(s1v, 0.0) / TM2 + 8.73 * Math.Log10(n)
  End Function

  ''' <summary>Peck, Hanson e Thornburn (1974), nella forma di Wolff: fi = 27.1 + 0.3 (N1)60 - 0.00054 (N1)60².</summary>
  Public Function SptFiPeckHansonThornburn74(ByVal n160 As Double) As Double
    Return 27.1 + 0.3 * n160 - 0.00054 * n160 * n160
  End Function

  ''' <summary>Schmertmann (1975): tan fi = (N / (12.2 + 20.3 s'v/pa))^0.34.</summary>
  Public Function SptFiSchmertmann75(ByVal n As Double, ByVal s1v As Double) As Double
    If n <= 0.0 Then Return 0.0
    Return Math.Atan(Math.Pow(n / (12.2 + 20.3 * Math.Max(s1v, 0.0) / Geo.PressioneAtmosferica), 0.34)) * 180.0 / Math.PI
  End Function

  ''' <summary>
  ''' Mitchell e altri (1978): fi = 26 + 15 Dr, con Dr (frazione) di Meyerhof (1957) dagli stessi
  ''' N e s'v.
  ''' </summary>
  Public Function SptFiMitchell78(ByVal n As Double, ByVal s1v As Double) As Double
    Return 26.0 + 15.0 * SptDrMeyerhof57(n, s1v) / 100.0
  End Function

  ''' <summary>Shioi e Fukuni (1982), norme dei ponti stradali giapponesi: fi = radq(15 N) + 15.</summary>
  Public Function SptFiShioiFukuniRbs82(ByVal n As Double) As Double
    Return Math.Sqrt(15.0 * Math.Max(n, 0.0)) + 15.0
  End Function

  ''' <summary>Shioi e Fukuni (1982), ferrovie giapponesi: fi = 0.3 N + 27.</summary>
  Public Function SptFiShioiFukuniJnr82(ByVal n As Double) As Double
    Return 0.3 * Math.Max(n, 0.0) + 27.0
  End Function

  ''' <summary>
  ''' Hatanaka e Uchida (1996): fi = radq(20 N1) + 20 con N1 = N78 radq(98/s'v), più o meno 3.3°
  ''' secondo il coefficiente cmm (0 dà il limite inferiore, 1 quello superiore).
  ''' </summary>
  Public Function SptFiHatanakaUchida96(ByVal n78 As Double, ByVal s1v As Double, ByVal cmm As Double) As Double
    If s1v <= 0.0 Then Return 0.0
    Dim n1 As Double = Math.Max(n78, 0.0) * Math.Sqrt(98.0 / s1v)
    Return Math.Sqrt(20.0 * n1) + 20.0 + 3.3 * (2.0 * cmm - 1.0)
  End Function

  Public Function SptFiNome(ByVal m As Geo.SptCorrelazioneFi) As String
    Select Case m
      Case Geo.SptCorrelazioneFi.DeMello71 : Return "De Mello (1971)"
      Case Geo.SptCorrelazioneFi.PeckHansonThornburn74 : Return "Peck, Hanson e Thornburn (1974)"
      Case Geo.SptCorrelazioneFi.Schmertmann75 : Return "Schmertmann (1975)"
      Case Geo.SptCorrelazioneFi.Mitchell78 : Return "Mitchell e altri (1978)"
      Case Geo.SptCorrelazioneFi.ShioiFukuniRbs82 : Return "Shioi e Fukuni (1982) - ponti stradali"
      Case Geo.SptCorrelazioneFi.ShioiFukuniJnr82 : Return "Shioi e Fukuni (1982) - ferrovie"
      Case Geo.SptCorrelazioneFi.HatanakaUchida96 : Return "Hatanaka e Uchida (1996)"
    End Select
    Return ""
  End Function

  Public Function SptFiSimbolo(ByVal m As Geo.SptCorrelazioneFi) As String
    Select Case m
      Case Geo.SptCorrelazioneFi.DeMello71 : Return "DM71"
      Case Geo.SptCorrelazioneFi.PeckHansonThornburn74 : Return "PHT74"
      Case Geo.SptCorrelazioneFi.Schmertmann75 : Return "SC75"
      Case Geo.SptCorrelazioneFi.Mitchell78 : Return "MI78"
      Case Geo.SptCorrelazioneFi.ShioiFukuniRbs82 : Return "SFR82"
      Case Geo.SptCorrelazioneFi.ShioiFukuniJnr82 : Return "SFJ82"
      Case Geo.SptCorrelazioneFi.HatanakaUchida96 : Return "HU96"
    End Select
    Return ""
  End Function

  Public Sub SptFiDescrizione(ByVal m As Geo.SptCorrelazioneFi, ByVal p As RelEParagrafo)
    p.Inserisci("f", RelStileTes.RelCarTipo.Greco)
    Select Case m
      Case Geo.SptCorrelazioneFi.DeMello71
        p.Inserisci("' = 19 - 0.38 s", RelStileTes.RelCarTipo.Greco)
        p.Inserisci("'v0", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(" + 8.73 log N (tensioni in t/m²).")
      Case Geo.SptCorrelazioneFi.PeckHansonThornburn74
        p.Inserisci("' = 27.1 + 0.3 (N")
        p.Inserisci("1", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(")")
        p.Inserisci("60", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(" - 0.00054 (N")
        p.Inserisci("1", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(")")
        p.Inserisci("60", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci("².")
      Case Geo.SptCorrelazioneFi.Schmertmann75
        p.Inserisci("' = arctan[N / (12.2 + 20.3 s", RelStileTes.RelCarTipo.Greco)
        p.Inserisci("'v0", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(" / p")
        p.Inserisci("a", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(")]^0.34.")
      Case Geo.SptCorrelazioneFi.Mitchell78
        p.Inserisci("' = 26 + 15 Dr, con Dr di Meyerhof (1957).")
      Case Geo.SptCorrelazioneFi.ShioiFukuniRbs82
        p.Inserisci("' = (15 N)^0.5 + 15.")
      Case Geo.SptCorrelazioneFi.ShioiFukuniJnr82
        p.Inserisci("' = 0.3 N + 27.")
      Case Geo.SptCorrelazioneFi.HatanakaUchida96
        p.Inserisci("' = (20 N")
        p.Inserisci("1", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(")^0.5 + 20 ± 3.3, con N")
        p.Inserisci("1", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(" = N")
        p.Inserisci("78", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(" (98 / s", RelStileTes.RelCarTipo.Greco)
        p.Inserisci("'v0", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(")^0.5.")
    End Select
  End Sub

#End Region

#Region "SPT - resistenza al taglio non drenata"

  ''' <summary>Terzaghi e Peck (1948): Su = N/16 kg/cm².</summary>
  Public Function SptSuTerzaghiPeck48(ByVal n As Double) As Double
    Return Math.Max(n, 0.0) / 16.0 * KgCm2
  End Function

  ''' <summary>
  ''' Terzaghi e Peck (1967): Su tra N/16 e N/8 kg/cm² secondo il coefficiente cmm (0 dà il
  ''' limite inferiore, 1 quello superiore).
  ''' </summary>
  Public Function SptSuTerzaghiPeck67(ByVal n As Double, ByVal cmm As Double) As Double
    Return Math.Max(n, 0.0) * (1.0 / 16.0 + cmm / 16.0) * KgCm2
  End Function

  ''' <summary>
  ''' Stroud (1974): Su = f1 N, con f1 [kPa] decrescente con l'indice di plasticità ip: 6.5 fino
  ''' a ip = 15%, 4.4 da ip = 60%, lineare tra i due.
  ''' </summary>
  Public Function SptSuStroud74(ByVal n As Double, ByVal ip As Double) As Double
    Dim f1 As Double = Math.Max(4.4, Math.Min(6.5, 6.5 - (ip - 15.0) * (2.1 / 45.0)))
    Return f1 * Math.Max(n, 0.0)
  End Function

  Public Function SptSuNome(ByVal m As Geo.SptCorrelazioneSu) As String
    Select Case m
      Case Geo.SptCorrelazioneSu.TerzaghiPeck48 : Return "Terzaghi e Peck (1948)"
      Case Geo.SptCorrelazioneSu.TerzaghiPeck67 : Return "Terzaghi e Peck (1967)"
      Case Geo.SptCorrelazioneSu.Stroud74 : Return "Stroud (1974)"
    End Select
    Return ""
  End Function

  Public Function SptSuSimbolo(ByVal m As Geo.SptCorrelazioneSu) As String
    Select Case m
      Case Geo.SptCorrelazioneSu.TerzaghiPeck48 : Return "TP48"
      Case Geo.SptCorrelazioneSu.TerzaghiPeck67 : Return "TP67"
      Case Geo.SptCorrelazioneSu.Stroud74 : Return "ST74"
    End Select
    Return ""
  End Function

  Public Sub SptSuDescrizione(ByVal m As Geo.SptCorrelazioneSu, ByVal p As RelEParagrafo)
    Select Case m
      Case Geo.SptCorrelazioneSu.TerzaghiPeck48
        p.Inserisci("Su = N / 16 (kg/cm²).")
      Case Geo.SptCorrelazioneSu.TerzaghiPeck67
        p.Inserisci("Su compresa tra N / 16 e N / 8 (kg/cm²).")
      Case Geo.SptCorrelazioneSu.Stroud74
        p.Inserisci("Su = f")
        p.Inserisci("1", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(" N, con f")
        p.Inserisci("1", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(" tra 6.5 kPa (indice di plasticità 15%) e 4.4 kPa (indice di plasticità 60%).")
    End Select
  End Sub

#End Region

#Region "SPT - velocità delle onde di taglio"

  ''' <summary>
  ''' Ohta e Goto (1978): Vs = 68.5 N60^0.171 z^0.199 Ea Fg, con z profondità [m], Ea = 1 per
  ''' depositi olocenici (ed = 0) e 1.303 per pleistocenici, Fg fattore del terreno.
  ''' </summary>
  Public Function SptVsOthaGoto78(ByVal n60 As Double, ByVal z As Double, ByVal ed As Integer, ByVal fg As Double) As Double
    If n60 <= 0.0 OrElse z <= 0.0 Then Return 0.0
    Dim ea As Double = 1.0
    If ed <> 0 Then ea = 1.303
    Return 68.5 * Math.Pow(n60, 0.171) * Math.Pow(z, 0.199) * ea * fg
  End Function

  ''' <summary>Fattore del terreno di Ohta e Goto dal sottogruppo della classificazione unificata.</summary>
  Public Function SptVsOthaGoto78Cg(ByVal sg As GeoClasseTerreno.SUSottoGruppo) As Double
    Select Case sg
      Case GeoClasseTerreno.SUSottoGruppo.GW, GeoClasseTerreno.SUSottoGruppo.GP
        Return 1.448
      Case GeoClasseTerreno.SUSottoGruppo.GM, GeoClasseTerreno.SUSottoGruppo.GC
        Return 1.153
      Case GeoClasseTerreno.SUSottoGruppo.SW
        Return 1.135
      Case GeoClasseTerreno.SUSottoGruppo.SP
        Return 1.066
      Case GeoClasseTerreno.SUSottoGruppo.SM, GeoClasseTerreno.SUSottoGruppo.SC
        Return 1.086
      Case Else
        Return 1.0
    End Select
  End Function

  ''' <summary>Yoshida e Motonori (1988): Vs = Ts N^0.25 s'v^0.14 (s'v in kPa).</summary>
  Public Function SptVsYoshidaMotonori88(ByVal n As Double, ByVal s1v As Double, ByVal ts As Double) As Double
    If n <= 0.0 OrElse s1v <= 0.0 Then Return 0.0
    Return ts * Math.Pow(n, 0.25) * Math.Pow(s1v, 0.14)
  End Function

  ''' <summary>Coefficiente Ts di Yoshida e Motonori dal sottogruppo della classificazione unificata.</summary>
  Public Function SptVsYoshidaMotonori88Ts(ByVal sg As GeoClasseTerreno.SUSottoGruppo) As Double
    Select Case sg
      Case GeoClasseTerreno.SUSottoGruppo.GW, GeoClasseTerreno.SUSottoGruppo.GP
        Return 60.0
      Case GeoClasseTerreno.SUSottoGruppo.GM, GeoClasseTerreno.SUSottoGruppo.GC, GeoClasseTerreno.SUSottoGruppo.SW
        Return 56.0
      Case GeoClasseTerreno.SUSottoGruppo.SP, GeoClasseTerreno.SUSottoGruppo.SM, GeoClasseTerreno.SUSottoGruppo.SC
        Return 49.0
      Case Else
        Return 55.0
    End Select
  End Function

  Public Function SptVsNome(ByVal m As Geo.SptCorrelazioneVs) As String
    Select Case m
      Case Geo.SptCorrelazioneVs.OthaGoto78 : Return "Ohta e Goto (1978)"
      Case Geo.SptCorrelazioneVs.YoshidaMotonori88 : Return "Yoshida e Motonori (1988)"
    End Select
    Return ""
  End Function

  Public Function SptVsSimbolo(ByVal m As Geo.SptCorrelazioneVs) As String
    Select Case m
      Case Geo.SptCorrelazioneVs.OthaGoto78 : Return "OG78"
      Case Geo.SptCorrelazioneVs.YoshidaMotonori88 : Return "YM88"
    End Select
    Return ""
  End Function

  Public Sub SptVsDescrizione(ByVal m As Geo.SptCorrelazioneVs, ByVal p As RelEParagrafo)
    Select Case m
      Case Geo.SptCorrelazioneVs.OthaGoto78
        p.Inserisci("V")
        p.Inserisci("s", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(" = 68.5 N")
        p.Inserisci("60", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci("^0.171 z^0.199 E")
        p.Inserisci("a", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(" F")
        p.Inserisci("g", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(", con fattori dell'età del deposito e del tipo di terreno.")
      Case Geo.SptCorrelazioneVs.YoshidaMotonori88
        p.Inserisci("V")
        p.Inserisci("s", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(" = T")
        p.Inserisci("s", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(" N^0.25 s", RelStileTes.RelCarTipo.Greco)
        p.Inserisci("'v0", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci("^0.14 (kPa), con T")
        p.Inserisci("s", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(" dipendente dal tipo di terreno.")
    End Select
  End Sub

#End Region

End Module
