Imports MideVan

''' <summary>
''' Disegni di IS Plinti: pianta del lavoro (punti maglia, plinti, pilastri e bicchieri, pali,
''' travi, stratigrafie, quote e indici), disegni quotati dei tipi (plinti, pilastri, bicchieri,
''' travi, pali, stratigrafie), riepilogo delle verifiche, logo e immagini della relazione.
''' Lunghezze in cm, nelle coordinate del lavoro.
''' </summary>
Public Module Disegni

    ''' <summary>Disegno della pianta del lavoro o disegno quotato di un tipo.</summary>
    Public Enum TipologiaDisegno
        Standard = 0
        Tecnico = 1
    End Enum

    ' livelli del disegno
    Private ReadOnly m_livelli() As String = {"Stratigrafie", "Travi", "Plinti", "Magroni", "Pilastri", "Pali", "Quote", "Indici", "Verifiche"}

    ''' <summary>Crea nel disegno tutti i livelli usati dai disegni del programma.</summary>
    Public Sub PreparaTuttiILayerDelMinicad(ByVal d As ICadDisegno)
        For Each l As String In m_livelli
            If Not d.Livelli.Contiene(l) Then d.Livelli.Crea(l)
        Next
    End Sub

    ' Attiva il livello dato, creandolo se manca.
    Private Sub Livello(ByVal d As ICadDisegno, ByVal nome As String)
        If Not d.Livelli.Contiene(nome) Then d.Livelli.Crea(nome)
        d.Livelli.Attiva(nome)
    End Sub

    ' Punto (x, y) ruotato di rot attorno a (x0, y0) e traslato in (x0, y0).
    Private Function P(ByVal x0 As Double, ByVal y0 As Double, ByVal rot As Double, ByVal x As Double, ByVal y As Double) As G2dPunto
        Dim c As Double = Math.Cos(rot), s As Double = Math.Sin(rot)
        Return New G2dPunto(x0 + x * c - y * s, y0 + x * s + y * c)
    End Function

    ' Rettangolo da (xa, ya) a (xb, yb) ruotato di rot attorno a (x0, y0).
    Private Function Rett(ByVal x0 As Double, ByVal y0 As Double, ByVal rot As Double, ByVal xa As Double, ByVal ya As Double, ByVal xb As Double, ByVal yb As Double) As G2dPoligono
        Dim pol As New G2dPoligono(4)
        pol.Vertice(0) = P(x0, y0, rot, xa, ya)
        pol.Vertice(1) = P(x0, y0, rot, xb, ya)
        pol.Vertice(2) = P(x0, y0, rot, xb, yb)
        pol.Vertice(3) = P(x0, y0, rot, xa, yb)
        Return pol
    End Function

    Private ReadOnly AllCentro As New G2d.Allineamento(G2d.AllinOriz.Centro, G2d.AllinVert.Centro)
    Private ReadOnly AllSotto As New G2d.Allineamento(G2d.AllinOriz.Centro, G2d.AllinVert.Sopra)

    ' Quote dei lati di un rettangolo di lati b lungo x e a lungo y centrato in (x0, y0).
    Private Sub QuoteRettangolo(ByVal d As ICadDisegno, ByVal x0 As Double, ByVal y0 As Double, ByVal rot As Double, _
                                ByVal xa As Double, ByVal ya As Double, ByVal xb As Double, ByVal yb As Double, ByVal dist As Double)
        d.AggiungiQuota(P(x0, y0, rot, xa, ya), P(x0, y0, rot, xb, ya), P(x0, y0, rot, xa, ya - dist), Cad.TipoQuota.Allineata, AllCentro)
        d.AggiungiQuota(P(x0, y0, rot, xb, ya), P(x0, y0, rot, xb, yb), P(x0, y0, rot, xb + dist, ya), Cad.TipoQuota.Allineata, AllCentro)
    End Sub

