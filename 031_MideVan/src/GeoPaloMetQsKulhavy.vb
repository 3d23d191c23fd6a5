Option Strict On
Option Explicit On

Imports System.Xml


''' <summary>
''' Metodo per il calcolo della portanza laterale di un palo, sondaggio CPT.
''' </summary>

<Serializable()> Public NotInheritable Class GeoPaloMetQsKulhavy
  Inherits GeoPaloMetQs

#Region "Tipi Pubblici"

  ''' <summary>
  ''' Tipo di compattazione del terreno dovuta all'esecuzione del palo.
  ''' </summary>

  <Serializable()> Public Enum TipoCompattazione
    Trascurabile = 0
    Significativa = 1
  End Enum

#End Region

#Region "Membri Privati"

  Private m_df As Double
  Private m_pk As TipoCompattazione
  Private m_kk As Double
  Private m_dp As Double

#End Region

#Region "Metodi statici"

  Public Overloads Shared Function Nome() As String
    Return "Kulhavy"
  End Function ' Nome

  Public Overloads Shared Function Descrizione() As String
    ' Riferimento
    Return "Metodo generale con i suggerimenti di Kulhavy (1983). Questo metodo e' applicabile a terreni non coesivi, per pali infissi o trivellati."
  End Function ' GeoPaloMetQsKulhavy.Descrizione

  Public Overloads Shared Sub Descrizione(ByVal rl As IRelInsElementi)
    Dim rp As New RelEParagrafo(rl)
    rp.Inserisci("L'attrito laterale è valutato in termini di tensioni efficaci, in funzione di un coefficiente di spinta orizzontale K, dell'angolo di attrito palo-terreno ")
    rp.Inserisci("d", RelStileTes.RelCarTipo.Greco)
    rp.Inserisci(" e della tensione verticale efficace ")
    rp.Inserisci("s", RelStileTes.RelCarTipo.Greco)
    rp.Inserisci("'")
    rp.Inserisci("v", RelStileTes.RelPosTesto.Pedice)
    rp.Inserisci(". Viene inoltre valutata la profondità critica z")
    rp.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
    rp.Inserisci(" oltre cui l'attrito rimane costante, secondo il diametro del palo.")
    rp.Inserisci(" I valori di queste grandezze sono stimati secondo le indicazioni di Kulhavy (1983).")
    rp.Inserisci(" Questo metodo e' applicabile a terreni non coesivi, sia per pali infissi che per pali trivellati.")

    ' Formula
    Call GeoPaloMetQsKulhavy.RelFormula(rl)
  End Sub ' Descrizione

  ''' <summary>
  ''' Scrive la formula usata nel metodo di Kulhavy.
  ''' </summary>
  ''' <param name="rl">Relazione cui aggiungere la formula.</param>

  Private Shared Sub RelFormula(ByVal rl As IRelInsElementi)
    Dim rp As New RelEParagrafo()
    Dim rt As RelTesto
    rt = New RelTesto()
    rt.Stringa = "f"
    rp.Inserisci(rt)

    rt = New RelTesto()
    rt.Stringa = "s,lim"
    rt.StileCrea()
    rt.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
    rp.Inserisci(rt)

    rt = New RelTesto()
    rt.Stringa = " = K "
    rp.Inserisci(rt)

    rt = New RelTesto()
    rt.Stringa = "s"
    rt.StileCrea()
    rt.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
    rp.Inserisci(rt)

    rt = New RelTesto()
    rt.Stringa = "'"
    rp.Inserisci(rt)

    rt = New RelTesto()
    rt.Stringa = "v0"
    rt.StileCrea()
    rt.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
    rp.Inserisci(rt)

    rt = New RelTesto()
    rt.Stringa = " tan"
    rp.Inserisci(rt)

    rt = New RelTesto()
    rt.Stringa = "d"
    rt.StileCrea()
    rt.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
    rp.Inserisci(rt)

    rl.Aggiungi(rp)
  End Sub ' RelFormula

  Public Overloads Shared Function Indicato(ByVal ms As Geo.ModEsecPalo, ByVal ct As GeoClasseTerreno) As Geo.MCalIndicazione
    ' Only coarse-grained soils can be suitable. Within them, pile types not listed also fall
    ' through to NonIndicato.
    If ct.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaGrossa Then
      Select Case ms
        Case Geo.ModEsecPalo.Infisso
          Return (Geo.MCalIndicazione.Indicato)
        Case Geo.ModEsecPalo.Trivellato, Geo.ModEsecPalo.ElicaContinua
          Return (Geo.MCalIndicazione.Indicato)
        Case Geo.ModEsecPalo.Micropalo, Geo.ModEsecPalo.Avvitato
          Return (Geo.MCalIndicazione.Cautela)
      End Select
    End If

    Return (Geo.MCalIndicazione.NonIndicato)
  End Function ' Indicato (Terreni)

  Public Overloads Shared Function Indicato(ByVal ms As Geo.ModEsecPalo, ByVal ct As GeoClasseRoccia) As Geo.MCalIndicazione
    ' Rock layers are never suitable for this method.
    Return (Geo.MCalIndicazione.NonIndicato)
  End Function ' Indicato (Rocce)

  Public Shared Sub CalcolaLimD(ByVal ma As Geo.TipoMatAttrito, ByRef df_min As Double, ByRef df_max As Double)
    ' Ritorna gli estremi del campo di variazione di delta per il materiale passato.

    Select Case ma
      Case Geo.TipoMatAttrito.ClsPrefabbricato, Geo.TipoMatAttrito.ClsInOpera,
           Geo.TipoMatAttrito.ClsMaltaIGU, Geo.TipoMatAttrito.ClsMaltaIRS
        ' Concrete materials have a fixed ratio of 1.0, so the 0-1 setting has no effect for them.
        df_min = 1.0 : df_max = 1.0
      Case Geo.TipoMatAttrito.Acciaio, Geo.TipoMatAttrito.SpiraViteAcciaio
        df_min = 0.5 : df_max = 0.9
      Case Else ' Generico, Legno
        df_min = 0.5 : df_max = 0.9
    End Select
  End Sub ' CalcolaLimD

  Public Shared Function CalcolaD(ByVal ma As Geo.TipoMatAttrito, ByVal d_0_1 As Double) As Double
    ' Ritorna il delta per il materiale passato, interpolando lo 0-1 passato.
    Select Case ma
      Case Geo.TipoMatAttrito.ClsPrefabbricato, Geo.TipoMatAttrito.ClsInOpera,
           Geo.TipoMatAttrito.ClsMaltaIGU, Geo.TipoMatAttrito.ClsMaltaIRS
        ' Concrete returns 1.0 whatever d_0_1 is. The other materials map 0 to 1 onto 0.5 to 0.9.
        Return (1.0)
      Case Geo.TipoMatAttrito.Acciaio, Geo.TipoMatAttrito.SpiraViteAcciaio
        Return (0.5 + 0.4 * d_0_1)
      Case Else ' Generico, Legno
        Return (0.5 + 0.4 * d_0_1)
    End Select
  End Function ' CalcolaD

  Public Shared Sub CalcolaLimK(ByVal mes As Geo.ModEsecPalo,
                                ByVal pk As TipoCompattazione,
                                ByRef k_min As Double, ByRef k_max As Double)
    ' Ritorna gli estremi del campo di variazione di K per 
    ' il metodo di esecuzione e la compattazione passati.

    Select Case mes
      ' Bored and continuous flight auger piles share one range, and compaction does not change
      ' it.
      Case Geo.ModEsecPalo.Trivellato, Geo.ModEsecPalo.ElicaContinua
        k_min = 0.66 : k_max = 1.0
      Case Geo.ModEsecPalo.Infisso, Geo.ModEsecPalo.Avvitato
        If (pk = TipoCompattazione.Significativa) Then
          k_min = 1.0 : k_max = 2.0
        Else
          k_min = 0.75 : k_max = 1.25
        End If
      Case Else ' Generico, Battuto
        k_min = 0.75 : k_max = 1.25
    End Select
  End Sub ' CalcolaLimK

  Public Shared Function CalcolaK(ByVal mes As Geo.ModEsecPalo, _
                                  ByVal pk As TipoCompattazione, _
                                  ByVal k_0_1 As Double) As Double
    ' Ritorna il valore del coefficiente K per il metodo di esecuzione 
    ' e la compattazione passati, interpolando lo 0-1 passato.

    Select Case mes
      Case Geo.ModEsecPalo.Trivellato, Geo.ModEsecPalo.ElicaContinua
        Return (0.66 + 0.34 * k_0_1)
      Case Geo.ModEsecPalo.Infisso, Geo.ModEsecPalo.Avvitato
        ' Example: a driven pile with significant compaction and k_0_1 = 0.5 gives K/K0 = 1.5.
        ' With negligible compaction it gives 1.0.
        If (pk = TipoCompattazione.Significativa) Then
          Return (1.0 + 1.0 * k_0_1)
        Else
          Return (0.75 + 0.5 * k_0_1)
        End If
      Case Else ' Generico, Battuto
        Return (0.75 + 0.5 * k_0_1)
    End Select
  End Function ' CalcolaK

