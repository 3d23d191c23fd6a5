Imports MideVan

'-----------------------------------------------------------
' Interventi: geometria, verifiche di tiranti, palificate e terre rinforzate
'-----------------------------------------------------------
Public Module ModuloInterventi

#Region "Geometria"
    ''' <summary>
    ''' Muro posto in (x, y) sul piano campagna: paramento a monte verticale alto H fino alla
    ''' fondazione larga B verso valle, testa larga T. Vertici: fondazione (0, 1), testa (2, 3).
    ''' </summary>
    Public Function PoligonoMuro(ByVal ind As Integer) As G2dPoligono
        Dim t As Integer = gp_punmur(ind), v As Integer = gp_verso
        Dim x As Double = gp_xmur(ind), y As Double = gp_ymur(ind)
        Dim pol As New G2dPoligono
        pol.Aggiungi(x, y - gp_muralt(t))
        pol.Aggiungi(x + v * gp_murbas(t), y - gp_muralt(t))
        pol.Aggiungi(x + v * gp_murtes(t), y)
        pol.Aggiungi(x, y)
        Return pol
    End Function

    ''' <summary>Terra rinforzata con lo spigolo superiore di valle in (x, y), larga L verso monte, alta H.</summary>
    Public Function PoligonoTerraRinforzata(ByVal ind As Integer) As G2dPoligono
        Dim t As Integer = gp_punter(ind), v As Integer = gp_verso
        Dim x As Double = gp_xter(ind), y As Double = gp_yter(ind)
        Dim pol As New G2dPoligono
        pol.Aggiungi(x, y - gp_teralt(t))
        pol.Aggiungi(x - v * gp_terlar(t), y - gp_teralt(t))
        pol.Aggiungi(x - v * gp_terlar(t), y)
        pol.Aggiungi(x, y)
        Return pol
    End Function

    ''' <summary>
    ''' Scavo dei gradoni che salgono verso monte dal punto (x, y): pedata p e alzata a per
    ''' gradone; il poligono è chiuso dalla retta per gli spigoli esterni.
    ''' </summary>
    Public Function PoligonoGradonatura(ByVal ind As Integer) As G2dPoligono
        Dim t As Integer = gp_pungra(ind), v As Integer = gp_verso
        Dim x As Double = gp_xgra(ind), y As Double = gp_ygra(ind)
        Dim pol As New G2dPoligono
        pol.Aggiungi(x, y)
        For k As Integer = 1 To Math.Max(1, gp_granum(t))
            pol.Aggiungi(x - v * k * gp_grapda(t), y + (k - 1) * gp_graalz(t))
            pol.Aggiungi(x - v * k * gp_grapda(t), y + k * gp_graalz(t))
        Next
        Return pol
    End Function

    ''' <summary>Rinterro a trapezio posato in (x, y): base (vertici 0 e 1), sommità larga L a quota y + H.</summary>
    Public Function PoligonoRinterro(ByVal ind As Integer) As G2dPoligono
        Dim t As Integer = gp_punrin(ind)
        Dim x As Double = gp_xrin(ind), y As Double = gp_yrin(ind)
        Dim sc As Double = gp_rinalt(t) / Math.Tan(Math.Max(1, gp_rinsca(t)) * Math.PI / 180)
        Dim pol As New G2dPoligono
        pol.Aggiungi(x - gp_rinlar(t) / 2 - sc, y)
        pol.Aggiungi(x + gp_rinlar(t) / 2 + sc, y)
        pol.Aggiungi(x + gp_rinlar(t) / 2, y + gp_rinalt(t))
        pol.Aggiungi(x - gp_rinlar(t) / 2, y + gp_rinalt(t))
        Return pol
    End Function
#End Region

