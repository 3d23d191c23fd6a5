' Computes the base (tip) bearing capacity of a pile, and of each annular enlargement, from SPT
' blow counts as q = Nspt·R·α, capped at 150.0 in the stored pressure units. R and α depend on the
' soil type in m_ts; when it is DaClassificazione, the type is derived from the subgroup of the
' soil where the base lies. CalcolaQb and CalcolaQaac delegate to three inherited steps, and the
' overridden CalcolaPl and CalcolaPlaac fill the per-dataset value arrays in the GeoDatiPalo. When
' a report is requested, they also append an explanatory paragraph. The Indicato overloads judge
' applicability from pile type and soil class, and the XML region stores m_ts beside the
' base-class content.
<Serializable()> _
Partial Public NotInheritable Class GeoPaloMetQbProvaSPT
  Inherits GeoPaloMetQb


  ''' <summary>
  ''' Soil categories that select the R and α coefficients; DaClassificazione means the category is
  ''' taken from the soil subgroup at calculation time.
  ''' </summary>
  <Serializable()> _
  Public Enum TipologiaTerreno
    DaClassificazione
    SabbiaFineOLimosa
    SabbiaPulita
    GhiaiaImpermeabile
    GhiaiaPermeabile
  End Enum

  ''' <summary>
  ''' Soil category chosen for this method instance; it is compared by Equals, copied by the copy
  ''' constructor, written to XML as its integer value and reset by Imposta.
  ''' </summary>
  Private m_ts As TipologiaTerreno

  Public Shared Overloads Function Nome() As String
    Return ("Prova SPT")
  End Function

  Public Shared Overloads Function Descrizione() As String
    Return ("La portata di base viene ottenuta applicando al valore di Nspt due coefficienti che dipendono dalla natura del terreno. Questo metodo e' applicabile a terreni non coesivi, sia per pali infissi che per pali trivellati (avendo cura di definire cedimenti appropriati).")
  End Function

  ''' <summary>
  ''' Writes the long report description as a paragraph of two sentences, followed by the formula
  ''' paragraph built by RelFormula.
  ''' </summary>
  Public Shared Overloads Sub Descrizione(ByVal rl As IRelInsElementi)
    Dim rtxt As RelEParagrafo

    rtxt = New RelEParagrafo(rl)
    rtxt.Inserisci("La capacità portante in terreni sciolti può essere valutata in base ai risultati di prove penetrometrice " & _
                "dinamiche. La correlazione proposta è di natura empirica, ma considera dei coefficienti correttivi legati alla natura del terreno.")
    rtxt.Inserisci("Questo metodo e' applicabile a terreni non coesivi, sia per pali infissi (s/D~8÷10%) che per pali trivellati (s/D~25÷30%).")
    RelFormula(rl)

  End Sub

  ''' <summary>
  ''' Builds the formula paragraph "q_lim = α R N_SPT &lt; 15 MPa" one text run at a time, so that
  ''' "lim" and "SPT" can carry a subscript style and "a" can use the Greek character style.
  ''' </summary>
  Private Shared Sub RelFormula(ByVal rl As IRelInsElementi)
    Dim r As RelEParagrafo
    Dim t As RelTesto

    r = New RelEParagrafo
    t = New RelTesto
    t.Stringa = "q"
    r.Inserisci(t)
    t = New RelTesto
    t.Stringa = "lim"
    t.StileCrea()
    t.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
    r.Inserisci(t)
    t = New RelTesto
    t.Stringa = " = "
    r.Inserisci(t)
    t = New RelTesto
    t.Stringa = "a"
    t.StileCrea()
    t.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
    r.Inserisci(t)
    t = New RelTesto
    t.Stringa = " R N"
    r.Inserisci(t)
    t = New RelTesto
    t.Stringa = "SPT"
    t.StileCrea()
    t.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
    r.Inserisci(t)
    t = New RelTesto
    t.Stringa = " < 15 MPa"
    r.Inserisci(t)

    rl.Aggiungi(r)
  End Sub

  ''' <summary>
  ''' Applicability for soil: driven, bored and continuous-flight piles are Indicato only when the
  ''' soil subgroup maps to one of the four categories, micropiles and screw piles get Cautela, and
  ''' every other pile type gets NonIndicato.
  ''' </summary>
  Public Shared Overloads Function Indicato(ByVal ms As Geo.ModEsecPalo, ByVal ct As GeoClasseTerreno, ByVal ts As TipologiaTerreno) As Geo.MCalIndicazione
    Select Case ms
      Case Geo.ModEsecPalo.Infisso, Geo.ModEsecPalo.Trivellato, Geo.ModEsecPalo.ElicaContinua
        ' The subgroup check runs whatever ts is passed, so a manually chosen category does not
        ' rescue a subgroup outside GW, GP, GM, GC, SW, SP and SM; ts is ByVal here, so the ByRef
        ' overwrite stays local.
        If Not TipologiaTerrenoDaClassificazione(ct.Sottogruppo, ts) Then
          Return Geo.MCalIndicazione.NonIndicato
        End If
        Return Geo.MCalIndicazione.Indicato
      Case Geo.ModEsecPalo.Micropalo, Geo.ModEsecPalo.Avvitato
        Return Geo.MCalIndicazione.Cautela
      Case Else
        Return Geo.MCalIndicazione.NonIndicato
    End Select
  End Function

  ''' <summary>
  ''' The method is never indicated for rock, whatever the pile type.
  ''' </summary>
  Public Shared Overloads Function Indicato(ByVal ms As Geo.ModEsecPalo, ByVal ct As GeoClasseRoccia) As Geo.MCalIndicazione
    Return Geo.MCalIndicazione.NonIndicato
  End Function

  ''' <summary>
  ''' Returns the correlation coefficient R: 3.0 for fine or silty sand, 4.0 for clean sand and for
  ''' both gravel types, and 0.0 when the category cannot be resolved, which makes every resulting
  ''' capacity zero.
  ''' </summary>
  Public Shared Function CalcolaErre(ByVal ts As TipologiaTerreno, ByVal sg As GeoClasseTerreno.SUSottoGruppo) As Double
    ' When the category is DaClassificazione, the helper overwrites the local ts with the category
    ' mapped from the subgroup; for example, subgroup GW becomes GhiaiaPermeabile and gives R =
    ' 4.0, while an unmapped subgroup returns 0.0 at once.
    If ts = TipologiaTerreno.DaClassificazione Then
      If Not TipologiaTerrenoDaClassificazione(sg, ts) Then
        Return 0.0
      End If
    End If
    Select Case ts
      Case TipologiaTerreno.SabbiaFineOLimosa
        Return (3.0)
      Case TipologiaTerreno.SabbiaPulita, TipologiaTerreno.GhiaiaImpermeabile, TipologiaTerreno.GhiaiaPermeabile
        Return (4.0)
      Case Else
        Return (0.0)
    End Select
  End Function

  ''' <summary>
  ''' Returns the correction coefficient α: 1.0 for both sand categories, and for gravel a linear
  ''' reduction with Nspt down to 0.25, using a steeper slope for impermeable gravel than for
  ''' permeable gravel.
  ''' </summary>
  Public Shared Function CalcolaAlpha(ByVal nspt As Double, ByVal ts As TipologiaTerreno, ByVal sg As GeoClasseTerreno.SUSottoGruppo) As Double
    If ts = TipologiaTerreno.DaClassificazione Then
      If Not TipologiaTerrenoDaClassificazione(sg, ts) Then
        Return 0.0
      End If
    End If
    Select Case ts
      Case TipologiaTerreno.SabbiaFineOLimosa, TipologiaTerreno.SabbiaPulita
        Return (1.0)
      Case TipologiaTerreno.GhiaiaImpermeabile
        Return (CalcolaAWeltmanImp(nspt))
      Case TipologiaTerreno.GhiaiaPermeabile
        Return (CalcolaAWeltmanPer(nspt))
      Case Else
        Return (0.0)
    End Select
  End Function

  ''' <summary>
  ''' α is 1.0 up to Nspt 10, falls linearly to 0.25 at Nspt 30 and stays at 0.25 beyond; for
  ''' example, Nspt 20 gives 1 + 10·(−0.75)/20 = 0.625.
  ''' </summary>
  Private Shared Function CalcolaAWeltmanImp(ByVal nspt As Double) As Double
    If nspt <= 10.0 Then
      Return (1.0)
    ElseIf nspt <= 30.0 Then
      Return (1.0 + (nspt - 10) * (-0.75) / 20.0)
    End If
    Return (0.25)
  End Function

  ''' <summary>
  ''' Same shape as the impermeable case, but the ramp runs from Nspt 10 to Nspt 50; for example,
  ''' Nspt 30 gives 1 + 20·(−0.75)/40 = 0.625, and Nspt 50 gives exactly 0.25.
  ''' </summary>
  Private Shared Function CalcolaAWeltmanPer(ByVal nspt As Double) As Double
    If nspt <= 10.0 Then
      Return (1.0)
    ElseIf nspt <= 50.0 Then
      Return (1.0 + (nspt - 10) * (-0.75) / 40.0)
    End If
    Return (0.25)
  End Function


  ''' <summary>
  ''' Maps a soil subgroup to a category through ts, which is ByRef: GW and GP map to permeable
  ''' gravel, GM and GC to impermeable gravel, SW and SP to clean sand, and SM to fine or silty
  ''' sand. Any other subgroup sets DaClassificazione and returns False.
  ''' </summary>
  Private Shared Function TipologiaTerrenoDaClassificazione(ByVal sg As GeoClasseTerreno.SUSottoGruppo, ByRef ts As TipologiaTerreno) As Boolean
    Select Case sg
      Case GeoClasseTerreno.SUSottoGruppo.GW, GeoClasseTerreno.SUSottoGruppo.GP
        ts = GeoPaloMetQbProvaSPT.TipologiaTerreno.GhiaiaPermeabile
      Case GeoClasseTerreno.SUSottoGruppo.GM, GeoClasseTerreno.SUSottoGruppo.GC
        ts = GeoPaloMetQbProvaSPT.TipologiaTerreno.GhiaiaImpermeabile
      Case GeoClasseTerreno.SUSottoGruppo.SW, GeoClasseTerreno.SUSottoGruppo.SP
        ts = GeoPaloMetQbProvaSPT.TipologiaTerreno.SabbiaPulita
      Case GeoClasseTerreno.SUSottoGruppo.SM
        ts = GeoPaloMetQbProvaSPT.TipologiaTerreno.SabbiaFineOLimosa
      Case Else
        ts = GeoPaloMetQbProvaSPT.TipologiaTerreno.DaClassificazione
        Return (False)
    End Select
    Return (True)
  End Function

  ''' <summary>
  ''' Default instance: the category is resolved from the soil subgroup during each calculation.
  ''' </summary>
  Public Sub New()
    Me.New(TipologiaTerreno.DaClassificazione)
  End Sub

  Public Sub New(ByVal ts As TipologiaTerreno)
    m_ts = ts
  End Sub

  ''' <summary>
  ''' Copy constructor used by Clone; the base copy runs first, then the soil category is copied.
  ''' </summary>
  Public Sub New(ByVal m As GeoPaloMetQbProvaSPT)
    MyBase.New(CType(m, GeoPaloMetQb))

    m_ts = m.m_ts
  End Sub


  Public Property TipoTerreno() As TipologiaTerreno
    Get
      Return (m_ts)
    End Get
    Set(ByVal value As TipologiaTerreno)
      m_ts = value
    End Set
  End Property

  ''' <summary>
  ''' Fills QbDati(ida) with one base capacity per SPT dataset, and when orel is not Nothing it
  ''' writes the report paragraph. It returns False only when data validation fails; liquefaction
  ''' returns True with zero values.
  ''' </summary>
  Protected Overrides Function CalcolaPl(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim i As Integer
    Dim nspti(), qbi() As Double
    Dim alfa() As Double
    Dim erre As Double
    Dim tbd As GeoTerreno
    Dim zb As Double
    Dim r As RelEParagrafo
    Dim qq As Double
    Dim opt As UMis.OpzTesto
    Dim rtxt As RelEParagrafo

    ' Values are zeroed first, so every early return (invalid data or liquefaction) leaves zero
    ' capacity instead of results from an earlier run.
    For i = 0 To dp.Portate.QbDati(ida).CuNumero - 1
      dp.Portate.QbDati(ida)(i) = 0.0
    Next

    ' The inherited check receives 3 and may report problems through eer; on failure, the zeroed
    ' values stay in place.
    If Not Me.ControllaDatiPerQb(dp, ida, 3, orel, eer) Then
      Return (False)
    End If

    'Nel caso il terreno sia soggetto a liquefazione si assume una resistenza nulla

    If Not dp.QcMedLiqOk(dp.PaQcZInfQb0, dp.PaQcZInfQb1) Then
      If orel IsNot Nothing Then
        r = New RelEParagrafo(orel.Relazione)
        r.Inserisci("Il terreno è soggetto a liquefazione, si assume pertanto resistenza nulla.")
      End If
      Return (True)
    End If

    ' The soil layer at base level supplies the subgroup used for R and α, and PaZ1 is the base
    ' depth printed in the report.
    tbd = dp.QcStrato(dp.PaQc1)
    zb = dp.PaZ1
    nspti = New Double(dp.Portate.QbDati(ida).CuNumero - 1) {}

    'Calcola coefficiente r

    erre = GeoPaloMetQbProvaSPT.CalcolaErre(m_ts, tbd.ClasseTerreno.Sottogruppo)

    ' R is computed once because it depends only on the soil; α is kept per dataset because the
    ' gravel ramps depend on each Nspt.
    alfa = New Double(dp.Portate.QbDati(ida).CuNumero - 1) {}
    qbi = New Double(dp.Portate.QbDati(ida).CuNumero - 1) {}

    For i = 0 To dp.Portate.QbDati(ida).CuNumero - 1
      nspti(i) = dp.QcMedNSpt(dp.PaQcZInfQb0, dp.PaQcZInfQb1, i)
      alfa(i) = GeoPaloMetQbProvaSPT.CalcolaAlpha(nspti(i), m_ts, tbd.ClasseTerreno.Sottogruppo)

      ' For example, clean sand with Nspt 20 gives 20·4·1 = 80, stored as is, while Nspt 50 gives
      ' 200, which is stored as 150; qbi keeps the uncapped value for the report.
      qbi(i) = nspti(i) * erre * alfa(i)
      'La portata non può superare 15 Mpa
      qq = Math.Min(150.0, qbi(i))
      dp.Portate.QbDati(ida)(i) = qq
    Next

    'Imposta relazione
    If orel IsNot Nothing Then

      ' The report is optional; when orel is Nothing only the numeric results are produced.
      opt = UMis.OpzTesto.Predefinito

      rtxt = New RelEParagrafo(orel.Relazione)
      rtxt.Inserisci("La base del palo si trova alla quota z")
      rtxt.Inserisci("b", RelStileTes.RelPosTesto.Pedice)
      rtxt.Inserisci(" = ")
      rtxt.Inserisci(zb, UMisConvenzioni.Tipologia.Lunghezza, orel.UMConvenzioni, opt)
      ' With one dataset the sentences use singular wording and a single value; otherwise they
      ' list all values separated by commas, with the count in parentheses.
      If dp.Portate.QbDati(ida).CuNumero = 1 Then
        rtxt.Inserisci(String.Format(", dove si ha un Nspt di {0} [colpi/piede]. ", nspti(0)))
      Else
        rtxt.Inserisci(", dove si riscontrano i seguenti valori di Nspt")
        rtxt.Inserisci(String.Format(" ({0} prove): ", dp.Portate.QbDati(ida).CuNumero))
        For i = 0 To dp.Portate.QbDati(ida).CuNumero - 1
          If i > 0 Then
            rtxt.Inserisci(", ")
          End If
          rtxt.Inserisci(String.Format("{0}", nspti(i)))
        Next
        rtxt.Inserisci(" [colpi/piede]. ")
      End If

      rtxt.Inserisci("Data la natura del terreno")
      ' For DaClassificazione the report shows the description of the actual subgroup rather than
      ' the mapped category name.
      Select Case m_ts
        Case TipologiaTerreno.DaClassificazione
          rtxt.Inserisci(" (" & GeoClasseTerreno.DescrizioneSottoGruppo(tbd.ClasseTerreno.Sottogruppo, True) & ") ")
        Case TipologiaTerreno.SabbiaFineOLimosa
          rtxt.Inserisci(" (sabbia fine e/o limosa), ")
        Case TipologiaTerreno.SabbiaPulita
          rtxt.Inserisci(" (sabbia pulita), ")
        Case TipologiaTerreno.GhiaiaImpermeabile
          rtxt.Inserisci(" (ghiaia impermeabile), ")
        Case TipologiaTerreno.GhiaiaPermeabile
          rtxt.Inserisci(" (ghiaia permeabile), ")
        Case Else
          rtxt.Inserisci(", ")
      End Select
      rtxt.Inserisci(String.Format("viene scelto un coefficiente di correlazione R = {0:N2} ", erre))
      If dp.Portate.QbDati(ida).CuNumero = 1 Then
        rtxt.Inserisci("e un coefficiente correttivo ")
        rtxt.Inserisci("a", RelStileTes.RelCarTipo.Greco)
        rtxt.Inserisci(String.Format(" = {0:N3} (Weltman e Healy, 1978). ", alfa(0)))
      Else
        rtxt.Inserisci("ed i seguenti coefficienti correttivi ")
        rtxt.Inserisci("a", RelStileTes.RelCarTipo.Greco)
        rtxt.Inserisci(" (Weltman e Healy, 1978): ")
        For i = 0 To dp.Portate.QbDati(ida).CuNumero - 1
          If i > 0 Then
            rtxt.Inserisci(", ")
          End If
          rtxt.Inserisci(String.Format("{0:N3}", alfa(i)))
        Next
        rtxt.Inserisci(". ")
      End If

      ' The report shows both the theoretical value and the capped value actually used, together
      ' with the 150.0 limit; in the list form the unit symbol is written once after each list.
      If dp.Portate.QbDati(ida).CuNumero = 1 Then
        rtxt.Inserisci("Il valore della capacità portante teorico è pari a ")
        rtxt.Inserisci(qbi(0), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, opt)
        rtxt.Inserisci(" (Il valore massimo consentito è ")
        rtxt.Inserisci(150.0, UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, opt.OpzioniNumero)
        rtxt.Inserisci("). ")
        rtxt.Inserisci("Il valore della capacità portante calcolato è pari a ")
        rtxt.Inserisci(dp.Portate.QbDati(ida)(0), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, opt)
        rtxt.Inserisci(".")
      Else
        rtxt.Inserisci("I valori di capacità portante teorici calcolati sono: ")
        For i = 0 To dp.Portate.QbDati(ida).CuNumero - 1
          If i > 0 Then
            rtxt.Inserisci(", ")
          End If
          rtxt.Inserisci(qbi(i), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, opt.OpzioniNumero)
        Next
        rtxt.Inserisci(" ")
        rtxt.Inserisci(UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, opt.OpzioniSimbolo)
        rtxt.Inserisci("; il valore massimo consentito è ")
        rtxt.Inserisci(150.0, UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, opt.OpzioniNumero)
        rtxt.Inserisci(", perciò i valori utilizzati sono: ")
        For i = 0 To dp.Portate.QbDati(ida).CuNumero - 1
          If i > 0 Then
            rtxt.Inserisci(", ")
          End If
          rtxt.Inserisci(dp.Portate.QbDati(ida)(i), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, opt.OpzioniNumero)
        Next
        rtxt.Inserisci(" ")
        rtxt.Inserisci(UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, opt.OpzioniSimbolo)
        rtxt.Inserisci(".")
      End If

    End If

    Return (True)
  End Function

  ''' <summary>
  ''' Runs the three inherited base-capacity steps in order, passing ProvaSPT and 3; the first
  ''' returns an index, where a negative value means failure, and that index is passed to the other
  ''' two. A failure of step two stops the call, while the result of step three is ignored.
  ''' </summary>
  Public Overrides Function CalcolaQb(ByVal dp As GeoDatiPalo, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim ir As Integer

    ir = CalcolaQbConAreaBase1(dp, Geo.MCalPaloQb.ProvaSPT, 3, fsic, orel, eer)
    If ir < 0 Then
      Return (False)
    End If

    If Not CalcolaQbConAreaBase2(dp, ir, fsic, orel, eer) Then
      Return (False)
    End If

    CalcolaQbConAreaBase3(dp, ir, fsic, orel, eer)

    Return (True)
  End Function

  ''' <summary>
  ''' Counterpart of CalcolaPl for the annular enlargement iaac: it fills QaacDati(iaac, ida) with
  ''' the same formula, cap and report, using the enlargement's depth range and soil layer.
  ''' </summary>
  Protected Overrides Function CalcolaPlaac(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal iaac As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim i As Integer
    Dim nspti(), qaqci() As Double
    Dim alfa() As Double
    Dim erre As Double
    Dim tbd As GeoTerreno
    Dim zb As Double
    Dim r As RelEParagrafo
    Dim qq As Double
    Dim opt As UMis.OpzTesto
    Dim rtxt As RelEParagrafo

    ' Zeroing first means that an interfering bulb, liquefaction or invalid data all leave zero
    ' capacity.
    For i = 0 To dp.Portate.QaacDati(iaac, ida).CuNumero - 1
      dp.Portate.QaacDati(iaac, ida)(i) = 0.0
    Next

    If Not Me.ControllaDatiPerQaac(dp, ida, iaac, 3, orel, eer) Then
      Return (False)
    End If

    'Nel caso il bulbo interferisce con uno inferiore si assume resistenza nulla
    If Not dp.QaacEf(iaac) Then
      ' Interference is tested before liquefaction; either one gives zero resistance and returns
      ' True, with a note added when a report is requested.
      If orel IsNot Nothing Then
        r = New RelEParagrafo(orel.Relazione)
        r.Inserisci("Il bulbo interferisce con uno inferiore, si assume pertanto resistenza nulla.")
      End If
      Return (True)
    End If

    'Nel caso il terreno sia soggetto a liquefazione si assume una resistenza nulla

    If Not dp.QcMedLiqOk(dp.QaacQcQb0(iaac), dp.QaacQcQb1(iaac)) Then
      If orel IsNot Nothing Then
        r = New RelEParagrafo(orel.Relazione)
        r.Inserisci("Il terreno è soggetto a liquefazione, si assume pertanto resistenza nulla.")
      End If
      Return (True)
    End If

    ' The enlargement uses its own soil layer and depth, not those of the pile base.
    tbd = dp.QcStrato(dp.QaacQc(iaac))
    zb = dp.QaacZ(iaac)
    nspti = New Double(dp.Portate.QaacDati(iaac, ida).CuNumero - 1) {}

    'Calcola coefficiente r

    erre = GeoPaloMetQbProvaSPT.CalcolaErre(m_ts, tbd.ClasseTerreno.Sottogruppo)

    alfa = New Double(dp.Portate.QaacDati(iaac, ida).CuNumero - 1) {}
    qaqci = New Double(dp.Portate.QaacDati(iaac, ida).CuNumero - 1) {}

    For i = 0 To dp.Portate.QaacDati(iaac, ida).CuNumero - 1
      nspti(i) = dp.QcMedNSpt(dp.QaacQcQb0(iaac), dp.QaacQcQb1(iaac), i)
      alfa(i) = GeoPaloMetQbProvaSPT.CalcolaAlpha(nspti(i), m_ts, tbd.ClasseTerreno.Sottogruppo)

      ' The same example as for the base applies: permeable gravel with Nspt 30 gives 30·4·0.625 =
      ' 75, which is below the 150.0 cap.
      qaqci(i) = nspti(i) * erre * alfa(i)
      'La portata non può superare 15 Mpa
      qq = Math.Min(150.0, qaqci(i))
      dp.Portate.QaacDati(iaac, ida)(i) = qq
    Next

    'Imposta relazione
    If orel IsNot Nothing Then

      opt = UMis.OpzTesto.Predefinito

      rtxt = New RelEParagrafo(orel.Relazione)
      rtxt.Inserisci("L'allargamento anulare si trova alla quota z")
      rtxt.Inserisci("b", RelStileTes.RelPosTesto.Pedice)
      rtxt.Inserisci(" = ")
      rtxt.Inserisci(zb, UMisConvenzioni.Tipologia.Lunghezza, orel.UMConvenzioni, opt)
      If dp.Portate.QaacDati(iaac, ida).CuNumero = 1 Then
        rtxt.Inserisci(String.Format(", dove si ha un Nspt di {0} [colpi/piede]. ", nspti(0)))
      Else
        rtxt.Inserisci(", dove si riscontrano i seguenti valori di Nspt")
        rtxt.Inserisci(String.Format(" ({0} prove): ", dp.Portate.QaacDati(iaac, ida).CuNumero))
        For i = 0 To dp.Portate.QaacDati(iaac, ida).CuNumero - 1
          If i > 0 Then
            rtxt.Inserisci(", ")
          End If
          rtxt.Inserisci(String.Format("{0}", nspti(i)))
        Next
        rtxt.Inserisci(" [colpi/piede]. ")
      End If

      rtxt.Inserisci("Data la natura del terreno")
      Select Case m_ts
        Case TipologiaTerreno.DaClassificazione
          rtxt.Inserisci(" (" & GeoClasseTerreno.DescrizioneSottoGruppo(tbd.ClasseTerreno.Sottogruppo, True) & ") ")
        Case TipologiaTerreno.SabbiaFineOLimosa
          rtxt.Inserisci(" (sabbia fine e/o limosa), ")
        Case TipologiaTerreno.SabbiaPulita
          rtxt.Inserisci(" (sabbia pulita), ")
        Case TipologiaTerreno.GhiaiaImpermeabile
          rtxt.Inserisci(" (ghiaia impermeabile), ")
        Case TipologiaTerreno.GhiaiaPermeabile
          rtxt.Inserisci(" (ghiaia permeabile), ")
        Case Else
          rtxt.Inserisci(", ")
      End Select
      rtxt.Inserisci(String.Format("viene scelto un coefficiente di correlazione R = {0:N2} ", erre))
      If dp.Portate.QaacDati(iaac, ida).CuNumero = 1 Then
        rtxt.Inserisci("e un coefficiente correttivo ")
        rtxt.Inserisci("a", RelStileTes.RelCarTipo.Greco)
        rtxt.Inserisci(String.Format(" = {0:N3} (Weltman e Healy, 1978). ", alfa(0)))
      Else
        rtxt.Inserisci("ed i seguenti coefficienti correttivi ")
        rtxt.Inserisci("a", RelStileTes.RelCarTipo.Greco)
        rtxt.Inserisci(" (Weltman e Healy, 1978): ")
        For i = 0 To dp.Portate.QaacDati(iaac, ida).CuNumero - 1
          If i > 0 Then
            rtxt.Inserisci(", ")
          End If
          rtxt.Inserisci(String.Format("{0:N3}", alfa(i)))
        Next
        rtxt.Inserisci(". ")
      End If

      If dp.Portate.QaacDati(iaac, ida).CuNumero = 1 Then
        rtxt.Inserisci("Il valore della capacità portante teorico è pari a ")
        rtxt.Inserisci(qaqci(0), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, opt)
        rtxt.Inserisci(" (Il valore massimo consentito è ")
        rtxt.Inserisci(150.0, UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, opt.OpzioniNumero)
        rtxt.Inserisci("). ")
        rtxt.Inserisci("Il valore della capacità portante calcolato è pari a ")
        rtxt.Inserisci(dp.Portate.QaacDati(iaac, ida)(0), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, opt)
        rtxt.Inserisci(".")
      Else
        rtxt.Inserisci("I valori di capacità portante teorici calcolati sono: ")
        For i = 0 To dp.Portate.QaacDati(iaac, ida).CuNumero - 1
          If i > 0 Then
            rtxt.Inserisci(", ")
          End If
          rtxt.Inserisci(qaqci(i), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, opt.OpzioniNumero)
        Next
        rtxt.Inserisci(" ")
        rtxt.Inserisci(UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, opt.OpzioniSimbolo)
        rtxt.Inserisci("; il valore massimo consentito è ")
        rtxt.Inserisci(150.0, UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, opt.OpzioniNumero)
        rtxt.Inserisci(", perciò i valori utilizzati sono: ")
        For i = 0 To dp.Portate.QaacDati(iaac, ida).CuNumero - 1
          If i > 0 Then
            rtxt.Inserisci(", ")
          End If
          rtxt.Inserisci(dp.Portate.QaacDati(iaac, ida)(i), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, opt.OpzioniNumero)
        Next
        rtxt.Inserisci(" ")
        rtxt.Inserisci(UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, opt.OpzioniSimbolo)
        rtxt.Inserisci(".")
      End If
    End If

    Return (True)
  End Function

  ''' <summary>
  ''' Same three-step inherited sequence as CalcolaQb, but for the enlargement iaac.
  ''' </summary>
  Public Overrides Function CalcolaQaac(ByVal dp As GeoDatiPalo, ByVal iaac As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim ir As Integer

    ir = CalcolaQaacConAreaBase1(dp, iaac, Geo.MCalPaloQb.ProvaSPT, 3, fsic, orel, eer)
    If ir < 0 Then
      Return (False)
    End If

    If Not CalcolaQaacConAreaBase2(dp, iaac, ir, fsic, orel, eer) Then
      Return (False)
    End If

    CalcolaQaacConAreaBase3(dp, iaac, ir, fsic, orel, eer)

    Return (True)
  End Function

  ''' <summary>
  ''' Reports and returns the applicability for layer ist. A missing soil or a non-soil layer gives
  ''' NonIndicato with an error note; otherwise the shared Indicato decides, using m_ts.
  ''' </summary>
  Public Overrides Function Indicato(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal cdd As Boolean, ByVal rl As IRelInsElementi) As Geo.MCalIndicazione
    Dim i As Geo.MCalIndicazione
    Dim tbd As GeoTerreno

    GeoPalo.AggiungiTestoRelMetodo(Me.Nome(True), rl)

    tbd = dp.StTerreno(ist)
    If tbd Is Nothing Then
      GeoPalo.AggiungiTestoRelErrore(String.Format("Terreno non definito per lo strato {0}.", ist + 1), rl)
      Return (Geo.MCalIndicazione.NonIndicato)
    End If

    ' Only soil layers of type Terreno pass; rock and other layer types are rejected here before
    ' any class check.
    If tbd.Tipo <> Geo.TipoTerreno.Terreno Then
      GeoPalo.AggiungiTestoRelErrore("Metodo applicabile solo ai terreni sciolti.", rl)
      Return (Geo.MCalIndicazione.NonIndicato)
    End If

    ' The suitability text is written before the data check, so the report shows it even when the
    ' missing SPT data then forces NonIndicato.
    i = GeoPaloMetQbProvaSPT.Indicato(dp.Palo.Tipo, tbd.ClasseTerreno, m_ts)
    GeoPalo.AggiungiTestoRelIdoneita(i, rl)

    ' Only when cdd is True does the absence of SPT tests override the result with NonIndicato.
    If cdd Then
      If dp.ProvaSPTNumero <= 0 Then
        GeoPalo.AggiungiTestoRelErrore("Non sono definite prove SPT.", rl)
        Return (Geo.MCalIndicazione.NonIndicato)
      End If
    End If

    Return (i)
  End Function

  ''' <summary>
  ''' Ignores the layer and level arguments and always returns to automatic classification.
  ''' </summary>
  Public Overrides Sub Imposta(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal liv As Util.Scala5Valori)
    m_ts = TipologiaTerreno.DaClassificazione
  End Sub

  ''' <summary>
  ''' ns True gives the bare name; otherwise it gives the name quoted inside a "Metodo …" sentence.
  ''' </summary>
  Public Overrides Function Nome(ByVal ns As Boolean) As String
    If ns Then
      Return (GeoPaloMetQbProvaSPT.Nome())
    End If
    Return (String.Format("Metodo ""{0}"".", GeoPaloMetQbProvaSPT.Nome))
  End Function

  ''' <summary>
  ''' ino True prefixes the description with "Metodo" and the name.
  ''' </summary>
  Public Overrides Function Descrizione(ByVal ino As Boolean) As String
    If ino Then
      Return ("Metodo " & GeoPaloMetQbProvaSPT.Nome & ". " & GeoPaloMetQbProvaSPT.Descrizione)
    End If
    Return (GeoPaloMetQbProvaSPT.Descrizione)
  End Function

  Public Overrides Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer
    'Nulla da controllare
    Return (0)
  End Function

  ''' <summary>
  ''' Deep enough copy via the copy constructor, so the soil category is carried over.
  ''' </summary>
  Public Overrides Function Clone() As GeoPaloMetQb
    Return (New GeoPaloMetQbProvaSPT(Me))
  End Function

  ''' <summary>
  ''' Equal only when the base comparison passes, obj is this type and the soil categories match.
  ''' </summary>
  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    Dim p As GeoPaloMetQbProvaSPT

    If Not MyBase.Equals(obj) Then
      Return (False)
    End If

    If obj Is Nothing Then
      Return (False)
    End If

    If Not TypeOf (obj) Is GeoPaloMetQbProvaSPT Then
      Return (False)
    End If

    p = CType(obj, GeoPaloMetQbProvaSPT)

    If m_ts <> p.m_ts Then
      Return (False)
    End If

    Return (True)
  End Function

  ''' <summary>
  ''' Two Nothing references are equal; Nothing compared with an instance is not. CObj keeps the
  ''' Nothing test from calling this operator again.
  ''' </summary>
  Public Shared Operator =(ByVal a As GeoPaloMetQbProvaSPT, ByVal b As GeoPaloMetQbProvaSPT) As Boolean
    If CObj(a) Is Nothing Then
      Return (CObj(b) Is Nothing)
    End If

    Return (a.Equals(b))
  End Operator

  Public Shared Operator <>(ByVal a As GeoPaloMetQbProvaSPT, ByVal b As GeoPaloMetQbProvaSPT) As Boolean
    Return Not (a = b)
  End Operator



#Region " Xml "
  ''' <summary>
  ''' Writes a GeoPaloMetQbProvaSPT element with version and category attributes, and nests the
  ''' base-class content inside it.
  ''' </summary>
  Public Overrides Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String)

    wrt.WriteStartElement("GeoPaloMetQbProvaSPT", ns_uri)

    'Scrive gli attributi
    wrt.WriteAttributeString("versione", ns_uri, "1.0")
    wrt.WriteAttributeString("ts", ns_uri, System.Xml.XmlConvert.ToString(CInt(m_ts)))

    MyBase.ConvertiInXml(wrt, ns_uri)

    wrt.WriteEndElement()

  End Sub

  ''' <summary>
  ''' Reads the element written by ConvertiInXml: it requires the element name, a first attribute
  ''' "versione" equal to "1.0", reads "ts" among the attributes, then passes the first child
  ''' element to the base-class reader.
  ''' </summary>
  Public Overrides Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String)
    Dim dp As Integer

    If rdr.NodeType <> Xml.XmlNodeType.Element OrElse rdr.LocalName <> "GeoPaloMetQbProvaSPT" Then
      Throw New ErrXmlConvNomeElementoException("GeoPaloMetQbProvaSPT", rdr.LocalName)
    End If

    'Legge gli attributi
    If Not rdr.MoveToFirstAttribute() OrElse rdr.LocalName <> "versione" Then
      Throw New ErrXmlConvAttributoMancanteException("GeoPaloMetQbProvaSPT", "versione")
    End If
    ' Only version 1.0 is accepted; any other value throws.
    Select Case rdr.Value
      Case "1.0"
      Case Else
        Throw New ErrXmlConvVersioneException("GeoPaloMetQbProvaSPT", rdr.Value)
    End Select

    ' The loop starts on the versione attribute and scans every attribute; names other than ts are
    ' ignored, and a missing ts leaves m_ts unchanged.
    Do
      Select Case rdr.LocalName
        Case "ts"
          m_ts = CType(System.Xml.XmlConvert.ToInt32(rdr.Value), TipologiaTerreno)
      End Select
    Loop While rdr.MoveToNextAttribute()

    ' The reader is moved back to the element before its depth is recorded, because the depth is
    ' the reference for leaving the element.
    rdr.MoveToElement()
    dp = rdr.Depth

    rdr.Read()
    ' Without child content the base reader is not called; otherwise nodes are skipped until the
    ' first child element, the base reads it, and XmlEsciDaElemento moves the reader past the end
    ' of this element.
    If rdr.Depth > dp Then
      Do
        If rdr.NodeType = Xml.XmlNodeType.Element Then

          MyBase.ConvertiDaXml(rdr, ns_uri)

          XmlConv.XmlEsciDaElemento(rdr, dp)
          Exit Do
        End If
        rdr.Read()
      Loop While rdr.Depth > dp
    End If

  End Sub

  ''' <summary>
  ''' Returns the element name, prefixed with "prefix:" when a namespace prefix is given.
  ''' </summary>
  Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
    If String.IsNullOrEmpty(ns_prefix) Then
      Return ("GeoPaloMetQbProvaSPT")
    End If
    Return (ns_prefix & ":GeoPaloMetQbProvaSPT")
  End Function
#End Region

End Class
