Option Strict On
Option Explicit On

Imports System.Xml
Imports Ge = MideVan.Geo

''' <summary>
''' Modello di calcolo della resistenza laterale unitaria per pali in roccia secondo 
''' Thorne (1977).
''' </summary>
<Serializable()> _
Partial Public NotInheritable Class GeoPaloMetQsRoccia
  Inherits GeoPaloMetQs

  ''' <summary>
  ''' Metodo per calcolare il valore di attrito fs per pali in malta o in calcestruzzo.
  ''' </summary>
  <Serializable()> _
  Public Enum MetodoFsMalta As Integer
    ''' <summary>
    ''' The integer values are persisted in XML. Keep them fixed.
    ''' </summary>
    Trascura = 0
    ClsFcd = 1
  End Enum
  ''' <summary>
  ''' Metodo per calcolare il valore di attrito fs nelle rocce fratturate.
  ''' </summary>
  <Serializable()> _
  Public Enum MetodoFsRocFra As Integer
    ''' <summary>
    ''' The integer values are persisted in XML. Keep them fixed.
    ''' </summary>
    ComeRocciaNormale = 0
    Utente = 1
    Suggerito = 2
  End Enum

  ''' <summary>
  ''' Nome del metodo per il calcolo della resistenza laterale unitaria per pali in roccia.
  ''' </summary>
  Public Overloads Shared Function Nome() As String
    Return "Roccia"
  End Function
  ''' <summary>
  ''' Breve descrizione del metodo per il calcolo della resistenza laterale unitaria per 
  ''' pali in roccia.
  ''' </summary>
  Public Overloads Shared Function Descrizione() As String
    Return "Correlazione empirica per roccia. Questo metodo e' applicabile a " & _
    "strati rocciosi, per pali che vi siano incastrati."
  End Function
  ''' <summary>
  ''' Descrive il metodo inserendo una trattazione adatta come elemento di relazione e produce
  ''' una tabella riassuntiva di alcuni tipi comuni di roccia.
  ''' </summary>
  Public Overloads Shared Sub Descrizione(ByVal rl As IRelInsElementi)
    Dim par As RelEParagrafo

    par = New RelEParagrafo(rl)
    par.Inserisci("Secondo Thorne (1977), nel caso di pali incastrati o infissi in roccia " & _
                  "(previa asportazione di tutto il terreno rimaneggiato dalla zona di incastro)" & _
                  " è possibile ammettere che parte del carico venga ceduto al terreno lungo il" & _
                  " fusto. L'attrito limite è assunto pari ad una frazione della resistenza a" & _
                  " compressione monoassiale della roccia," & _
                  " ma in molti casi il fattore determinante è invece rappresentato" & _
                  " dalla resistenza del calcestruzzo costituente il palo." & _
                  " Il valore indicativo della resistenza a compressione monoassiale può" & _
                  " essere tratto dal seguente compendio di proprietà tipiche delle rocce" & _
                  " (Peck, 1969):")
    ' The table is inserted between the two paragraphs, so the order of these calls sets the
    ' order in the report.
    Call rl.Aggiungi(RelTabella())
    par = New RelEParagrafo(rl)
    par.Inserisci("Nel caso di rocce notevolmente fratturate, è più ragionevole ricorrere a " & _
                  "valori di attrito limite compresi fra 75 e 150 kPa.")
  End Sub
  ''' <summary>
  ''' The strengths are fixed text in MPa. They are not converted to the report's unit
  ''' conventions.
  ''' </summary>
  Private Shared Function RelTabella() As RelETabella
    Dim tb As RelETabella
    Dim tbr As RelTabRiga
    Dim tbc As RelTabCella
    Dim tes As RelTesto

    tb = New RelETabella

    tbr = New RelTabRiga
    tbc = New RelTabCella
    tbc.StileCrea()
    tbc.Stile.SfoColore = Drawing.Color.LightGray
    tes = New RelTesto
    tes.Stringa = "Roccia"
    tbc.Inserisci(tes)
    tbr.Inserisci(tbc)
    tbc = New RelTabCella
    tbc.StileCrea()
    tbc.Stile.SfoColore = Drawing.Color.LightGray
    tes = New RelTesto
    tes.Stringa = "q"
    tbc.Inserisci(tes)
    tes = New RelTesto
    tes.Stringa = "u"
    tes.StileCrea()
    ' Subscript "u", so the header reads q with subscript u.
    tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
    tbc.Inserisci(tes)
    tes = New RelTesto
    tes.Stringa = " min. [MPa]"
    tbc.Inserisci(tes)
    tbr.Inserisci(tbc)
    tbc = New RelTabCella
    tbc.StileCrea()
    tbc.Stile.SfoColore = Drawing.Color.LightGray
    tes = New RelTesto
    tes.Stringa = "q"
    tbc.Inserisci(tes)
    tes = New RelTesto
    tes.Stringa = "u"
    tes.StileCrea()
    tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
    tbc.Inserisci(tes)
    tes = New RelTesto
    tes.Stringa = " max. [MPa]"
    tbc.Inserisci(tes)
    tbr.Inserisci(tbc)
    tb.Inserisci(tbr)

    tbr = New RelTabRiga
    tbc = New RelTabCella
    tes = New RelTesto
    tes.Stringa = "Basalto"
    tbc.Inserisci(tes)
    tbr.Inserisci(tbc)
    tbc = New RelTabCella
    tes = New RelTesto
    tes.Stringa = "199"
    tbc.Inserisci(tes)
    tbr.Inserisci(tbc)
    tbc = New RelTabCella
    tes = New RelTesto
    tes.Stringa = "462"
    tbc.Inserisci(tes)
    tbr.Inserisci(tbc)
    tb.Inserisci(tbr)

    tbr = New RelTabRiga
    tbc = New RelTabCella
    tes = New RelTesto
    tes.Stringa = "Granito"
    tbc.Inserisci(tes)
    tbr.Inserisci(tbc)
    tbc = New RelTabCella
    tes = New RelTesto
    tes.Stringa = "69"
    tbc.Inserisci(tes)
    tbr.Inserisci(tbc)
    tbc = New RelTabCella
    tes = New RelTesto
    tes.Stringa = "267"
    tbc.Inserisci(tes)
    tbr.Inserisci(tbc)
    tb.Inserisci(tbr)

    tbr = New RelTabRiga
    tbc = New RelTabCella
    tes = New RelTesto
    tes.Stringa = "Quarzite"
    tbc.Inserisci(tes)
    tbr.Inserisci(tbc)
    tbc = New RelTabCella
    tes = New RelTesto
    tes.Stringa = "110"
    tbc.Inserisci(tes)
    tbr.Inserisci(tbc)
    tbc = New RelTabCella
    tes = New RelTesto
    tes.Stringa = "309"
    tbc.Inserisci(tes)
    tbr.Inserisci(tbc)
    tb.Inserisci(tbr)

    tbr = New RelTabRiga
    tbc = New RelTabCella
    tes = New RelTesto
    tes.Stringa = "Calcare"
    tbc.Inserisci(tes)
    tbr.Inserisci(tbc)
    tbc = New RelTabCella
    tes = New RelTesto
    tes.Stringa = "16.9"
    tbc.Inserisci(tes)
    tbr.Inserisci(tbc)
    tbc = New RelTabCella
    tes = New RelTesto
    tes.Stringa = "196"
    tbc.Inserisci(tes)
    tbr.Inserisci(tbc)
    tb.Inserisci(tbr)

    tbr = New RelTabRiga
    tbc = New RelTabCella
    tes = New RelTesto
    tes.Stringa = "Marmo"
    tbc.Inserisci(tes)
    tbr.Inserisci(tbc)
    tbc = New RelTabCella
    tes = New RelTesto
    tes.Stringa = "54.5"
    tbc.Inserisci(tes)
    tbr.Inserisci(tbc)
    tbc = New RelTabCella
    tes = New RelTesto
    tes.Stringa = "186"
    tbc.Inserisci(tes)
    tbr.Inserisci(tbc)
    tb.Inserisci(tbr)

    tbr = New RelTabRiga
    tbc = New RelTabCella
    tes = New RelTesto
    tes.Stringa = "Arenaria"
    tbc.Inserisci(tes)
    tbr.Inserisci(tbc)
    tbc = New RelTabCella
    tes = New RelTesto
    tes.Stringa = "33.8"
    tbc.Inserisci(tes)
    tbr.Inserisci(tbc)
    tbc = New RelTabCella
    tes = New RelTesto
    tes.Stringa = "138"
    tbc.Inserisci(tes)
    tbr.Inserisci(tbc)
    tb.Inserisci(tbr)

    tbr = New RelTabRiga
    tbc = New RelTabCella
    tes = New RelTesto
    tes.Stringa = "Argilloscisto"
    tbc.Inserisci(tes)
    tbr.Inserisci(tbc)
    tbc = New RelTabCella
    tes = New RelTesto
    tes.Stringa = "47.9"
    tbc.Inserisci(tes)
    tbr.Inserisci(tbc)
    tbc = New RelTabCella
    tes = New RelTesto
    tes.Stringa = "214"
    tbc.Inserisci(tes)
    tbr.Inserisci(tbc)
    tb.Inserisci(tbr)

    tbr = New RelTabRiga
    tbc = New RelTabCella
    tes = New RelTesto
    tes.Stringa = "Argillite"
    tbc.Inserisci(tes)
    tbr.Inserisci(tbc)
    tbc = New RelTabCella
    tes = New RelTesto
    tes.Stringa = "3.4"
    tbc.Inserisci(tes)
    tbr.Inserisci(tbc)
    tbc = New RelTabCella
    tes = New RelTesto
    tes.Stringa = "44.8"
    tbc.Inserisci(tes)
    tbr.Inserisci(tbc)
    tb.Inserisci(tbr)

    tbr = New RelTabRiga
    tbc = New RelTabCella
    tes = New RelTesto
    tes.Stringa = "Calcestruzzo"
    tbc.Inserisci(tes)
    tbr.Inserisci(tbc)
    tbc = New RelTabCella
    tes = New RelTesto
    tes.Stringa = "13.8"
    tbc.Inserisci(tes)
    tbr.Inserisci(tbc)
    tbc = New RelTabCella
    tes = New RelTesto
    tes.Stringa = "34.5"
    tbc.Inserisci(tes)
    tbr.Inserisci(tbc)
    tb.Inserisci(tbr)

    Return tb
  End Function
  ''' <summary>
  ''' Valuta se il metodo sia applicabile o indicato per il tipo di terreno considerato.
  ''' </summary>
  ''' <param name="ms">Modalità di esecuzione del palo.</param>
  ''' <param name="ct">Classe del tipo di terreno.</param>
  Public Overloads Shared Function Indicato(ByVal ms As Ge.ModEsecPalo, ByVal ct As GeoClasseTerreno) As Ge.MCalIndicazione
    ' Soils are never indicated. Only the GeoClasseRoccia overload can return another result,
    ' and the overload is chosen by the static type of ct.
    Return Ge.MCalIndicazione.NonIndicato
  End Function
  Public Overloads Shared Function Indicato(ByVal ms As Ge.ModEsecPalo, ByVal ct As GeoClasseRoccia) As Ge.MCalIndicazione
    ' The result depends only on the execution mode. The rock class is not consulted.
    Select Case ms
      Case Ge.ModEsecPalo.Infisso, Ge.ModEsecPalo.Avvitato
        Return Ge.MCalIndicazione.Indicato

      Case Ge.ModEsecPalo.Trivellato, Ge.ModEsecPalo.ElicaContinua
        Return Ge.MCalIndicazione.Cautela

      Case Ge.ModEsecPalo.Micropalo
        Return Ge.MCalIndicazione.Cautela

      Case Else
        Return Ge.MCalIndicazione.NonIndicato
    End Select
  End Function
  ''' <summary>
  ''' Istanzia con valori predefiniti.
  ''' </summary>
  Public Sub New()
    ' Defaults: fs/qu 0.05, concrete cap 0.05 * 130, suggested fractured-rock friction with
    ' coefficient 0.5, which gives 1.0.
    Me.New(0.05, MetodoFsMalta.ClsFcd, 0.05, 130.0, MetodoFsRocFra.Suggerito, 1.0, 0.5)
  End Sub
  ''' <summary>
  ''' Istanzia un nuovo metodo di calcolo della resistenza laterale.
  ''' </summary>
  ''' <param name="rfq">Rapporto adottato tra attrito limite fs e resistenza a compressione 
  ''' monoassiale della roccia qu.</param>
  ''' <param name="mfm">Metodo per calcolare il valore di attrito fs per pali in malta o in 
  ''' calcestruzzo.</param>
  ''' <param name="mfm1r">Rapporto tra fs e la resistenza a compressione del calcestruzzo fcd.
  '''  Impiegato quando fs viene limitato dalla resistenza del calcestruzzo.</param>
  ''' <param name="mfm1f">Resistenza a compressione di calcolo del cls fcd. In MPa.</param>
  ''' <param name="mrf">Metodo per calcolare il valore di attrito fs nelle rocce fratturate.</param>
  ''' <param name="mrf1">Valore indicato dall'utente per la resistenza laterale. In MPa.</param>
  ''' <param name="mrf2">Fattore compreso fra 0 e 1 che varia a seconda della maggiore o 
  ''' minore fratturazione della roccia.</param>
  Public Sub New( _
              ByVal rfq As Double, _
              ByVal mfm As MetodoFsMalta, _
              ByVal mfm1r As Double, _
              ByVal mfm1f As Double, _
              ByVal mrf As MetodoFsRocFra, _
              ByVal mrf1 As Double, _
              ByVal mrf2 As Double)
    MyBase.New()
    m_rfq = rfq
    m_mfm = mfm
    m_mfm1r = mfm1r
    m_mfm1f = mfm1f
    m_mrf = mrf
    m_mrf1 = mrf1
    m_mrf2 = mrf2
  End Sub
  ''' <summary>
  ''' Istanzia un nuovo metodo copiandolo dal parametro.
  ''' </summary>
  ''' <param name="m">Oggetto da copiare.</param>
  Public Sub New(ByVal m As GeoPaloMetQsRoccia)
    ' All seven fields are copied. A new field must also be added here, in Equals, in both XML
    ' methods, in Imposta and in Controlla.
    MyBase.New(m)
    m_rfq = m.m_rfq
    m_mfm = m.m_mfm
    m_mfm1r = m.m_mfm1r
    m_mfm1f = m.m_mfm1f
    m_mrf = m.m_mrf
    m_mrf1 = m.m_mrf1
    m_mrf2 = m.m_mrf2
  End Sub
  ''' <summary>
  ''' Rapporto tra fs e qu indicato dall'utente.
  ''' </summary>
  Public Property RapportoFsQu() As Double
    Get
      Return m_rfq
    End Get
    Set(ByVal val As Double)
      m_rfq = val
    End Set
  End Property
  Private m_rfq As Double
  ''' <summary>
  ''' Modello da adottare nel calcolo della resistenza laterale per pali in calcestruzzo.
  ''' </summary>
  Public Property MetFsMalta() As MetodoFsMalta
    Get
      Return m_mfm
    End Get
    Set(ByVal val As MetodoFsMalta)
      m_mfm = val
    End Set
  End Property
  Private m_mfm As MetodoFsMalta
  ''' <summary>
  ''' Rapporto tra attrito limite fs e resistenza a compressione di calcolo del 
  ''' calcestruzzo fcd. 
  ''' Questa proprietà viene impiegata se il modello di calcolo limita il valore di fs
  ''' in base alla resistenza del calcestruzzo.
  ''' </summary>
  Public Property MetFsMalta1Rapporto() As Double
    Get
      Return m_mfm1r
    End Get
    Set(ByVal val As Double)
      m_mfm1r = val
    End Set
  End Property
  Private m_mfm1r As Double
  ''' <summary>
  ''' Resistenza a compressione di calcolo del calcestruzzo fcd.
  ''' Questa proprietà viene impiegata se il modello di calcolo limita il valore di fs
  ''' in base alla resistenza del calcestruzzo.
  ''' </summary>
  Public Property MetFsMalta1ClsFcd() As Double
    Get
      Return m_mfm1f
    End Get
    Set(ByVal val As Double)
      m_mfm1f = val
    End Set
  End Property
  Private m_mfm1f As Double
  ''' <summary>
  ''' Modello da adottare nel calcolo della resistenza laterale per pali in roccia
  ''' notevolmente fratturata.
  ''' </summary>
  Public Property MetFsRocFra() As MetodoFsRocFra
    Get
      Return m_mrf
    End Get
    Set(ByVal val As MetodoFsRocFra)
      m_mrf = val
    End Set
  End Property
  Private m_mrf As MetodoFsRocFra
  ''' <summary>
  ''' Valore costante per l'attrito laterale indicato dall'utente.
  ''' Questa proprietà viene impiegata se il modello di calcolo adotta un 
  ''' valore costante per l'attrito laterale.
  ''' </summary>
  Public Property MetFsRocFra1Fs() As Double
    Get
      Return m_mrf1
    End Get
    Set(ByVal val As Double)
      m_mrf1 = val
    End Set
  End Property
  Private m_mrf1 As Double
  ''' <summary>
  ''' Fattore corretivo che varia in funzione della fratturazione della roccia 
  ''' compreso tra 0 e 1. Il suo valore non puo` essere "ricordato" in quanto molto
  ''' variabile a seconda della tipologia della roccia e dello stato di alterazione.
  '''  Questa proprietà viene impiegata se il modello di calcolo determina il valore 
  '''  di fs in base alle caratteristiche del terreno suggerite da Thorne.
  ''' </summary>
  Public Property MetFsRocFra2Coef() As Double
    Get
      Return m_mrf2
    End Get
    Set(ByVal val As Double)
      m_mrf2 = val
    End Set
  End Property
  Private m_mrf2 As Double
  ''' <summary>
  ''' Calcola la resistenza laterale unitaria per roccia normale.
  ''' </summary>
  Private Function CalcolaFsNor( _
                        ByVal dp As GeoDatiPalo, _
                        ByVal ida As Integer, _
                        ByVal iqc As Integer, _
                        ByVal fsic As GeoPalo.OpzCalcolo, _
                        ByVal rel As GeoPalo.OpzRelazione, _
                        ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim qu(), qut, fs, fst As Double
    Dim icp As Integer
    Dim uot As UMis.OpzTesto
    Dim par As RelEParagrafo
    Dim i, j As Integer

    ' The array holds one qu per value counted in QsDati for this layer. The stratum must supply
    ' at least that many Qu entries.
    ReDim qu(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1)
    icp = 0
    For i = icp To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
      qu(i) = dp.QcStrato(iqc).Qu(i)
      If fsic.UsaFsTerreno Then
        ' The corrected qu is the one used from here on. The report marks it with subscript "d"
        ' instead of "k" to match.
        qu(i) = fsic.FsTerreno.QuCorretto(qu(i))
      End If

      '- Calcola la resistenza laterale.
      '- Moltiplica per il coefficiente di compatibilità oppure
      '  limita il fs considerando la compatibilita` del calcestruzzo.
      qut = m_rfq * qu(i)
      ' The concrete cap limits fs to m_mfm1r * m_mfm1f. With the defaults, qu = 100 gives 0.05
      ' * 100 = 5, under the cap 0.05 * 130 = 6.5, so fs = 5. qu = 200 gives 10, which is cut to
      ' 6.5. With Trascura, fs is just m_rfq * qu.
      If m_mfm = MetodoFsMalta.ClsFcd Then qut = Math.Min(qut, m_mfm1r * m_mfm1f)
      fs = qut

      '- Considera la differente resistenza alla trazione.
      fst = fs * fsic.QsCoeffTraz

      '- Salva i valori.
      dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(i, iqc) = fs
      dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFst(i, iqc) = fst
      '- Fine del ciclo.
    Next i

    '- Inserisce nella relazione.
    If Not rel Is Nothing Then
      uot = UMis.OpzTesto.Predefinito
      par = New RelEParagrafo(rel.Relazione)
      If m_mfm = MetodoFsMalta.ClsFcd Then
        ' "f" followed by the subscript "cd" renders fcd in the report.
        par.Inserisci("L'attrito limite, determinato dalla resistenza del cls f")
        par.Inserisci("cd", RelStileTes.RelPosTesto.Pedice)
        par.Inserisci(String.Format(" è {0:N3} f", m_mfm1r))
        par.Inserisci("cd", RelStileTes.RelPosTesto.Pedice)
        par.Inserisci(" = ")
        ' The cap value is printed even when the rock value is lower and the cap does not
        ' govern.
        par.Inserisci(m_mfm1r * m_mfm1f, UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, uot)
        par.Inserisci(". ")
      End If
      ' A single value is written inline. Several values are listed with one unit symbol at the
      ' end.
      If dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero = 1 Then
        par.Inserisci( _
                      String.Format( _
                                    "L'attrito limite, determinato dalla resistenza " & _
                                    "a compressione monoassiale della roccia, è {0:N3} q", _
                                    m_rfq))
        par.Inserisci("u", RelStileTes.RelPosTesto.Pedice)
        If fsic.UsaFsTerreno Then
          par.Inserisci("d", RelStileTes.RelPosTesto.Pedice)
        Else
          par.Inserisci("k", RelStileTes.RelPosTesto.Pedice)
        End If
        par.Inserisci(" = ")
        ' This is the rock-governed value before the concrete cap. When the cap applies, the
        ' next sentence shows the value actually stored.
        par.Inserisci(m_rfq * qu(0), UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, uot)
        par.Inserisci(". ")
        ' With Trascura, the stored fs equals the value just printed, so it is not repeated.
        If Not m_mfm = MetodoFsMalta.Trascura Then
          par.Inserisci("L'attrito laterale calcolato vale ")
          par.Inserisci(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(0, iqc), UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, uot)
          par.Inserisci(".")
        End If
      Else
        par.Inserisci( _
                      String.Format( _
                                    "L'attrito limite, determinato dalla resistenza " & _
                                    "a compressione monoassiale della roccia, è {0:N3} q", _
                                    m_rfq))
        par.Inserisci("u", RelStileTes.RelPosTesto.Pedice)
        If fsic.UsaFsTerreno Then
          par.Inserisci("d", RelStileTes.RelPosTesto.Pedice)
        Else
          par.Inserisci("k", RelStileTes.RelPosTesto.Pedice)
        End If
        par.Inserisci( _
                      String.Format(" ({0} valori) = ", _
                                    dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero))
        For i = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
          If i > 0 Then par.Inserisci(", ")
          ' Numbers only. The unit symbol is appended once after the list.
          par.Inserisci(m_rfq * qu(i), UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, uot.OpzioniNumero)
        Next i
        par.Inserisci(" ")
        par.Inserisci(UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, uot.OpzioniSimbolo)
        par.Inserisci(".")
        If Not (m_mfm = MetodoFsMalta.Trascura) Then
          ' The computed values start a new paragraph, separate from the rock-governed values.
          par = New RelEParagrafo(rel.Relazione)
          par.Inserisci(" I valori di attrito laterale calcolati sono: ")
          For j = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
            If j > 0 Then par.Inserisci(", ")
            par.Inserisci(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(j, iqc), UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, uot.OpzioniNumero)
          Next j
          par.Inserisci(" ")
          par.Inserisci(UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, uot.OpzioniSimbolo)
          par.Inserisci(".")
        End If
      End If
    End If

    Return True
  End Function
  ''' <summary>
  ''' Calcola la resistenza laterale unitaria per roccia notevolmente fratturata.
  ''' </summary>
  Private Function CalcolaFsFra( _
                        ByVal dp As GeoDatiPalo, _
                        ByVal ida As Integer, _
                        ByVal iqc As Integer, _
                        ByVal fsic As GeoPalo.OpzCalcolo, _
                        ByVal rel As GeoPalo.OpzRelazione, _
                        ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim fc, fs, fst As Double
    Dim uot As UMis.OpzTesto
    Dim par As RelEParagrafo

    ' fc stays 0 for any m_mrf that is neither Utente nor Suggerito. The caller never sends
    ' ComeRocciaNormale here, so only an undefined enum value read from XML falls through to a
    ' zero fs.
    fc = 0.0
    Select Case m_mrf
      Case MetodoFsRocFra.Utente
        fc = m_mrf1
      Case MetodoFsRocFra.Suggerito
        ' With the coefficient kept in 0..1 by Controlla, fc runs from 0.75 to 1.5. For
        ' example, the default 0.5 gives 0.75 + 0.375 = 1.125, in the same unit as the user
        ' value m_mrf1.
        fc = 0.75 + 0.75 * m_mrf2
    End Select

    '- Assegna al fs.
    fs = fc

    '- Considera la differente resistenza alla trazione.
    fst = fs * fsic.QsCoeffTraz

    '- Salva i valori.
    dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(0, iqc) = fs
    dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFst(0, iqc) = fst

    '- Inserisce nella relazione.
    If Not rel Is Nothing Then
      uot = UMis.OpzTesto.Predefinito
      par = New RelEParagrafo(rel.Relazione)
      par.Inserisci("La roccia si presenta notevolmente fratturata, perciò si assume ")
      par.Inserisci(" l'attrito laterale pari a ")
      par.Inserisci(fs, UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, uot)
      par.Inserisci(".")
    End If

    Return True
  End Function
  ''' <summary>
  ''' Calcola la resistenza laterale unitaria.
  ''' </summary>
  ''' <remarks>
  ''' I dati specifici al tipo di resistenza laterale unitaria vengono registrati nei dati della 
  ''' portata.
  ''' La resistenza laterale unitaria viene registrata sui dati per il calcolo del palo,
  ''' ma tali valori potrebbero non essere coerenti con quanto registrato in precedenza.
  ''' </remarks>
  Protected Overrides Function CalcolaFs( _
                                ByVal dp As GeoDatiPalo, _
                                ByVal ida As Integer, _
                                ByVal iqc As Integer, _
                                ByVal fsic As GeoPalo.OpzCalcolo, _
                                ByVal rel As GeoPalo.OpzRelazione, _
                                ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim i As Integer
    Dim par As RelEParagrafo

    '- Inizializza.
    If dp.QcStratoInd(iqc) >= 0 Then
      For i = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
        dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(i, iqc) = 0.0
        dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFst(i, iqc) = 0.0
      Next i
    End If

    '- Controlla che vi siano dati validi.
    If iqc < 0 OrElse dp.QcStrato(iqc) Is Nothing Then
      GeoPalo.SegnalaErroreRelMsg(Nome(True), "terreno non presente alla quota indicata", rel, eer)
      Return False
    End If
    ' This test must match the one in CalcolaQs. If the two diverge, the layer sum and the unit
    ' values are computed under different models.
    If dp.QcStrato(iqc).Tipo = Ge.TipoTerreno.Roccia AndAlso _
        dp.QcStrato(iqc).ClasseRoccia.ClasseContinuita = GeoClasseRoccia.CRClasseContinuita.CompletamenteFratturata AndAlso _
        Not m_mrf = MetodoFsRocFra.ComeRocciaNormale Then
      '- Controlla se i dati del terreno siano validi.
      If Not ControllaDatiPerQs(dp, ida, iqc, 0, rel, eer) Then Return False
      '- Se sono indicati valori specifici, usa quelli.
      Return CalcolaFsFra(dp, ida, iqc, fsic, rel, eer)
    End If
    If Not ControllaDatiPerQs(dp, ida, iqc, 5, rel, eer) Then Return False

    '- Il terreno è soggetto a liquefazione, resistenza nulla.
    If Not dp.QcLiqOk(iqc) Then
      '- Solo in relazione.
      If Not rel Is Nothing Then
        par = New RelEParagrafo(rel.Relazione)
        par.Inserisci("Il terreno è soggetto a liquefazione, " & _
                      "si assume pertanto resistenza nulla.")
      End If
      ' Success is reported with fs and fst left at the zeros set at the start.
      Return True
    End If

    '- Calcola la resistenza laterale e salva i valori.
    Return CalcolaFsNor(dp, ida, iqc, fsic, rel, eer)
  End Function
  ''' <summary>
  ''' Three steps in order: pick the reference rock layer, sum the limit side resistance, then
  ''' compute the ultimate capacity.
  ''' </summary>
  Public Overrides Function CalcolaQs( _
                              ByVal dp As GeoDatiPalo, ByVal ist As Integer, _
                              ByVal fsic As GeoPalo.OpzCalcolo, _
                              ByVal orel As GeoPalo.OpzRelazione, _
                              ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim urif As Integer

    '- urif indica quale strato roccioso considerare e quale non.
    '  A parita` di condizioni, vale quello piu` alto.
    urif = -1
    If Not dp.StTerreno(ist) Is Nothing Then
      '- CASO 1:
      '  Roccia completamente fratturata:
      '  . modello diverso per roccia normale
      '  . metodo normale per roccia incoerente
      If dp.StTerreno(ist).Tipo = Ge.TipoTerreno.Roccia AndAlso _
        dp.StTerreno(ist).ClasseRoccia.ClasseContinuita = GeoClasseRoccia.CRClasseContinuita.CompletamenteFratturata AndAlso _
        Not m_mrf = MetodoFsRocFra.ComeRocciaNormale Then
        urif = CalcolaQsConSommaFs1( _
                        dp, ist, _
                        Ge.MCalPaloQs.Roccia, 0, _
                        fsic, orel, eer)
      Else
        urif = CalcolaQsConSommaFs1( _
                        dp, ist, _
                        Ge.MCalPaloQs.Roccia, 5, _
                        fsic, orel, eer)
      End If
    End If
    ' urif stays -1 when no soil is defined for the layer, as well as when the first step fails.
    If urif < 0 Then
      CalcolaQs = False
      GoTo EndProc
    End If

    '- Calcola la resistenza laterale limite.
    CalcolaQs = CalcolaQsConSommaFs2( _
                    dp, ist, urif, _
                    fsic, orel, eer)
    ' Each step runs only if the previous one succeeded. The function's return variable carries
    ' the result to EndProc.
    If Not CalcolaQs Then GoTo EndProc

    '- Calcola la portata ultima.
    CalcolaQs = CalcolaQsConSommaFs3( _
                    dp, ist, urif, _
                    fsic, orel, eer)
EndProc:
  End Function
  Public Overrides Function Indicato( _
                              ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal cdd As Boolean, _
                              ByVal rl As IRelInsElementi) As Ge.MCalIndicazione
    Dim rs As Ge.MCalIndicazione
    Dim ter As GeoTerreno

    GeoPalo.AggiungiTestoRelMetodo(Nome(True), rl)
    ter = dp.StTerreno(ist)
    If ter Is Nothing Then
      GeoPalo.AggiungiTestoRelErrore(String.Format("Terreno non definito per lo strato {0}.", ist + 1), rl)
      Return Ge.MCalIndicazione.NonIndicato
    End If
    If Not ter.Tipo = Ge.TipoTerreno.Roccia Then
      GeoPalo.AggiungiTestoRelErrore("Metodo applicabile solo alle rocce.", rl)
      Return Ge.MCalIndicazione.NonIndicato
    End If
    ' The suitability comes from the pile's execution mode. It is reported before the qu check,
    ' which can still downgrade it.
    rs = Indicato(dp.Palo.Tipo, ter.ClasseRoccia)
    GeoPalo.AggiungiTestoRelIdoneita(rs, rl)
    '- Controlla presenza della resistenza a compressione.
    If cdd AndAlso Not ter.QuNumero > 0 Then
      GeoPalo.AggiungiTestoRelErrore("Non sono definiti valori di resistenza a compressione monoassiale.", rl)
      Return Ge.MCalIndicazione.NonIndicato
    End If
    Return rs
  End Function
  Public Overrides Sub Imposta( _
                              ByVal dp As GeoDatiPalo, ByVal ist As Integer, _
                              ByVal liv As Util.Scala5Valori)
    m_rfq = 0.05
    m_mfm = MetodoFsMalta.ClsFcd
    m_mfm1r = 0.05
    ' Imposta overwrites every field, including the user friction. After it, Utente gives fs = 0
    ' until a value is set.
    m_mfm1f = Util.CalcolaLivello(85.0, 130.0, liv)
    m_mrf = MetodoFsRocFra.Suggerito
    m_mrf1 = 0.0
    ' The fracture coefficient is recomputed from the level each time, not kept.
    m_mrf2 = Util.CalcolaLivello(0.0, 1.0, liv)
  End Sub
  ''' <summary>
  ''' True gives the bare name used in error messages. False gives a full sentence for the report.
  ''' </summary>
  Public Overrides Function Nome(ByVal ns As Boolean) As String
    If ns Then
      Return Nome()
    Else
      Return String.Format("Metodo ""{0}"".", Nome())
    End If
  End Function
  ''' <summary>
  ''' True prefixes the method name to the short description.
  ''' </summary>
  Public Overrides Function Descrizione(ByVal ino As Boolean) As String
    If ino Then
      Return "Metodo " & Nome() & ". " & Descrizione()
    Else
      Return Descrizione()
    End If
  End Function
  ''' <summary>
  ''' Errors are only reported to the listener, and the values are left unchanged. The return
  ''' value counts the errors added by this call alone.
  ''' </summary>
  Public Overrides Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer
    Dim ne As Integer

    ne = aee.NumeroErrori

    '- Controlla che siano entro i limiti i dati.
    If m_rfq < 0.0 Then _
              GeoPalo.SegnalaErroreRelMsg(Nome(True), "rapporto tra attrito limite fs " & _
                          "e resistenza a compressione monoassiale della roccia qu negativo", _
                          Nothing, aee)
    If m_mfm1r < 0.0 Then _
              GeoPalo.SegnalaErroreRelMsg(Nome(True), "rapporto tra attrito limite fs " & _
                          "e resistenza a compressione di calcolo del cls fcd negativo", _
                          Nothing, aee)
    If m_mfm1f < 0.0 Then _
              GeoPalo.SegnalaErroreRelMsg(Nome(True), "resistenza a compressione di calcolo del cls fcd negativo", _
                          Nothing, aee)
    If m_mrf1 < 0 Then _
              GeoPalo.SegnalaErroreRelMsg(Nome(True), "valore di fs specificato dall'utente negativo", _
                          Nothing, aee)
    ' The 0..1 range is what keeps the suggested friction between 0.75 and 1.5.
    If m_mrf2 < 0.0 OrElse m_mrf2 > 1.0 Then _
              GeoPalo.SegnalaErroreRelMsg(Nome(True), "valore di fs suggerito non valido", _
                          Nothing, aee)

    Return aee.NumeroErrori - ne
  End Function
  Public Overrides Function Clone() As GeoPaloMetQs
    Return New GeoPaloMetQsRoccia(Me)
  End Function
  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    If Not MyBase.Equals(obj) Then Return False
    If obj Is Nothing Then Return False
    If Not TypeOf obj Is GeoPaloMetQsRoccia Then Return False
    Dim frs As GeoPaloMetQsRoccia

    frs = DirectCast(obj, GeoPaloMetQsRoccia)
    ' Doubles are compared exactly, so values that differ only by rounding make the objects
    ' unequal.
    If Not frs.m_rfq = Me.m_rfq Then Return False
    If Not frs.m_mfm = Me.m_mfm Then Return False
    If Not frs.m_mfm1r = Me.m_mfm1r Then Return False
    If Not frs.m_mfm1f = Me.m_mfm1f Then Return False
    If Not frs.m_mrf = Me.m_mrf Then Return False
    If Not frs.m_mrf1 = Me.m_mrf1 Then Return False
    If Not frs.m_mrf2 = Me.m_mrf2 Then Return False
    Return True
  End Function
  ''' <summary>
  ''' Confronta due metodi nel calcolo della resistenza laterale unitaria delle rocce.
  ''' </summary>
  ''' <param name="a">Primo metodo da confrontare.</param>
  ''' <param name="b">Secondo metodo da confrontare.</param>
  Public Overloads Shared Operator =(ByVal a As GeoPaloMetQsRoccia, ByVal b As GeoPaloMetQsRoccia) As Boolean
    ' A Nothing left operand equals only a Nothing right operand.
    If a Is Nothing Then Return b Is Nothing
    Return a.Equals(b)
  End Operator
  ''' <summary>
  ''' Confronta due metodi nel calcolo della resistenza laterale unitaria delle rocce.
  ''' </summary>
  ''' <param name="a">Primo metodo da confrontare.</param>
  ''' <param name="b">Secondo metodo da confrontare.</param>
  Public Overloads Shared Operator <>(ByVal a As GeoPaloMetQsRoccia, ByVal b As GeoPaloMetQsRoccia) As Boolean
    Return Not a = b
  End Operator
  Public Overrides Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String)
    '- Inizio elemento: GeoPaloMetQsRoccia.
    wrt.WriteStartElement("GeoPaloMetQsRoccia", ns_uri)
    ' ConvertiDaXml requires "versione" to be the first attribute and throws otherwise, so it
    ' must stay the first attribute written.
    wrt.WriteAttributeString("versione", ns_uri, "1.0")
    '- Scrive gli attributi.
    wrt.WriteAttributeString("rfq", ns_uri, XmlConvert.ToString(m_rfq))
    ' Enums are saved as their integer values. Renumbering the members of MetodoFsMalta or
    ' MetodoFsRocFra changes the meaning of files already saved.
    wrt.WriteAttributeString("mfm", ns_uri, XmlConvert.ToString(CInt(m_mfm)))
    wrt.WriteAttributeString("mfm1r", ns_uri, XmlConvert.ToString(m_mfm1r))
    wrt.WriteAttributeString("mfm1f", ns_uri, XmlConvert.ToString(m_mfm1f))
    wrt.WriteAttributeString("mrf", ns_uri, XmlConvert.ToString(CInt(m_mrf)))
    wrt.WriteAttributeString("mrf1", ns_uri, XmlConvert.ToString(m_mrf1))
    wrt.WriteAttributeString("mrf2", ns_uri, XmlConvert.ToString(m_mrf2))
    '- Scrive la classe base.
    MyBase.ConvertiInXml(wrt, ns_uri)
    '- Fine elemento: GeoPaloMetQsRoccia.
    wrt.WriteEndElement()
  End Sub
  Public Overrides Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String)
    Dim nv As Integer

    '- Controlla elemento.
    If rdr.NodeType <> XmlNodeType.Element OrElse _
        rdr.LocalName <> "GeoPaloMetQsRoccia" Then _
        Throw New ErrXmlConvNomeElementoException("GeoPaloMetQsRoccia", rdr.LocalName)
    '- Legge gli attributi.
    '  Legge la versione.
    If Not rdr.MoveToFirstAttribute OrElse _
        rdr.LocalName <> "versione" Then _
        Throw New ErrXmlConvAttributoMancanteException("GeoPaloMetQsRoccia", "versione")
    Select Case rdr.Value
      Case "1.0"
        '- Legge gli attributi.
        Do
          ' An attribute that is absent leaves its field at the value the object already had.
          Select Case rdr.LocalName
            Case "rfq"
              m_rfq = XmlConvert.ToDouble(rdr.Value)
            Case "mfm"
              ' CType does not check that the integer is a defined member, so any integer read
              ' is stored as it is.
              m_mfm = CType(XmlConvert.ToInt32(rdr.Value), MetodoFsMalta)
            Case "mfm1r"
              m_mfm1r = XmlConvert.ToDouble(rdr.Value)
            Case "mfm1f"
              m_mfm1f = XmlConvert.ToDouble(rdr.Value)
            Case "mrf"
              m_mrf = CType(XmlConvert.ToInt32(rdr.Value), MetodoFsRocFra)
            Case "mrf1"
              m_mrf1 = XmlConvert.ToDouble(rdr.Value)
            Case "mrf2"
              m_mrf2 = XmlConvert.ToDouble(rdr.Value)
            Case Else
              '- Ignora gli attributi sconosciuti.
          End Select
        Loop While rdr.MoveToNextAttribute()

      Case Else
        '- Versione non riconosciuta.
        Throw New ErrXmlConvVersioneException("GeoPaloMetQsRoccia", rdr.Value)
    End Select
    '- Legge la classe base e gli elementi figli.
    rdr.MoveToElement()
    nv = rdr.Depth
    rdr.Read()
    ' An element with no children ends here, so the base class part is not read and keeps its
    ' current state.
    If rdr.Depth <= nv Then Exit Sub
    Do
      ' Only the first child element is passed to the base class. XmlEsciDaElemento then skips
      ' whatever follows, up to the end of this element.
      If rdr.NodeType <> XmlNodeType.Element Then GoTo NextElem
      '- Legge la classe base.
      MyBase.ConvertiDaXml(rdr, ns_uri)
      '- Salta elementi sconosciuti.
      XmlConv.XmlEsciDaElemento(rdr, nv)
      Exit Sub

NextElem:
      '- Nodo seguente.
      rdr.Read()
    Loop While rdr.Depth > nv
  End Sub
  ''' <summary>
  ''' Without a prefix, the unqualified element name is returned. Otherwise it is
  ''' "prefix:GeoPaloMetQsRoccia".
  ''' </summary>
  Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
    If String.IsNullOrEmpty(ns_prefix) Then
      Return "GeoPaloMetQsRoccia"
    Else
      Return ns_prefix & ":" & "GeoPaloMetQsRoccia"
    End If
  End Function
End Class
