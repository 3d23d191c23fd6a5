''' <summary>
''' Calcolo dei pali: opzioni di calcolo e di relazione, scelta della curva caratteristica tra le
''' curve di calcolo, esecuzione di un metodo con il trasferimento dei risultati ai totali dei
''' dati del palo, testi comuni della relazione e nomi dei metodi.
''' </summary>
Public NotInheritable Class GeoPalo

  Private Sub New()
  End Sub

#Region "Opzioni"

  ''' <summary>
  ''' Opzioni di calcolo: coefficienti parziali e fattori di correlazione, zone di influenza
  ''' (in diametri), passo massimo delle quote di calcolo, rapporto tra attrito in trazione e in
  ''' compressione e spostamenti di mobilitazione (s/D) per modalità esecutiva.
  ''' </summary>
  <Serializable()> _
  Public NotInheritable Class OpzCalcolo

    ' Valori per Infisso, Trivellato, ElicaContinua, Micropalo, Avvitato.
    Private m_sds_non() As Double = {0.01, 0.01, 0.01, 0.01, 0.01}
    Private m_sds_coe() As Double = {0.01, 0.01, 0.01, 0.01, 0.01}
    Private m_sds_roc() As Double = {0.005, 0.005, 0.005, 0.005, 0.005}
    Private m_sdb_gra() As Double = {0.1, 0.25, 0.2, 0.1, 0.1}
    Private m_sdb_coe() As Double = {0.05, 0.1, 0.08, 0.05, 0.05}
    Private m_sdb_roc() As Double = {0.02, 0.02, 0.02, 0.02, 0.02}

    Public Property UsaFsTerreno As Boolean
    Public Property FsTerreno As New GeoCoeffTerreno
    Public Property UsaFsAzioni As Boolean
    Public Property FsAzioni As New GeoCoeffAzioni
    Public Property UsaFsPalo As Boolean
    Public Property FsPalo As New GeoCoeffPalo
    Public Property UsaFsProve As Boolean
    Public Property FsProve As New GeoCoeffProve
    Public Property UsaOpzSisma As Boolean
    Public Property OpzSisma As New GeoOpzSisma

    ''' <summary>Passo massimo tra le quote di calcolo lungo il palo.</summary>
    Public Property DzMax As Double = 0.5
    ''' <summary>Zona di influenza della base sopra e sotto la base, in diametri.</summary>
    Public Property QbNDInfluSup As Double = 4.0
    Public Property QbNDInfluInf As Double = 1.0
    ''' <summary>Zona di influenza degli allargamenti anulari, in diametri esterni.</summary>
    Public Property QaacNDInfluSup As Double = 4.0
    Public Property QaacNDInfluInf As Double = 1.0
    ''' <summary>Zona disturbata sotto gli allargamenti anulari, in diametri esterni.</summary>
    Public Property QaacNDDistuQc As Double
    ''' <summary>Zona disturbata sopra gli ancoraggi a trazione, in diametri esterni.</summary>
    Public Property QaatNDDistuQt As Double
    ''' <summary>Rapporto tra l'attrito laterale in trazione e quello in compressione.</summary>
    Public Property QsCoeffTraz As Double = 0.7

    ''' <summary>Spostamento di mobilitazione dell'attrito laterale (s/D) nei terreni non coesivi.</summary>
    Public Property SDsMobilNon(ByVal tp As Geo.ModEsecPalo) As Double
      Get
        Return m_sds_non(tp)
      End Get
      Set(ByVal value As Double)
        m_sds_non(tp) = value
      End Set
    End Property

    ''' <summary>Spostamento di mobilitazione dell'attrito laterale (s/D) nei terreni coesivi.</summary>
    Public Property SDsMobilCoe(ByVal tp As Geo.ModEsecPalo) As Double
      Get
        Return m_sds_coe(tp)
      End Get
      Set(ByVal value As Double)
        m_sds_coe(tp) = value
      End Set
    End Property

    ''' <summary>Spostamento di mobilitazione dell'attrito laterale (s/D) in roccia.</summary>
    Public Property SDsMobilRoc(ByVal tp As Geo.ModEsecPalo) As Double
      Get
        Return m_sds_roc(tp)
      End Get
      Set(ByVal value As Double)
        m_sds_roc(tp) = value
      End Set
    End Property

    ''' <summary>Spostamento di mobilitazione della portata di base (s/D) nei terreni a grana grossa.</summary>
    Public Property SDbMobilGra(ByVal tp As Geo.ModEsecPalo) As Double
      Get
        Return m_sdb_gra(tp)
      End Get
      Set(ByVal value As Double)
        m_sdb_gra(tp) = value
      End Set
    End Property

    ''' <summary>Spostamento di mobilitazione della portata di base (s/D) nei terreni coesivi.</summary>
    Public Property SDbMobilCoe(ByVal tp As Geo.ModEsecPalo) As Double
      Get
        Return m_sdb_coe(tp)
      End Get
      Set(ByVal value As Double)
        m_sdb_coe(tp) = value
      End Set
    End Property

    ''' <summary>Spostamento di mobilitazione della portata di base (s/D) in roccia.</summary>
    Public Property SDbMobilRoc(ByVal tp As Geo.ModEsecPalo) As Double
      Get
        Return m_sdb_roc(tp)
      End Get
      Set(ByVal value As Double)
        m_sdb_roc(tp) = value
      End Set
    End Property

  End Class

  ''' <summary>Destinazione e unità di misura della relazione di calcolo dei pali.</summary>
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

    Public ReadOnly Property UMSistema As UMisSistema
      Get
        Return UMConvenzioni.Sistema
      End Get
    End Property
  End Class

#End Region

#Region "Testi della relazione"

  ''' <summary>Segnala l'errore del metodo all'ascoltatore e, se richiesta, nella relazione.</summary>
  Public Shared Sub SegnalaErroreRelMsg(ByVal nome As String, ByVal msg As String, ByVal orel As OpzRelazione, ByVal eer As IErrAscoltatoreEsteso)
    Dim t As String = String.Format("{0}: {1}.", nome, msg)
    If eer IsNot Nothing Then eer.Errore(t, Err.LivelloErrore.Errore)
    If orel IsNot Nothing Then AggiungiTestoRelErrore(t, orel.Relazione)
  End Sub

  ''' <summary>Aggiunge alla relazione, se presente, un paragrafo con il testo dell'errore in rosso.</summary>
  Public Shared Sub AggiungiTestoRelErrore(ByVal msg As String, ByVal rl As IRelInsElementi)
    If rl Is Nothing Then Return
    Dim p As New RelEParagrafo(rl)
    p.Inserisci(msg, New RelStileTes(System.Drawing.Color.Red))
  End Sub

  ''' <summary>Aggiunge alla relazione, se presente, il titolo del metodo esaminato.</summary>
  Public Shared Sub AggiungiTestoRelMetodo(ByVal nome As String, ByVal rl As IRelInsElementi)
    If rl Is Nothing Then Return
    Dim p As New RelEParagrafo(rl)
    p.Inserisci("Metodo ")
    AggiungiTestoMetodo(nome, p, True)
    p.Inserisci(":")
  End Sub

  ''' <summary>Aggiunge alla relazione, se presente, l'indicazione del metodo per il caso in esame.</summary>
  Public Shared Sub AggiungiTestoRelIdoneita(ByVal ind As Geo.MCalIndicazione, ByVal rl As IRelInsElementi)
    If rl Is Nothing Then Return
    Dim p As New RelEParagrafo(rl)
    Select Case ind
      Case Geo.MCalIndicazione.Indicato
        p.Inserisci("Metodo indicato.")
      Case Geo.MCalIndicazione.Cautela
        p.Inserisci("Metodo da usare con cautela.")
      Case Else
        p.Inserisci("Metodo non indicato.")
    End Select
  End Sub

  ''' <summary>Inserisce nel paragrafo il nome del metodo, in corsivo se cit è vero.</summary>
  Public Shared Sub AggiungiTestoMetodo(ByVal nome As String, ByVal p As RelEParagrafo, ByVal cit As Boolean)
    If cit Then
      p.Inserisci(nome, New RelStileTes(True, False))
    Else
      p.Inserisci(nome)
    End If
  End Sub

  ' Valore di calcolo con il rapporto s/D di mobilitazione, preceduto dal simbolo se sim è vero.
  Private Shared Sub AggiungiTestoValore(ByVal simb As String, ByVal v As Double, ByVal sd As Double, ByVal tip As UMisConvenzioni.Tipologia, _
                                         ByVal umc As UMisConvenzioni, ByVal p As RelEParagrafo, ByVal sim As Boolean)
    If sim Then
      p.Inserisci("Q")
      p.Inserisci(simb, RelStileTes.RelPosTesto.Pedice)
      p.Inserisci(" = ")
    End If
    p.Inserisci(v, tip, umc, UMis.OpzTesto.Predefinito)
    p.Inserisci(String.Format(" (s/D={0:N2}%)", sd * 100.0))
  End Sub

  ''' <summary>Scrive la portata di base di calcolo e il suo rapporto s/D.</summary>
  Public Shared Sub AggiungiTestoQb(ByVal qb As Double, ByVal sd As Double, ByVal umc As UMisConvenzioni, ByVal p As RelEParagrafo, ByVal sim As Boolean, ByVal pun As Boolean)
    AggiungiTestoValore("b,d", qb, sd, UMisConvenzioni.Tipologia.PortataDiBase, umc, p, sim)
    If pun Then p.Inserisci(".")
  End Sub

  ''' <summary>Scrive le portate laterali di calcolo in compressione e in trazione con i rapporti s/D.</summary>
  Public Shared Sub AggiungiTestoQs(ByVal qsc As Double, ByVal sdc As Double, ByVal qst As Double, ByVal sdt As Double, ByVal umc As UMisConvenzioni, ByVal p As RelEParagrafo, ByVal sim As Boolean, ByVal pun As Boolean)
    AggiungiTestoValore("sc,d", qsc, sdc, UMisConvenzioni.Tipologia.Forza, umc, p, sim)
    p.Inserisci(" in compressione, ")
    AggiungiTestoValore("st,d", qst, sdt, UMisConvenzioni.Tipologia.Forza, umc, p, sim)
    p.Inserisci(" in trazione")
    If pun Then p.Inserisci(".")
  End Sub

  ''' <summary>Scrive la resistenza trasversale di calcolo.</summary>
  Public Shared Sub AggiungiTestoTr(ByVal tr As Double, ByVal umc As UMisConvenzioni, ByVal p As RelEParagrafo, ByVal sim As Boolean, ByVal pun As Boolean)
    If sim Then
      p.Inserisci("T")
      p.Inserisci("r,d", RelStileTes.RelPosTesto.Pedice)
      p.Inserisci(" = ")
    End If
    p.Inserisci(tr, UMisConvenzioni.Tipologia.Forza, umc, UMis.OpzTesto.Predefinito)
    If pun Then p.Inserisci(".")
  End Sub

#End Region

#Region "Nomi dei metodi"

  Public Shared Function QbNome(ByVal mc As Geo.MCalPaloQb) As String
    Select Case mc
      Case Geo.MCalPaloQb.Assegnato : Return GeoPaloMetQbAssegnato.Nome()
      Case Geo.MCalPaloQb.Vesic : Return GeoPaloMetQbVesic.Nome()
      Case Geo.MCalPaloQb.ProvaSPT : Return New GeoPaloMetQbProvaSPT().Nome(True)
      Case Geo.MCalPaloQb.ProvaCPT : Return GeoPaloMetQbProvaCPT.Nome()
      Case Geo.MCalPaloQb.JamiolkowskiLancellotta : Return GeoPaloMetQbJamLan.Nome()
      Case Geo.MCalPaloQb.ReeseONeill : Return GeoPaloMetQbReeseONeill.Nome()
      Case Geo.MCalPaloQb.Berezantzev : Return GeoPaloMetQbBerezantzev.Nome()
      Case Geo.MCalPaloQb.Coesivo : Return GeoPaloMetQbCoesivo.Nome()
      Case Geo.MCalPaloQb.AGI : Return GeoPaloMetQbAgi.Nome()
      Case Geo.MCalPaloQb.Roccia : Return GeoPaloMetQbRoccia.Nome()
      Case Geo.MCalPaloQb.Avvitato : Return GeoPaloMetQbAvvitato.Nome()
      Case Else : Return "Disattivo"
    End Select
  End Function

  Public Shared Function QsNome(ByVal mc As Geo.MCalPaloQs) As String
    Select Case mc
      Case Geo.MCalPaloQs.Assegnato : Return GeoPaloMetQsAssegnato.Nome()
      Case Geo.MCalPaloQs.Generale : Return New GeoPaloMetQsGenerale().Nome(True)
      Case Geo.MCalPaloQs.Kulhavy : Return GeoPaloMetQsKulhavy.Nome()
      Case Geo.MCalPaloQs.Meyerhof : Return GeoPaloMetQsMeyerhof.Nome()
      Case Geo.MCalPaloQs.DeBeer : Return GeoPaloMetQsDeBeer.Nome()
      Case Geo.MCalPaloQs.Reese : Return GeoPaloMetQsReese.Nome()
      Case Geo.MCalPaloQs.ReeseONeill : Return GeoPaloMetQsReeseONeill.Nome()
      Case Geo.MCalPaloQs.Meardi : Return GeoPaloMetQsMeardi.Nome()
      Case Geo.MCalPaloQs.MetodoAlfa : Return GeoPaloMetQsAlfa.Nome()
      Case Geo.MCalPaloQs.MetodoBeta : Return GeoPaloMetQsBeta.Nome()
      Case Geo.MCalPaloQs.BustamanteDoix : Return GeoPaloMetQsBustamanteDoix.Nome()
      Case Geo.MCalPaloQs.AGI : Return GeoPaloMetQsAgi.Nome()
      Case Geo.MCalPaloQs.Roccia : Return GeoPaloMetQsRoccia.Nome()
      Case Geo.MCalPaloQs.Avvitato : Return GeoPaloMetQsAvvitato.Nome()
      Case Else : Return "Disattivo"
    End Select
  End Function

  Public Shared Function TrNome(ByVal mc As Geo.MCalPaloTr) As String
    Select Case mc
      Case Geo.MCalPaloTr.Assegnato : Return GeoPaloMetTrAssegnato.Nome()
      Case Geo.MCalPaloTr.Broms : Return GeoPaloMetTrBroms.Nome()
      Case Geo.MCalPaloTr.Coesivo : Return GeoPaloMetTrCoesivo.Nome()
      Case Geo.MCalPaloTr.BrinchHansen : Return GeoPaloMetTrBrinchHansen.Nome()
      Case Else : Return "Disattivo"
    End Select
  End Function

  Public Shared Function KsNome(ByVal mc As Geo.MCalPaloKs) As String
    Select Case mc
      Case Geo.MCalPaloKs.Assegnato : Return GeoPaloMetKsAssegnato.Nome()
      Case Geo.MCalPaloKs.Lineare : Return GeoPaloMetKsLineare.Nome()
      Case Geo.MCalPaloKs.PalmerThompson : Return GeoPaloMetKsPalmerThompson.Nome()
      Case Else : Return "Disattivo"
    End Select
  End Function

#End Region

#Region "Scelta della curva caratteristica"

  ' Sceglie tra la curva minima (diviso xmin) e quella media, all'indice n (diviso xmed), quella
  ' che dà il valore minore; con una sola curva usa il fattore maggiore.
  Private Shared Sub CercaIndice(ByVal v As Func(Of Integer, Double), ByVal n As Integer, ByVal nd As Integer, _
                                 ByVal xmin As Double, ByVal xmed As Double, ByRef ic As Integer, ByRef cf As Double)
    If n <= 1 OrElse nd <= 0 Then
      ic = 0
      cf = Math.Max(xmin, xmed)
      Return
    End If
    Dim imin As Integer = 0
    For k As Integer = 1 To n - 1
      If v(k) < v(imin) Then imin = k
    Next
    If v(imin) / xmin <= v(n) / xmed Then
      ic = imin
      cf = xmin
    Else
      ic = n
      cf = xmed
    End If
  End Sub

  ''' <summary>
  ''' Curve caratteristiche della portata laterale ida dello strato ist, in compressione (icc,
  ''' fattore cfc) e in trazione (ict, fattore cft).
  ''' </summary>
  Public Shared Sub CercaIndiceQs(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal ida As Integer, ByVal xmin As Double, ByVal xmed As Double, _
                                  ByRef icc As Integer, ByRef cfc As Double, ByRef ict As Integer, ByRef cft As Double)
    Dim d As GeoDatiPaloPortate.DatiQs = dp.Portate.QsDati(ist, ida)
    CercaIndice(Function(k) d.Qsc(k), d.CuNumero, d.CdNumero, xmin, xmed, icc, cfc)
    CercaIndice(Function(k) d.Qst(k), d.CuNumero, d.CdNumero, xmin, xmed, ict, cft)
  End Sub

  ''' <summary>Curva caratteristica della portata di base ida (indice ic, fattore cf).</summary>
  Public Shared Sub CercaIndiceQb(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal xmin As Double, ByVal xmed As Double, ByRef ic As Integer, ByRef cf As Double)
    Dim d As GeoDatiPaloPortate.DatiQb = dp.Portate.QbDati(ida)
    CercaIndice(Function(k) d.Qbc(k), d.CuNumero, d.CdNumero, xmin, xmed, ic, cf)
  End Sub

  ''' <summary>Curva caratteristica della portata ida dell'allargamento anulare iaac.</summary>
  Public Shared Sub CercaIndiceQaac(ByVal dp As GeoDatiPalo, ByVal iaac As Integer, ByVal ida As Integer, ByVal xmin As Double, ByVal xmed As Double, ByRef ic As Integer, ByRef cf As Double)
    Dim d As GeoDatiPaloPortate.DatiQb = dp.Portate.QaacDati(iaac, ida)
    CercaIndice(Function(k) d.Qbc(k), d.CuNumero, d.CdNumero, xmin, xmed, ic, cf)
  End Sub

  ''' <summary>Curva caratteristica della resistenza trasversale ida dello strato ist.</summary>
  Public Shared Sub CercaIndiceTr(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal ida As Integer, ByVal xmin As Double, ByVal xmed As Double, ByRef ic As Integer, ByRef cf As Double)
    Dim d As GeoDatiPaloPortate.DatiTr = dp.Portate.TrDati(ist, ida)
    CercaIndice(Function(k) d.Trc(k), d.CuNumero, d.CdNumero, xmin, xmed, ic, cf)
  End Sub