#End Region

#Region "Metodi costruttori"

  ''' <summary>
  ''' Costruttore.
  ''' </summary>

  Public Sub New()
    ' With these defaults, a steel pile gets delta/fi = 0.7, and z_c lies 10 diameters below the
    ' ground level.
    Call Me.New(0.5, TipoCompattazione.Trascurabile, 0.5, 10.0)
  End Sub ' New

  ''' <summary>
  ''' Costruttore.
  ''' </summary>

  Public Sub New(ByVal df As Double, ByVal pk As TipoCompattazione, _
                 ByVal kk As Double, ByVal dp As Double)
    ' Memorizza il valore del rapporto delta/fi
    m_df = df


    m_pk = pk
    ' KSuK0 is likewise a 0-1 setting that CalcolaK maps onto the range for the execution method.
    m_kk = kk
    ' z_c divided by the pile diameter; Controlla rejects zero or negative values.
    m_dp = dp
  End Sub ' New

  ''' <summary>
  ''' Costruttore di copia.
  ''' </summary>

  Public Sub New(ByVal m As GeoPaloMetQsKulhavy)
    ' The base state is copied first; the four fields below are the only state this class adds.
    MyBase.New(m)

    ' Copia i parametri propri.
    m_df = m.m_df
    m_pk = m.m_pk
    m_kk = m.m_kk
    m_dp = m.m_dp
  End Sub ' New

#End Region

#Region "Properties pubbliche"

  Public Property DeltaSuFi() As Double
    Get
      Return (m_df)

    End Get
    Set(ByVal value As Double)
      m_df = value
    End Set
  End Property

  Public Property Compattazione() As TipoCompattazione
    Get
      Return (m_pk)

    End Get
    Set(ByVal value As TipoCompattazione)
      m_pk = value
    End Set
  End Property

  Public Property KSuK0() As Double
    Get
      Return (m_kk)

    End Get
    Set(ByVal value As Double)
      m_kk = value
    End Set
  End Property

  Public Property RapportoZcDiametro() As Double
    Get
      Return (m_dp)

    End Get
    Set(ByVal value As Double)
      m_dp = value
    End Set
  End Property

#End Region

#Region "Metodi privati"

  ''' <summary>
  ''' Returns friction angle, K0 and effective vertical stress for one strength value of the point's
  ''' layer. Below the critical level the stress is taken at z_c rather than at the point, so
  ''' friction stops growing with depth. All three outputs stay 0.0 when the layer has no soil.
  ''' </summary>
  Private Sub CalcolaFiK0S1v(ByVal dp As GeoDatiPalo, ByVal iqc As Integer, ByVal fsic As GeoPalo.OpzCalcolo, _
                             ByVal zc As Double, ByVal icu As Integer, _
                             ByRef fi As Double, ByRef k0 As Double, ByRef s1v As Double)
    ' Ritorna i valori prestazionali per la profondita' z_c del detensionamento (sul CPT gli fi sono giusti).
    ' Calcola l'angolo d'attrito del tratto sopra il detensionamento, e poi lo usa per determinare K0.
    '    La resistenza va applicata alle tensioni efficaci.

    Dim s1v_z_cu As Double = Nothing
    Dim s2v_z_cu As Double = Nothing
    Dim pf As GeoFluido

    ' Rimette a zero le variabili di ritorno
    fi = 0.0 : k0 = 0.0 : s1v = 0.0

    ' Coordinates are elevations, so a value below zc means the point lies deeper than the
    ' critical depth.
    If (dp.QcZ(iqc).Coordinata < zc) Then
      ' z_c e' piu' profonda della base del tratto.
      ' Determina le tensioni alla base del tratto.

      Dim tro As GeoTerreno = Nothing

      pf = Nothing
      ' Only the two stresses at zc are used from this call; the soil it returns is replaced just
      ' below.
      dp.DatiQuota(zc, s2v_z_cu, s1v_z_cu, tro, pf)

      ' Friction angle and K0 come from the layer of the point, not from the soil found at zc.
      tro = dp.QcStrato(iqc)
      ' Utilizza le tensioni efficaci
      s1v = Math.Max(s2v_z_cu - s1v_z_cu, 0.0)
      If (tro IsNot Nothing) Then
        ' Ricava fi e K0
        fi = tro.Fi(icu)

        ' Correcting fi here means delta and K0 both use the corrected angle.
        If (fsic.UsaFsTerreno) Then
          ' Applica la correzione per FsTerreno
          fi = fsic.FsTerreno.FiCorretto(fi)
        End If

        ' K0 calcolato con la relazione di Jaky.
        k0 = Geo.K0Jaky(fi, tro.OCR, 0.5)
      End If
    Else
      ' Utilizza le tensioni efficaci
      s1v = dp.QcTensSigma1v(iqc)

      ' z_c e' compreso nello strato. Determina il valore alla profondita' z_c.
      Dim tro As GeoTerreno = dp.QcStrato(iqc)

      If (tro IsNot Nothing) Then
        fi = tro.Fi(icu)
        If (fsic.UsaFsTerreno) Then
          ' Applica la correzione per FsTerreno
          fi = fsic.FsTerreno.FiCorretto(fi)
        End If
        k0 = Geo.K0Jaky(fi, tro.OCR, 0.5)
      End If
    End If

  End Sub ' CalcolaFiK0S1v

  ''' <summary>
  ''' Calcola l'attrito laterale rispetto al metodo di Kulhavy.
  ''' </summary>
  ''' <param name="dp">Dati del palo cui si riferisce il calcolo.</param>
  ''' <param name="iqc">Indice della profondita' in dp, per la quale
  '''     deve essere effettuato il calcolo.</param>
  ''' <param name="fsic">Opzioni di calcolo.</param>
  ''' <param name="rel">Gestore della relazione da stampare, 
  '''     o Nothing per nessuna relazione.</param>
  ''' <param name="eer">Ascoltatore degli errori.</param>
  ''' <returns>True se il calcolo e' andato a buon fine, False
  '''     altrimenti.</returns>

  Protected Overrides Function CalcolaFs(ByVal dp As GeoDatiPalo, _
                                        ByVal ida As Integer, _
                                        ByVal iqc As Integer, _
                                        ByVal fsic As GeoPalo.OpzCalcolo, _
                                        ByVal rel As GeoPalo.OpzRelazione, _
                                        ByVal eer As IErrAscoltatoreEsteso) As Boolean
    ' Dichiara le variabili
    Dim fi_x_qs_x_cu() As Double, k0_x_qs_x_cu() As Double, s1v_x_qs_x_cu() As Double
    Dim delta_fi_palo_x_qs_x_cu() As Double
    Dim delta_terreno_x_qs_x_cu() As Double
    Dim k_x_qs_x_cu() As Double, kp_x_qs_x_cu() As Double
    Dim kp_qs_x_cu() As Double

    Dim matq1 As Geo.TipoMatAttrito
    Dim matq2 As Geo.TipoMatAttrito

    Dim z_c As Double, z As Double
    Dim icu As Integer

    ' Rimette a zero gli attriti del metodo, cosi' che non si trascini una
    ' situazione non valida
    If (dp.QcStratoInd(iqc) >= 0) Then
      ' Both friction values are cleared before any check, so an early return leaves zeros rather
      ' than values from an earlier run.
      For icu = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
        dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(icu, iqc) = 0.0
        dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFst(icu, iqc) = 0.0
      Next icu
    End If

    ' Controlla i dati disponibili.
    If (Not Me.ControllaDatiPerQs(dp, ida, iqc, 1, rel, eer)) Then
      Return (False)
    End If

    ' A liquefiable point keeps the zeros just written and still counts as a successful
    ' calculation.
    If (Not dp.QcLiqOk(iqc)) Then
      If (rel IsNot Nothing) Then
        Dim rp As New RelEParagrafo(rel.Relazione)
        rp.Inserisci("Il terreno è soggetto a liquefazione, si assume pertanto resistenza nulla.")
      End If

      Return (True)
    End If

    ' Determina la profondita' critica zc
    z = dp.QcZ(iqc).Coordinata
    ' Example: ground at 0.0, ratio 10 and mean diameter 0.6 give z_c = -6.0, so any point below
    ' -6.0 uses the stress at -6.0.
    z_c = dp.PaTerZ0 - m_dp * dp.QcDiamPaloQscMed

    ' Determina i materiali del palo
    matq1 = dp.QcMatAttritoQsc(iqc)
    matq2 = dp.QcMatAttritoQst(iqc)

    ' Arrays hold one entry per strength value of the layer; with CuNumero = 0 they are empty and
    ' the loop does nothing.
    ReDim fi_x_qs_x_cu(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1)
    ReDim k0_x_qs_x_cu(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1)
    ReDim s1v_x_qs_x_cu(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1)

    ReDim delta_fi_palo_x_qs_x_cu(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1)
    ReDim delta_terreno_x_qs_x_cu(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1)
    ReDim k_x_qs_x_cu(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1)
    ReDim kp_x_qs_x_cu(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1)
    ReDim kp_qs_x_cu(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1)

    ' Calcola K per ciascun valore di resistenza
    For icu = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
      ' Trova fi, K0 e sigma1v limitata a z_c
      Call CalcolaFiK0S1v(dp, iqc, fsic, z_c, icu, fi_x_qs_x_cu(icu), k0_x_qs_x_cu(icu), s1v_x_qs_x_cu(icu))

      ' Calcola gli angoli delta del fusto e del terreno.
      delta_fi_palo_x_qs_x_cu(icu) = CalcolaD(matq1, m_df) * fi_x_qs_x_cu(icu)
      delta_terreno_x_qs_x_cu(icu) = CalcolaD(matq2, m_df) * fi_x_qs_x_cu(icu)

      ' Calcola le tangenti degli angoli delta.
      Dim tg_delta_fi_palo_x_cu As Double = Math.Tan(delta_fi_palo_x_qs_x_cu(icu) * Math.PI / 180.0)
      Dim tg_delta_terreno_x_cu As Double = Math.Tan(delta_terreno_x_qs_x_cu(icu) * Math.PI / 180.0)

      ' Calcola K rispetto ai metodi di esecuzione e compattazione
      kp_x_qs_x_cu(icu) = k0_x_qs_x_cu(icu) * Me.CalcolaK(dp.Palo.Tipo, m_pk, m_kk)

      ' Calcola i coefficienti di attrito
      k_x_qs_x_cu(icu) = kp_x_qs_x_cu(icu) * tg_delta_fi_palo_x_cu
      kp_qs_x_cu(icu) = kp_x_qs_x_cu(icu) * tg_delta_terreno_x_cu

      ' Calcola l'attrito laterale
      Dim fss_x_z_x_cu As Double = s1v_x_qs_x_cu(icu) * k_x_qs_x_cu(icu)
      ' Only the tension friction is scaled by QsCoeffTraz.
      Dim fst_x_z_x_cu As Double = s1v_x_qs_x_cu(icu) * kp_qs_x_cu(icu) * fsic.QsCoeffTraz

      ' Salva i valori di attrito laterale
      dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(icu, iqc) = fss_x_z_x_cu
      dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFst(icu, iqc) = fst_x_z_x_cu

    Next icu


    '-----------------
    ' Relazione

    If (rel IsNot Nothing) Then
      Dim ump_tes As UMis.OpzTesto = UMis.OpzTesto.Predefinito
      Dim rp As RelEParagrafo = Nothing

      rp = New RelEParagrafo(rel.Relazione)
      rp.Inserisci("La quota critica z")
      rp.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
      rp.Inserisci(" vale ")
      rp.Inserisci(z_c, UMisConvenzioni.Tipologia.Lunghezza, rel.UMConvenzioni, ump_tes)
      rp.Inserisci(". La quota di interesse (")
      rp.Inserisci(z, UMisConvenzioni.Tipologia.Lunghezza, rel.UMConvenzioni, ump_tes)

      ' Lower elevation means greater depth, so z < z_c matches the stress being taken at z_c.
      If z < z_c Then
        rp.Inserisci(") è al di sotto della profondità critica, perciò nei calcoli si usa z")
        rp.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
        rp.Inserisci(".")
      Else
        rp.Inserisci(") è al di sopra della profondità critica.")
      End If

      ' With a single strength value the report is prose built from index 0. Otherwise it is a
      ' table with one row per value.
      If dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero = 1 Then
        ' Caso semplice (una sola resistenza per strato)
        rp.Inserisci(" La tensione verticale efficace è ")
        rp.Inserisci("s", RelStileTes.RelCarTipo.Greco)
        rp.Inserisci("'")
        rp.Inserisci("v", RelStileTes.RelPosTesto.Pedice)
        rp.Inserisci(" = ")
        rp.Inserisci(s1v_x_qs_x_cu(0), UMisConvenzioni.Tipologia.Tensione, rel.UMConvenzioni, ump_tes)
        rp.Inserisci(", e l'angolo di resistenza al taglio del terreno è ")
        rp.Inserisci("j", RelStileTes.RelCarTipo.Greco)
        rp.Inserisci("'")
        ' The superscript shows whether the angle was corrected by FsTerreno.
        If (fsic.UsaFsTerreno) Then
          rp.Inserisci("d", RelStileTes.RelPosTesto.Pedice)
        Else
          rp.Inserisci("k", RelStileTes.RelPosTesto.Pedice)
        End If
        rp.Inserisci(" = ")
        rp.Inserisci(fi_x_qs_x_cu(0), UMisGrandezza.AngoloPiano, rel.UMSistema, ump_tes)
        rp.Inserisci(", da cui si ricava il coefficiente di spinta a riposo K")
        rp.Inserisci("0", RelStileTes.RelPosTesto.Pedice)
        rp.Inserisci(" = ")
        rp.Inserisci(String.Format("{0:N2}. ", k0_x_qs_x_cu(0)))

        rp.Inserisci("L'angolo di attrito palo-terreno ")
        rp.Inserisci("d", RelStileTes.RelCarTipo.Greco)
        rp.Inserisci(" dipende da ")
        rp.Inserisci("j", RelStileTes.RelCarTipo.Greco)
        rp.Inserisci("'")
        If (fsic.UsaFsTerreno) Then
          rp.Inserisci("d", RelStileTes.RelPosTesto.Pedice)
        Else
          rp.Inserisci("k", RelStileTes.RelPosTesto.Pedice)
        End If
        rp.Inserisci(". Nel caso analizzato")
        Select Case matq1
          Case Geo.TipoMatAttrito.ClsPrefabbricato, Geo.TipoMatAttrito.ClsInOpera, _
               Geo.TipoMatAttrito.ClsMaltaIGU, Geo.TipoMatAttrito.ClsMaltaIRS
            rp.Inserisci(" (palo in calcestruzzo),")
          Case Geo.TipoMatAttrito.Acciaio
            rp.Inserisci(" (palo in acciaio),")
          Case Geo.TipoMatAttrito.SpiraViteAcciaio
            rp.Inserisci(" (palo in acciaio spiralato),")
          Case Else
            rp.Inserisci(",")
        End Select
        rp.Inserisci(" si stima ")
        rp.Inserisci("d", RelStileTes.RelCarTipo.Greco)
        rp.Inserisci(String.Format(" = {0:N2} [°]. ", delta_fi_palo_x_qs_x_cu(0)))


        rp.Inserisci("Il coefficiente di spinta orizzontale K dipende da K")
        rp.Inserisci("0", RelStileTes.RelPosTesto.Pedice)

        rp.Inserisci(". Nel caso analizzato")
        Select Case dp.Palo.Tipo
          Case Geo.ModEsecPalo.Trivellato
            rp.Inserisci(" (palo trivellato),")
          Case Geo.ModEsecPalo.ElicaContinua
            rp.Inserisci(" (palo a elica continua),")
          Case Geo.ModEsecPalo.Infisso
            If m_pk = TipoCompattazione.Significativa Then
              rp.Inserisci(" (palo infisso con compattazione significativa),")
            Else
              rp.Inserisci(" (palo infisso con compattazione trascurabile),")
            End If
          Case Geo.ModEsecPalo.Avvitato
            If m_pk = TipoCompattazione.Significativa Then
              rp.Inserisci(" (palo avvitato con compattazione significativa),")
            Else
              rp.Inserisci(" (palo avvitato con compattazione trascurabile),")
            End If
          Case Else
            rp.Inserisci(",")
        End Select
        rp.Inserisci(String.Format(" si stima K = {0:N2}. ", kp_x_qs_x_cu(0)))


        rp.Inserisci("Il valore complessivo del coefficiente ")
        rp.Inserisci("b", RelStileTes.RelCarTipo.Greco)
        rp.Inserisci(String.Format(" è {0:N2}. ", k_x_qs_x_cu(0)))


        rp.Inserisci("L'attrito laterale calcolato vale ")
        rp.Inserisci(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(0, iqc), UMisConvenzioni.Tipologia.Tensione, rel.UMConvenzioni, ump_tes)
        rp.Inserisci(".")
      Else
        ' Strati con piu' resistenze.
        Dim tab As RelETabella = New RelETabella(rel.Relazione)
        Dim riga As RelTabRiga = New RelTabRiga(tab)
        Dim cel As RelTabCella

        ' The six header cells set the column order; each data row below must add its cells in the
        ' same order.
        cel = New RelTabCella(riga)
        cel.StileCrea()
        cel.Stile.SfoColore = Drawing.Color.LightGray
        cel.Inserisci("s", RelStileTes.RelCarTipo.Greco)
        cel.Inserisci("'")
        cel.Inserisci("v", RelStileTes.RelPosTesto.Pedice)
        cel.Inserisci(UMisConvenzioni.Tipologia.Tensione, rel.UMConvenzioni, ump_tes.OpzioniSimbolo)

        cel = New RelTabCella(riga)
        cel.StileCrea()
        cel.Stile.SfoColore = Drawing.Color.LightGray
        cel.Inserisci("j", RelStileTes.RelCarTipo.Greco)
        cel.Inserisci("' ")
        If (fsic.UsaFsTerreno) Then
          cel.Inserisci("d", RelStileTes.RelPosTesto.Pedice)
        Else
          cel.Inserisci("k", RelStileTes.RelPosTesto.Pedice)
        End If
        cel.Inserisci(UMisGrandezza.AngoloPiano, rel.UMSistema, ump_tes.OpzioniSimbolo)

        cel = New RelTabCella(riga)
        cel.StileCrea()
        cel.Stile.SfoColore = Drawing.Color.LightGray
        cel.Inserisci("k")
        cel.Inserisci("0", RelStileTes.RelPosTesto.Pedice)

        cel = New RelTabCella(riga)
        cel.StileCrea()
        cel.Stile.SfoColore = Drawing.Color.LightGray
        cel.Inserisci("d", RelStileTes.RelCarTipo.Greco)
        cel.Inserisci(UMisGrandezza.AngoloPiano, rel.UMSistema, ump_tes.OpzioniSimbolo)

        cel = New RelTabCella(riga)
        cel.StileCrea()
        cel.Stile.SfoColore = Drawing.Color.LightGray
        cel.Inserisci("K")

        cel = New RelTabCella(riga)
        cel.StileCrea()
        cel.Stile.SfoColore = Drawing.Color.LightGray
        cel.Inserisci("b", RelStileTes.RelCarTipo.Greco)

        For icu = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
          riga = New RelTabRiga(tab)

          cel = New RelTabCella(riga)
          cel.Inserisci(s1v_x_qs_x_cu(icu), UMisConvenzioni.Tipologia.Tensione, _
                        rel.UMConvenzioni, ump_tes.OpzioniNumero)
          cel = New RelTabCella(riga)
          cel.Inserisci(fi_x_qs_x_cu(icu), UMisGrandezza.AngoloPiano, rel.UMSistema, ump_tes.OpzioniNumero)
          cel = New RelTabCella(riga)
          cel.Inserisci(String.Format("{0:N2}", k0_x_qs_x_cu(icu)))
          cel = New RelTabCella(riga)
          cel.Inserisci(delta_fi_palo_x_qs_x_cu(icu), UMisGrandezza.AngoloPiano, rel.UMSistema, _
                        ump_tes.OpzioniNumero)
          cel = New RelTabCella(riga)
          cel.Inserisci(String.Format("{0:N2}", kp_x_qs_x_cu(icu)))
          cel = New RelTabCella(riga)
          cel.Inserisci(String.Format("{0:N2}", k_x_qs_x_cu(icu)))
        Next icu

        rp = New RelEParagrafo(rel.Relazione)
        rp.Inserisci("I valori di attrito laterale calcolati sono: ")
        For icu = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
          If (icu > 0) Then rp.Inserisci(", ")
          rp.Inserisci(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(icu, iqc), UMisConvenzioni.Tipologia.Tensione, rel.UMConvenzioni, ump_tes.OpzioniNumero)
        Next icu
        rp.Inserisci(" ")
        rp.Inserisci(UMisConvenzioni.Tipologia.Tensione, rel.UMConvenzioni, ump_tes.OpzioniSimbolo)
        rp.Inserisci(".")
      End If
    End If

    Return (True)
  End Function ' CalcolaFs