#Region "Tiranti"
    ''' <summary>
    ''' Verifiche del tirante di tipo t: tensionale (tiro su area dell'acciaio oltre la tensione
    ''' d'esercizio: nonver) e allo sfilamento (tiro oltre la resistenza del bulbo: sfil).
    ''' resist è la resistenza del bulbo π·D·Lb·τ [kN].
    ''' </summary>
    Public Sub VerificaTirante(ByVal t As Integer, ByRef nonver As Boolean, ByRef sfil As Boolean, ByRef resist As Double)
        ' tiro [kN] su area [cm2] in MPa
        Dim sigma As Double = gp_tirtir(t) * 10 / Math.Max(gp_tirare(t), 0.000001)
        nonver = sigma > gp_tirsig(t)
        resist = Math.PI * gp_tirdia(t) * gp_tirbul(t) * gp_tiradr(t)
        sfil = gp_tirtir(t) > resist
    End Sub
#End Region

#Region "Palificate"
    ' Ascissa della prima palificata di tipo t con la testa a quota ztp (o della prima del tipo).
    Private Function AscissaPalificata(ByVal t As Integer, ByVal ztp As Double) As Double
        Dim x As Double = Double.NaN
        For k As Integer = gp_npal - 1 To 0 Step -1
            If gp_punpal(k) <> t Then Continue For
            If Double.IsNaN(x) OrElse Math.Abs(gp_ypal(k) - ztp) < 0.001 Then x = gp_xpal(k)
        Next
        If Double.IsNaN(x) Then
            Dim xmin, ymin, xmax, ymax As Double
            CalcolaLimiti(xmin, ymin, xmax, ymax)
            x = 0.5 * (xmin + xmax)
        End If
        Return x
    End Function

    ''' <summary>
    ''' Pressione del terreno che fluisce tra i pali alla profondità z [kN/m per palo], secondo
    ''' Ito e Matsui: interasse d1, apertura tra i pali d2.
    ''' </summary>
    Public Function PressioneItoMatsui(ByVal c As Double, ByVal tanfi As Double, ByVal gam As Double, ByVal z As Double, ByVal d1 As Double, ByVal d2 As Double) As Double
        If d2 <= 0 Then d2 = 0.01 * d1
        Dim fi As Double = Math.Atan(tanfi)
        If fi < 0.5 * Math.PI / 180 Then
            Return c * (d1 * (3 * Math.Log(d1 / d2) + (d1 - d2) / d2 * Math.Tan(Math.PI / 8)) - 2 * (d1 - d2)) + gam * z * (d1 - d2)
        End If
        Dim nf As Double = Math.Tan(Math.PI / 4 + fi / 2) ^ 2, sn As Double = Math.Sqrt(nf)
        Dim esp As Double = sn * tanfi + nf - 1
        Dim a As Double = d1 * (d1 / d2) ^ esp
        Dim ex As Double = Math.Exp((d1 - d2) / d2 * nf * tanfi * Math.Tan(Math.PI / 8 + fi / 4))
        Dim k1 As Double = (2 * tanfi + 2 * sn + 1 / sn) / esp
        Return c * a * ((ex - 2 * sn * tanfi - 1) / (nf * tanfi) + k1) - c * (d1 * k1 - 2 * d2 / sn) + gam * z / nf * (a * ex - d2)
    End Function

    ''' <summary>
    ''' Azioni sulla sezione del singolo palo di tipo t (testa a quota ztp) tagliato dalla
    ''' superficie alla profondità z: il taglio è la minore tra la spinta del terreno che scivola
    ''' (tra 0 e z) e la reazione del terreno stabile (tra z e la punta); il momento è il taglio per
    ''' il braccio della risultante che governa.
    ''' </summary>
    Public Sub ResistenzaPaloAltezzaGeo(ByVal t As Integer, ByVal z As Double, ByVal ztp As Double, ByRef taglio As Double, ByRef momento As Double)
        PreparaSeNecessario()
        Dim x As Double = AscissaPalificata(t, ztp)
        Dim d1 As Double = gp_palint(t), d2 As Double = gp_palint(t) - gp_paldia(t)
        Dim fu, mu, fl, ml As Double
        IntegraItoMatsui(x, ztp, 0, z, d1, d2, fu, mu)
        IntegraItoMatsui(x, ztp, z, gp_pallun(t), d1, d2, fl, ml)
        If fu <= fl Then
            taglio = fu
            momento = If(fu > 0, fu * (z - mu / fu), 0)
        Else
            taglio = fl
            momento = If(fl > 0, fl * (ml / fl - z), 0)
        End If
    End Sub

    ' Risultante (f) e momento statico rispetto alla testa (m) della pressione tra z0 e z1.
    Private Sub IntegraItoMatsui(ByVal x As Double, ByVal ztp As Double, ByVal z0 As Double, ByVal z1 As Double, ByVal d1 As Double, ByVal d2 As Double, ByRef f As Double, ByRef m As Double)
        f = 0 : m = 0
        If z1 <= z0 Then Exit Sub
        Const NP As Integer = 20
        Dim dz As Double = (z1 - z0) / NP
        For k As Integer = 0 To NP - 1
            Dim zm As Double = z0 + (k + 0.5) * dz
            Dim gam, gsat, coe, tf As Double
            If Not Materiale(x, ztp - zm, gam, gsat, coe, tf) Then Continue For
            Dim p As Double = Math.Max(0, PressioneItoMatsui(coe, tf, gam, zm, d1, d2))
            f += p * dz
            m += p * dz * zm
        Next
    End Sub

    ''' <summary>Contributo del palo alla stabilità [kN], limitato dalle resistenze strutturali attive.</summary>
    Public Function ResistenzaPaloAltezza(ByVal t As Integer, ByVal z As Double, ByVal ztp As Double) As Double
        Dim tg, mo As Double
        ResistenzaPaloAltezzaGeo(t, z, ztp, tg, mo)
        If gp_rstagu(t) = 1 Then tg = Math.Min(tg, gp_rstagv(t))
        If gp_rsmomu(t) = 1 AndAlso mo > gp_rsmomv(t) AndAlso mo > 0 Then tg = tg * gp_rsmomv(t) / mo
        Return tg
    End Function
#End Region

#Region "Terre rinforzate e muri"
    ''' <summary>
    ''' Modello per le verifiche della terra rinforzata di tipo t (in cm e daN), con il terreno a
    ''' tergo e di fondazione dello strato sotto la prima opera di quel tipo.
    ''' </summary>
    Public Function ModelloTerraRinforzata(ByVal t As Integer) As GeoStabilitaTerraRinforzata
        Dim geo As New GeoStabilitaTerraRinforzata
        With geo.Opera
            .L = gp_terlar(t) * 100
            .H = gp_teralt(t) * 100
            .NumeroStrati = Math.Max(1, gp_ternli(t))
            .GammaRiempimento = gp_tergam(t) * 0.0001
            .FiRiempimento = gp_terfia(t)
            .ResistenzaRinforzo = gp_terres(t)
            Dim ter As Integer = 0
            For k As Integer = 0 To gp_nter - 1
                If gp_punter(k) <> t Then Continue For
                Dim istr As Integer = TrovaStrato(gp_xter(k), gp_yter(k) - gp_teralt(t) - 0.01, 0.01)
                If istr >= 0 Then ter = gp_terstr(istr)
                Exit For
            Next
            .GammaTerreno = gp_gamter(ter) * 0.0001
            .FiTerreno = If(gp_nondre(ter), 0, gp_fiater(ter))
            .CoesioneTerreno = If(gp_nondre(ter), gp_cunter(ter), gp_coeter(ter)) * 0.01
        End With
        Return geo
    End Function

    ''' <summary>Coefficienti di sicurezza richiesti per il ribaltamento, lo scorrimento e la capacità portante.</summary>
    Public Function GammaMuroMr() As Double
        Return If(gp_norma = Norma.dm88 OrElse gp_norma = Norma.nessuna, 1.5, 1.15)
    End Function

    Public Function GammaMuroSc() As Double
        Return If(gp_norma = Norma.dm88 OrElse gp_norma = Norma.nessuna, 1.3, 1.1)
    End Function

    Public Function GammaMuroCp() As Double
        Return If(gp_norma = Norma.dm88 OrElse gp_norma = Norma.nessuna, 2.0, 1.4)
    End Function

    ''' <summary>Coefficienti di sicurezza delle verifiche interne: scorrimento diretto, trazione, sfilamento.</summary>
    Public Function GammaTerraRinforzataDs() As Double
        Return If(gp_norma = Norma.dm88 OrElse gp_norma = Norma.nessuna, 1.3, 1.1)
    End Function

    Public Function GammaTerraRinforzataRt() As Double
        Return If(gp_norma = Norma.dm88 OrElse gp_norma = Norma.nessuna, 1.5, 1.25)
    End Function

    Public Function GammaTerraRinforzataPo() As Double
        Return If(gp_norma = Norma.dm88 OrElse gp_norma = Norma.nessuna, 1.5, 1.25)
    End Function
#End Region

End Module