#Region "Tipi"
    ''' <summary>
    ''' Tipo di plinto quadrato itipo con il pilastro in (x0, y0), ruotato di rot: contorno, magrone
    ''' (se magrone è 1), asse del pilastro e, nel disegno tecnico, quote in scala; con etichetta il
    ''' nome del tipo.
    ''' </summary>
    Public Sub DisegnaPlintoQuadrato(ByVal d As ICadDisegno, ByVal itipo As Integer, ByVal x0 As Double, ByVal y0 As Double, ByVal rot As Double, _
                                     ByVal magrone As Integer, ByVal scala As Double, ByVal tip As TipologiaDisegno, ByVal etichetta As Boolean)
        Dim w As Double = If(PL1_pl_quad_magr(itipo), PL1_pl_quad_magr_largh(itipo), PL1_pl_quad_magrS_largh(itipo))
        DisegnaPlinto(d, x0, y0, rot, PL1_pl_quad_c(itipo) * scala, PL1_pl_quad_d(itipo) * scala, PL1_pl_quad_e(itipo) * scala, _
                      PL1_pl_quad_f(itipo) * scala, w * scala, magrone, tip, If(etichetta, EtichettaPlinto(tipo_plinto.quadrato, itipo), ""))
    End Sub

    ''' <summary>Come DisegnaPlintoQuadrato, per il tipo di plinto rettangolare itipo.</summary>
    Public Sub DisegnaPlintoRettangolare(ByVal d As ICadDisegno, ByVal itipo As Integer, ByVal x0 As Double, ByVal y0 As Double, ByVal rot As Double, _
                                         ByVal magrone As Integer, ByVal scala As Double, ByVal tip As TipologiaDisegno, ByVal etichetta As Boolean)
        Dim w As Double = If(PL1_pl_rett_magr(itipo), PL1_pl_rett_magr_largh(itipo), PL1_pl_rett_magrS_largh(itipo))
        DisegnaPlinto(d, x0, y0, rot, PL1_pl_rett_c(itipo) * scala, PL1_pl_rett_d(itipo) * scala, PL1_pl_rett_e(itipo) * scala, _
                      PL1_pl_rett_f(itipo) * scala, w * scala, magrone, tip, If(etichetta, EtichettaPlinto(tipo_plinto.rettangolare, itipo), ""))
    End Sub

    Private Sub DisegnaPlinto(ByVal d As ICadDisegno, ByVal x0 As Double, ByVal y0 As Double, ByVal rot As Double, _
                              ByVal c As Double, ByVal dd As Double, ByVal e As Double, ByVal f As Double, ByVal w As Double, _
                              ByVal magrone As Integer, ByVal tip As TipologiaDisegno, ByVal etichetta As String)
        Livello(d, "Plinti")
        d.AggiungiPoligono(Rett(x0, y0, rot, -c, -f, dd, e), "", Color.Black)
        If magrone <> 0 AndAlso w > 0 Then
            Livello(d, "Magroni")
            d.AggiungiPoligono(Rett(x0, y0, rot, -c - w, -f - w, dd + w, e + w), "", Color.Gray)
        End If
        If tip = TipologiaDisegno.Tecnico Then
            Dim l As Double = Math.Max(c + dd, e + f)
            d.AggiungiSegmento(P(x0, y0, rot, -c - 0.1 * l, 0), P(x0, y0, rot, dd + 0.1 * l, 0), "", Color.Red)
            d.AggiungiSegmento(P(x0, y0, rot, 0, -f - 0.1 * l), P(x0, y0, rot, 0, e + 0.1 * l), "", Color.Red)
            Livello(d, "Quote")
            QuoteRettangolo(d, x0, y0, rot, -c, -f, dd, e, 0.15 * l)
        End If
        If etichetta <> "" Then
            Livello(d, "Indici")
            d.AggiungiTesto(P(x0, y0, rot, 0.5 * (dd - c), -f), etichetta, rot, AllSotto, "", Color.Black)
        End If
    End Sub

    ''' <summary>
    ''' Pilastro quadrato itipo in (x0, y0) ruotato di rot; nel disegno tecnico con le quote, il
    ''' cui testo è alto ht volte il lato; con etichetta il nome del tipo.
    ''' </summary>
    Public Sub DisegnaPilastroQuad(ByVal d As ICadDisegno, ByVal itipo As Integer, ByVal x0 As Double, ByVal y0 As Double, ByVal rot As Double, _
                                   ByVal ht As Double, ByVal tip As TipologiaDisegno, ByVal etichetta As Boolean)
        Dim a As Double = 0.5 * PL1_pil_quad_A(itipo)
        DisegnaPilastroRettangolo(d, x0, y0, rot, a, a, ht, tip, If(etichetta, EtichettaBicchiere(tipo_bicch.pil_quadrato, itipo), ""))
    End Sub

    ''' <summary>Come DisegnaPilastroQuad, per il pilastro rettangolare itipo.</summary>
    Public Sub DisegnaPilastroRett(ByVal d As ICadDisegno, ByVal itipo As Integer, ByVal x0 As Double, ByVal y0 As Double, ByVal rot As Double, _
                                   ByVal ht As Double, ByVal tip As TipologiaDisegno, ByVal etichetta As Boolean)
        DisegnaPilastroRettangolo(d, x0, y0, rot, 0.5 * PL1_pil_rett_A(itipo), 0.5 * PL1_pil_rett_B(itipo), ht, tip, _
                                  If(etichetta, EtichettaBicchiere(tipo_bicch.pil_rettangolare, itipo), ""))
    End Sub

    Private Sub DisegnaPilastroRettangolo(ByVal d As ICadDisegno, ByVal x0 As Double, ByVal y0 As Double, ByVal rot As Double, _
                                          ByVal ax As Double, ByVal ay As Double, ByVal ht As Double, ByVal tip As TipologiaDisegno, ByVal etichetta As String)
        Livello(d, "Pilastri")
        d.AggiungiPoligono(Rett(x0, y0, rot, -ax, -ay, ax, ay), "", Color.Blue)
        If tip = TipologiaDisegno.Tecnico Then
            Livello(d, "Quote")
            QuoteRettangolo(d, x0, y0, rot, -ax, -ay, ax, ay, Math.Max(ht, 0.1) * 2 * Math.Max(ax, ay))
        End If
        If etichetta <> "" Then
            Livello(d, "Indici")
            d.AggiungiTesto(P(x0, y0, rot, 0, -ay), etichetta, rot, AllSotto, "", Color.Blue)
        End If
    End Sub

    ''' <summary>Pilastro circolare itipo in (x0, y0); nel disegno tecnico con il diametro.</summary>
    Public Sub DisegnaPilastroCirc(ByVal d As ICadDisegno, ByVal itipo As Integer, ByVal x0 As Double, ByVal y0 As Double, ByVal rot As Double, _
                                   ByVal ht As Double, ByVal tip As TipologiaDisegno, ByVal etichetta As Boolean)
        Dim r As Double = 0.5 * PL1_pil_circ_A(itipo)
        Livello(d, "Pilastri")
        d.AggiungiCerchio(New G2dPunto(x0, y0), r, "", Color.Blue)
        If tip = TipologiaDisegno.Tecnico Then
            Livello(d, "Quote")
            d.AggiungiQuota(P(x0, y0, rot, -r, 0), P(x0, y0, rot, r, 0), P(x0, y0, rot, -r, -r - Math.Max(ht, 0.1) * 2 * r), Cad.TipoQuota.Allineata, AllCentro)
        End If
        If etichetta Then
            Livello(d, "Indici")
            d.AggiungiTesto(P(x0, y0, rot, 0, -r), EtichettaBicchiere(tipo_bicch.pil_circolare, itipo), rot, AllSotto, "", Color.Blue)
        End If
    End Sub

    ''' <summary>
    ''' Pilastro a forma libera itipo in (x0, y0): i contorni dei vertici dati (specchiati in x se
    ''' richiesto), il rettangolo di ingombro se ingombro, i numeri dei vertici se numeri; nel
    ''' disegno tecnico con le quote dell'ingombro.
    ''' </summary>
    Public Sub DisegnaPilastroFlib(ByVal d As ICadDisegno, ByVal itipo As Integer, ByVal x0 As Double, ByVal y0 As Double, _
                                   ByVal specchia As Boolean, ByVal ingombro As Boolean, ByVal numeri As Boolean, _
                                   ByVal ht As Double, ByVal tip As TipologiaDisegno, ByVal etichetta As Boolean)
        Dim sx As Double = If(specchia, -1.0, 1.0)
        Dim bx As Double = 0.5 * PL1_pil_flib_bas(itipo), by As Double = 0.5 * PL1_pil_flib_alt(itipo)
        Livello(d, "Pilastri")
        For j As Integer = 0 To PL1_pil_flib_numContorni(itipo) - 1
            Dim nv As Integer = PL1_pil_flib_numVert(itipo, j)
            If nv < 2 Then Continue For
            Dim pol As New G2dPoligono(nv)
            For k As Integer = 0 To nv - 1
                pol.Vertice(k) = New G2dPunto(x0 + sx * PL1_pil_flib_X(itipo, j, k), y0 + PL1_pil_flib_Y(itipo, j, k))
                If numeri Then d.AggiungiTesto(pol.Vertice(k), (k + 1).ToString, 0, AllCentro, "", Color.Gray)
            Next
            d.AggiungiPoligono(pol, "", Color.Blue)
        Next
        If ingombro Then d.AggiungiPoligono(Rett(x0, y0, 0, -bx, -by, bx, by), "", Color.LightBlue)
        If tip = TipologiaDisegno.Tecnico Then
            Livello(d, "Quote")
            QuoteRettangolo(d, x0, y0, 0, -bx, -by, bx, by, Math.Max(ht, 0.1) * 2 * Math.Max(bx, by))
        End If
        If etichetta Then
            Livello(d, "Indici")
            d.AggiungiTesto(New G2dPunto(x0, y0 - by), EtichettaBicchiere(tipo_bicch.pil_formaLibera, itipo), 0, AllSotto, "", Color.Blue)
        End If
    End Sub

    ''' <summary>
    ''' Bicchiere rastremato itipo in (x0, y0) ruotato di rot: contorno esterno e pozzetto; nel
    ''' disegno tecnico con le quote.
    ''' </summary>
    Public Sub DisegnaBicchiereRastr(ByVal d As ICadDisegno, ByVal itipo As Integer, ByVal x0 As Double, ByVal y0 As Double, ByVal rot As Double, _
                                     ByVal ht As Double, ByVal tip As TipologiaDisegno, ByVal etichetta As Boolean)
        Dim ex As Double = 0.5 * PL1_bc_rastr_e(itipo), fy As Double = 0.5 * PL1_bc_rastr_f(itipo), s As Double = PL1_bc_rastr_s(itipo)
        Livello(d, "Pilastri")
        d.AggiungiPoligono(Rett(x0, y0, rot, -ex, -fy, ex, fy), "", Color.Blue)
        If ex > s AndAlso fy > s Then d.AggiungiPoligono(Rett(x0, y0, rot, -ex + s, -fy + s, ex - s, fy - s), "", Color.Blue)
        d.AggiungiPoligono(Rett(x0, y0, rot, -0.5 * PL1_bc_rastr_A(itipo), -0.5 * PL1_bc_rastr_B(itipo), _
                                0.5 * PL1_bc_rastr_A(itipo), 0.5 * PL1_bc_rastr_B(itipo)), "", Color.DarkBlue)
        If tip = TipologiaDisegno.Tecnico Then
            Livello(d, "Quote")
            QuoteRettangolo(d, x0, y0, rot, -ex, -fy, ex, fy, Math.Max(ht, 0.1) * 2 * Math.Max(ex, fy))
        End If
        If etichetta Then
            Livello(d, "Indici")
            d.AggiungiTesto(P(x0, y0, rot, 0, -fy), EtichettaBicchiere(tipo_bicch.rastremato, itipo), rot, AllSotto, "", Color.Blue)
        End If
    End Sub

    ''' <summary>Sezione del tipo di trave rettangolare itipo con base in (x0, y0).</summary>
    Public Sub DisegnaTraveRettangolareSezione(ByVal d As ICadDisegno, ByVal itipo As Integer, ByVal x0 As Double, ByVal y0 As Double, ByVal tip As TipologiaDisegno)
        Dim b As Double = PL1_tr_rett_A(itipo), h As Double = PL1_tr_rett_B(itipo)
        Livello(d, "Travi")
        d.AggiungiPoligono(Rett(x0, y0, 0, -0.5 * b, 0, 0.5 * b, h), "", Color.Black)
        If tip = TipologiaDisegno.Tecnico Then
            Livello(d, "Quote")
            QuoteRettangolo(d, x0, y0, 0, -0.5 * b, 0, 0.5 * b, h, 0.2 * Math.Max(b, h))
        End If
    End Sub

    ''' <summary>Sezione del tipo di trave a T rovescia itipo con base in (x0, y0): ala A e altezza d.</summary>
    Public Sub DisegnaTraveATSezione(ByVal d As ICadDisegno, ByVal itipo As Integer, ByVal x0 As Double, ByVal y0 As Double, ByVal tip As TipologiaDisegno)
        Dim b As Double = PL1_tr_aT_A(itipo), h As Double = PL1_tr_aT_d(itipo)
        Dim sa As Double = 0.25 * h, ba As Double = 0.4 * b
        Livello(d, "Travi")
        Dim pol As New G2dPoligono(8)
        pol.Vertice(0) = New G2dPunto(x0 - 0.5 * b, y0)
        pol.Vertice(1) = New G2dPunto(x0 + 0.5 * b, y0)
        pol.Vertice(2) = New G2dPunto(x0 + 0.5 * b, y0 + sa)
        pol.Vertice(3) = New G2dPunto(x0 + 0.5 * ba, y0 + sa)
        pol.Vertice(4) = New G2dPunto(x0 + 0.5 * ba, y0 + h)
        pol.Vertice(5) = New G2dPunto(x0 - 0.5 * ba, y0 + h)
        pol.Vertice(6) = New G2dPunto(x0 - 0.5 * ba, y0 + sa)
        pol.Vertice(7) = New G2dPunto(x0 - 0.5 * b, y0 + sa)
        d.AggiungiPoligono(pol, "", Color.Black)
        If tip = TipologiaDisegno.Tecnico Then
            Livello(d, "Quote")
            QuoteRettangolo(d, x0, y0, 0, -0.5 * b, 0, 0.5 * b, h, 0.2 * Math.Max(b, h))
        End If
    End Sub

    ''' <summary>
    ''' Palo del tipo itipo con la testa in (x0, y0): la sezione (cerchio del diametro) e, se
    ''' richiesti, l'indice ip, il diametro, la proiezione inclinata secondo beta e teta [gradi]
    ''' lungo la lunghezza del tipo, la gabbia d'armatura e le staffe.
    ''' </summary>
    Public Sub DisegnaPalo(ByVal d As ICadDisegno, ByVal x0 As Double, ByVal y0 As Double, ByVal tp As tipo_pali, ByVal itipo As Integer, _
                           ByVal ip As Integer, ByVal beta As Double, ByVal teta As Double, ByVal ht As Double, _
                           ByVal indice As Boolean, ByVal quota As Boolean, ByVal sezione As Boolean, ByVal inclinazione As Boolean, _
                           ByVal armatura As Boolean, ByVal staffe As Boolean)
        Dim r As Double = 0.5 * PL10_pal_cls_diam(itipo)
        Dim c As New G2dPunto(x0, y0)
        Livello(d, "Pali")
        If sezione Then d.AggiungiCerchio(c, r, "", Color.Brown)
        If armatura AndAlso r > PL10_pal_acc_copr(itipo) Then
            Dim ra As Double = r - PL10_pal_acc_copr(itipo)
            For k As Integer = 0 To PL10_pal_acc_Lnum(itipo) - 1
                Dim a As Double = (PL10_pal_acc_LanP(itipo) * Math.PI / 180) + 2 * Math.PI * k / Math.Max(PL10_pal_acc_Lnum(itipo), 1)
                d.AggiungiCerchio(New G2dPunto(x0 + ra * Math.Cos(a), y0 + ra * Math.Sin(a)), 0.5 * PL10_pal_acc_L_fi(itipo), "", Color.Black)
            Next
        End If
        If staffe AndAlso r > PL10_pal_acc_copr(itipo) Then d.AggiungiCerchio(c, r - PL10_pal_acc_copr(itipo) + 0.5 * PL10_pal_acc_S_fi(itipo), "", Color.Black)
        If inclinazione AndAlso teta <> 0 Then
            Dim l As Double = PL10_pal_cls_lung(itipo) * Math.Sin(teta * Math.PI / 180)
            d.AggiungiSegmento(c, New G2dPunto(x0 + l * Math.Cos(beta * Math.PI / 180), y0 + l * Math.Sin(beta * Math.PI / 180)), "", Color.Brown)
        End If
        Livello(d, "Indici")
        If indice Then d.AggiungiTesto(c, (ip + 1).ToString, 0, AllCentro, "", Color.Brown)
        If quota Then
            Livello(d, "Quote")
            d.AggiungiQuota(New G2dPunto(x0 - r, y0), New G2dPunto(x0 + r, y0), New G2dPunto(x0 - r, y0 - r - Math.Max(ht, 0.2) * r), Cad.TipoQuota.Allineata, AllCentro)
        End If
    End Sub
#End Region

#Region "Pianta del lavoro"
    ''' <summary>Punti maglia del lavoro: una croce in ogni posizione.</summary>
    Public Sub DisegnaMagliaPlinti(ByVal d As ICadDisegno)
        Livello(d, "Plinti")
        Dim l As Double = DimensioneCaratteristica() * 0.1
        For i As Integer = 0 To PL1_n_plinti - 1
            d.AggiungiSegmento(New G2dPunto(PL1_x_plinto(i) - l, PL1_y_plinto(i)), New G2dPunto(PL1_x_plinto(i) + l, PL1_y_plinto(i)), "", Color.Black)
            d.AggiungiSegmento(New G2dPunto(PL1_x_plinto(i), PL1_y_plinto(i) - l), New G2dPunto(PL1_x_plinto(i), PL1_y_plinto(i) + l), "", Color.Black)
        Next
    End Sub

    ' Lato medio dei plinti del lavoro (100 senza plinti), per le dimensioni di croci e testi.
    Private Function DimensioneCaratteristica() As Double
        Dim s As Double = 0
        Dim n As Integer = 0
        For i As Integer = 0 To PL1_n_plinti - 1
            Dim a As Double = Math.Sqrt(AreaPlinto(i))
            If a > 0 Then s += a : n += 1
        Next
        Return If(n > 0, s / n, 100)
    End Function

    ''' <summary>Plinti dei punti maglia nella loro posizione; con etichette il tipo di ognuno.</summary>
    Public Sub DisegnaPlinti(ByVal d As ICadDisegno, ByVal tip As TipologiaDisegno, ByVal etichette As Boolean)
        For i As Integer = 0 To PL1_n_plinti - 1
            Select Case PL1_tipo_plinto(i)
                Case tipo_plinto.quadrato
                    DisegnaPlintoQuadrato(d, PL1_puntat_plinto(i), PL1_x_plinto(i), PL1_y_plinto(i), PL1_rotaz_plinto(i), 1, 1, tip, etichette)
                Case tipo_plinto.rettangolare
                    DisegnaPlintoRettangolare(d, PL1_puntat_plinto(i), PL1_x_plinto(i), PL1_y_plinto(i), PL1_rotaz_plinto(i), 1, 1, tip, etichette)
            End Select
        Next
    End Sub

    ''' <summary>Pilastri e bicchieri dei punti maglia con plinto nella loro posizione.</summary>
    Public Sub DisegnaBicchieri(ByVal d As ICadDisegno, ByVal tip As TipologiaDisegno, ByVal etichette As Boolean)
        For i As Integer = 0 To PL1_n_plinti - 1
            If PL1_tipo_plinto(i) = tipo_plinto.nessuno Then Continue For
            Dim ib As Integer = PL1_puntat_bicch(i)
            Dim x As Double = PL1_x_plinto(i), y As Double = PL1_y_plinto(i), r As Double = PL1_rotaz_bicch(i)
            Select Case PL1_tipo_bicch(i)
                Case tipo_bicch.pil_quadrato : DisegnaPilastroQuad(d, ib, x, y, r, 0.2, tip, etichette)
                Case tipo_bicch.pil_rettangolare : DisegnaPilastroRett(d, ib, x, y, r, 0.2, tip, etichette)
                Case tipo_bicch.pil_circolare : DisegnaPilastroCirc(d, ib, x, y, r, 0.2, tip, etichette)
                Case tipo_bicch.pil_formaLibera : DisegnaPilastroFlib(d, ib, x, y, False, False, False, 0.2, tip, etichette)
                Case tipo_bicch.rastremato : DisegnaBicchiereRastr(d, ib, x, y, r, 0.2, tip, etichette)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Pali del punto maglia ipm nella loro posizione, con le opzioni di DisegnaPalo e, se
    ''' contorno, il contorno della palificata.
    ''' </summary>
    Public Sub DisegnaPaliPlinti(ByVal d As ICadDisegno, ByVal ipm As Integer, ByVal indice As Boolean, ByVal quota As Boolean, _
                                 ByVal inclinazione As Boolean, ByVal armatura As Boolean, ByVal sezione As Boolean, _
                                 ByVal staffe As Boolean, ByVal contorno As Boolean, ByVal tipi As Boolean)
        If Not PuntoMagliaSuPali(ipm) Then Return
        Dim s As Integer = PL1_puntat_plinto(ipm)
        Dim c() As G2dPunto = CentriPali(ipm)
        For k As Integer = 0 To c.Length - 1
            Dim tp, beta, teta As Double
            If PL1_tipo_plinto(ipm) = tipo_plinto.quadrato Then
                tp = PL10_quad_puntat_palo(s, k) : beta = PL10_quad_beta_palo(s, k) : teta = PL10_quad_teta_palo(s, k)
            Else
                tp = PL10_rett_puntat_palo(s, k) : beta = PL10_rett_beta_palo(s, k) : teta = PL10_rett_teta_palo(s, k)
            End If
            DisegnaPalo(d, c(k).x, c(k).y, tipo_pali.circolare, CInt(tp), k, beta, teta, 0.2, indice, quota, sezione, inclinazione, armatura, staffe)
            If tipi Then d.AggiungiTesto(c(k), "T" & (CInt(tp) + 1).ToString, 0, AllSotto, "", Color.Brown)
        Next
        If contorno AndAlso c.Length > 2 Then
            Livello(d, "Pali")
            d.AggiungiPoligono(G2dPoligono.ConvessoCircoscritto(c, True), "", Color.Brown)
        End If
    End Sub

    ''' <summary>Travi di collegamento tra i punti maglia; con etichette il tipo, con indici il numero.</summary>
    Public Sub DisegnaTravi(ByVal d As ICadDisegno, ByVal etichette As Boolean, ByVal indici As Boolean)
        Livello(d, "Travi")
        For i As Integer = 0 To PL1_n_travi - 1
            If PL1_tipo_trave(i) = tipo_trave.nessuno Then Continue For
            Dim p0 As New G2dPunto(PL1_x_plinto(PL1_p0_trave(i)), PL1_y_plinto(PL1_p0_trave(i)))
            Dim p1 As New G2dPunto(PL1_x_plinto(PL1_p1_trave(i)), PL1_y_plinto(PL1_p1_trave(i)))
            Dim b As Double = If(PL1_tipo_trave(i) = tipo_trave.rettangolare, PL1_tr_rett_A(PL1_puntat_trave(i)), PL1_tr_aT_A(PL1_puntat_trave(i)))
            Dim v As New G2dVettore(p0, p1)
            If v.Modulo > 0 AndAlso b > 0 Then
                Dim n As New G2dVettore(-v.v / v.Modulo * 0.5 * b, v.u / v.Modulo * 0.5 * b)
                d.AggiungiSegmento(p0 + n, p1 + n, "", Color.DarkGray)
                d.AggiungiSegmento(p0 - n, p1 - n, "", Color.DarkGray)
            Else
                d.AggiungiSegmento(p0, p1, "", Color.DarkGray)
            End If
            Dim pm As New G2dPunto(0.5 * (p0.x + p1.x), 0.5 * (p0.y + p1.y))
            If etichette Then d.AggiungiTesto(pm, EtichettaTrave(PL1_tipo_trave(i), PL1_puntat_trave(i)), 0, AllSotto, "", Color.DarkGray)
            If indici Then d.AggiungiTesto(pm, "T" & (i + 1).ToString, 0, AllCentro, "", Color.DarkGray)
        Next
    End Sub

    ''' <summary>Quote delle distanze tra i punti maglia consecutivi lungo x e lungo y.</summary>
    Public Sub DisegnaQuote(ByVal d As ICadDisegno)
        If PL1_n_plinti < 2 Then Return
        Livello(d, "Quote")
        Dim xs As New List(Of Double), ys As New List(Of Double)
        Dim ymin As Double = Double.MaxValue, xmax As Double = Double.MinValue
        For i As Integer = 0 To PL1_n_plinti - 1
            If Not xs.Contains(PL1_x_plinto(i)) Then xs.Add(PL1_x_plinto(i))
            If Not ys.Contains(PL1_y_plinto(i)) Then ys.Add(PL1_y_plinto(i))
            ymin = Math.Min(ymin, PL1_y_plinto(i))
            xmax = Math.Max(xmax, PL1_x_plinto(i))
        Next
        xs.Sort() : ys.Sort()
        Dim dist As Double = DimensioneCaratteristica()
        For k As Integer = 0 To xs.Count - 2
            d.AggiungiQuota(New G2dPunto(xs(k), ymin), New G2dPunto(xs(k + 1), ymin), New G2dPunto(xs(k), ymin - dist), Cad.TipoQuota.Allineata, AllCentro)
        Next
        For k As Integer = 0 To ys.Count - 2
            d.AggiungiQuota(New G2dPunto(xmax, ys(k)), New G2dPunto(xmax, ys(k + 1)), New G2dPunto(xmax + dist, ys(k)), Cad.TipoQuota.Allineata, AllCentro)
        Next
    End Sub

    ''' <summary>Numeri dei punti maglia (e, con travi, delle travi) accanto alle posizioni.</summary>
    Public Sub AggiungiIndici(ByVal d As ICadDisegno, ByVal travi As Boolean)
        Livello(d, "Indici")
        Dim l As Double = DimensioneCaratteristica() * 0.15
        For i As Integer = 0 To PL1_n_plinti - 1
            d.AggiungiTesto(New G2dPunto(PL1_x_plinto(i) + l, PL1_y_plinto(i) + l), (i + 1).ToString, 0, AllCentro, "", Color.Red)
        Next
        If travi Then
            For i As Integer = 0 To PL1_n_travi - 1
                If PL1_tipo_trave(i) = tipo_trave.nessuno Then Continue For
                Dim p0 As Integer = PL1_p0_trave(i), p1 As Integer = PL1_p1_trave(i)
                d.AggiungiTesto(New G2dPunto(0.5 * (PL1_x_plinto(p0) + PL1_x_plinto(p1)), 0.5 * (PL1_y_plinto(p0) + PL1_y_plinto(p1))), _
                                "T" & (i + 1).ToString, 0, AllCentro, "", Color.DarkRed)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Zone della pianta con la stessa stratigrafia: il rettangolo dei punti maglia di ognuna,
    ''' con il nome della stratigrafia nel suo colore.
    ''' </summary>
    Public Sub DisegnaStratigrafia(ByVal d As ICadDisegno)
        Livello(d, "Stratigrafie")
        Dim m As Double = DimensioneCaratteristica()
        For k As Integer = 0 To PL3_str_numStg - 1
            Dim x0 As Double = Double.MaxValue, y0 As Double = Double.MaxValue
            Dim x1 As Double = Double.MinValue, y1 As Double = Double.MinValue
            For i As Integer = 0 To PL1_n_plinti - 1
                If PL1_puntat_stra(i) <> k Then Continue For
                x0 = Math.Min(x0, PL1_x_plinto(i)) : y0 = Math.Min(y0, PL1_y_plinto(i))
                x1 = Math.Max(x1, PL1_x_plinto(i)) : y1 = Math.Max(y1, PL1_y_plinto(i))
            Next
            If x0 > x1 Then Continue For
            Dim col As Color = If(PL3_str_colore(k).IsEmpty, Color.Olive, PL3_str_colore(k))
            d.AggiungiPoligono(Rett(0, 0, 0, x0 - m, y0 - m, x1 + m, y1 + m), "", col)
            d.AggiungiTesto(New G2dPunto(x0 - m, y1 + m), "Stratigrafia " & (k + 1).ToString, 0, _
                            New G2d.Allineamento(G2d.AllinOriz.Sinistra, G2d.AllinVert.Sotto), "", col)
        Next
    End Sub

    ''' <summary>
    ''' Colonna della stratigrafia ind: gli strati alle loro quote, larghi lar (in unità della
    ''' profondità), con nome e quota; la falda se presente. Con ip0 e ip1 non negativi si
    ''' disegnano solo gli strati da ip0 a ip1; x0 è l'ascissa della colonna.
    ''' </summary>
    Public Sub DisegnaStrati(ByVal d As ICadDisegno, ByVal ind As Integer, ByVal lar As Double, ByVal ip0 As Integer, ByVal ip1 As Integer, ByVal x0 As Double)
        Livello(d, "Stratigrafie")
        Dim n As Integer = PL3_str_num(ind)
        If n = 0 Then Return
        Dim ztop As Double = PL3_str_quota(0, ind)
        Dim zfin As Double = PL3_str_quota(n - 1, ind) - Math.Max(0.25 * (ztop - PL3_str_quota(n - 1, ind)), 100)
        Dim b As Double = Math.Max(lar, 0.01) * Math.Max(ztop - zfin, 100) * 0.3
        Dim a0 As Integer = If(ip0 >= 0, ip0, 0), a1 As Integer = If(ip1 >= 0, Math.Min(ip1, n - 1), n - 1)
        For j As Integer = a0 To a1
            Dim za As Double = PL3_str_quota(j, ind)
            Dim zb As Double = If(j < n - 1, PL3_str_quota(j + 1, ind), zfin)
            d.AggiungiPoligono(Rett(0, 0, 0, x0, zb, x0 + b, za), "", Color.SaddleBrown)
            d.AggiungiTesto(New G2dPunto(x0 + 0.5 * b, 0.5 * (za + zb)), PL3_str_nome(j, ind), 0, AllCentro, "", Color.Black)
            d.AggiungiTesto(New G2dPunto(x0 - 0.05 * b, za), String.Format("{0:0.##}", za), 0, _
                            New G2d.Allineamento(G2d.AllinOriz.Destra, G2d.AllinVert.Centro), "", Color.Black)
        Next
        If PL3_str_Falda(ind) Then
            Dim zf As Double = PL3_str_quotaFalda(ind)
            d.AggiungiSegmento(New G2dPunto(x0 - 0.1 * b, zf), New G2dPunto(x0 + 1.1 * b, zf), "", Color.Blue)
            d.AggiungiTesto(New G2dPunto(x0 + 1.1 * b, zf), "falda", 0, New G2d.Allineamento(G2d.AllinOriz.Sinistra, G2d.AllinVert.Centro), "", Color.Blue)
        End If
    End Sub
#End Region

#Region "Riepilogo delle verifiche"
    ''' <summary>
    ''' Tabella di riepilogo delle verifiche con l'origine in p: una riga per punto
    ''' maglia e una colonna per verifica, celle quadrate di lato lato con il colore dell'esito
    ''' (col1 verificata, col2 non verificata, col3 non prevista, col4 senza dati), bordo col5 e
    ''' sfondo col6 se sfondo; con nomi le intestazioni. Il testo è alto ht volte il lato.
    ''' </summary>
    Public Sub AggiungiInfoVerTot(ByVal d As ICadDisegno, ByVal lato As Double, ByVal p As G2dPunto, ByVal ht As Double, _
                                  ByVal nomi As Boolean, ByVal sfondo As Boolean, ByVal col1 As Color, ByVal col2 As Color, _
                                  ByVal col3 As Color, ByVal col4 As Color, ByVal col5 As Color, ByVal col6 As Color)
        Dim x0 As Double = p.x, y0 As Double = p.y
        Dim l As Double = lato * 10
        Dim titoli() As String = {"Cap.port.", "Cedimenti", "Scorrimento", "Flessione", "Taglio", "Punzonamento"}
        Livello(d, "Verifiche")
        If sfondo Then
            d.AggiungiPoligono(Rett(0, 0, 0, x0, y0 - (PL1_n_plinti + 1) * l, x0 + (titoli.Length + 1) * l * 2, y0), "", col6)
        End If
        If nomi Then
            For c As Integer = 0 To titoli.Length - 1
                d.AggiungiTesto(New G2dPunto(x0 + (c + 1.5) * l * 2, y0 - 0.5 * l), titoli(c), 0, AllCentro, "", col5)
            Next
        End If
        For i As Integer = 0 To PL1_n_plinti - 1
            Dim y As Double = y0 - (i + 1) * l
            d.AggiungiTesto(New G2dPunto(x0 + l, y - 0.5 * l), (i + 1).ToString, 0, AllCentro, "", col5)
            If PL1_tipo_plinto(i) = tipo_plinto.nessuno Then Continue For
            Dim esito() As Integer = EsitiVerifiche(i)
            For c As Integer = 0 To esito.Length - 1
                Dim col As Color = If(esito(c) = 1, col1, If(esito(c) = 0, col2, If(esito(c) = 2, col3, col4)))
                Dim r As G2dPoligono = Rett(0, 0, 0, x0 + (c + 1) * l * 2 + 0.1 * l, y - 0.9 * l, x0 + (c + 2) * l * 2 - 0.1 * l, y - 0.1 * l)
                d.AggiungiPoligono(r, "", col)
            Next
        Next
        If ht > 0 Then d.AggiungiTesto(New G2dPunto(x0, y0 + 0.5 * l), "Riassunto verifiche", 0, _
                                        New G2d.Allineamento(G2d.AllinOriz.Sinistra, G2d.AllinVert.Sotto), "", col5)
    End Sub

    ' Esiti delle verifiche del punto maglia (1 verificata, 0 non verificata, 2 non prevista,
    ' 3 senza dati): capacità portante, cedimenti, scorrimento, flessione, taglio, punzonamento.
    Private Function EsitiVerifiche(ByVal i As Integer) As Integer()
        Dim v As VerifichePuntoMaglia = PL9_ver(i)
        Dim r(5) As Integer
        If PuntoMagliaSuPali(i) Then
            r(0) = 2 : r(1) = 2 : r(2) = 2
        Else
            r(0) = If(Not v.cp_calcolata OrElse Double.IsInfinity(v.cp_fs), 3, If(v.cp_fs >= 1, 1, 0))
            r(1) = If(Not v.ced_calcolati OrElse Double.IsInfinity(v.ced_cedim), 3, If(v.ced_cedim <= PL11_ozpC_maxCed, 1, 0))
            r(2) = If(Not v.sc_calcolati OrElse Double.IsInfinity(v.sc_fs), 3, If(v.sc_fs >= 1, 1, 0))
        End If
        If Not v.flex_calcolata Then
            r(3) = 3 : r(4) = 3 : r(5) = 3
        Else
            r(3) = If(Math.Min(Math.Min(v.flex_mom_fs_x_sx, v.flex_mom_fs_x_dx), Math.Min(v.flex_mom_fs_y_sx, v.flex_mom_fs_y_dx)) >= 1, 1, 0)
            r(4) = If(Math.Min(Math.Min(v.flex_tag_fs_x_sx, v.flex_tag_fs_x_dx), Math.Min(v.flex_tag_fs_y_sx, v.flex_tag_fs_y_dx)) >= 1, 1, 0)
            If PL5_DM_ok Then
                r(5) = If(v.punz_dm_fs <= 1, 1, 0)
            Else
                r(5) = If(v.punz_ec_ok, 1, 0)
            End If
        End If
        Return r
    End Function
#End Region

#Region "Immagini"
    ''' <summary>Logo del programma nella testata della relazione.</summary>
    Public Function LogoCalrara() As Image
        Dim s As IO.Stream = Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("CalreNo.LogoMideVan.jpg")
        Return Image.FromStream(s, True)
    End Function

    ''' <summary>
    ''' Disegna l'immagine al centro del rettangolo ret [mm], ridotta o ingrandita per starci
    ''' intera con le sue proporzioni.
    ''' </summary>
    Public Sub DisegnaImmagineCentrata(ByVal g As Graphics, ByVal img As Image, ByVal ret As RectangleF)
        Dim wi As Single = CSng(25.4 * img.Width / img.HorizontalResolution)
        Dim hi As Single = CSng(25.4 * img.Height / img.VerticalResolution)
        Dim sc As Single = Math.Max(wi / ret.Width, hi / ret.Height)
        Dim r As New RectangleF(ret.X, ret.Y, wi / sc, hi / sc)
        r.X += 0.5F * (ret.Width - r.Width)
        r.Y += 0.5F * (ret.Height - r.Height)
        g.DrawImage(img, r)
    End Sub
#End Region

End Module
