Imports MideVan

'-----------------------------------------------------------
' Metodi delle strisce e calcolo di tutte le superfici
'-----------------------------------------------------------
Partial Public Module ModuloCalcolo

    ''' <summary>Fattore di sicurezza di una superficie non calcolata (o non significativa).</summary>
    Public Const FS_NONCALCOLATO As Double = 1000

#Region "Equilibrio delle strisce"
    ' Forza normale alla base della striscia i per il fattore F, con le forze verticali tra le
    ' strisce xl (sul lato a monte) e xr (sul lato a valle), dall'equilibrio verticale.
    Private Function Normale(ByVal s As StrisceSuperficie, ByVal i As Integer, ByVal f As Double, ByVal xl As Double, ByVal xr As Double) As Double
        Dim sa As Double = Math.Sin(s.alfa(i)), ca As Double = Math.Cos(s.alfa(i))
        Dim ma As Double = Math.Max(ca + sa * s.tf(i) / f, 0.2)
        Return (s.Wy(i) - s.Dy(i) - (xl - xr) - (s.c(i) * s.l(i) - s.U(i) * s.tf(i)) * sa / f) / ma
    End Function

    ' Resistenza al taglio disponibile alla base della striscia i con la forza normale n.
    Private Function Resistenza(ByVal s As StrisceSuperficie, ByVal i As Integer, ByVal n As Double) As Double
        Return s.c(i) * s.l(i) + Math.Max(n - s.U(i), 0) * s.tf(i)
    End Function

    ' Fattore dall'equilibrio dei momenti attorno al centro (Ox, Oy) con le forze normali n.
    Private Function FsMomenti(ByVal s As StrisceSuperficie, ByVal n() As Double) As Double
        Dim num As Double = 0, den As Double = 0
        For i As Integer = 0 To s.n - 1
            Dim sa As Double = Math.Sin(s.alfa(i)), ca As Double = Math.Cos(s.alfa(i))
            Dim dx As Double = s.xm(i) - s.Ox, dy As Double = s.ybm(i) - s.Oy
            ' momento (antiorario positivo) della resistenza e di tutte le altre forze
            num -= Resistenza(s, i, n(i)) * (dx * sa + dy * ca)
            den += n(i) * (dx * ca - dy * sa) - (s.xw(i) - s.Ox) * s.Wy(i) - (s.yg(i) - s.Oy) * s.Hs(i) + s.MD(i)
        Next
        If den <= 0.000000001 OrElse num <= 0 Then Return FS_NONCALCOLATO
        Return num / den
    End Function

    ' Fattore dall'equilibrio delle forze orizzontali con le forze normali n.
    Private Function FsForze(ByVal s As StrisceSuperficie, ByVal n() As Double) As Double
        Dim num As Double = 0, den As Double = 0
        For i As Integer = 0 To s.n - 1
            num += Resistenza(s, i, n(i)) * Math.Cos(s.alfa(i))
            den += n(i) * Math.Sin(s.alfa(i)) + s.Hs(i) + s.Dx(i)
        Next
        If den <= 0.000000001 OrElse num <= 0 Then Return FS_NONCALCOLATO
        Return num / den
    End Function

    ' Risolve per iterazione il fattore dei momenti (momenti = True) o delle forze con le forze
    ' verticali tra le strisce x (n + 1 valori).
    Private Function Risolvi(ByVal s As StrisceSuperficie, ByVal x() As Double, ByVal momenti As Boolean, ByVal f0 As Double) As Double
        Dim f As Double = If(f0 > 0 AndAlso f0 < FS_NONCALCOLATO, f0, 1.0)
        For it As Integer = 1 To 300
            For i As Integer = 0 To s.n - 1
                s.Nor(i) = Normale(s, i, f, x(i), x(i + 1))
            Next
            Dim fn As Double = If(momenti, FsMomenti(s, s.Nor), FsForze(s, s.Nor))
            If fn >= FS_NONCALCOLATO OrElse Double.IsNaN(fn) Then Return FS_NONCALCOLATO
            If Math.Abs(fn - f) < 0.0000001 * fn Then Return fn
            f = fn
        Next
        Return f
    End Function

    ' Spinte orizzontali tra le strisce (n + 1 valori, nulle agli estremi aperti) con il fattore f.
    Private Function Spinte(ByVal s As StrisceSuperficie, ByVal x() As Double, ByVal f As Double) As Double()
        Dim e(s.n) As Double
        For i As Integer = 0 To s.n - 1
            Dim n As Double = Normale(s, i, f, x(i), x(i + 1))
            s.Nor(i) = n
            s.Tag(i) = Resistenza(s, i, n) / f
            e(i + 1) = e(i) + s.Hs(i) + n * Math.Sin(s.alfa(i)) - s.Tag(i) * Math.Cos(s.alfa(i)) + s.Dx(i)
        Next
        Return e
    End Function

    Private Function PesoTotale(ByVal s As StrisceSuperficie) As Double
        Return Math.Max(s.W.Sum(), 1)
    End Function
#End Region

#Region "Metodi"
    ''' <summary>Fellenius: nessuna forza tra le strisce, equilibrio dei momenti.</summary>
    Public Function FsFellenius(ByVal s As StrisceSuperficie) As Double
        For i As Integer = 0 To s.n - 1
            Dim sa As Double = Math.Sin(s.alfa(i)), ca As Double = Math.Cos(s.alfa(i))
            s.Nor(i) = s.Wy(i) * ca - (s.Hs(i) + s.Dx(i)) * sa - s.Dy(i) * ca
        Next
        Dim f As Double = FsMomenti(s, s.Nor)
        For i As Integer = 0 To s.n - 1
            s.Tag(i) = Resistenza(s, i, s.Nor(i)) / f
        Next
        Return f
    End Function

    ''' <summary>Bishop semplificato: forze tra le strisce orizzontali, equilibrio dei momenti.</summary>
    Public Function FsBishop(ByVal s As StrisceSuperficie) As Double
        Dim x(s.n) As Double
        Dim f As Double = Risolvi(s, x, True, FsFellenius(s))
        If f < FS_NONCALCOLATO Then Spinte(s, x, f)
        Return f
    End Function

    ''' <summary>
    ''' Janbu semplificato: forze tra le strisce orizzontali, equilibrio delle forze, con il
    ''' fattore correttivo f0 della profondità della superficie.
    ''' </summary>
    Public Function FsJanbuSemplificato(ByVal s As StrisceSuperficie) As Double
        Dim x(s.n) As Double
        Dim f As Double = Risolvi(s, x, False, 1.0)
        If f >= FS_NONCALCOLATO Then Return f
        Spinte(s, x, f)
        Dim coe As Boolean = s.c.Any(Function(v) v > 0.000001)
        Dim att As Boolean = s.tf.Any(Function(v) v > 0.000001)
        Dim b1 As Double = If(coe AndAlso att, 0.5, If(att, 0.31, 0.69))
        Dim dl As Double = s.Profondita / Math.Max(s.Corda, 0.000001)
        Return f * (1 + b1 * (dl - 1.4 * dl * dl))
    End Function

    ''' <summary>
    ''' Janbu completo: le forze verticali tra le strisce dall'equilibrio alla rotazione di ogni
    ''' striscia, con la linea di spinta a un terzo dell'altezza; equilibrio delle forze. Si itera
    ''' fino a che il fattore non cambia più.
    ''' </summary>
    Public Function FsJanbuCompleto(ByVal s As StrisceSuperficie) As Double
        Dim x(s.n) As Double
        Dim f As Double = Risolvi(s, x, False, 1.0)
        If f >= FS_NONCALCOLATO Then Return f
        For it As Integer = 1 To 50
            Dim e() As Double = Spinte(s, x, f)
            Dim xn(s.n) As Double
            For k As Integer = 1 To s.n - 1
                Dim ht0 As Double = (s.yti(k - 1) - s.ybi(k - 1)) / 3, ht As Double = (s.yti(k) - s.ybi(k)) / 3, ht1 As Double = (s.yti(k + 1) - s.ybi(k + 1)) / 3
                Dim dxk As Double = s.xi(k + 1) - s.xi(k - 1)
                Dim tanat As Double = (s.ybi(k + 1) + ht1 - s.ybi(k - 1) - ht0) / dxk
                Dim dedx As Double = (e(k + 1) - e(k - 1)) / dxk
                Dim ext As Double = 0
                For Each i As Integer In New Integer() {k - 1, k}
                    ext += 0.5 * (s.Hs(i) * (s.yg(i) - s.ybm(i)) + ht * s.Dx(i)) / s.b(i)
                Next
                xn(k) = 0.5 * x(k) + 0.5 * (e(k) * tanat + ht * dedx - ext)
            Next
            x = xn
            Dim fn As Double = Risolvi(s, x, False, f)
            If fn >= FS_NONCALCOLATO OrElse Double.IsNaN(fn) Then Return FS_NONCALCOLATO
            If Math.Abs(fn - f) < 0.0005 * fn Then
                Spinte(s, x, fn)
                Return fn
            End If
            f = fn
        Next
        Return FS_NONCALCOLATO
    End Function

    ''' <summary>
    ''' Equilibrio limite generale: forze verticali tra le strisce X = λ·f(x)·E; restituisce i
    ''' fattori dei momenti e delle forze.
    ''' </summary>
    Private Sub Gle(ByVal s As StrisceSuperficie, ByVal fx() As Double, ByVal lam As Double, ByRef fm As Double, ByRef ff As Double)
        Dim x(s.n) As Double
        Dim toll As Double = 0.000001 * PesoTotale(s)
        ff = 1.0 : fm = 1.0
        For it As Integer = 1 To 100
            ff = Risolvi(s, x, False, ff)
            fm = Risolvi(s, x, True, fm)
            If ff >= FS_NONCALCOLATO OrElse fm >= FS_NONCALCOLATO Then Exit Sub
            Dim e() As Double = Spinte(s, x, ff)
            Dim d As Double = 0
            For k As Integer = 1 To s.n - 1
                Dim xn As Double = lam * fx(k) * e(k)
                d = Math.Max(d, Math.Abs(xn - x(k)))
                x(k) = 0.5 * (x(k) + xn)
            Next
            If d < toll Then Exit For
        Next
    End Sub

    ''' <summary>
    ''' Il λ per cui i fattori dei momenti e delle forze coincidono, cercato a passi da 0 verso
    ''' valori crescenti in modulo fino al cambio di segno della differenza, poi per bisezione;
    ''' restituisce il fattore comune.
    ''' </summary>
    Private Function FsRigoroso(ByVal s As StrisceSuperficie, ByVal fx() As Double) As Double
        Dim fm, ff As Double
        Dim g = Function(lam As Double) As Double
                    Gle(s, fx, lam, fm, ff)
                    If fm >= FS_NONCALCOLATO OrElse ff >= FS_NONCALCOLATO Then Return Double.NaN
                    Return fm - ff
                End Function
        Dim g0 As Double = g(0)
        If Double.IsNaN(g0) Then Return FS_NONCALCOLATO
        If Math.Abs(g0) < 0.00001 Then Return 0.5 * (fm + ff)
        Dim la As Double = 0, lb As Double = Double.NaN, ga As Double = g0, gb As Double
        For k As Integer = 1 To 30
            For Each l As Double In New Double() {-0.1 * k, 0.1 * k}
                gb = g(l)
                If Not Double.IsNaN(gb) AndAlso Math.Sign(gb) <> Math.Sign(g0) Then
                    lb = l
                    la = l - Math.Sign(l) * 0.1
                    ga = g(la)
                    Exit For
                End If
            Next
            If Not Double.IsNaN(lb) Then Exit For
        Next
        If Double.IsNaN(lb) OrElse Double.IsNaN(ga) Then Return FS_NONCALCOLATO
        For it As Integer = 1 To 40
            Dim lm As Double = 0.5 * (la + lb)
            Dim gm As Double = g(lm)
            If Double.IsNaN(gm) Then Return FS_NONCALCOLATO
            If Math.Abs(gm) < 0.00001 OrElse Math.Abs(lb - la) < 0.000001 Then Return 0.5 * (fm + ff)
            If Math.Sign(gm) = Math.Sign(ga) Then
                la = lm : ga = gm
            Else
                lb = lm : gb = gm
            End If
        Next
        Return 0.5 * (fm + ff)
    End Function

    ''' <summary>Spencer: forze tra le strisce parallele (f(x) = 1).</summary>
    Public Function FsSpencer(ByVal s As StrisceSuperficie) As Double
        Dim fx(s.n) As Double
        For k As Integer = 0 To s.n
            fx(k) = 1
        Next
        Return FsRigoroso(s, fx)
    End Function

    ''' <summary>Morgenstern-Price con funzione delle forze tra le strisce a mezza sinusoide.</summary>
    Public Function FsMorgensternPrice(ByVal s As StrisceSuperficie) As Double
        Dim fx(s.n) As Double
        For k As Integer = 0 To s.n
            fx(k) = Math.Sin(Math.PI * (s.xi(k) - s.xi(0)) / (s.xi(s.n) - s.xi(0)))
        Next
        Return FsRigoroso(s, fx)
    End Function

    ''' <summary>
    ''' Sarma: forze di taglio tra le strisce proporzionali alla resistenza al taglio disponibile
    ''' sulle verticali di separazione (coesione e attrito medi, spinta a riposo meno l'acqua).
    ''' </summary>
    Public Function FsSarma(ByVal s As StrisceSuperficie) As Double
        Dim fx(s.n) As Double, qmax As Double = 0
        For k As Integer = 1 To s.n - 1
            Dim h As Double = Math.Max(0, s.yti(k) - s.ybi(k))
            Dim c As Double = 0.5 * (s.c(k - 1) + s.c(k)), tf As Double = 0.5 * (s.tf(k - 1) + s.tf(k))
            ' peso di volume medio delle due strisce: il baricentro sta a metà dell'altezza
            Dim gam As Double = 0.5 * (s.W(k - 1) / s.b(k - 1) / Math.Max(0.001, 2 * (s.yg(k - 1) - s.ybm(k - 1))) + _
                                       s.W(k) / s.b(k) / Math.Max(0.001, 2 * (s.yg(k) - s.ybm(k))))
            Dim k0 As Double = 1 - Math.Sin(Math.Atan(tf))
            Dim p As Double = Math.Max(0, 0.5 * k0 * gam * h * h - 0.5 * GAMMA_ACQUA * s.hwi(k) ^ 2)
            fx(k) = c * h + p * tf
            qmax = Math.Max(qmax, fx(k))
        Next
        If qmax <= 0 Then Return FsMorgensternPrice(s)
        For k As Integer = 0 To s.n
            fx(k) /= qmax
        Next
        Return FsRigoroso(s, fx)
    End Function

    ''' <summary>Fattore di sicurezza della superficie col metodo dato; FS_NONCALCOLATO se non significativo.</summary>
    Public Function FsMetodo(ByVal s As StrisceSuperficie, ByVal m As MetodiStrisce) As Double
        If s Is Nothing OrElse s.W.Sum() <= 0 Then Return FS_NONCALCOLATO
        Dim f As Double
        Select Case m
            Case MetodiStrisce.fellenius
                f = FsFellenius(s)
            Case MetodiStrisce.bishop
                f = FsBishop(s)
            Case MetodiStrisce.janbusem
                f = FsJanbuSemplificato(s)
            Case MetodiStrisce.janbucom
                f = FsJanbuCompleto(s)
            Case MetodiStrisce.morgprice
                f = FsMorgensternPrice(s)
            Case MetodiStrisce.spencer
                f = FsSpencer(s)
            Case Else
                f = FsSarma(s)
        End Select
        If Double.IsNaN(f) OrElse Double.IsInfinity(f) OrElse f <= 0 OrElse f > FS_NONCALCOLATO Then Return FS_NONCALCOLATO
        Return f
    End Function
#End Region

#Region "Calcolo"
    ''' <summary>Fattori di sicurezza (superficie, centro) del metodo m.</summary>
    Public Function FattoriMetodo(ByVal m As MetodiStrisce) As Double(,)
        Select Case m
            Case MetodiStrisce.fellenius : Return gp_fsfellen
            Case MetodiStrisce.bishop : Return gp_fsbishop
            Case MetodiStrisce.janbusem : Return gp_fsjanbus
            Case MetodiStrisce.janbucom : Return gp_fsjanbuc
            Case MetodiStrisce.morgprice : Return gp_fsmorpri
            Case MetodiStrisce.spencer : Return gp_fsspence
            Case Else : Return gp_fssarma
        End Select
    End Function

    ''' <summary>Metodi scelti per il calcolo, nell'ordine del menu.</summary>
    Public Function MetodiScelti() As List(Of MetodiStrisce)
        Dim l As New List(Of MetodiStrisce)
        If gp_fellen Then l.Add(MetodiStrisce.fellenius)
        If gp_bishop Then l.Add(MetodiStrisce.bishop)
        If gp_janbus Then l.Add(MetodiStrisce.janbusem)
        If gp_janbuc Then l.Add(MetodiStrisce.janbucom)
        If gp_morpri Then l.Add(MetodiStrisce.morgprice)
        If gp_spence Then l.Add(MetodiStrisce.spencer)
        If gp_sarma Then l.Add(MetodiStrisce.sarma)
        Return l
    End Function

    ''' <summary>Nome del metodo come nell'elenco dei metodi calcolati.</summary>
    Public Function NomeMetodo(ByVal m As MetodiStrisce) As String
        Dim nomi() As String = {"FELLENIUS", "BISHOP", "JANBU SEMPLIFICATO", "JANBU COMPLETO", "GLE/Morgestern-Price", "SPENCER", "SARMA"}
        Return nomi(m)
    End Function

    ' Copia le strisce nelle variabili dei paletti e delle forze alla base.
    Private Sub ImpostaStrisce(ByVal s As StrisceSuperficie)
        If s Is Nothing Then
            gp_numpal = 0
            Exit Sub
        End If
        gp_numpal = s.n + 1
        For k As Integer = 0 To s.n
            gp_xpalet(k) = s.xg(k)
            gp_ypalet(k) = s.ybg(k)
            gp_ysupal(k) = s.ytg(k)
        Next
        ' strisce da sinistra a destra
        For kk As Integer = 0 To s.n - 1
            Dim i As Integer = If(gp_verso > 0, kk, s.n - 1 - kk)
            gp_stb(kk) = s.b(i)
            gp_stalfa(kk) = s.alfa(i) * 180 / Math.PI
            gp_stpeso(kk) = s.W(i)
            gp_stu(kk) = s.U(i) / s.l(i)
            gp_stc(kk) = s.c(i)
            gp_stfi(kk) = Math.Atan(s.tf(i)) * 180 / Math.PI
            gp_stn(kk) = s.Nor(i)
            gp_stt(kk) = s.Tag(i)
            gp_stsig(kk) = s.Nor(i) / s.l(i)
            gp_sttau(kk) = s.Tag(i) / s.l(i)
        Next
    End Sub

    ' Fattori dei metodi scelti per la superficie; le strisce restano quelle del metodo mostrato.
    Private Sub CalcolaSuperficie(ByVal s As StrisceSuperficie, ByVal icen As Integer, ByVal isup As Integer)
        For Each m As MetodiStrisce In MetodiScelti()
            FattoriMetodo(m)(isup, icen) = FsMetodo(s, m)
        Next
        If s IsNot Nothing Then FsMetodo(s, gp_metodo)
        ImpostaStrisce(s)
        gp_censel = icen
        gp_supsel = isup
    End Sub

    ''' <summary>Strisce e fattori di sicurezza della superficie circolare isup del centro icen.</summary>
    Public Sub CalcolaTutti(ByVal icen As Integer, ByVal isup As Integer)
        PreparaCalcolo()
        CalcolaSuperficie(StrisceCerchio(icen, isup), icen, isup)
    End Sub

    ''' <summary>Strisce e fattori di sicurezza della superficie generica isup.</summary>
    Public Sub CalcolaTuttiSupGen(ByVal isup As Integer)
        PreparaCalcolo()
        CalcolaSuperficie(StrisceGenerica(isup), 0, isup)
    End Sub

    ''' <summary>
    ''' Calcola con i metodi scelti tutte le superfici generate e ne trova i minimi. avanz riceve
    ''' la percentuale svolta. Vero quando almeno una superficie ha un fattore calcolato.
    ''' </summary>
    Public Function EseguiCalcolo(Optional ByVal avanz As Action(Of Integer) = Nothing) As Boolean
        PreparaCalcolo()
        Dim metodi As List(Of MetodiStrisce) = MetodiScelti()
        If gp_suprot = SuperficiRottura.circolare Then
            Parallel.For(0, gp_ncentri, Sub(icen)
                                            For isup As Integer = 0 To gp_numsup(icen) - 1
                                                Dim s As StrisceSuperficie = StrisceCerchio(icen, isup)
                                                For Each m As MetodiStrisce In metodi
                                                    FattoriMetodo(m)(isup, icen) = FsMetodo(s, m)
                                                Next
                                            Next
                                        End Sub)
            If avanz IsNot Nothing Then avanz(100)
        Else
            For isup As Integer = 0 To gp_nsuper - 1
                Dim s As StrisceSuperficie = StrisceGenerica(isup)
                For Each m As MetodiStrisce In metodi
                    FattoriMetodo(m)(isup, 0) = FsMetodo(s, m)
                Next
                If avanz IsNot Nothing Then avanz(CInt(100 * (isup + 1) / gp_nsuper))
            Next
        End If
        gp_fellen_on = gp_fellen : gp_bishop_on = gp_bishop : gp_janbus_on = gp_janbus : gp_janbuc_on = gp_janbuc
        gp_morpri_on = gp_morpri : gp_spence_on = gp_spence : gp_sarma_on = gp_sarma
        Dim trovato As Boolean = False
        For Each m As MetodiStrisce In metodi
            Dim isup, icen As Integer
            Dim fmin As Double = MinimoMetodo(m, isup, icen)
            If fmin < FS_NONCALCOLATO Then trovato = True
            Select Case m
                Case MetodiStrisce.fellenius : gp_fsfell_min = fmin : gp_supfel_min = isup : gp_cenfel_min = icen
                Case MetodiStrisce.bishop : gp_fsbish_min = fmin : gp_supbis_min = isup : gp_cenbis_min = icen
                Case MetodiStrisce.janbusem : gp_fsjanb_s_min = fmin : gp_supjan_s_min = isup : gp_cenjan_s_min = icen
                Case MetodiStrisce.janbucom : gp_fsjanb_c_min = fmin : gp_supjan_c_min = isup : gp_cenjan_c_min = icen
                Case MetodiStrisce.morgprice : gp_fsmopr_min = fmin : gp_supmpr_min = isup : gp_cenmpr_min = icen
                Case MetodiStrisce.spencer : gp_fsspen_min = fmin : gp_supspe_min = isup : gp_censpe_min = icen
                Case MetodiStrisce.sarma : gp_fssarm_min = fmin : gp_supsar_min = isup : gp_censar_min = icen
            End Select
        Next
        Return trovato
    End Function

    ''' <summary>Fattore minimo del metodo m, con la sua superficie e il suo centro.</summary>
    Public Function MinimoMetodo(ByVal m As MetodiStrisce, ByRef isup As Integer, ByRef icen As Integer) As Double
        Dim fs(,) As Double = FattoriMetodo(m)
        Dim fmin As Double = FS_NONCALCOLATO
        isup = 0 : icen = 0
        If gp_suprot = SuperficiRottura.circolare Then
            For c As Integer = 0 To gp_ncentri - 1
                For k As Integer = 0 To gp_numsup(c) - 1
                    If fs(k, c) > 0 AndAlso fs(k, c) < fmin Then fmin = fs(k, c) : isup = k : icen = c
                Next
            Next
        Else
            For k As Integer = 0 To gp_nsuper - 1
                If fs(k, 0) > 0 AndAlso fs(k, 0) < fmin Then fmin = fs(k, 0) : isup = k
            Next
        End If
        Return fmin
    End Function

    ''' <summary>Fattore minimo del metodo m.</summary>
    Public Function FsMinimoMetodo(ByVal m As MetodiStrisce) As Double
        Dim isup, icen As Integer
        Return MinimoMetodo(m, isup, icen)
    End Function
#End Region

End Module