#End Region

#Region "Metodi pubblici"

  Public Overrides Function CalcolaQs(ByVal dp As GeoDatiPalo, ByVal ist As Integer, _
                                      ByVal fsic As GeoPalo.OpzCalcolo, _
                                      ByVal orel As GeoPalo.OpzRelazione, _
                                      ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim iqci As Integer

    ' Calcola Fs per ciascuna quota
    iqci = Me.CalcolaQsConSommaFs1(dp, ist, Geo.MCalPaloQs.Kulhavy, 1, fsic, orel, eer)
    If (iqci < 0) Then Return (False)

    ' Calcola Psi, Ks, Qsk e li suddivide per ciascuna quota
    If (Not Me.CalcolaQsConSommaFs2(dp, ist, iqci, fsic, orel, eer)) Then Return (False)

    ' Determina FsSd o Qsd e li suddivide per ciascuna quota e ciascuna unita' di
    ' misura, quindi raggruppa le suddivisioni per unita' di misura e quota in ogni strato
    Return (Me.CalcolaQsConSommaFs3(dp, ist, iqci, fsic, orel, eer))
  End Function ' CalcolaQs

  Public Overrides Function Indicato(ByVal dp As GeoDatiPalo, _
                                     ByVal ist As Integer, _
                                     ByVal cdd As Boolean, _
                                     ByVal rl As IRelInsElementi) As Geo.MCalIndicazione
    Dim rc As Geo.MCalIndicazione

    ' The method name is written to the report before any error or suitability text, so every
    ' message follows it.
    Call GeoPalo.AggiungiTestoRelMetodo(Me.Nome(True), rl)

    ' Controlla che ist sia entro il numero di strati. Non puo'
    ' essere diversamente, ma non si sa mai.
    Dim ter As GeoTerreno = dp.StTerreno(ist)

    If (ter Is Nothing) Then
      GeoPalo.AggiungiTestoRelErrore(String.Format("Terreno non definito per lo strato {0}.", ist + 1), rl)
      Return (Geo.MCalIndicazione.NonIndicato)
    ElseIf (ter.Tipo <> Geo.TipoTerreno.Terreno) Then
      GeoPalo.AggiungiTestoRelErrore("Metodo applicabile solo ai terreni sciolti.", rl)
      Return (Geo.MCalIndicazione.NonIndicato)
    End If

    ' Suitability comes only from the pile type and the soil class. The friction-angle check below
    ' can only turn it into NonIndicato.
    rc = Me.Indicato(dp.Palo.Tipo, ter.ClasseTerreno)
    Call GeoPalo.AggiungiTestoRelIdoneita(rc, rl)

    ' When cdd is set, a soil with no friction angle makes the method unsuitable whatever its
    ' class.
    If (cdd) Then
      ' Richiesta indicazione rispetto a Cdd
      If (ter.FiNumero <= 0) Then
        ' Grandezza mancante.
        GeoPalo.AggiungiTestoRelErrore("Non sono definiti valori di angolo di resistenza al taglio.", rl)
        Return (Geo.MCalIndicazione.NonIndicato)
      End If
    End If

    ' Ritorna l'indicazione del metodo rispetto alla classificazione del terreno
    Return (rc)
  End Function ' Indicato

  Public Overrides Sub Imposta(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal liv As Util.Scala5Valori)
    ' Kulhavy:
    '   Grandezza        Campo
    '  tan d / tan fi    0.5-0.9
    '  K / K0            0.66-1.0, 0.75-1.25
    '  z_c/D             8 - 16

    ' Rapporto delta/fi
    m_df = Util.CalcolaLivello(0.0, 1.0, liv)

    ' Compattazione
    Select Case liv
      ' Compaction counts as significant only at the two highest levels.
      Case Util.Scala5Valori.Max, Util.Scala5Valori.PiuCHMax
        m_pk = TipoCompattazione.Significativa
      Case Else
        m_pk = TipoCompattazione.Trascurabile
    End Select

    ' Rapporto K/K0
    m_kk = Util.CalcolaLivello(0.0, 1.0, liv)

    ' Profondita' critica
    m_dp = Util.CalcolaLivello(8.0, 16.0, liv)
  End Sub

  ''' <summary>
  ''' Ritorna il nome identificativo del metodo implementato.
  ''' </summary>
  ''' <param name="ns">Se True, non include il nome
  '''     specifico (o simbolo) dell'elemento.</param>
  ''' <returns>Il nome del metodo.</returns>

  Public Overrides Function Nome(ByVal ns As Boolean) As String
    If (ns) Then
      Return (Nome())
    Else
      Return String.Format("Metodo ""{0}"".", Nome())
    End If
  End Function ' Nome

  ''' <summary>
  ''' Ritorna la descrizione dettagliata del metodo implementato.
  ''' </summary>
  ''' <param name="ino">Se True, include il nome
  '''     dell'elemento come prima parte della descrizione.</param>
  ''' <returns>La descrizione del metodo.</returns>

  Public Overrides Function Descrizione(ByVal ino As Boolean) As String
    If (ino) Then
      Return ("Metodo " & Nome() & ". " & Descrizione())
    Else
      Return (Descrizione())
    End If
  End Function ' Descrizione

  ''' <summary>
  ''' Controlla la validita' dei parametri interni ed eventualmente
  ''' aggiunge segnalazioni di errore al gestore passato.
  ''' </summary>
  ''' <param name="aee">Ascoltatore degli errori.</param>
  ''' <returns>Il numero di errori trovati.</returns>

  Public Overrides Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer
    ' Errors are counted as a difference from the listener's total, so errors reported earlier by
    ' other checks are not included.
    Dim prec As Integer = aee.NumeroErrori

    If (m_df < 0.0 Or m_df > 1.0) Then GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), "rapporto delta/fi non valido", Nothing, aee)
    ' Also catches values that are not defined in the enum, which deserialization can produce.
    If (m_pk <> TipoCompattazione.Trascurabile AndAlso _
        m_pk <> TipoCompattazione.Significativa) Then _
      GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), "tipo di compattazione non valido", Nothing, aee)
    If (m_kk < 0.0 Or m_kk > 1.0) Then GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), "rapporto k/k0 non valido", Nothing, aee)
    If (m_dp <= 0.0) Then GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), "rapporto profondità critica/diametro nullo", Nothing, aee)

    Return (aee.NumeroErrori - prec)
  End Function ' Controlla

  ''' <summary>
  ''' Esegue una copia profonda dell'elemento.
  ''' </summary>
  ''' <returns>Una copia dell'elemento.</returns>

  Public Overrides Function Clone() As GeoPaloMetQs
    Return (New GeoPaloMetQsKulhavy(Me))
  End Function ' Clone

  ''' <summary>
  ''' Ritorna True se l'oggetto passato e' equivalente al corrente.
  ''' </summary>
  ''' <param name="obj">Oggetto da confrontare con l'oggetto corrente.</param>
  ''' <returns>True se obj e' un riferimento a una sottoclasse 
  '''     con lo stesso valore dell'oggetto corrente.</returns>

  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    ' The four fields are compared with exact equality, so values that differ only by rounding are
    ' not equal.
    If (MyBase.Equals(obj) = False) Then Return (False)
    If (obj Is Nothing) Then Return (False)
    If (Not TypeOf obj Is GeoPaloMetQsKulhavy) Then Return (False)

    With CType(obj, GeoPaloMetQsKulhavy)
      If (m_df <> .m_df) Then Return (False)
      If (m_pk <> .m_pk) Then Return (False)
      If (m_kk <> .m_kk) Then Return (False)
      If (m_dp <> .m_dp) Then Return (False)
    End With

    Return (True)
  End Function

  ''' <summary>
  ''' A Nothing left operand equals only a Nothing right operand.
  ''' </summary>
  Public Overloads Shared Operator =(ByVal a As GeoPaloMetQsKulhavy, ByVal b As GeoPaloMetQsKulhavy) As Boolean
    If (CObj(a) Is Nothing) Then Return (CObj(b) Is Nothing)

    Return (a.Equals(b))
  End Operator

  Public Overloads Shared Operator <>(ByVal a As GeoPaloMetQsKulhavy, ByVal b As GeoPaloMetQsKulhavy) As Boolean
    Return (Not (a = b))
  End Operator

  ''' <remarks>Conversione in XML (serializzazione). Scrive nell'XmlWriter
  ''' il codice XML che rappresenta l'elemento corrente.</remarks>

  Public Overrides Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String)
    ' Scrive l'elemento radice
    wrt.WriteStartElement("GeoPaloMetQsKulhavy", ns_uri)

    ' Scrive la versione del formato XML.
    wrt.WriteAttributeString("versione", ns_uri, "1.0")

    ' Scrive gli attributi
    wrt.WriteAttributeString("df", ns_uri, System.Xml.XmlConvert.ToString(m_df))
    ' The compaction type is stored as its integer value, so the enum values 0 and 1 must not
    ' change.
    wrt.WriteAttributeString("pk", ns_uri, System.Xml.XmlConvert.ToString(CInt(m_pk)))
    wrt.WriteAttributeString("kk", ns_uri, System.Xml.XmlConvert.ToString(m_kk))
    wrt.WriteAttributeString("dp", ns_uri, System.Xml.XmlConvert.ToString(m_dp))

    ' Scrive gli attributi ereditati
    MyBase.ConvertiInXml(wrt, ns_uri)

    ' Scrive termine del tag principale
    wrt.WriteEndElement()
  End Sub ' ConvertiInXml

  ''' <remarks>Importazione da XML (deserializzazione). Legge dall'XmlReader
  ''' il codice XML che rappresenta un oggetto della classe corrente o 
  ''' compatibile e ricostruisce l'oggetto impostando le proprieta' e i campi
  ''' privati.</remarks>

  Public Overrides Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String)
    Dim prof As Integer
    Dim name As String

    ' Controlla elemento radice
    If (rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "GeoPaloMetQsKulhavy") Then Throw New ErrXmlConvNomeElementoException("GeoPaloMetQsKulhavy", rdr.LocalName)

    ' Controlla la versione del formato XML.
    If (rdr.MoveToFirstAttribute() = False OrElse rdr.LocalName <> "versione") Then Throw New ErrXmlConvAttributoMancanteException("GeoPaloMetQsKulhavy", "versione")
    If (rdr.Value <> "1.0") Then Throw New ErrXmlConvVersioneException("GeoPaloMetQsKulhavy", rdr.Value)

    ' Legge gli attributi
    Do While (rdr.MoveToNextAttribute())
      name = rdr.LocalName
      ' Attribute names not listed here are ignored. A missing attribute leaves the field at its
      ' current value.
      Select Case name
        Case "df"
          m_df = System.Xml.XmlConvert.ToDouble(rdr.Value)
        Case "pk"
          ' Any integer is accepted here; values outside the enum show up only in Controlla.
          m_pk = CType(System.Xml.XmlConvert.ToInt32(rdr.Value), TipoCompattazione)
        Case "kk"
          m_kk = System.Xml.XmlConvert.ToDouble(rdr.Value)
        Case "dp"
          m_dp = System.Xml.XmlConvert.ToDouble(rdr.Value)
      End Select
    Loop

    ' Rimette il cursore sull'elemento (da attributo)
    rdr.MoveToElement()

    ' Legge il nodo iniziale
    prof = rdr.Depth
    rdr.Read()

    ' Salta eventuali commenti
    Do While rdr.Depth > prof
      ' Only the first child element is read, as base data. The reader is then moved past this
      ' element's end.
      If (rdr.NodeType = XmlNodeType.Element) Then
        ' Legge gli attributi ereditati
        Call MyBase.ConvertiDaXml(rdr, ns_uri)

        Call XmlConv.XmlEsciDaElemento(rdr, prof)
        Exit Sub
      Else
        ' Salta i commenti
        rdr.Read()
      End If
    Loop
  End Sub ' ConvertiDaXml

  ''' <summary>
  ''' Ritorna il nome dell'elemento XML usato nella serializzazione <see cref="ConvertiInXml"/>.
  ''' </summary>
  ''' <param name="ns_prefix">Prefisso del namespace da usare per il nome dell'elemento.</param>
  ''' <remarks>Serve ad identificare in modo certo il tipo di elemento in un relazione tra elementi.
  ''' Il prefisso serve a distinguere le radici omonime in namespace distinti.</remarks>
  ''' <returns>Il nome dell'elemento XML.</returns>

  Public Overloads Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
    ' The name must match the root element that ConvertiInXml writes and ConvertiDaXml checks.
    If (String.IsNullOrEmpty(ns_prefix)) Then
      Return ("GeoPaloMetQsKulhavy")
    Else
      Return (ns_prefix & ":GeoPaloMetQsKulhavy")
    End If
  End Function

#End Region

End Class ' GeoPaloMetQsKulhavy
