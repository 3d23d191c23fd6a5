Option Strict On
Option Explicit On
Option Infer Off

Imports System.Xml
Imports MideVan.Formule
Imports MideVan.Err

''' <summary>
''' Portata di base con metodo Qc di prova CPT 
''' </summary>
<Serializable()> Public NotInheritable Class GeoPaloMetQbProvaCPT
  Inherits GeoPaloMetQb

  <Serializable()> Public Enum TipologiaTerreno As Integer
    DaClassificazione = 0
    SabbiaFineOGrossaOCR1 = 1
    SabbiaEGhiaiaOSabbieOCR24 = 2
    GhiaieESabbieOCR610 = 3
  End Enum

#Region "Definizione"

  ''' <summary>
  ''' Nome del metodo
  ''' </summary>
  Public Overloads Shared Function Nome() As String
    Return "Prova CPT"
  End Function

  ''' <summary>
  ''' Descrizione metodo
  ''' </summary>
  Public Overloads Shared Function Descrizione() As String
    Return "La portata di base viene ottenuta a partire dalla resistenza all'avanzamento della punta di una prova CPT, " & _
      "considerando nel caso di terreno non omogeneo un effetto scala per un tratto pari al numero di diametri del palo " & _
      "specificati. Questo metodo e' applicabile a terreni non coesivi, sia per pali infissi che per pali trivellati " & _
      "(avendo cura di definire cedimenti appropriati)."
  End Function

  ''' <summary>
  ''' Relazione
  ''' </summary>
  Public Overloads Shared Sub Descrizione(ByVal rl As IRelInsElementi)
    Dim p As New RelEParagrafo(rl)
    p.Inserisci("La capacità portante in terreni sciolti può essere valutata in base ai risultati di prove penetrometrice statiche. Esiste una correlazione di natura empirica, che tiene conto del tipo di terreno e degli effetti scala legati alle condizioni stratigrafiche. ")
    p.Inserisci("Questo metodo e' applicabile a terreni non coesivi, sia per pali infissi (s/D~8÷10%) che per pali trivellati (s/D~25÷30%).")
    RelFormula(rl)
  End Sub
  ''' <summary>
  ''' Builds "q lim = q c &lt; 15 MPa" with lim and c as subscripts. This is report text only; the
  ''' caps in CalcolaQlMax are separate numbers.
  ''' </summary>
  Private Shared Sub RelFormula(ByVal rl As IRelInsElementi)
    Dim p As New RelEParagrafo
    Dim t As RelTesto
    t = New RelTesto : t.Stringa = "q"
    p.Inserisci(t)
    t = New RelTesto : t.Stringa = "lim" : t.StileCrea() : t.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
    p.Inserisci(t)
    t = New RelTesto : t.Stringa = " = "
    p.Inserisci(t)
    t = New RelTesto : t.Stringa = "q"
    p.Inserisci(t)
    t = New RelTesto : t.Stringa = "c" : t.StileCrea() : t.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
    p.Inserisci(t)
    t = New RelTesto : t.Stringa = " < 15 MPa"
    p.Inserisci(t)
    rl.Aggiungi(p)
  End Sub
#End Region

#Region "Metodo statico per individuare quando il metodo e' indicato"

  ''' <summary>
  ''' Stabilisce se il metodo e' indicato (sicuramente o in cautela)
  ''' </summary>
  Public Overloads Shared Function Indicato(ByVal ms As Geo.ModEsecPalo, ByVal ct As GeoClasseTerreno, ByVal ocr As Double, ByVal ts As TipologiaTerreno) As Geo.MCalIndicazione
    Select Case ms
      Case Geo.ModEsecPalo.Infisso, Geo.ModEsecPalo.Trivellato, _
           Geo.ModEsecPalo.ElicaContinua, Geo.ModEsecPalo.Avvitato
        ' ts is passed by value here, so the type the helper writes is discarded. The result
        ' depends only on subgroup and OCR, even when the caller passed an explicit soil type.
        ' Without a match the Select ends and NonIndicato is returned.
        If TipologiaTerrenoDaClassificazione(ct.Sottogruppo, ocr, ts) Then
          Return Geo.MCalIndicazione.Indicato
        End If
      ' Micropiles get Cautela whatever the soil.
      Case Geo.ModEsecPalo.Micropalo
        Return Geo.MCalIndicazione.Cautela
    End Select
    Return Geo.MCalIndicazione.NonIndicato
  End Function
  ''' <summary>
  ''' Stabilisce se il metodo e' indicato (sicuramente o in cautela)
  ''' </summary>
  Public Overloads Shared Function Indicato(ByVal ms As Geo.ModEsecPalo, ByVal ct As GeoClasseRoccia) As Geo.MCalIndicazione
    ' Rock never qualifies.
    Return Geo.MCalIndicazione.NonIndicato
  End Function
#End Region