#End Region

#Region "Esecuzione di un metodo"

  ''' <summary>
  ''' Calcola la portata di base con un solo metodo e ne riporta i valori di calcolo nei totali
  ''' (azzerati se il calcolo non riesce).
  ''' </summary>
  Public Shared Function CalcolaPortata(ByVal mq As GeoPaloMetQb, ByVal dp As GeoDatiPalo, ByVal fsic As OpzCalcolo, ByVal rel As OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim n0 As Integer = dp.Portate.QbDatiNumero
    Dim ok As Boolean = mq.CalcolaQb(dp, fsic, rel, eer)
    Dim ida As Integer = dp.Portate.QbUltimo
    If ok AndAlso ida >= 0 Then
      Dim d As GeoDatiPaloPortate.DatiQb = dp.Portate.QbDati(ida)
      dp.Portate.Plc = d.Plc / d.CoeffCuC
      dp.Portate.Qbc = d.Qbc / d.CoeffCuC
      dp.Portate.QbSDc = d.SDc / d.CoeffCuCPalo
      Return True
    End If
    dp.Portate.Plc = 0
    dp.Portate.Qbc = 0
    dp.Portate.QbSDc = 0
    Return False
  End Function

  ''' <summary>Come la precedente, per la portata dell'allargamento anulare iaac.</summary>
  Public Shared Function CalcolaPortata(ByVal mq As GeoPaloMetQb, ByVal dp As GeoDatiPalo, ByVal iaac As Integer, ByVal fsic As OpzCalcolo, ByVal rel As OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim ok As Boolean = mq.CalcolaQaac(dp, iaac, fsic, rel, eer)
    Dim ida As Integer = dp.Portate.QaacUltimo(iaac)
    If ok AndAlso ida >= 0 Then
      Dim d As GeoDatiPaloPortate.DatiQb = dp.Portate.QaacDati(iaac, ida)
      dp.Portate.PlaacParz(iaac) = d.Plc / d.CoeffCuC
      dp.Portate.QaacParz(iaac) = d.Qbc / d.CoeffCuC
      dp.Portate.QaacSDcParz(iaac) = d.SDc / d.CoeffCuCPalo
      Return True
    End If
    dp.Portate.PlaacParz(iaac) = 0
    dp.Portate.QaacParz(iaac) = 0
    dp.Portate.QaacSDcParz(iaac) = 0
    Return False
  End Function

  ''' <summary>Calcola la portata laterale dello strato ist con un solo metodo e ne riporta i valori di calcolo.</summary>
  Public Shared Function CalcolaPortata(ByVal mq As GeoPaloMetQs, ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal fsic As OpzCalcolo, ByVal rel As OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim ok As Boolean = mq.CalcolaQs(dp, ist, fsic, rel, eer)
    Dim ida As Integer = dp.Portate.QsUltimo(ist)
    For k As Integer = dp.Portate.StQc0(ist) To dp.Portate.StQc1(ist)
      dp.Portate.QcFsc(k) = 0
      dp.Portate.QcFst(k) = 0
    Next
    If ok AndAlso ida >= 0 Then
      Dim d As GeoDatiPaloPortate.DatiQs = dp.Portate.QsDati(ist, ida)
      dp.Portate.QscParz(ist) = d.Qsc / d.CoeffCuC
      dp.Portate.QstParz(ist) = d.Qst / d.CoeffCuT
      For k As Integer = d.QcIndice0 To d.QcIndice1
        dp.Portate.QcFsc(k) = d.QcFsc(k) / d.CoeffCuC
        dp.Portate.QcFst(k) = d.QcFst(k) / d.CoeffCuT
      Next
      dp.Portate.QsSDcParz(ist) = d.SDc / d.CoeffCuCPalo
      dp.Portate.QsSDtParz(ist) = d.SDt / d.CoeffCuTPalo
      Return True
    End If
    dp.Portate.QscParz(ist) = 0
    dp.Portate.QstParz(ist) = 0
    dp.Portate.QsSDcParz(ist) = 0
    dp.Portate.QsSDtParz(ist) = 0
    Return False
  End Function

  ''' <summary>Calcola la resistenza trasversale dello strato ist con un solo metodo e ne riporta i valori di calcolo.</summary>
  Public Shared Function CalcolaResistenza(ByVal mt As GeoPaloMetTr, ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal fsic As OpzCalcolo, ByVal rel As OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim ok As Boolean = mt.CalcolaTr(dp, ist, fsic, rel, eer)
    Dim ida As Integer = dp.Portate.TrUltimo(ist)
    For k As Integer = dp.Portate.StQc0(ist) To dp.Portate.StQc1(ist)
      dp.Portate.QcPlc(k) = 0
    Next
    If ok AndAlso ida >= 0 Then
      Dim d As GeoDatiPaloPortate.DatiTr = dp.Portate.TrDati(ist, ida)
      dp.Portate.TrcParz(ist) = d.Trc / d.CoeffCuC
      For k As Integer = d.QcIndice0 To d.QcIndice1
        dp.Portate.QcPlc(k) = d.QcPlc(k) / d.CoeffCuC
      Next
      Return True
    End If
    dp.Portate.TrcParz(ist) = 0
    Return False
  End Function

  ''' <summary>Calcola il modulo di reazione orizzontale dello strato ist con un solo metodo e ne riporta i valori.</summary>
  Public Shared Function CalcolaRigidezza(ByVal mt As GeoPaloMetKs, ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal fsic As OpzCalcolo, ByVal rel As OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim ok As Boolean = mt.CalcolaKsMed(dp, ist, fsic, rel, eer)
    Dim ida As Integer = dp.Portate.KsUltimo(ist)
    For k As Integer = dp.Portate.StQc0(ist) To dp.Portate.StQc1(ist)
      dp.Portate.QcKso(k) = 0
    Next
    If ok AndAlso ida >= 0 Then
      Dim d As GeoDatiPaloPortate.DatiKs = dp.Portate.KsDati(ist, ida)
      dp.Portate.KsoMed(ist) = d.KsoMed
      For k As Integer = d.QcIndice0 To d.QcIndice1
        dp.Portate.QcKso(k) = d.QcKso(k)
      Next
      Return True
    End If
    dp.Portate.KsoMed(ist) = 0
    Return False
  End Function

#End Region

#Region "Geometria"

  ''' <summary>
  ''' Distanza lungo l'asse del palo, dalla testa P0, del punto dell'asse alla quota z; la
  ''' posizione appena sopra una quota è appena prima lungo il palo, e viceversa.
  ''' </summary>
  Public Shared Function DistanzaLungoPalo(ByVal pa As IGeoPalo, ByVal z As MatCoordLim) As MatCoordLim
    Dim dz As Double = pa.P0.z - pa.P1.z
    Dim d As Double = 0.0
    If dz <> 0.0 Then d = (pa.P0.z - z.Coordinata) / dz * pa.Lunghezza
    Dim r As New MatCoordLim(d, z.Posizione)
    r.InvertiPosizione()
    Return r
  End Function

#End Region

End Class
