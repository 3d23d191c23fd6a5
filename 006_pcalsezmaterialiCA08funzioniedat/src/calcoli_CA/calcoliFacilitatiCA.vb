Namespace Global.p_calsez.calcoli_CA

    ''' <summary>
    ''' Calcoli di cemento armato pronti all'uso sopra PfdEc2 e materiali08_dati: momenti resistenti
    ''' di sezioni rettangolari o gia' definite, taglio resistente con staffe, aree dei ferri.
    ''' Le unita' sono quelle dei dati (kg e cm nei programmi che li usano).
    ''' </summary>
    Public Module calcoliFacilitatiCA
        Const NULLOLOC_generico As Double = 0.000001

        ''' <summary>Area di nfer ferri di diametro diam.</summary>
        Public Function ca7_aFerriTotale_(ByVal nfer As Integer, ByVal diam As Double) As Double
            Return nfer * Math.PI * diam * diam / 4
        End Function

        ' sezione rettangolare b x h centrata nell'origine, con i ferri inferiori a copInf dal
        ' lembo inferiore e quelli superiori a copSup dal lembo superiore (sezione lorda)
        Private Sub SezioneRettangolare(ByVal pfd As pfd_classePrincipale.PfdEc2, ByVal b As Double, ByVal h As Double, ByVal copInf As Double, ByVal afInf As Double, ByVal copSup As Double, ByVal afSup As Double)
            pfd.utl_annullaDataBase()
            pfd.nrocon_ec2 = 1
            pfd.punmaa_ec2(0) = 0
            pfd.nrover_ec2(0) = 4
            Dim zv() As Double = {-b / 2, b / 2, b / 2, -b / 2, -b / 2}
            Dim yv() As Double = {-h / 2, -h / 2, h / 2, h / 2, -h / 2}
            For v As Integer = 0 To 4
                pfd.zsez_ec2(0, v) = zv(v)
                pfd.ysez_ec2(0, v) = yv(v)
            Next
            If afInf > NULLOLOC_generico Then pfd.CA2_InseriscsiFerro(0, -h / 2 + copInf, afInf, 1, -1)
            If afSup > NULLOLOC_generico Then pfd.CA2_InseriscsiFerro(0, h / 2 - copSup, afSup, 1, -1)
        End Sub

        ' momento ultimo attorno a z (direzione 0) o a y (direzione 1), positivo se segno > 0
        Private Function MomentoUltimo_(ByVal pfd As pfd_classePrincipale.PfdEc2, ByVal segno As Integer, ByVal direzione As Integer, ByVal N As Double) As Double
            Dim ritorno As Integer
            pfd.Utl_InserSolage(0, 0, N)
            Dim codice As Integer = If(direzione = 0, 1, 3) + If(segno > 0, 1, 0)
            pfd.CA3_pfdSolUlt(codice, ritorno, "")
            If ritorno = 0 Then Return 0
            Return pfd.solage_ec2(If(direzione = 0, 1, 2))
        End Function

        ''' <summary>
        ''' Momento resistente allo SLU della sezione rettangolare b x h (b orizzontale) con sforzo
        ''' normale N (trazione positiva): positivo (segno > 0) tende le fibre inferiori. afInf sta a
        ''' copInf dal lembo inferiore, afSup a copSup da quello superiore. coem vale solo alle tensioni
        ''' ammissibili; gef = 1 (gerarchia delle fondazioni) tiene i materiali in campo elastico.
        ''' Restituisce 0 se la sezione non regge N.
        ''' </summary>
        Public Function CA3_pfRettaMomRotSezRettSLU_(ByVal pfd As pfd_classePrincipale.PfdEc2, ByVal mat As materialiCA08_funzioniedati.materiali08_dati, ByVal segno As Integer, ByVal b As Double, ByVal h As Double, ByVal copInf As Double, ByVal afInf As Double, ByVal copSup As Double, ByVal afSup As Double, ByVal coem As Double, ByVal N As Double, ByVal gef As Integer) As Double
            SezioneRettangolare(pfd, b, h, copInf, afInf, copSup, afSup)
            pfd.CA2_inserisciMaterialiSLU(mat, 1, gef)
            Return MomentoUltimo_(pfd, segno, 0, N)
        End Function

        ''' <summary>
        ''' Momento resistente alle tensioni ammissibili della stessa sezione: il momento per cui il
        ''' calcestruzzo (non reagente a trazione) raggiunge m82_SammClsTA_ o l'acciaio m82_SammAccTA_,
        ''' con coefficiente di omogeneizzazione coem (0: quello del materiale).
        ''' </summary>
        Public Function CA3_pfRettaMomRotSezRettTA_(ByVal pfd As pfd_classePrincipale.PfdEc2, ByVal mat As materialiCA08_funzioniedati.materiali08_dati, ByVal segno As Integer, ByVal b As Double, ByVal h As Double, ByVal copInf As Double, ByVal afInf As Double, ByVal copSup As Double, ByVal afSup As Double, ByVal coem As Double, ByVal N As Double) As Double
            SezioneRettangolare(pfd, b, h, copInf, afInf, copSup, afSup)
            pfd.CA2_inserisciMaterialiTA(mat, coem)
            Return MomentoUltimo_(pfd, segno, 0, N)
        End Function

        ''' <summary>
        ''' Momento resistente allo SLU della sezione gia' descritta in pfd (contorni di materiale 0,
        ''' ferri di materiale 1): attorno a z (direzione 0) o a y (1), positivo se segno > 0, con
        ''' sforzo normale N e i materiali di mat (gef = 1: in campo elastico).
        ''' </summary>
        Public Function CA3_pfRettaMomRotSezQualunqueSLU_(ByVal pfd As pfd_classePrincipale.PfdEc2, ByVal mat As materialiCA08_funzioniedati.materiali08_dati, ByVal segno As Integer, ByVal direzione As Integer, ByVal N As Double, ByVal gef As Integer) As Double
            pfd.CA2_inserisciMaterialiSLU(mat, 1, gef)
            Return MomentoUltimo_(pfd, segno, direzione, N)
        End Function

        ''' <summary>
        ''' Taglio resistente con staffe (NTC08 4.1.2.1.3.2) nella direzione z (direzione 0) o y (1)
        ''' della sezione di pfd: VRsd = z Asw/s fyd (ctg a + ctg t) sin a,
        ''' VRcd = z bw alfaC f'cd (ctg a + ctg t) / (1 + ctg^2 t), f'cd = 0.5 fcd, VRd = min.
        ''' bw e dUtile &lt;= 0 si ricavano dalla sezione: bw e' l'estensione ortogonale al taglio, d la
        ''' distanza dal lembo compresso (secondo il segno del momento in solage_ec2) al ferro teso piu'
        ''' lontano. tetaVariabile = 1 sceglie ctg t tra ctgTetaMin e ctgTetaMax per il VRd massimo,
        ''' 0 usa ctgTetaMin. alfaStaffe in gradi (0 = 90, staffe verticali); braccio z &lt;= 0 = 0.9 d;
        ''' alfaCDaN = 1 ricava alfaC dalla compressione media -N/Ac. ritorno = 0 se la sezione non ha
        ''' ferri o estensione.
        ''' </summary>
        Public Function CA3_taglio_VRd_conStaffe_(ByVal pfd As pfd_classePrincipale.PfdEc2, ByVal mat As materialiCA08_funzioniedati.materiali08_dati, ByVal aStaffe As Double, ByVal passo As Double, ByRef ritorno As Integer, ByVal direzione As Integer, ByVal bw As Double, ByVal dUtile As Double, ByVal alfaC As Double, ByVal ctgTetaMin As Double, ByVal tetaVariabile As Integer, ByVal ctgTetaMax As Double, ByVal alfaStaffe As Double, ByVal braccio As Double, ByVal alfaCDaN As Integer) As Double
            ritorno = 0
            Dim cmin, cmax, wmin, wmax As Double
            If direzione = 0 Then
                cmin = pfd.Utl_zminver_(-1) : cmax = pfd.Utl_zmaxver_(-1)
                wmin = pfd.Utl_yminver_(-1) : wmax = pfd.Utl_ymaxver_(-1)
            Else
                cmin = pfd.Utl_yminver_(-1) : cmax = pfd.Utl_ymaxver_(-1)
                wmin = pfd.Utl_zminver_(-1) : wmax = pfd.Utl_zmaxver_(-1)
            End If
            If bw <= 0 Then bw = wmax - wmin
            If dUtile <= 0 Then
                If pfd.nrofer_ec2 = 0 Then Return 0
                Dim fmin As Double = Double.PositiveInfinity, fmax As Double = Double.NegativeInfinity
                For i As Integer = 0 To pfd.nrofer_ec2 - 1
                    Dim f As Double = If(direzione = 0, pfd.zfer_ec2(i), pfd.yfer_ec2(i))
                    fmin = Math.Min(fmin, f) : fmax = Math.Max(fmax, f)
                Next
                'lembo compresso: My > 0 tende le z maggiori, Mz > 0 le y minori
                Dim M As Double = If(direzione = 0, pfd.solage_ec2(2), -pfd.solage_ec2(1))
                If M > 0 Then
                    dUtile = fmax - cmin
                ElseIf M < 0 Then
                    dUtile = cmax - fmin
                Else
                    dUtile = Math.Max(fmax - cmin, cmax - fmin)
                End If
            End If
            If bw <= NULLOLOC_generico Or dUtile <= NULLOLOC_generico Or passo <= NULLOLOC_generico Then Return 0
            If braccio <= 0 Then braccio = 0.9 * dUtile
            Dim fcd As Double = mat.m82_fcd_()
            If alfaCDaN = 1 Then
                Dim Ac As Double = (cmax - cmin) * bw
                Dim scp As Double = If(Ac > NULLOLOC_generico, Math.Max(-pfd.solage_ec2(3) / Ac, 0), 0)
                If scp <= 0.25 * fcd Then
                    alfaC = 1 + scp / fcd
                ElseIf scp <= 0.5 * fcd Then
                    alfaC = 1.25
                Else
                    alfaC = Math.Max(2.5 * (1 - scp / fcd), 0)
                End If
            End If
            If alfaStaffe <= 0 Then alfaStaffe = 90
            Dim a As Double = alfaStaffe * Math.PI / 180
            Dim ctga As Double = Math.Cos(a) / Math.Sin(a)
            Dim vs As Double = braccio * aStaffe / passo * mat.m82_fyd_() * Math.Sin(a)
            Dim vc As Double = braccio * bw * alfaC * 0.5 * fcd
            Dim ctg As Double = ctgTetaMin
            If tetaVariabile = 1 Then
                'VRsd cresce con ctg t, VRcd decresce: il massimo del minimo e' dove si eguagliano
                Dim lo As Double = ctgTetaMin, hi As Double = ctgTetaMax
                If vs * (ctga + hi) <= vc * (ctga + hi) / (1 + hi * hi) Then
                    ctg = hi
                ElseIf vs * (ctga + lo) >= vc * (ctga + lo) / (1 + lo * lo) Then
                    ctg = lo
                Else
                    For i As Integer = 1 To 100
                        ctg = (lo + hi) / 2
                        If vs * (ctga + ctg) < vc * (ctga + ctg) / (1 + ctg * ctg) Then lo = ctg Else hi = ctg
                    Next
                End If
            End If
            ritorno = 1
            Return Math.Min(vs * (ctga + ctg), vc * (ctga + ctg) / (1 + ctg * ctg))
        End Function

    End Module
End Namespace