#Region "Funzioni di supporto"

  ''' <summary>
  ''' Calcola il coefficiente correttivo nei confronti di un orizzonte che interesse il palo
  ''' </summary>
  ''' <param name="z0">Quota dello strato sopra quello considerato</param>
  ''' <param name="qc0">Resistenza alla punta nello strato sopra quello considerato</param>
  ''' <param name="z">Quota dello strato da considerare</param>
  ''' <param name="qc">Resistenza alla punta nello strato da considerare</param>
  ''' <param name="zl0">Quota della base dello strato sopra quello considerato</param>
  ''' <param name="qcl0">Resistenza alla punta nella base dello strato sopra quello considerato</param>
  Public Shared Function CalcolaCrSup(ByVal z0 As Double, ByVal qc0 As Double, _
                                      ByVal z As Double, ByVal qc As Double, _
                                      ByVal zl0 As Double, _
                                      ByVal qcl0 As Double) As Double
    Dim ar As Double
    Dim qcp As Double

    ' A zero tip resistance gives no correction and avoids the division by qc below.
    If qc = 0 Then Return 1

    ' zl0 lies dz below z0, as CalcolaCr passes z0 - dz. The tip is inside the band of the upper
    ' unit only while it stays above zl0.
    If z > zl0 Then  'La base del palo deve interferire con questo orizzonte
      'Verifica le condizioni per l'effetto di una stratificazione
      'Interpola usando il grado di avvicinamento della base del palo
      ar = ((z0 - z) / (z0 - zl0))     'Grado di avvicinamento
      qcp = qc0 + (qcl0 - qc0) * ar    'Valore della resistenza alla punta durante l'avvicinamento

      ' The factor only ever reduces: when the interpolated value is not below qc, 1 is
      ' returned.
      If qc > qcp Then
        Return qcp / qc
      End If
    End If

    Return 1
  End Function
  ''' <summary>
  ''' Calcola il coefficiente correttivo nei confronti di un orizzonente sottostante quello che interesse il palo 
  ''' </summary>
  ''' <param name="zl1">Quota della base dello strato da considerare</param>
  ''' <param name="qcl1">Resistenza alla punta nell base dello strato da considerare</param>
  ''' <param name="z">Quota dello strato da considerare</param>
  ''' <param name="qc">Resistenza alla punta dello strato da considerare</param>
  ''' <param name="z1">Quota dello strato sottostante</param>
  ''' <param name="qc1">Resistenza alla punta dello strato sottostante </param>
  Public Shared Function CalcolaCrInf(ByVal zl1 As Double, ByVal qcl1 As Double, _
                                      ByVal z As Double, ByVal qc As Double, _
                                      ByVal z1 As Double, ByVal qc1 As Double) As Double
    Dim ar As Double
    Dim qcp As Double

    If qc = 0 Then Return 1

    ' Only a tip below zl1, within dz of the lower unit, is affected.
    If z < zl1 Then   'La base del palo deve interferire con questo orizzonte
      'Verifica le condizioni per l'effetto di una stratificazione
      'Interpola usando il grado di avvicinamento della base del palo
      ar = ((z - z1) / (zl1 - z1))     'Grado di avvicinamento
      qcp = qc1 + (qcl1 - qc1) * ar    'Valore della resistenza alla punta durante l'avvicinamento

      If qc > qcp Then
        Return qcp / qc
      End If
    End If

    Return 1
  End Function
  ''' <summary>
  ''' Calcola il coefficiente correttivo nei confronti dei orizzonti che interssano il palo
  ''' </summary>
  ''' <param name="z">Quota dello strato da considerare</param>
  ''' <param name="qc">Resistenza alla punta dello strato da considerare</param>
  ''' <param name="z0">Quota dello strato immediatamente sopra quello considerato</param>
  ''' <param name="qc0">Resistenza alla punta dello strato immediatamente sopra quello considerato</param>
  ''' <param name="zl0">Quota della base dello strato immediatamente sopra quello considerato</param>
  ''' <param name="qcl0">Resistenza alla punta nella base dello strato immediatamente sopra quello considerato </param>
  ''' <param name="zl1">Quota della base dello strato
  ''' considerato</param>
  ''' <param name="qcl1">Resistenza alla punta della base dello strato considerato</param>
  ''' <param name="z1">Quota dello strato immediatamente sotto a quello considerato</param>
  ''' <param name="qc1">resistenza alla punta nella base dello strato immediatamente sotto a quello considerato</param>
  Public Shared Function CalcolaCrSupInf(ByVal z As Double, ByVal qc As Double, _
                                         ByVal z0 As Double, ByVal qc0 As Double, _
                                         ByVal zl0 As Double, ByVal qcl0 As Double, _
                                         ByVal zl1 As Double, ByVal qcl1 As Double, _
                                         ByVal z1 As Double, ByVal qc1 As Double) As Double

    'Calcola il coefficiente correttivo per gli strati superiori
    Dim crS As Double = CalcolaCrSup(z0, qc0, z, qc, zl0, qcl0)

    'Calcola il coefficiente correttivo per gli strati inferiori
    Dim crI As Double = CalcolaCrInf(zl1, qcl1, z, qc, z1, qc1)

    'restituisci il coefficiente correttivo per gli strati piu' piccolo
    If crS < crI Then
      ' Both factors are at most 1, so the more restrictive neighbour decides and the result
      ' never exceeds 1.
      Return crS
    Else
      Return crI
    End If

  End Function
#End Region

