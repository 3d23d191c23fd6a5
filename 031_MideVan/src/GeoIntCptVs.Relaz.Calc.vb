' Builds the report sections for the qc–Vs analysis. It produces three things: a per-reading table
' of depth, effective vertical stress, cone resistance and one Vs column per active correlation; a
' paragraph for each active method; and a per-stratum summary table of mean resistance and Vs
' statistics taken from a Risultati. Column and row counts follow the outer class's
' ElencoMetodiAttivi, while the summary values are read from the Risultati passed in, which the
' stratum CalcolaVs fills. RelazioneCalcoloVs writes the title row itself, then appends the
' subtitle row and the value rows in that order so they line up under the title's column span.
Partial Public NotInheritable Class GeoIntCptVs

  Partial Public NotInheritable Class Risultati

    ''' <summary>Numerosita</summary>
    Private m_n As Integer

    ''' <summary>Correlazione Rix&amp;Stokoe, 1992 attiva ?</summary>
    Private m_rs92_a As Boolean

    ''' <summary>Metodo di Rix&amp;Stokoe, 1992</summary>
    Private m_rs92_qc As Double

    ''' <summary>Metodo di Rix&amp;Stokoe, 1992, indici di posizione</summary>
    Private m_rs92_ind As StatIndici

    ''' <summary>Metodo di Rix&amp;Stokoe, 1992, valore caratteristico 05% frattile</summary>
    Private m_rs92_k05 As Double

    ''' <summary>Metodo di Rix&amp;Stokoe, 1992, valore caratteristico 95% frattile</summary>
    Private m_rs92_k95 As Double

  End Class

  ''' <summary>Risultati relativi ad uno strato</summary>
  Public Sub TabellaVs(ByVal str As IGeoSondaggioVerticale, ByVal ist As Integer, ByVal cpt As IGeoProvaCPT, _
                       ByVal opz As GeoInterpretazione.OpzCalcoloCpt, ByVal orel As GeoInterpretazione.OpzRelazione)

    Dim z0, z1 As Double
    Dim i0_cpt, i1_cpt As Integer

    ' The stratum's depth bounds come back through z0 and z1 and are then used to look up the CPT
    ' reading indices for that depth window.
    str.ZStratoInd(ist, z0, z1)
    ' The -1 preset and the three checks below mean no table at all is added unless a
    ' non-negative, ordered index range comes back.
    i0_cpt = -1 : i1_cpt = -1
    Geo.IndiciDatiQuote(cpt, z0, z1, i0_cpt, i1_cpt)
    If i0_cpt < 0 Then Return
    If i1_cpt < 0 Then Return
    If i1_cpt < i0_cpt Then Return

    ' The private overload builds the whole table from the resolved index range.
    TabellaVs(str, cpt, i0_cpt, i1_cpt, opz, orel)

  End Sub

  ''' <summary>Riepilogo dei metodi di calcolo di Vs utilizzati</summary>
  Public Sub RelazioneMetodiVs(ByVal opz As GeoInterpretazione.OpzCalcolo, _
                               ByVal orel As GeoInterpretazione.OpzRelazione)
    Dim mv() As Geo.CptCorrelazioneVs
    Dim p As RelEParagrafo

    ' Elenca metodi di calcolo attivi
    mv = ElencoMetodiAttivi()

    ' Descrizione di ciascun metodo di calcolo 
    For i As Integer = 0 To mv.Length - 1
      ' Each active method gets its own paragraph: its name, a line break, then the description
      ' that CptVsDescrizione appends into the same paragraph. With no active method nothing is
      ' written.
      p = New RelEParagrafo(orel.Relazione)
      p.Inserisci(GeoInterpretazione.CptVsNome(mv(i)), New RelStileTes(True, False))
      p.ACapo()
      GeoInterpretazione.CptVsDescrizione(mv(i), p)
    Next
  End Sub

  ''' <summary>Calcolo dei valori di Vs</summary>
  Public Sub RelazioneCalcoloVs(ByVal str As IGeoSondaggioVerticale, ByVal ist As Integer, _
                                ByVal cpt As IGeoProvaCPT, ByVal opz As GeoInterpretazione.OpzCalcolo, _
                                ByVal r As GeoIntCptVs.Risultati, ByVal orel As GeoInterpretazione.OpzRelazione)

    Dim umopz As UMis.OpzTesto = UMis.OpzTesto.Predefinito
    Dim t As RelETabella
    Dim r0 As RelTabRiga
    Dim c0 As RelTabCella


    ' Prepara tabella 
    t = New RelETabella(orel.Relazione)

    ' Riga titoli
    r0 = New RelTabRiga(t)
    c0 = New RelTabCella(r0)
    c0.StileCrea()
    ' Grey background marks header cells; StileCrea is called before Stile is set, as in every
    ' header cell of these tables.
    c0.Stile.SfoColore = Drawing.Color.LightGray
    c0.Inserisci("Prova CPT (Cone Penetration Test) - ")

    c0.Inserisci("Correlazioni q")
    c0.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
    c0.Inserisci(" - ")
    c0.Inserisci("V")
    c0.Inserisci("s", RelStileTes.RelPosTesto.Pedice)
    c0.Inserisci(" ")
    c0.Inserisci(UMisGrandezza.Velocita, orel.UMSistema, umopz.OpzioniSimbolo)

    ' Numerosita
    If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
      c0.ACapo()
      c0.Inserisci(String.Format("Numerosità campionaria = {0} ", r.Numerosita))
      ' Treated as a large sample when the option says so outright, or when it is undecided and
      ' the count is strictly above the threshold. With a threshold of 30, for example, 45
      ' readings count as large and exactly 30 as scarce.
      If opz.OpzioniStatistica.ApproccioStatisticoNumerosita = GeoInterpretazione.MetodoStatisticoNumerosita.Numeroso OrElse _
          ((opz.OpzioniStatistica.ApproccioStatisticoNumerosita = GeoInterpretazione.MetodoStatisticoNumerosita.Indefinito) AndAlso _
           (r.Numerosita > opz.OpzioniStatistica.ApproccioStatisticoNumerositaDiscriminante)) Then
        c0.Inserisci("(analisi statistica con campione numeroso)")
      Else
        c0.Inserisci("(analisi statistica con campione scarso)")
      End If
      ' The title spans all value columns. With statistics on there are seven: reference, q, Vs
      ' min, max, mean, k05 and k95. Without them the two characteristic columns are dropped,
      ' leaving five.
      c0.IntervalloColonne = 7
    Else
      c0.IntervalloColonne = 5
    End If

    ' Riga titoli meno importanti
    RelazioneCalcoloVsRigaTitoli(t, cpt.DatiStrumento.TipoPunta, opz, orel)

    ' Valori
    RelazioneCalcoloVsRigheValori(t, opz, r, orel)

  End Sub

  ''' <summary>Tabella Vs per un intervallo di misure CPT</summary>
  Private Sub TabellaVs(ByVal str As IGeoSondaggioVerticale, ByVal cpt As IGeoProvaCPT, _
                        ByVal i0_cpt As Integer, ByVal i1_cpt As Integer, _
                        ByVal opz As GeoInterpretazione.OpzCalcoloCpt, ByVal orel As GeoInterpretazione.OpzRelazione)

    Dim k As Integer, j As Integer
    Dim umopz As UMis.OpzTesto = UMis.OpzTesto.Predefinito
    Dim mv() As Geo.CptCorrelazioneVs


    ' Preparazione
    mv = ElencoMetodiAttivi()


    ' Prepara tabella
    Dim t As RelETabella
    Dim r0 As RelTabRiga
    Dim c0 As RelTabCella
    t = New RelETabella(orel.Relazione)

    ' Riga titoli
    r0 = New RelTabRiga(t)
    c0 = New RelTabCella(r0)
    c0.StileCrea()
    c0.Stile.SfoColore = Drawing.Color.LightGray

    ' The fixed columns are depth, effective stress and qc, plus qt for a piezocone with a qc
    ' correction selected. For example, a piezocone with correction and one active method spans 4
    ' + 1 = 5. The same test is repeated for every row so the rows stay aligned with this span.
    If cpt.DatiStrumento.TipoPunta = Geo.CptTipoPunta.Piezocono AndAlso opz.MetCorrezioneQc <> Geo.CptuCorrezioneQc.Nessuno Then
      c0.IntervalloColonne = 4 + mv.Length
    Else
      c0.IntervalloColonne = 3 + mv.Length
    End If

    c0.Inserisci("Prova CPT (Cone Penetration Test) - ")

    c0.Inserisci("Correlazioni q")
    c0.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
    c0.Inserisci(" - ")
    c0.Inserisci("V")
    c0.Inserisci("s", RelStileTes.RelPosTesto.Pedice)
    c0.Inserisci(" ")
    c0.Inserisci(UMisGrandezza.Velocita, orel.UMSistema, umopz.OpzioniSimbolo)

    ' Riga titoli meno importanti
    r0 = New RelTabRiga(t)
    c0 = New RelTabCella(r0)
    c0.StileCrea()
    c0.Stile.SfoColore = Drawing.Color.LightGray
    c0.Inserisci("z")
    c0 = New RelTabCella(r0)
    c0.StileCrea()
    c0.Stile.SfoColore = Drawing.Color.LightGray
    c0.Inserisci("s", RelStileTes.RelCarTipo.Greco)
    c0.Inserisci("'")
    c0.Inserisci("v0", RelStileTes.RelPosTesto.Pedice)
    c0 = New RelTabCella(r0)
    c0.StileCrea()
    c0.Stile.SfoColore = Drawing.Color.LightGray
    c0.Inserisci("q")
    c0.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
    If cpt.DatiStrumento.TipoPunta = Geo.CptTipoPunta.Piezocono AndAlso opz.MetCorrezioneQc <> Geo.CptuCorrezioneQc.Nessuno Then
      c0 = New RelTabCella(r0)
      c0.StileCrea()
      c0.Stile.SfoColore = Drawing.Color.LightGray
      c0.Inserisci("q")
      c0.Inserisci("t", RelStileTes.RelPosTesto.Pedice)
    End If
    For k = 0 To mv.Length - 1
      c0 = New RelTabCella(r0)
      c0.StileCrea()
      c0.Stile.SfoColore = Drawing.Color.LightGray
      c0.Inserisci(GeoInterpretazione.CptVsSimbolo(mv(k)))
    Next

    ' Riga tipi di unita di misura
    r0 = New RelTabRiga(t)
    c0 = New RelTabCella(r0)
    c0.StileCrea()
    c0.Stile.SfoColore = Drawing.Color.LightGray
    ' The units row mirrors the columns: a depth unit, then a stress unit for effective stress, qc
    ' and the optional qt, then a velocity unit for each method.
    c0.Inserisci(UMisConvenzioni.Tipologia.MDis_Profondita, orel.UMConvenzioni, umopz.OpzioniSimbolo)
    c0 = New RelTabCella(r0)
    c0.StileCrea()
    c0.Stile.SfoColore = Drawing.Color.LightGray
    c0.Inserisci(UMisConvenzioni.Tipologia.MPre_Tensione, orel.UMConvenzioni, umopz.OpzioniSimbolo)
    c0 = New RelTabCella(r0)
    c0.StileCrea()
    c0.Stile.SfoColore = Drawing.Color.LightGray
    c0.Inserisci(UMisConvenzioni.Tipologia.MPre_Tensione, orel.UMConvenzioni, umopz.OpzioniSimbolo)
    If cpt.DatiStrumento.TipoPunta = Geo.CptTipoPunta.Piezocono AndAlso opz.MetCorrezioneQc <> Geo.CptuCorrezioneQc.Nessuno Then
      c0 = New RelTabCella(r0)
      c0.StileCrea()
      c0.Stile.SfoColore = Drawing.Color.LightGray
      c0.Inserisci(UMisConvenzioni.Tipologia.MPre_Tensione, orel.UMConvenzioni, umopz.OpzioniSimbolo)
    End If
    For j = 0 To mv.Length - 1
      c0 = New RelTabCella(r0)
      c0.StileCrea()
      c0.Stile.SfoColore = Drawing.Color.LightGray
      c0.Inserisci(UMisGrandezza.Velocita, orel.UMSistema, umopz.OpzioniSimbolo)
    Next

    ' Corpo della tabella
    For i As Integer = i0_cpt To i1_cpt
      Dim qc, qt, v As Double
      Dim gt As Double
      Dim x As GeoTerreno

      ' Riga valori
      r0 = New RelTabRiga(t)
      c0 = New RelTabCella(r0)
      ' cpt(i) serves as the reading's depth, both here and for the stress and stratum lookups
      ' below.
      c0.Inserisci(cpt(i), UMisConvenzioni.Tipologia.MDis_Profondita, orel.UMConvenzioni, umopz.OpzioniNumero)
      c0 = New RelTabCella(r0)
      c0.Inserisci(str.TensSigma1v(cpt(i)), UMisConvenzioni.Tipologia.MPre_Tensione, orel.UMConvenzioni, umopz.OpzioniNumero)
      qc = GeoInterpretazione.CalcolaQc(str, cpt, i, opz)
      qt = GeoInterpretazione.CalcolaQt(str, cpt, i, opz)
      ' For a piezocone with correction, the qc column shows Geo.QcInd for the reading and the qt
      ' column shows the CalcolaQc value. Otherwise the single column shows CalcolaQc.
      If cpt.DatiStrumento.TipoPunta = Geo.CptTipoPunta.Piezocono AndAlso opz.MetCorrezioneQc <> Geo.CptuCorrezioneQc.Nessuno Then
        c0 = New RelTabCella(r0)
        c0.Inserisci(Geo.QcInd(cpt, i), UMisConvenzioni.Tipologia.MPre_Tensione, orel.UMConvenzioni, umopz.OpzioniNumero)
        c0 = New RelTabCella(r0)
        c0.Inserisci(qc, UMisConvenzioni.Tipologia.MPre_Tensione, orel.UMConvenzioni, umopz.OpzioniNumero)
      Else
        c0 = New RelTabCella(r0)
        c0.Inserisci(qc, UMisConvenzioni.Tipologia.MPre_Tensione, orel.UMConvenzioni, umopz.OpzioniNumero)
      End If
      For j = 0 To mv.Length - 1

        ' Reset for each method, so a correlation with no Case below prints 0 rather than the
        ' previous method's value.
        v = 0
        Select Case mv(j)

          Case Geo.CptCorrelazioneVs.RixStokoe92
            ' Unit weight comes from the stratum found at this reading's depth. If none is found,
            ' gt stays 0 and is still passed to the correlation. This matches the single-reading
            ' CalcolaVs of GeoIntCptVs.
            x = Geo.StratoQuota(str, cpt(i))
            gt = 0
            If x IsNot Nothing Then gt = x.Gt
            v = GeoInterpretazione.CptVsRixStokoe92(qc, gt, str.TensSigma1v(cpt(i)))

        End Select

        c0 = New RelTabCella(r0)
        c0.Inserisci(v, UMisGrandezza.Velocita, orel.UMSistema, umopz.OpzioniNumero)
      Next
    Next

    ' Nota
    r0 = New RelTabRiga(t)
    c0 = New RelTabCella(r0)
    c0.StileCrea()
    c0.Stile.SfoColore = Drawing.Color.LightGray
    If cpt.DatiStrumento.TipoPunta = Geo.CptTipoPunta.Piezocono AndAlso opz.MetCorrezioneQc <> Geo.CptuCorrezioneQc.Nessuno Then
      c0.IntervalloColonne = 4 + mv.Length
    Else
      c0.IntervalloColonne = 3 + mv.Length
    End If
    For j = 0 To mv.Length - 1
      ' A separator goes before every entry but the first, so two methods read "A = name1; B =
      ' name2".
      If j > 0 Then c0.Inserisci("; ")
      c0.Inserisci(GeoInterpretazione.CptVsSimbolo(mv(j)))
      c0.Inserisci(" = ")
      c0.Inserisci(GeoInterpretazione.CptVsNome(mv(j)))
    Next

  End Sub

  ''' <summary>Riga delle intestazioni secondarie dele relazione</summary>
  Private Sub RelazioneCalcoloVsRigaTitoli(ByVal rtab As RelETabella, ByVal tp As Geo.CptTipoPunta, _
                                           ByVal opz As GeoInterpretazione.OpzCalcolo, _
                                           ByVal orel As GeoInterpretazione.OpzRelazione)

    Dim umopz As UMis.OpzTesto = UMis.OpzTesto.Predefinito
    Dim c0 As RelTabCella, r0 As New RelTabRiga(rtab)


    ' Riferimento
    c0 = New RelTabCella(r0)
    c0.StileCrea()
    c0.Stile.SfoColore = Drawing.Color.LightGray
    c0.Inserisci("Riferimento")

    ' Qc
    c0 = New RelTabCella(r0)
    c0.StileCrea()
    c0.Stile.SfoColore = Drawing.Color.LightGray
    c0.Inserisci("q")
    ' The label follows the same tip and correction test as the per-reading table; the value under
    ' it is r.Qc, the mean of CalcolaQc over the stratum's readings.
    If tp = Geo.CptTipoPunta.Piezocono AndAlso opz.OpzioniCpt.MetCorrezioneQc <> Geo.CptuCorrezioneQc.Nessuno Then
      c0.Inserisci("t,med", RelStileTes.RelPosTesto.Pedice)
    Else
      c0.Inserisci("c,med", RelStileTes.RelPosTesto.Pedice)
    End If
    c0.Inserisci(" ")
    c0.Inserisci(UMisConvenzioni.Tipologia.MPre_Tensione, orel.UMConvenzioni, umopz.OpzioniSimbolo)

    ' Vs
    c0 = New RelTabCella(r0)
    c0.StileCrea()
    c0.Stile.SfoColore = Drawing.Color.LightGray
    c0.Inserisci("V")
    c0.Inserisci("s", RelStileTes.RelPosTesto.Pedice)
    c0.Inserisci(",min", RelStileTes.RelPosTesto.Pedice)

    c0 = New RelTabCella(r0)
    c0.StileCrea()
    c0.Stile.SfoColore = Drawing.Color.LightGray
    c0.Inserisci("V")
    c0.Inserisci("s", RelStileTes.RelPosTesto.Pedice)
    c0.Inserisci(",max", RelStileTes.RelPosTesto.Pedice)

    c0 = New RelTabCella(r0)
    c0.StileCrea()
    c0.Stile.SfoColore = Drawing.Color.LightGray
    c0.Inserisci("V")
    c0.Inserisci("s", RelStileTes.RelPosTesto.Pedice)
    c0.Inserisci(",med", RelStileTes.RelPosTesto.Pedice)

    ' The k05 and k95 headers appear only when a statistical approach is set. The same test in
    ' RelazioneCalcoloVs and RelazioneCalcoloVsRigheValori keeps the title span, headers and rows
    ' at the same column count.
    If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
      c0 = New RelTabCella(r0)
      c0.StileCrea()
      c0.Stile.SfoColore = Drawing.Color.LightGray
      c0.Inserisci("V")
      c0.Inserisci("s", RelStileTes.RelPosTesto.Pedice)
      c0.Inserisci(",k,05", RelStileTes.RelPosTesto.Pedice)

      c0 = New RelTabCella(r0)
      c0.StileCrea()
      c0.Stile.SfoColore = Drawing.Color.LightGray
      c0.Inserisci("V")
      c0.Inserisci("s", RelStileTes.RelPosTesto.Pedice)
      c0.Inserisci(",k,95", RelStileTes.RelPosTesto.Pedice)
    End If

  End Sub

  ''' <summary>Righe dei risultati dell'interpretazione per una quota della prova CPT</summary>
  Private Sub RelazioneCalcoloVsRigheValori(ByVal rtab As RelETabella, _
                                            ByVal opz As GeoInterpretazione.OpzCalcolo, _
                                            ByVal r As GeoIntCptVs.Risultati, _
                                            ByVal orel As GeoInterpretazione.OpzRelazione)
    Dim mv() As Geo.CptCorrelazioneVs
    Dim c0 As RelTabCella, r0 As RelTabRiga
    Dim umopz As UMis.OpzTesto = UMis.OpzTesto.Predefinito


    ' Elenca metodi di calcolo attivi
    mv = ElencoMetodiAttivi()


    ' Descrizione di ciascun metodo di calcolo 
    For i As Integer = 0 To mv.Length - 1

      r0 = New RelTabRiga(rtab)

      ' Nome del metodo (correlazione qc-Vs)
      c0 = New RelTabCella(r0)
      c0.Inserisci(GeoInterpretazione.CptVsNome(mv(i)))

      ' Qc
      c0 = New RelTabCella(r0)
      c0.Inserisci(r.Qc(mv(i)), UMisConvenzioni.Tipologia.MPre_Tensione, orel.UMConvenzioni, umopz.OpzioniNumero)

      ' Vs,min
      c0 = New RelTabCella(r0)
      c0.Inserisci(r.IndiciStatistici(mv(i)).IndiciPosizione.Minimo, UMisGrandezza.Velocita, orel.UMSistema, umopz.OpzioniNumero)

      ' Vs,max
      c0 = New RelTabCella(r0)
      c0.Inserisci(r.IndiciStatistici(mv(i)).IndiciPosizione.Massimo, UMisGrandezza.Velocita, orel.UMSistema, umopz.OpzioniNumero)

      ' Vs,med
      c0 = New RelTabCella(r0)
      c0.Inserisci(r.IndiciStatistici(mv(i)).IndiciPosizione.MediaAritmetica, UMisGrandezza.Velocita, orel.UMSistema, umopz.OpzioniNumero)

      If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then

        ' Vs,k05
        c0 = New RelTabCella(r0)
        c0.Inserisci(r.Caratteristico05(mv(i)), UMisGrandezza.Velocita, orel.UMSistema, umopz.OpzioniNumero)

        ' Vs,k95
        c0 = New RelTabCella(r0)
        c0.Inserisci(r.Caratteristico95(mv(i)), UMisGrandezza.Velocita, orel.UMSistema, umopz.OpzioniNumero)
      End If

    Next

    ' Valore riassuntivo calcolato su tutti i metodi
    If mv.Length > 1 Then

      ' Valore medio
      r0 = New RelTabRiga(rtab)
      c0 = New RelTabCella(r0)
      c0.Inserisci("Valore medio (tra le correlazioni)")
      If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
        ' The label spans up to the first summarised value. It spans 5 columns (reference to Vs
        ' mean) when k05 and k95 follow, or 4 (reference to Vs max) when only the mean follows
        ' under the Vs mean column, so the row totals 7 or 5.
        c0.IntervalloColonne = 5
      Else
        c0.IntervalloColonne = 4
      End If
      If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
        c0 = New RelTabCella(r0)
        ' Medio averages over the active methods: k05 values of 180 and 220 give 200.
        c0.Inserisci(r.Caratteristico05(GeoInterpretazione.MetodoSceltaValore.Medio), UMisGrandezza.Velocita, orel.UMSistema, umopz.OpzioniNumero, New RelStileTes(False, True))
        c0 = New RelTabCella(r0)
        c0.Inserisci(r.Caratteristico95(GeoInterpretazione.MetodoSceltaValore.Medio), UMisGrandezza.Velocita, orel.UMSistema, umopz.OpzioniNumero, New RelStileTes(False, True))
      Else
        c0 = New RelTabCella(r0)
        c0.Inserisci(r.MediaAritmetica(GeoInterpretazione.MetodoSceltaValore.Medio), UMisGrandezza.Velocita, orel.UMSistema, umopz.OpzioniNumero, New RelStileTes(False, True))
      End If

      ' Valore più cautelativo
      r0 = New RelTabRiga(rtab)
      c0 = New RelTabCella(r0)
      c0.Inserisci("Valore più cautelativo (tra le correlazioni)")
      If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
        c0.IntervalloColonne = 5
      Else
        c0.IntervalloColonne = 4
      End If
      If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
        c0 = New RelTabCella(r0)
        ' PiuSevero takes the minimum k05 and the maximum k95 across methods, and the smallest
        ' mean when statistics are off. For example, k05 values of 180 and 220 give 180.
        c0.Inserisci(r.Caratteristico05(GeoInterpretazione.MetodoSceltaValore.PiuSevero), UMisGrandezza.Velocita, orel.UMSistema, umopz.OpzioniNumero, New RelStileTes(False, True))
        c0 = New RelTabCella(r0)
        c0.Inserisci(r.Caratteristico95(GeoInterpretazione.MetodoSceltaValore.PiuSevero), UMisGrandezza.Velocita, orel.UMSistema, umopz.OpzioniNumero, New RelStileTes(False, True))
      Else
        c0 = New RelTabCella(r0)
        c0.Inserisci(r.MediaAritmetica(GeoInterpretazione.MetodoSceltaValore.PiuSevero), UMisGrandezza.Velocita, orel.UMSistema, umopz.OpzioniNumero, New RelStileTes(False, True))
      End If

    End If


  End Sub

End Class
