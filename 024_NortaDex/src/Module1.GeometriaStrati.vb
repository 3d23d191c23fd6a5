Imports MideVan

'-----------------------------------------------------------
' Dati di esempio, geometria di strati e falda, gestione di strati, carichi e interventi
'-----------------------------------------------------------
Partial Public Module Module1

#Region "Dati di esempio e livelli"
    ''' <summary>
    ''' Progetto nuovo: un pendio di un solo terreno alto 10 m con scarpata 3:2, nessuna falda, il
    ''' carico segnaposto non attivo, la maglia dei centri sopra la scarpata; nessun risultato.
    ''' </summary>
    Public Sub GeneraDatiEsempio()
        Dim i As Integer
        CancellaRisultati(True)
        gp_calces = False
        gp_selez = False
        gp_titolo = String.Empty : gp_commit = String.Empty : gp_locali = String.Empty : gp_proget = String.Empty
        gp_norma = Norma.nessuna
        gp_attsis = False : gp_kh = 0 : gp_kv = 0
        gp_fellen = True : gp_bishop = True
        gp_janbus = False : gp_janbuc = False : gp_morpri = False : gp_spence = False : gp_sarma = False
        gp_metodo = MetodiStrisce.fellenius
        gp_attcar = True : gp_attfal = True : gp_attint = True : gp_attgra = True : gp_attrin = True

        ' terreni
        gp_numter = 1
        For i = 0 To MAXTER
            gp_nomter(i) = String.Empty
            gp_colore(i) = Color.FromArgb(255, 200, 170, 110)
            gp_punret(i) = 0
            gp_gamter(i) = 19
            gp_gamsat(i) = 20
            gp_coeter(i) = 10
            gp_fiater(i) = 28
            gp_cunter(i) = 50
            gp_nondre(i) = False
        Next
        gp_nomter(0) = "Terreno 1"

        ' strati: uno, da (0;0) a (60;20), scarpata tra x = 20 e x = 35
        RipristinaStrati()
        gp_numstra = 1
        Dim xs() As Double = {0, 60, 60, 35, 20, 0}
        Dim ys() As Double = {0, 0, 10, 10, 20, 20}
        gp_punstr(0) = xs.Length
        For i = 0 To xs.Length - 1
            gp_xistra(i, 0) = xs(i)
            gp_yistra(i, 0) = ys(i)
        Next
        gp_terstr(0) = 0
        gp_nomstr(0) = "Strato 1"
        gp_npfalda = 0
        gp_profil = InserimStrati.disegno

        ' carichi: il solo segnaposto non attivo
        gp_numcar = 1
        gp_carsel = 0
        gp_caratt(0) = False
        gp_nomcar(0) = "Carico 1"
        gp_colcar(0) = Color.Coral
        gp_tipcar(0) = 1
        gp_durcar(0) = DurataCarico.permanente
        gp_xinizi(0) = 10.0
        gp_xfinal(0) = 20.0
        gp_qinizi(0) = 1.0
        gp_qfinal(0) = 1.2
        gp_inserx(0) = 1
        gp_insery(0) = 0
        gp_yinizi(0) = 50.0
        gp_yfinal(0) = 50.0
        gp_dircar(0) = DirezCarico.normale
        gp_inccar(0) = 30.0

        ' interventi: un tipo per genere, nessuno posto
        gp_nmur = 0 : gp_ngra = 0 : gp_ntir = 0 : gp_nter = 0 : gp_npal = 0 : gp_nrin = 0
        gp_numtmu = 1 : gp_murnom(0) = "Muro 1" : gp_murbas(0) = 2 : gp_muralt(0) = 3 : gp_murtes(0) = 0.5 : gp_murgam(0) = 25
        gp_numtgr = 1 : gp_granom(0) = "Gradonatura 1" : gp_granum(0) = 2 : gp_grapda(0) = 2 : gp_graalz(0) = 1.5
        gp_numtti = 1 : gp_tirnom(0) = "Tirante 1" : gp_tirinc(0) = 20 : gp_tirlib(0) = 10 : gp_tirbul(0) = 8 : gp_tirdia(0) = 0.15
        gp_tirtir(0) = 200 : gp_tirint(0) = 2 : gp_tirare(0) = 8.4 : gp_tirsig(0) = 900 : gp_tiradr(0) = 150
        gp_numtte = 1 : gp_ternom(0) = "Terra rinforzata 1" : gp_terlar(0) = 4 : gp_teralt(0) = 4 : gp_ternli(0) = 6
        gp_terres(0) = 40 : gp_tergam(0) = 19 : gp_terfia(0) = 32
        gp_numtpa = 1 : gp_palnom(0) = "Palificata 1" : gp_pallun(0) = 12 : gp_palint(0) = 1.5 : gp_paldia(0) = 0.6
        gp_rstagu(0) = 0 : gp_rsmomu(0) = 0 : gp_rstagv(0) = 300 : gp_rsmomv(0) = 400
        gp_numtri = 1 : gp_rinnom(0) = "Rinterro 1" : gp_rinlar(0) = 4 : gp_rinalt(0) = 2 : gp_rinsca(0) = 33.7 : gp_rinter(0) = 0

        ' superfici: circolari, maglia di 6 x 6 centri sopra la scarpata, raggi da 15 m
        gp_suprot = SuperficiRottura.circolare
        gp_supcir = SuperficiCircolari.generica
        gp_nstrisce = 30
        gp_xorigi = 30 : gp_yorigi = 22 : gp_xpasso = 2 : gp_ypasso = 2 : gp_xnum = 5 : gp_ynum = 5 : gp_rotcent = 0
        gp_raggio = 12 : gp_raginc = 2 : gp_ragninc = 6 : gp_tiprag = RaggioRotondo.incrementale
        gp_x1punt = 10 : gp_y1punt = 20 : gp_x2punt = 50 : gp_y2punt = 10
        gp_segnum = 0 : gp_segmtg = False
        gp_insnpu = InserimStrati.disegno
        gp_ntrasl = 0 : gp_dxtras = 0 : gp_dytras = -1
        gp_filmin = 0 : gp_filmax = 1000

        ' disegno e limiti
        gp_hcoor_aut = True : gp_hcoord = 0.3
        gp_col_scritic = Color.Red : gp_col_scritik = Color.Green
        gp_col_strisce = Color.Blue : gp_col_superfi = Color.Gray
        gp_spe_scritic = 0.5F : gp_spe_strisce = 0.2F : gp_spe_superfi = 0.1F
        gp_minx = 0 : gp_maxx = 60 : gp_miny = 0 : gp_maxy = 30
        gp_originx = 0 : gp_originy = 0 : gp_pasgrx = 1 : gp_pasgry = 1
        ControllaOrientamentoProfilo()

        g_dp.NomeFile = g_dp.NomeNuovoFile
        g_dp.DatiModificati = False
    End Sub

    ''' <summary>Azzera tutti gli strati.</summary>
    Private Sub RipristinaStrati()
        gp_numstra = 0
        For i As Integer = 0 To MAXSTR
            gp_punstr(i) = 0
            gp_terstr(i) = 0
            gp_nomstr(i) = String.Empty
        Next
    End Sub

    ''' <summary>
    ''' Livelli del disegno del pendio. I livelli degli oggetti che si cercano col mouse
    ''' (strati, carichi, interventi) sono leggibili e intrappolabili.
    ''' </summary>
    Public Sub CadCreaLayer(ByVal dis As ICadDisegno)
        Dim nomi() As String = {"Assi", "Limiti", "Strati", "Falda", "Info", "Carichi", "Muri", "Gradoni", "Tiranti", "Terre", _
                                "Paratie", "Rinterri", "SegmentoTg", "Punti", "MagliaCentri", "Superfici", "SuperficiFS", "FS", _
                                "Strisce", "Arco", "Raggi", "StrisciaEvidenziata", "Centro", "ScalaColori", "Temporaneo", "Temporaneo2"}
        For Each n As String In nomi
            If Not dis.Livelli.Contiene(n) Then dis.Livelli.Crea(n)
        Next
        dis.Livelli.Attiva("Strati")
    End Sub
#End Region

#Region "Geometria"
    ''' <summary>Limiti degli strati e della falda; senza strati quelli del pendio (gp_minx...).</summary>
    Public Sub CalcolaLimiti(ByRef xmin As Double, ByRef ymin As Double, ByRef xmax As Double, ByRef ymax As Double)
        xmin = Double.MaxValue : ymin = Double.MaxValue
        xmax = Double.MinValue : ymax = Double.MinValue
        For i As Integer = 0 To gp_numstra - 1
            For j As Integer = 0 To gp_punstr(i) - 1
                xmin = Math.Min(xmin, gp_xistra(j, i)) : xmax = Math.Max(xmax, gp_xistra(j, i))
                ymin = Math.Min(ymin, gp_yistra(j, i)) : ymax = Math.Max(ymax, gp_yistra(j, i))
            Next
        Next
        For j As Integer = 0 To gp_npfalda - 1
            xmin = Math.Min(xmin, gp_xfalda(j)) : xmax = Math.Max(xmax, gp_xfalda(j))
            ymin = Math.Min(ymin, gp_yfalda(j)) : ymax = Math.Max(ymax, gp_yfalda(j))
        Next
        If xmin > xmax Then
            xmin = gp_minx : xmax = gp_maxx : ymin = gp_miny : ymax = gp_maxy
        End If
        If xmax - xmin <= 0 Then xmax = xmin + 1
        If ymax - ymin <= 0 Then ymax = ymin + 1
    End Sub

    ''' <summary>Scala (metri per millimetro di foglio) con cui la sezione sta in un foglio largo lar e alto alt mm.</summary>
    Public Function ScalaDisegnoStrati(ByVal lar As Double, ByVal alt As Double) As Double
        Dim xmin, ymin, xmax, ymax As Double
        CalcolaLimiti(xmin, ymin, xmax, ymax)
        Return Math.Max((xmax - xmin) / Math.Max(lar, 1), (ymax - ymin) / Math.Max(alt, 1)) * 1.2
    End Function

    ''' <summary>Scala con cui la sezione sta nell'area dimens (pixel) della finestra.</summary>
    Public Function ScalaDisegnoStrati(ByVal dimens As Size, ByVal gr As Graphics) As Double
        Return ScalaDisegnoStrati(dimens.Width * 25.4 / gr.DpiX, dimens.Height * 25.4 / gr.DpiY)
    End Function

    Public Function CreaPoligonoDelloStrato(ByVal i As Integer) As G2dPoligono
        Dim pol As New G2dPoligono
        For j As Integer = 0 To gp_punstr(i) - 1
            pol.Aggiungi(gp_xistra(j, i), gp_yistra(j, i))
        Next
        Return pol
    End Function

    Public Function CreaPoligonoDellaFalda() As G2dPoligono
        Dim pol As New G2dPoligono
        For j As Integer = 0 To gp_npfalda - 1
            pol.Aggiungi(gp_xfalda(j), gp_yfalda(j))
        Next
        Return pol
    End Function

    ''' <summary>Vero quando p è dentro il poligono o più vicino di toll al suo contorno.</summary>
    Private Function PuntoEntroPoligono(ByVal pol As G2dPoligono, ByVal p As G2dPunto, ByVal toll As Double) As Boolean
        If pol.NumVertici < 3 Then Return False
        If pol.Contiene(p) Then Return True
        For j As Integer = 0 To pol.NumVertici - 1
            If G2d.DistanzaPuntoSegmento(p, pol(j), pol((j + 1) Mod pol.NumVertici)) <= toll Then Return True
        Next
        Return False
    End Function

    Public Function PuntoEntroStrato(ByVal p As G2dPunto, ByVal istr As Integer, ByVal toll As Double) As Boolean
        Return PuntoEntroPoligono(CreaPoligonoDelloStrato(istr), p, toll)
    End Function

    Public Function PuntoEntroStrati(ByVal x As Double, ByVal y As Double) As Boolean
        Return TrovaStrato(x, y, 0) >= 0
    End Function

    Public Function PuntoEntroFalda(ByVal p As G2dPunto, ByVal toll As Double) As Boolean
        Return gp_npfalda >= 3 AndAlso PuntoEntroPoligono(CreaPoligonoDellaFalda(), p, toll)
    End Function

    ''' <summary>Primo strato che contiene il punto (entro toll), -1 se nessuno.</summary>
    Public Function TrovaStrato(ByVal x As Double, ByVal y As Double, ByVal toll As Double) As Integer
        Dim p As New G2dPunto(x, y)
        For i As Integer = 0 To gp_numstra - 1
            If PuntoEntroStrato(p, i, toll) Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Strato a cui appartiene il punto (istr, -1 fuori dalla stratigrafia) e quanti degli nstr
    ''' strati lo contengono (più di uno sui contorni comuni).
    ''' </summary>
    Public Sub TrovaStratoDiCompetenza(ByVal x As Double, ByVal y As Double, ByVal nstr As Integer, ByRef istr As Integer, ByRef ntrov As Integer)
        Dim p As New G2dPunto(x, y)
        istr = -1
        ntrov = 0
        For i As Integer = 0 To nstr - 1
            If PuntoEntroStrato(p, i, 0.000001) Then
                If istr < 0 Then istr = i
                ntrov += 1
            End If
        Next
    End Sub

    ''' <summary>Quota più alta dei contorni dei poligoni sulla verticale x; NegativeInfinity se nessuno la attraversa.</summary>
    Private Function QuotaMassima(ByVal xs(,) As Double, ByVal ys(,) As Double, ByVal np() As Integer, ByVal n As Integer, ByVal x As Double) As Double
        Dim ym As Double = Double.NegativeInfinity
        For i As Integer = 0 To n - 1
            For j As Integer = 0 To np(i) - 1
                Dim k As Integer = (j + 1) Mod np(i)
                Dim xa As Double = xs(j, i), xb As Double = xs(k, i)
                If x < Math.Min(xa, xb) OrElse x > Math.Max(xa, xb) Then Continue For
                If xa = xb Then
                    ym = Math.Max(ym, Math.Max(ys(j, i), ys(k, i)))
                Else
                    ym = Math.Max(ym, ys(j, i) + (ys(k, i) - ys(j, i)) * (x - xa) / (xb - xa))
                End If
            Next
        Next
        Return ym
    End Function

    ''' <summary>Quota del piano campagna (la più alta degli strati) in x; PositiveInfinity dove non ci sono strati.</summary>
    Public Function TrovaySuperiore(ByVal x As Double) As Double
        Dim y As Double = QuotaMassima(gp_xistra, gp_yistra, gp_punstr, gp_numstra, x)
        If Double.IsNegativeInfinity(y) Then Return Double.PositiveInfinity
        Return y
    End Function

    ''' <summary>Quota della superficie della falda in x; NegativeInfinity dove non c'è falda.</summary>
    Public Function QuotaFalda(ByVal x As Double) As Double
        If gp_npfalda < 3 Then Return Double.NegativeInfinity
        Dim xs(MAXPUN, 0) As Double, ys(MAXPUN, 0) As Double
        For j As Integer = 0 To gp_npfalda - 1
            xs(j, 0) = gp_xfalda(j) : ys(j, 0) = gp_yfalda(j)
        Next
        Return QuotaMassima(xs, ys, New Integer() {gp_npfalda}, 1, x)
    End Function

    ''' <summary>Ascissa riportata entro gli strati: x fuori dalla sezione diventa il limite più vicino.</summary>
    Public Function Correggix(ByVal x As Double, ByVal y As Double) As Double
        Dim xmin, ymin, xmax, ymax As Double
        CalcolaLimiti(xmin, ymin, xmax, ymax)
        Return Math.Max(xmin, Math.Min(xmax, x))
    End Function

    ''' <summary>
    ''' Profilo del piano campagna da sinistra a destra: un punto per ascissa dei vertici degli
    ''' strati, due dove il profilo ha un gradino verticale.
    ''' </summary>
    Public Function ProfiloTerreno() As G2dInsPunti
        Dim xs As New List(Of Double)
        For i As Integer = 0 To gp_numstra - 1
            For j As Integer = 0 To gp_punstr(i) - 1
                xs.Add(gp_xistra(j, i))
            Next
        Next
        xs.Sort()
        Dim pro As New G2dInsPunti
        Const EPS As Double = 0.0000001
        For k As Integer = 0 To xs.Count - 1
            If k > 0 AndAlso xs(k) - xs(k - 1) < EPS Then Continue For
            Dim x As Double = xs(k)
            Dim ys As Double = If(k > 0, TrovaySuperiore(x - EPS), Double.PositiveInfinity)
            Dim yd As Double = If(k < xs.Count - 1, TrovaySuperiore(x + EPS), Double.PositiveInfinity)
            If Double.IsInfinity(ys) Then ys = TrovaySuperiore(x)
            If Double.IsInfinity(yd) Then yd = TrovaySuperiore(x)
            If Math.Abs(yd - ys) > 0.0001 Then
                pro.Aggiungi(New G2dPunto(x, ys))
                pro.Aggiungi(New G2dPunto(x, yd))
            Else
                pro.Aggiungi(New G2dPunto(x, TrovaySuperiore(x)))
            End If
        Next
        Return pro
    End Function

    ''' <summary>Vertici del piano campagna strettamente tra x0 e x1, nell'ordine da x0 a x1.</summary>
    Public Function TrovaPuntiSuperiori(ByVal x0 As Double, ByVal y0 As Double, ByVal x1 As Double, ByVal y1 As Double) As G2dInsPunti
        Dim pro As G2dInsPunti = ProfiloTerreno()
        Dim ris As New G2dInsPunti
        For k As Integer = 0 To pro.Numero - 1
            If pro(k).x > Math.Min(x0, x1) AndAlso pro(k).x < Math.Max(x0, x1) Then ris.Aggiungi(pro(k))
        Next
        If x0 > x1 Then
            Dim inv As New G2dInsPunti
            For k As Integer = ris.Numero - 1 To 0 Step -1
                inv.Aggiungi(ris(k))
            Next
            ris = inv
        End If
        Return ris
    End Function

    ''' <summary>
    ''' Verso del pendio: +1 quando il piano campagna scende verso le x crescenti (estremo sinistro
    ''' più alto del destro), -1 altrimenti.
    ''' </summary>
    Public Sub ControllaOrientamentoProfilo()
        Dim pro As G2dInsPunti = ProfiloTerreno()
        If pro.Numero < 2 Then Exit Sub
        gp_verso = If(pro(0).y >= pro(pro.Numero - 1).y, 1, -1)
    End Sub
#End Region

#Region "Strati e falda"
    ''' <summary>Aggiunge lo strato di vertici pol (almeno 3); con controlla rifiuta i poligoni degeneri.</summary>
    Public Function AggiungiStrato(ByVal pol As G2dPoligono, ByVal controlla As Boolean) As Boolean
        If pol.NumVertici < 3 OrElse pol.NumVertici > MAXPUN + 1 OrElse gp_numstra > MAXSTR Then Return False
        If controlla AndAlso Math.Abs(pol.Area()) < 0.000001 Then Return False
        Dim i As Integer = gp_numstra
        gp_punstr(i) = pol.NumVertici
        For j As Integer = 0 To pol.NumVertici - 1
            gp_xistra(j, i) = pol(j).x
            gp_yistra(j, i) = pol(j).y
        Next
        gp_terstr(i) = 0
        gp_nomstr(i) = String.Format("Strato {0}", i + 1)
        gp_numstra += 1
        ControllaOrientamentoProfilo()
        Return True
    End Function

    ''' <summary>Inserisce il punto (x, y) nei lati degli strati che passano per esso; vero se almeno uno.</summary>
    Public Function AggiungiPuntoStrati(ByVal x As Double, ByVal y As Double) As Boolean
        Dim p As New G2dPunto(x, y)
        Dim fatto As Boolean = False
        For i As Integer = 0 To gp_numstra - 1
            If gp_punstr(i) > MAXPUN Then Continue For
            For j As Integer = 0 To gp_punstr(i) - 1
                Dim k As Integer = (j + 1) Mod gp_punstr(i)
                Dim a As New G2dPunto(gp_xistra(j, i), gp_yistra(j, i)), b As New G2dPunto(gp_xistra(k, i), gp_yistra(k, i))
                If G2d.DistanzaPuntoSegmento(p, a, b) > 0.05 OrElse p = a OrElse p = b Then Continue For
                For m As Integer = gp_punstr(i) To j + 2 Step -1
                    gp_xistra(m, i) = gp_xistra(m - 1, i)
                    gp_yistra(m, i) = gp_yistra(m - 1, i)
                Next
                gp_xistra(j + 1, i) = x
                gp_yistra(j + 1, i) = y
                gp_punstr(i) += 1
                fatto = True
                Exit For
            Next
        Next
        Return fatto
    End Function

    ''' <summary>Elimina dallo strato i vertici uguali al precedente.</summary>
    Public Sub CancellaPuntiUguali(ByVal istr As Integer)
        Dim j As Integer = 0
        Do While j < gp_punstr(istr) AndAlso gp_punstr(istr) > 1
            Dim k As Integer = (j + 1) Mod gp_punstr(istr)
            If Math.Abs(gp_xistra(j, istr) - gp_xistra(k, istr)) < 0.000001 AndAlso Math.Abs(gp_yistra(j, istr) - gp_yistra(k, istr)) < 0.000001 Then
                EliminaPuntoStrato(istr, k)
            Else
                j += 1
            End If
        Loop
    End Sub

    Public Sub EliminaPuntoStrato(ByVal istr As Integer, ByVal ipun As Integer)
        For j As Integer = ipun To gp_punstr(istr) - 2
            gp_xistra(j, istr) = gp_xistra(j + 1, istr)
            gp_yistra(j, istr) = gp_yistra(j + 1, istr)
        Next
        gp_punstr(istr) -= 1
    End Sub

    Public Sub EliminaStrato(ByVal istr As Integer)
        For i As Integer = istr To gp_numstra - 2
            gp_punstr(i) = gp_punstr(i + 1)
            gp_terstr(i) = gp_terstr(i + 1)
            gp_nomstr(i) = gp_nomstr(i + 1)
            For j As Integer = 0 To gp_punstr(i) - 1
                gp_xistra(j, i) = gp_xistra(j, i + 1)
                gp_yistra(j, i) = gp_yistra(j, i + 1)
            Next
        Next
        gp_numstra -= 1
        gp_punstr(gp_numstra) = 0
        ControllaOrientamentoProfilo()
    End Sub

    ''' <summary>La falda diventa il poligono pol (almeno 3 vertici).</summary>
    Public Function AggiungiFalda(ByVal pol As G2dPoligono, ByVal controlla As Boolean) As Boolean
        If pol.NumVertici < 3 OrElse pol.NumVertici > MAXPUN + 1 Then Return False
        If controlla AndAlso Math.Abs(pol.Area()) < 0.000001 Then Return False
        gp_npfalda = pol.NumVertici
        For j As Integer = 0 To pol.NumVertici - 1
            gp_xfalda(j) = pol(j).x
            gp_yfalda(j) = pol(j).y
        Next
        Return True
    End Function

    ''' <summary>
    ''' Vertici degli strati entro toll dal punto p, come coppie (vertice, strato), al massimo nmax;
    ''' con unostrato al più uno per strato.
    ''' </summary>
    Public Sub TrovaPuntoStrati(ByVal p As G2dPunto, ByVal ris As SDaTBuffer(Of GenCoppiaStr(Of Integer, Integer)), ByVal nmax As Integer, ByVal unostrato As Boolean, ByVal toll As Double)
        ris.Svuota()
        For i As Integer = 0 To gp_numstra - 1
            For j As Integer = 0 To gp_punstr(i) - 1
                If ris.Numero >= nmax Then Exit Sub
                If Math.Sqrt((gp_xistra(j, i) - p.x) ^ 2 + (gp_yistra(j, i) - p.y) ^ 2) <= toll Then
                    ris.Aggiungi(New GenCoppiaStr(Of Integer, Integer)(j, i))
                    If unostrato Then Exit For
                End If
            Next
        Next
    End Sub

    ''' <summary>Punti di riferimento degli interventi entro toll da p, come coppie (InsIntervento, indice).</summary>
    Public Sub TrovaPuntoInterventi(ByVal p As G2dPunto, ByVal ris As SDaTBuffer(Of GenCoppiaStr(Of Integer, Integer)), ByVal toll As Double)
        ris.Svuota()
        Dim n() As Integer = {gp_nmur, gp_ngra, gp_ntir, gp_nter, gp_npal}
        Dim xs()() As Double = {gp_xmur, gp_xgra, gp_xtir, gp_xter, gp_xpal}
        Dim ys()() As Double = {gp_ymur, gp_ygra, gp_ytir, gp_yter, gp_ypal}
        For k As Integer = 0 To 4
            For i As Integer = 0 To n(k) - 1
                If Math.Sqrt((xs(k)(i) - p.x) ^ 2 + (ys(k)(i) - p.y) ^ 2) <= toll Then
                    ris.Aggiungi(New GenCoppiaStr(Of Integer, Integer)(k, i))
                End If
            Next
        Next
    End Sub

    ''' <summary>Centro della maglia più vicino al punto (x, y).</summary>
    Public Function TrovaCentroVicino(ByVal x As Double, ByVal y As Double) As Integer
        Dim imin As Integer = 0
        Dim dmin As Double = Double.MaxValue
        For i As Integer = 0 To gp_ncentri - 1
            Dim d As Double = (gp_xcentro(i) - x) ^ 2 + (gp_ycentro(i) - y) ^ 2
            If d < dmin Then
                dmin = d
                imin = i
            End If
        Next
        Return imin
    End Function
#End Region

#Region "Carichi e interventi"
    ''' <summary>Elimina il carico ind spostando indietro i successivi.</summary>
    Public Sub EliminaTipoCarico(ByVal ind As Integer)
        If ind < 0 OrElse ind >= gp_numcar Then Exit Sub
        For i As Integer = ind To gp_numcar - 2
            gp_caratt(i) = gp_caratt(i + 1) : gp_nomcar(i) = gp_nomcar(i + 1) : gp_colcar(i) = gp_colcar(i + 1)
            gp_tipcar(i) = gp_tipcar(i + 1) : gp_durcar(i) = gp_durcar(i + 1)
            gp_xinizi(i) = gp_xinizi(i + 1) : gp_xfinal(i) = gp_xfinal(i + 1)
            gp_yinizi(i) = gp_yinizi(i + 1) : gp_yfinal(i) = gp_yfinal(i + 1)
            gp_qinizi(i) = gp_qinizi(i + 1) : gp_qfinal(i) = gp_qfinal(i + 1)
            gp_inserx(i) = gp_inserx(i + 1) : gp_insery(i) = gp_insery(i + 1)
            gp_dircar(i) = gp_dircar(i + 1) : gp_inccar(i) = gp_inccar(i + 1)
        Next
        gp_numcar -= 1
        If gp_carsel >= gp_numcar Then gp_carsel = Math.Max(0, gp_numcar - 1)
    End Sub

    ' Toglie la posizione ind di un intervento spostando indietro le successive.
    Private Sub EliminaPosizione(ByRef n As Integer, ByVal x() As Double, ByVal y() As Double, ByVal pun() As Integer, ByVal ind As Integer)
        If ind < 0 OrElse ind >= n Then Exit Sub
        For i As Integer = ind To n - 2
            x(i) = x(i + 1)
            y(i) = y(i + 1)
            pun(i) = pun(i + 1)
        Next
        n -= 1
    End Sub

    Public Sub CancellaMuro(ByVal ind As Integer)
        EliminaPosizione(gp_nmur, gp_xmur, gp_ymur, gp_punmur, ind)
    End Sub

    Public Sub CancellaGradonatura(ByVal ind As Integer)
        EliminaPosizione(gp_ngra, gp_xgra, gp_ygra, gp_pungra, ind)
    End Sub

    Public Sub CancellaTirante(ByVal ind As Integer)
        EliminaPosizione(gp_ntir, gp_xtir, gp_ytir, gp_puntir, ind)
    End Sub

    Public Sub CancellaTerrarinf(ByVal ind As Integer)
        EliminaPosizione(gp_nter, gp_xter, gp_yter, gp_punter, ind)
    End Sub

    Public Sub CancellaPalificata(ByVal ind As Integer)
        EliminaPosizione(gp_npal, gp_xpal, gp_ypal, gp_punpal, ind)
    End Sub

    Public Sub CancellaRinterro(ByVal ind As Integer)
        EliminaPosizione(gp_nrin, gp_xrin, gp_yrin, gp_punrin, ind)
    End Sub

    ' Vero quando tutti i vertici del poligono sono negli strati.
    Private Function PoligonoNegliStrati(ByVal pol As G2dPoligono) As Boolean
        If gp_numstra <= 0 Then Return False
        For j As Integer = 0 To pol.NumVertici - 1
            If TrovaStrato(pol(j).x, pol(j).y, 0.01) < 0 Then Return False
        Next
        Return True
    End Function

    ''' <summary>Il muro è valido quando la sua fondazione sta negli strati.</summary>
    Public Function ControllaMuro(ByVal ind As Integer) As Boolean
        If ind < 0 OrElse ind >= gp_nmur Then Return False
        Dim pol As G2dPoligono = PoligonoMuro(ind)
        Return TrovaStrato(pol(0).x, pol(0).y, 0.01) >= 0 AndAlso TrovaStrato(pol(1).x, pol(1).y, 0.01) >= 0
    End Function

    ''' <summary>La terra rinforzata è valida quando sta tutta all'interno del pendio.</summary>
    Public Function ControllaTerraRinforzata(ByVal ind As Integer) As Boolean
        If ind < 0 OrElse ind >= gp_nter Then Return False
        Return PoligonoNegliStrati(PoligonoTerraRinforzata(ind))
    End Function

    ''' <summary>La gradonatura è valida quando lo scavo dei gradoni sta negli strati.</summary>
    Public Function ControllaGradonatura(ByVal ind As Integer) As Boolean
        If ind < 0 OrElse ind >= gp_ngra Then Return False
        Return PoligonoNegliStrati(PoligonoGradonatura(ind))
    End Function

    ''' <summary>Il rinterro è valido quando la sua base poggia sul piano campagna.</summary>
    Public Function ControllaRinterro(ByVal ind As Integer) As Boolean
        If ind < 0 OrElse ind >= gp_nrin Then Return False
        Dim pol As G2dPoligono = PoligonoRinterro(ind)
        For j As Integer = 0 To 1
            Dim ys As Double = TrovaySuperiore(pol(j).x)
            If Double.IsInfinity(ys) OrElse pol(j).y < ys - 0.5 Then Return False
        Next
        Return True
    End Function
#End Region

End Module