#Region "Funzioni private usate nelle funzioni pubbliche di calcolo"

  ''' <summary>
  ''' Effettua il calcolo di qc e del coeff correttivo per disomogeneita'
  ''' </summary>
  Private Shared Function CalcolaCr(ByVal dp As GeoDatiPalo, ByVal iqc As Integer, ByVal icpt As Integer, _
                                    ByVal dz As Double, ByRef qcpr As Double, ByRef crsc As Double) As Boolean

    ' Both outputs are reset first, so the caller's arrays hold 0 and 1 even when False is
    ' returned.
    qcpr = 0
    crsc = 1

    'Determina la quota del palo
    Dim zqc As Double = dp.QcZ(iqc).Coordinata

    'Stabilisci se la base del palo deve interferire con altre unita' stratigrafiche. Se non ce 
    'ne sono, inutile andare avanti
    Dim zstis, qcl0m, zstim, qcl1m As Double
    Dim iqcsup, iqcpal, iqcinf As Integer
    ' With dz <= 0, that is NumeroDiametri = 0, no neighbour lookup is made. The factor stays 1
    ' and the method cannot fail.
    If dz > 0 Then
      ' If the units around iqc are not found, the correction is abandoned and the caller stores
      ' zero capacity.
      If Not dp.StIndDaQc(iqc, iqcpal, iqcsup, iqcinf) Then
        qcpr = 0
        crsc = 1
        Return False
      End If

      'Assegna i valori relativi al palo
      qcpr = dp.QcQcCpt(icpt, iqc)

      'Assegna i valori dell'unita' stratigrafica superiore
      Dim z0p As Double = dp.QcZ(iqcsup).Coordinata
      Dim qc0p As Double = dp.QcQcCpt(icpt, iqcsup)

      'Determina le caratteristiche della base dell'unita' stratigrafica superiore
      zstis = z0p - dz
      ' The CPT value dz below the upper unit's coordinate is the far end of the interpolation
      ' in CalcolaCrSup.
      qcl0m = dp.DatiCptQc(icpt, zstis)

      'Determina le caratteristiche della base dell'unita' stratigrafica inferiore
      Dim zinf As Double = dp.QcZ(iqcinf).Coordinata
      Dim qcinf As Double = dp.QcQcCpt(icpt, iqcinf)
      ' Symmetric to zstis: the lower band ends dz above the lower unit.
      zstim = zinf + dz
      qcl1m = dp.DatiCptQc(icpt, zstim)

      'Determina il coefficiente correttivo piu' piccolo tra quello per gli strati superiori e quello per gli strati inferiori
      crsc = CalcolaCrSupInf(zqc, qcpr, z0p, qc0p, zstis, qcl0m, _
                             zstim, qcl1m, zinf, qcinf)

    Else

      'Assegna i valori relativi al palo
      qcpr = dp.QcQcCpt(icpt, iqc)
      crsc = 1

    End If

    Return True

  End Function

  ''' <summary>
  ''' Determina il valore massimo della portata assunta, a seconda del tipo di terreno
  ''' </summary>
  ''' <param name="qc">Valore della resistenza alla punta</param>
  ''' <param name="sg">Sottogruppo terreno USCS</param>
  ''' <param name="ocr">OCR</param>
  ''' <param name="ts">Tipologia del terreno secondo prove CPT</param>
  Private Shared Function CalcolaQlMax(ByVal qc As Double, _
                                       ByVal sg As GeoClasseTerreno.SUSottoGruppo, ByVal ocr As Double, _
                                       ByVal ts As TipologiaTerreno) As Double
    ' Zero or negative resistance gives a zero cap and therefore zero capacity.
    If qc <= 0 Then Return 0

    ' An explicit type bypasses the USCS subgroup and OCR entirely.
    If ts = TipologiaTerreno.DaClassificazione Then
      Dim ts0 As TipologiaTerreno
      ' When the subgroup and OCR give no soil type, the cap is 0. The callers' Math.Min then
      ' stores zero capacity for that test instead of failing the calculation.
      If Not TipologiaTerrenoDaClassificazione(sg, ocr, ts0) Then Return 0
      ts = ts0
    End If

    Select Case ts
      Case TipologiaTerreno.SabbiaFineOGrossaOCR1
        ' Type 1 caps at 150, so below 150 the capacity equals qc.
        Return Math.Min(qc, 150)
      Case TipologiaTerreno.SabbiaEGhiaiaOSabbieOCR24
        If qc >= 220 Then
          Return 150
        Else
          ' Below 220 the cap scales linearly and stays below qc. For example, qc = 110 gives
          ' 150 * 110 / 220 = 75.
          Return 150 * qc / 220
        End If
      Case TipologiaTerreno.GhiaieESabbieOCR610
        If qc >= 290 Then
          Return 150
        Else
          ' Same rule with 290: qc = 145 gives 75.
          Return 150 * qc / 290
        End If
      Case Else
        ' Reached for values outside the enum, such as an integer read from XML with no matching
        ' member.
        Return 150
    End Select


  End Function

  ''' <summary>
  ''' Impostazione della tipologia di terreno secondo il sottogruppo
  ''' </summary>
  ''' <param name="sg">Sottogruppo USCS</param>
  ''' <param name="ocr">OCR</param>
  ''' <param name="ts">Tipologia impostata</param>
  Private Shared Function TipologiaTerrenoDaClassificazione(ByVal sg As GeoClasseTerreno.SUSottoGruppo, _
                                                            ByVal ocr As Double, ByRef ts As TipologiaTerreno) As Boolean
    Select Case sg
      Case GeoClasseTerreno.SUSottoGruppo.GW, GeoClasseTerreno.SUSottoGruppo.GP, _
           GeoClasseTerreno.SUSottoGruppo.GM, GeoClasseTerreno.SUSottoGruppo.GC
        ts = TipologiaTerreno.GhiaieESabbieOCR610
        Return True
      Case GeoClasseTerreno.SUSottoGruppo.SW, GeoClasseTerreno.SUSottoGruppo.SP
        ts = TipologiaTerreno.SabbiaEGhiaiaOSabbieOCR24
        Return True
      Case GeoClasseTerreno.SUSottoGruppo.SM, GeoClasseTerreno.SUSottoGruppo.SC
        ' SM and SC need OCR inside one of the closed bands [6,10] or [2,4], or exactly 1.
        ' Values between the bands, such as 1.5 or 5, or above 10, give no type and False.
        If ocr >= 6 AndAlso ocr <= 10 Then
          ts = TipologiaTerreno.GhiaieESabbieOCR610
          Return True
        ElseIf ocr >= 2 AndAlso ocr <= 4 Then
          ts = TipologiaTerreno.SabbiaEGhiaiaOSabbieOCR24
          Return True
        ElseIf ocr >= 1 AndAlso ocr <= 1 Then
          ts = TipologiaTerreno.SabbiaFineOGrossaOCR1
          Return True
        End If
    End Select
    ts = TipologiaTerreno.DaClassificazione
    Return False
  End Function
#End Region

#Region "Creazione, Inizializzazione e copia"

  ''' <summary>
  ''' Metodo predefinito
  ''' </summary>
  Public Sub New()
    ' Defaults are soil type from classification and a scale band of 10 diameters.
    Me.New(TipologiaTerreno.DaClassificazione, 10)
  End Sub
  ''' <summary>
  ''' Inizializza una portata con metodo qc di una prova statica
  ''' </summary>
  Public Sub New(ByVal ts As TipologiaTerreno, ByVal nd As Double)
    m_ts = ts
    m_nd = nd
  End Sub
  ''' <summary>
  ''' Generatore di copia
  ''' </summary>
  Public Sub New(ByVal m As GeoPaloMetQbProvaCPT)
    MyBase.New(m)
    m_ts = m.m_ts
    m_nd = m.m_nd
  End Sub
#End Region

#Region "Proprieta'"

  Private m_ts As TipologiaTerreno
  Public Property TipoTerreno() As TipologiaTerreno
    Get
      Return m_ts
    End Get
    Set(ByVal value As TipologiaTerreno)
      m_ts = value
    End Set
  End Property

  Private m_nd As Double
  Public Property NumeroDiametri() As Double
    Get
      Return m_nd
    End Get
    Set(ByVal value As Double)
      m_nd = value
    End Set
  End Property

#End Region

#Region "Calcolo della portata"

  ''' <summary>
  ''' Critero di portanza relativo alla punta del palo
  ''' </summary>
  ''' <param name="dp">Dati del palo</param>
  ''' <param name="ida">Indice dell'area</param>
  ''' <returns>True se il calcolo ha successo</returns>    
  Protected Overrides Function CalcolaPl(ByVal dp As GeoDatiPalo, ByVal ida As Integer, _
                                         ByVal fsic As GeoPalo.OpzCalcolo, _
                                         ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean

    'Variabili disclicazione relazione      
    Dim rp, p4 As RelEParagrafo

    'Azzera le precedenti portate
    For idp As Integer = 0 To dp.Portate.QbDati(ida).CuNumero - 1
      ' Results are zeroed before any check, so every early return below leaves zero capacities
      ' in place.
      dp.Portate.QbDati(ida)(idp) = 0
    Next

    If Not Me.ControllaDatiPerQb(dp, ida, Geo.MCalPaloQb.ProvaCPT, orel, eer) Then Return False

    'Verifica se il palo interferisce con strati liquefattibili
    If Not dp.QcMedLiqOk(dp.PaQcZInfQb0, dp.PaQcZInfQb1) Then
      'Se interferisce restituisci portata nulla
      If orel IsNot Nothing Then
        p4 = New RelEParagrafo(orel.Relazione)
        p4.Inserisci("Il terreno è soggetto a liquefazione, si assume pertanto resistenza nulla.")
      End If
      ' Liquefaction returns success with the zeroed capacities, not a failure.
      Return True
    End If

    Dim st As GeoTerreno = dp.QcStrato(dp.PaQc1)

    'Tratto della resistenza alla punta interessato dall'effetto scala
    Dim zbp As Double = dp.PaZ1 '' da usare nel testo della relazione
    ' Example: a base diameter of 0.6 with NumeroDiametri = 10 gives a band of 6 in the same
    ' length unit.
    Dim dz As Double = dp.QcDiamPaloQb * m_nd
    Dim crok As Boolean = True

    ' Quando qcpr e' la resistenza alla punta presa in considerazione, allora 
    ' crsc e' il coeff. di correzione nei confronti della resistenza alla punta 
    Dim cres(0 To dp.Portate.QbDati(ida).CuNumero - 1) As Double        'Coefficiente correttivo della portata per tenere conto della resistenza alla punta eterogenea
    Dim qcresp(0 To dp.Portate.QbDati(ida).CuNumero - 1) As Double      'Resistenza alla punta per ogni valore della resistenza alla punta da considerare (1 valore per ogni prova da considerare)
    Dim aqlmax(0 To dp.Portate.QbDati(ida).CuNumero - 1) As Double      'Valore massimo della portata, a seconda della tipologia del terreno

    'Pre-calcola le portate per ogni valore di qc che deve essere considerato
    'processa ogni singolo valore di resistenza alla punta
    For icpt As Integer = 0 To dp.Portate.QbDati(ida).CuNumero - 1

      'Determina la portata per ogni valore della resistenza alla punta
      If Not CalcolaCr(dp, dp.PaQc1, icpt, dz, qcresp(icpt), cres(icpt)) Then crok = False

      'Per il valore della resistenza alla punta, determina il valore massimo della portata 
      'che si puo' ottenere da esso a seconda della tipologia di terreno
      aqlmax(icpt) = CalcolaQlMax(qcresp(icpt) * cres(icpt), st.ClasseTerreno.Sottogruppo, st.OCR, m_ts)

      'calcolo la portata alla punta
      Dim qlp As Double = 0
      ' Capacity is min(qc * cr, cap). Example, type 2: qc = 110 and cr = 0.8 give 88; the cap
      ' is 150 * 88 / 220 = 60, so 60 is stored.
      If crok Then qlp = Math.Min(qcresp(icpt) * cres(icpt), aqlmax(icpt))

      'Salva la portata
      dp.Portate.QbDati(ida)(icpt) = qlp

    Next icpt

    'Relazione
    If orel IsNot Nothing Then

      Dim op As UMis.OpzTesto = UMis.OpzTesto.Predefinito

      rp = New RelEParagrafo(orel.Relazione)

      If crok Then
        rp.Inserisci("La base del palo si trova alla quota z")
        rp.Inserisci("b", RelStileTes.RelPosTesto.Pedice)
        rp.Inserisci(" = ")
        rp.Inserisci(zbp, UMisConvenzioni.Tipologia.Lunghezza, orel.UMConvenzioni, op)

        ' With one test, index 0 is printed with its unit. Otherwise the values are listed as
        ' bare numbers followed by a single unit symbol.
        If dp.Portate.QbDati(ida).CuNumero = 1 Then
          rp.Inserisci(", dove si riscontra una resistenza alla punta q")
          rp.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
          rp.Inserisci(" = ")
          rp.Inserisci(qcresp(0), UMisConvenzioni.Tipologia.Tensione, orel.UMConvenzioni, op)
        Else
          rp.Inserisci(", dove si riscontrano i seguenti valori di resistenza alla punta q")
          rp.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
          rp.Inserisci(String.Format(" ({0} prove): ", dp.Portate.QbDati(ida).CuNumero))
          For idp2 As Integer = 0 To dp.Portate.QbDati(ida).CuNumero - 1
            If idp2 > 0 Then rp.Inserisci(", ")
            rp.Inserisci(qcresp(idp2), UMisConvenzioni.Tipologia.Tensione, orel.UMConvenzioni, op.OpzioniNumero)
          Next idp2
          rp.Inserisci(" ")
          rp.Inserisci(UMisConvenzioni.Tipologia.Tensione, orel.UMConvenzioni, op.OpzioniSimbolo)
        End If

        rp.Inserisci(". Dato il diametro di base del palo Db = ")
        rp.Inserisci(dp.QcDiamPaloQb, UMisConvenzioni.Tipologia.Lunghezza, orel.UMConvenzioni, op)
        rp.Inserisci(", si considera che l'effetto scala possa avvertirsi ad una distanza di ")
        rp.Inserisci(dz, UMisConvenzioni.Tipologia.Lunghezza, orel.UMConvenzioni, op)
        rp.Inserisci(" dalla sua base. ")

        If dp.Portate.QbDati(ida).CuNumero = 1 Then
          If cres(0) <> 1 Then
            rp.Inserisci("In questa zona i valori di resistenza alla punta sono eterogenei, quindi si applica")
            rp.Inserisci(String.Format(" un coefficiente correttivo di {0:N3}. ", cres(0)))
          Else
            rp.Inserisci("I valori di resistenza alla punta sono omogenei per una distanza sufficiente dalla base del palo, ")
            rp.Inserisci("perciò si trascura tale effetto. ")
          End If
        Else
          rp.Inserisci("Secondo il grado di eterogeneità della resistenza alla punta, si applicano i seguenti coefficienti: ")
          For idp As Integer = 0 To dp.Portate.QbDati(ida).CuNumero - 1
            If idp > 0 Then rp.Inserisci(", ")
            rp.Inserisci(String.Format("{0:N3}", cres(idp)))
          Next
          rp.Inserisci(". ")
        End If

        rp.Inserisci("Data la tipologia di terreno ")
        Select Case m_ts
          Case TipologiaTerreno.DaClassificazione
            ' With DaClassificazione the text names the USCS subgroup rather than the derived
            ' type.
            rp.Inserisci(String.Concat(" (", GeoClasseTerreno.DescrizioneSottoGruppo(st.ClasseTerreno.Sottogruppo, True), ") "))
          Case TipologiaTerreno.SabbiaFineOGrossaOCR1
            rp.Inserisci(" (sabbia fine e grossa con OCR = 1), ")
          Case TipologiaTerreno.SabbiaEGhiaiaOSabbieOCR24
            rp.Inserisci(" (sabbia e ghiaia o sabbie con OCR da 2 a 4), ")
          Case TipologiaTerreno.GhiaieESabbieOCR610
            rp.Inserisci(" (ghiaie o sabbie con OCR da 6 a 10), ")
          Case Else
            rp.Inserisci(", ")
        End Select

        If dp.Portate.QbDati(ida).CuNumero = 1 Then
          ' This is the same comparison as the Math.Min in the loop. The text reports a cap
          ' exactly when the stored value is the cap.
          If qcresp(0) * cres(0) > aqlmax(0) Then
            rp.Inserisci("si considera che la capacità portante non possa essere maggiore di ")
            rp.Inserisci(aqlmax(0), UMisConvenzioni.Tipologia.Tensione, orel.UMConvenzioni, op)
            rp.Inserisci(". ")
          Else
            rp.Inserisci("non occorre correggere il valore stimato. ")
          End If
        Else
          rp.Inserisci("si considerano i seguenti valori massimi di capacità portante: ")

          For idp As Integer = 0 To dp.Portate.QbDati(ida).CuNumero - 1
            If idp > 0 Then rp.Inserisci(", ")
            rp.Inserisci(aqlmax(idp), UMisConvenzioni.Tipologia.Tensione, orel.UMConvenzioni, op.OpzioniNumero)
          Next
          rp.Inserisci(" ")
          rp.Inserisci(UMisConvenzioni.Tipologia.Tensione, orel.UMConvenzioni, op.OpzioniSimbolo)
          rp.Inserisci(". ")
        End If

      Else

        rp.Inserisci("Non è possibile calcolare il coefficiente di riduzione della restistenza alla punta, per la quota di base del palo (")
        rp.Inserisci(zbp, UMisConvenzioni.Tipologia.Lunghezza, orel.UMConvenzioni, op)
        rp.Inserisci("). ")

      End If


      'Imposta il risultato finale della portata
      If dp.Portate.QbDati(ida).CuNumero = 1 Then
        rp.Inserisci("Il valore della capacità portante calcolato è pari a ")
        rp.Inserisci(dp.Portate.QbDati(ida)(0), UMisConvenzioni.Tipologia.Tensione, orel.UMConvenzioni, op)
      Else
        rp.Inserisci("I valori di capacità portante calcolati sono: ")
        For idp As Integer = 0 To dp.Portate.QbDati(ida).CuNumero - 1
          If idp > 0 Then rp.Inserisci(", ")
          rp.Inserisci(dp.Portate.QbDati(ida)(idp), UMisConvenzioni.Tipologia.Tensione, orel.UMConvenzioni, op.OpzioniNumero)
        Next
        rp.Inserisci(" ")
        rp.Inserisci(UMisConvenzioni.Tipologia.Tensione, orel.UMConvenzioni, op.OpzioniSimbolo)

      End If
      rp.Inserisci(".")

    End If

    Return True

  End Function

  ''' <summary>
  ''' Calcola la portata di base (punta + attrito) del palo 
  ''' </summary>
  ''' <param name="dp">Dati sul palo e sul terreno/roccia</param>
  ''' <param name="orel">Gestore della relazione (Nothing se non si vuole la relazione)</param>
  ''' <param name="eer">Gestore errori</param>
  ''' <returns>True se il calcolo ha avuto successo</returns>    
  Public Overrides Function CalcolaQb(ByVal dp As GeoDatiPalo, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean

    'Determina il primo metodo per calcolare la portata alla punta
    Dim ida As Integer
    ' A negative index means failure. The two later steps run only after it, in this order, with
    ' the same ida.
    ida = Me.CalcolaQbConAreaBase1(dp, Geo.MCalPaloQb.ProvaCPT, Geo.MCalPalo.ADDefinita, fsic, orel, eer)
    If ida < 0 Then Return False

    If Not Me.CalcolaQbConAreaBase2(dp, ida, fsic, orel, eer) Then Return False
    If Not Me.CalcolaQbConAreaBase3(dp, ida, fsic, orel, eer) Then Return False

    Return True

  End Function

  Protected Overrides Function CalcolaPlaac(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal iaac As Integer, _
                                            ByVal fsic As GeoPalo.OpzCalcolo, _
                                            ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    'Variabili disclicazione relazione
    Dim rp, p4 As RelEParagrafo

    'Azzera le precedenti portate
    For idp As Integer = 0 To dp.Portate.QaacDati(iaac, ida).CuNumero - 1
      dp.Portate.QaacDati(iaac, ida)(idp) = 0
    Next

    If Not Me.ControllaDatiPerQaac(dp, ida, iaac, Geo.MCalPaloQb.ProvaCPT, orel, eer) Then Return False

    ' SE INTERFERISCE CON UN BULBO INFERIORE NON SI CALCOLA
    If Not dp.QaacEf(iaac) Then
      'Restituisci ritardo
      If orel IsNot Nothing Then
        p4 = New RelEParagrafo(orel.Relazione)
        p4.Inserisci("Il bulbo interferisce con uno inferiore, si assume pertanto resistenza nulla.")
      End If
      Return True
    End If

    ' Verifica se l'allargamento anulare interferisce con strati liquefattibili o problematici
    If Not dp.QcMedLiqOk(dp.QaacQcQb0(iaac), dp.QaacQcQb1(iaac)) Then
      ' se interferisce restituisci ritardo
      If orel IsNot Nothing Then
        p4 = New RelEParagrafo(orel.Relazione)
        p4.Inserisci("Il terreno è soggetto a liquefazione, si assume pertanto resistenza nulla.")
      End If
      Return True
    End If

    Dim st As GeoTerreno = dp.QcStrato(dp.QaacQc(iaac))
    Dim zbp As Double = dp.QaacZ(iaac)
    ' The scale band uses the enlargement's diameter, not the pile base diameter.
    Dim dz As Double = dp.QaacDe(iaac) * m_nd
    Dim crok As Boolean = True

    ' Quando qcpr e' la resistenza alla punta presa in considerazione, allora crsc e' il coeff. di correzione nei confronti della resistenza alla punta
    Dim cres(0 To dp.Portate.QaacDati(iaac, ida).CuNumero - 1) As Double       ' Coefficiente correttivo della portata per tenere conto della resistenza alla punta eterogenea
    Dim qcresp(0 To dp.Portate.QaacDati(iaac, ida).CuNumero - 1) As Double      ' Resistenza alla punta per ogni valore da considerare
    Dim aqlmax(0 To dp.Portate.QaacDati(iaac, ida).CuNumero - 1) As Double      ' Valore massimo della portata, a seconda della tipologia del terreno

    ' Pre-calcola le portate per ogni valore di qc che deve essere considerato
    ' processa ogni singolo valore di resistenza alla punta
    For icpt As Integer = 0 To dp.Portate.QaacDati(iaac, ida).CuNumero - 1

      ' Same logic as CalcolaPl, but using the layer index of the enlargement.
      If Not Me.CalcolaCr(dp, dp.QaacQc(iaac), icpt, dz, qcresp(icpt), cres(icpt)) Then crok = False

      ' Per il valore della resistenza alla punta, determina il valore massimo della portata che si puo' ottenere da esso a seconda della tipologia di terreno
      aqlmax(icpt) = CalcolaQlMax(qcresp(icpt) * cres(icpt), st.ClasseTerreno.Sottogruppo, st.OCR, m_ts)


      ' calcolo la portata alla punta
      Dim qlp As Double = 0
      If crok Then qlp = Math.Min(qcresp(icpt) * cres(icpt), aqlmax(icpt))

      'Salva la portata
      dp.Portate.QaacDati(iaac, ida)(icpt) = qlp

    Next icpt

    'Relazione
    If orel IsNot Nothing Then

      Dim op As UMis.OpzTesto = UMis.OpzTesto.Predefinito

      rp = New RelEParagrafo(orel.Relazione)

      If crok Then

        rp.Inserisci("L'allargamento anulare si trova alla quota z")
        rp.Inserisci("b", RelStileTes.RelPosTesto.Pedice)
        rp.Inserisci(" = ")
        rp.Inserisci(zbp, UMisConvenzioni.Tipologia.Lunghezza, orel.UMConvenzioni, op)

        If dp.Portate.QaacDati(iaac, ida).CuNumero = 1 Then
          rp.Inserisci(", dove si riscontra una resistenza alla punta q")
          rp.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
          rp.Inserisci(" = ")
          rp.Inserisci(qcresp(0), UMisConvenzioni.Tipologia.Tensione, orel.UMConvenzioni, op)
        Else
          rp.Inserisci(", dove si riscontrano i seguenti valori di resistenza alla punta q")
          rp.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
          rp.Inserisci(String.Format(" ({0} prove): ", dp.Portate.QaacDati(iaac, ida).CuNumero))
          For idp2 As Integer = 0 To dp.Portate.QaacDati(iaac, ida).CuNumero - 1
            If idp2 > 0 Then rp.Inserisci(", ")
            rp.Inserisci(qcresp(idp2), UMisConvenzioni.Tipologia.Tensione, orel.UMConvenzioni, op.OpzioniNumero)
          Next idp2
          rp.Inserisci(" ")
          rp.Inserisci(UMisConvenzioni.Tipologia.Tensione, orel.UMConvenzioni, op.OpzioniSimbolo)
        End If

        rp.Inserisci(". Dato il diametro dell'allargamento anulare Db = ")
        rp.Inserisci(dp.QaacDe(iaac), UMisConvenzioni.Tipologia.Lunghezza, orel.UMConvenzioni, op)
        rp.Inserisci(", si considera che l'effetto scala possa avvertirsi ad una distanza di ")
        rp.Inserisci(dz, UMisConvenzioni.Tipologia.Lunghezza, orel.UMConvenzioni, op)
        rp.Inserisci(" dall'allargamento anulare. ")

        If dp.Portate.QaacDati(iaac, ida).CuNumero = 1 Then
          If cres(0) <> 1 Then
            rp.Inserisci("In questa zona i valori di resistenza alla punta sono eterogenei, quindi si applica")
            rp.Inserisci(String.Format(" un coefficiente correttivo di {0:N3}. ", cres(0)))
          Else
            rp.Inserisci("I valori di resistenza alla punta sono omogenei per una distanza sufficiente dall'allargamento anulare, ")
            rp.Inserisci("perciò si trascura tale effetto. ")
          End If
        Else
          rp.Inserisci("Secondo il grado di eterogeneità della resistenza alla punta, si applicano i seguenti coefficienti: ")
          For idp As Integer = 0 To dp.Portate.QaacDati(iaac, ida).CuNumero - 1
            If idp > 0 Then rp.Inserisci(", ")
            rp.Inserisci(String.Format("{0:N3}", cres(idp)))
          Next
          rp.Inserisci(". ")
        End If

        rp.Inserisci("Data la tipologia di terreno ")
        Select Case m_ts
          Case TipologiaTerreno.DaClassificazione
            rp.Inserisci(String.Concat(" (", GeoClasseTerreno.DescrizioneSottoGruppo(st.ClasseTerreno.Sottogruppo, True), ") "))
          Case TipologiaTerreno.SabbiaFineOGrossaOCR1
            rp.Inserisci(" (sabbia fine e grossa con OCR = 1), ")
          Case TipologiaTerreno.SabbiaEGhiaiaOSabbieOCR24
            rp.Inserisci(" (sabbia e ghiaia o sabbie con OCR da 2 a 4), ")
          Case TipologiaTerreno.GhiaieESabbieOCR610
            rp.Inserisci(" (ghiaie o sabbie con OCR da 6 a 10), ")
          Case Else
            rp.Inserisci(", ")
        End Select

        If dp.Portate.QaacDati(iaac, ida).CuNumero = 1 Then
          If qcresp(0) * cres(0) > aqlmax(0) Then
            rp.Inserisci("si considera che la capacità portante non possa essere maggiore di ")
            rp.Inserisci(aqlmax(0), UMisConvenzioni.Tipologia.Tensione, orel.UMConvenzioni, op)
            rp.Inserisci(". ")
          Else
            rp.Inserisci("non occorre correggere il valore stimato. ")
          End If
        Else
          rp.Inserisci("si considerano i seguenti valori massimi di capacità portante: ")

          For idp As Integer = 0 To dp.Portate.QaacDati(iaac, ida).CuNumero - 1
            If idp > 0 Then rp.Inserisci(", ")
            rp.Inserisci(aqlmax(idp), UMisConvenzioni.Tipologia.Tensione, orel.UMConvenzioni, op.OpzioniNumero)
          Next
          rp.Inserisci(" ")
          rp.Inserisci(UMisConvenzioni.Tipologia.Tensione, orel.UMConvenzioni, op.OpzioniSimbolo)
          rp.Inserisci(". ")
        End If

      Else
        rp.Inserisci("Non è possibile calcolare il coefficiente di riduzione della restistenza alla punta, per la quota ddell'allargamento anulare (")
        rp.Inserisci(zbp, UMisConvenzioni.Tipologia.Lunghezza, orel.UMConvenzioni, op)
        rp.Inserisci("). ")
      End If

      'Imposta il risultato finale della portata
      If dp.Portate.QaacDati(iaac, ida).CuNumero = 1 Then
        rp.Inserisci("Il valore della capacità portante calcolato è pari a ")
        rp.Inserisci(dp.Portate.QaacDati(iaac, ida)(0), UMisConvenzioni.Tipologia.Tensione, orel.UMConvenzioni, op)
      Else
        rp.Inserisci("I valori di capacità portante calcolati sono: ")
        For idp As Integer = 0 To dp.Portate.QaacDati(iaac, ida).CuNumero - 1
          If idp > 0 Then rp.Inserisci(", ")
          rp.Inserisci(dp.Portate.QaacDati(iaac, ida)(idp), UMisConvenzioni.Tipologia.Tensione, orel.UMConvenzioni, op.OpzioniNumero)
        Next
        rp.Inserisci(" ")
        rp.Inserisci(UMisConvenzioni.Tipologia.Tensione, orel.UMConvenzioni, op.OpzioniSimbolo)
      End If
      rp.Inserisci(".")

    End If

    Return True

  End Function
  ''' <summary>
  ''' Calcola la portata alla punta di un singolo allargamento anulare
  ''' </summary>
  ''' <param name="dp">Dati sul palo e sul terreno/roccia</param>
  ''' <param name="iaac">Indica l'allargamento anulare corrente</param>
  ''' <param name="orel">Gestore della relazione (Nothing se non si vuole la relazione)</param>
  ''' <param name="eer">Gestore errori</param>
  ''' <returns>True se il calcolo ha avuto successo</returns>    
  Public Overrides Function CalcolaQaac(ByVal dp As GeoDatiPalo, ByVal iaac As Integer, _
                                        ByVal fsic As GeoPalo.OpzCalcolo, _
                                        ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean

    'Determina il primo metodo per calcolare la portata alla punta
    Dim ida As Integer
    ida = Me.CalcolaQaacConAreaBase1(dp, iaac, Geo.MCalPaloQb.ProvaCPT, Geo.MCalPalo.ADDefinita, fsic, orel, eer)
    If ida < 0 Then Return False

    If Not Me.CalcolaQaacConAreaBase2(dp, iaac, ida, fsic, orel, eer) Then Return False
    If Not Me.CalcolaQaacConAreaBase3(dp, iaac, ida, fsic, orel, eer) Then Return False

    Return True

  End Function

#End Region

#Region "Controlli e indicazioni generali"

  ''' <summary>
  ''' Stabilisce il grado di indicazione del metodo
  ''' </summary>
  ''' <param name="cdd">Se vero controlla anche che le prove penetrometriche siano definite</param>
  ''' <param name="rl">Se diverso da Nothing descrive se stesso</param>
  Public Overrides Function Indicato(ByVal dp As GeoDatiPalo, ByVal ist As Integer, _
                                     ByVal cdd As Boolean, _
                                     ByVal rl As IRelInsElementi) As Geo.MCalIndicazione

    ' The method name is written first, so any suitability or error text added to rl follows it.
    GeoPalo.AggiungiTestoRelMetodo(Me.Nome(True), rl)

    'Verifica che il terreno che deve supportare il palo non sia di tipo roccia
    Dim t As GeoTerreno = dp.StTerreno(ist)
    If t Is Nothing Then
      ' Layers are shown one-based in the message.
      GeoPalo.AggiungiTestoRelErrore(String.Format("Terreno non definito per lo strato {0}.", ist + 1), rl)
      Return Geo.MCalIndicazione.NonIndicato
    ElseIf t.Tipo <> Geo.TipoTerreno.Terreno Then
      GeoPalo.AggiungiTestoRelErrore("Metodo applicabile solo ai terreni sciolti.", rl)
      Return Geo.MCalIndicazione.NonIndicato
    End If

    'Imposta il grado di indicazione
    Dim gi As Geo.MCalIndicazione = Indicato(dp.Palo.Tipo, t.ClasseTerreno, t.OCR, m_ts)
    GeoPalo.AggiungiTestoRelIdoneita(gi, rl)

    'Ultimi controlli sui dati (le prove CPT devono essere definite)
    If cdd AndAlso dp.ProvaCPTNumero <= 0 Then
      GeoPalo.AggiungiTestoRelErrore("Non sono definite prove CPT.", rl)
      Return Geo.MCalIndicazione.NonIndicato
    End If

    'Il grado di indicazione e' impostato, esci
    Return gi
  End Function

  ''' <summary>
  ''' The arguments are ignored; the settings always return to the constructor defaults.
  ''' </summary>
  Public Overrides Sub Imposta(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal liv As Util.Scala5Valori)
    m_ts = TipologiaTerreno.DaClassificazione
    m_nd = 10
  End Sub

  Public Overrides Function Nome(ByVal ns As Boolean) As String
    ' True gives the bare name; otherwise it is wrapped as Metodo "...".
    If ns Then Return Nome()
    Return String.Format("Metodo ""{0}"".", Nome())
  End Function

  Public Overrides Function Descrizione(ByVal ino As Boolean) As String
    If ino Then Return "Metodo " & Nome() & ". " & Descrizione()
    Return Descrizione()
  End Function

  Public Overrides Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer
    Dim nerr0 As Integer = aee.NumeroErrori

    ' Only negative values are rejected. 0 is accepted and switches the scale correction off.
    If m_nd < 0 Then GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), "Numero di diametri per effetto scala non valido", Nothing, aee)

    ' Returns only the errors added by this call, not those already in aee.
    Return aee.NumeroErrori - nerr0
  End Function

#End Region

#Region "Uguaglianza e clone"

  ''' <summary>
  ''' Clona il metodo diretto
  ''' </summary>
  Public Overrides Function Clone() As GeoPaloMetQb
    Return New GeoPaloMetQbProvaCPT(Me)
  End Function
  ''' <summary>
  ''' Uguaglianza
  ''' </summary>
  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    ' Base fields are compared first; the type check then guards the cast.
    If Not MyBase.Equals(obj) Then Return False
    If obj Is Nothing Then Return False
    If Not TypeOf (obj) Is GeoPaloMetQbProvaCPT Then Return False
    Dim b As GeoPaloMetQbProvaCPT = CType(obj, GeoPaloMetQbProvaCPT)
    If m_ts <> b.m_ts Then Return False
    If m_nd <> b.m_nd Then Return False
    Return True
  End Function
  Public Shared Operator =(ByVal a As GeoPaloMetQbProvaCPT, ByVal b As GeoPaloMetQbProvaCPT) As Boolean
    ' A Nothing left operand equals only a Nothing right operand.
    If a Is Nothing Then Return b Is Nothing
    Return (a.Equals(b))
  End Operator
  Public Shared Operator <>(ByVal a As GeoPaloMetQbProvaCPT, ByVal b As GeoPaloMetQbProvaCPT) As Boolean
    Return Not (a = b)
  End Operator


#End Region

#Region "XML: conversione da e verso"

  ''' <summary>
  ''' Scrittura XML
  ''' </summary>
  Public Overrides Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String)

    wrt.WriteStartElement("GeoPaloMetQbProvaCPT", ns_uri)
    wrt.WriteAttributeString("versione", ns_uri, "1.0")

    ' The enum is written as its integer value; ConvertiDaXml reads it back with ToInt32.
    wrt.WriteAttributeString("ts", ns_uri, XmlConvert.ToString(m_ts))
    wrt.WriteAttributeString("nd", ns_uri, XmlConvert.ToString(m_nd))

    ' Attributes must be written before the base content, because XmlWriter rejects attributes
    ' after child nodes.
    MyBase.ConvertiInXml(wrt, ns_uri)

    wrt.WriteEndElement()

  End Sub
  ''' <summary>
  ''' Lettura da XML
  ''' </summary>
  Public Overrides Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String)

    If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "GeoPaloMetQbProvaCPT" Then
      Throw New ErrXmlConvNomeElementoException("GeoPaloMetQbProvaCPT", rdr.LocalName)
    End If

    ' versione must be the first attribute, as ConvertiInXml writes it. Otherwise the
    ' missing-attribute error is thrown, even if it appears later.
    If rdr.MoveToFirstAttribute() AndAlso rdr.LocalName = "versione" Then
      If rdr.Value <> "1.0" Then Throw New ErrXmlConvVersioneException("GeoPaloMetQbProvaCPT", rdr.Value)
    Else
      Throw New ErrXmlConvAttributoMancanteException("GeoPaloMetQbProvaCPT", "versione")
    End If

    ' The loop starts on versione, which the Select ignores. Unknown attributes are skipped, and
    ' a missing ts or nd keeps its current value.
    Do
      Select Case rdr.LocalName
        ' Any integer is accepted, including values with no enum member.
        Case "ts" : m_ts = CType(XmlConvert.ToInt32(rdr.Value), TipologiaTerreno)
        Case "nd" : m_nd = XmlConvert.ToDouble(rdr.Value)
      End Select
    Loop While rdr.MoveToNextAttribute

    rdr.MoveToElement()
    Dim depth As Integer = rdr.Depth
    ' An empty element ends here, and the base fields are not read.
    rdr.Read()
    If rdr.Depth <= depth Then Exit Sub
    Do
      ' Only the first child element is passed to the base class; nodes before it are skipped.
      If rdr.NodeType = XmlNodeType.Element Then
        MyBase.ConvertiDaXml(rdr, ns_uri)
        Exit Do
      End If
      rdr.Read()
      If rdr.Depth <= depth Then Exit Sub
    Loop

    Call XmlConv.XmlEsciDaElemento(rdr, depth)

  End Sub
  ''' <summary>
  ''' Ritorna il nome dell'elemento GeoPaloMetQbProvaCPT
  ''' </summary>
  Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
    ' A Nothing or empty prefix gives the unqualified name.
    If String.IsNullOrEmpty(ns_prefix) Then Return "GeoPaloMetQbProvaCPT"
    Return ns_prefix & ":GeoPaloMetQbProvaCPT"
  End Function

#End Region

End Class
