Namespace Global.p_calsez.pfd_classePrincipale

    ''' <summary>
    ''' Sezione qualunque in cemento armato o in acciaio a pressoflessione deviata, per congruenza
    ''' delle deformazioni (sezioni piane, EC2 6.1).
    ''' La sezione e' fatta di contorni poligonali (nrocon_ec2; vertici zsez_ec2/ysez_ec2, chiusi
    ''' ripetendo il primo vertice dopo l'ultimo; materiale punmaa_ec2; deformazione impressa
    ''' defima_ec2) e di ferri puntuali (nrofer_ec2; zfer_ec2, yfer_ec2, afer_ec2; materiale
    ''' punmaf_ec2; deformazione impressa defimf_ec2). Un ferro con puncof_ec2 >= 0 sta nel contorno
    ''' indicato e ne toglie l'area; con -1 si somma alla sezione lorda.
    ''' Convenzioni: trazioni e allungamenti positivi. La deformazione piana e'
    ''' eps(z, y) = defsol_ec2(3) - defsol_ec2(1) * (y - yp) + defsol_ec2(2) * (z - zp),
    ''' con (zp, yp) il polo: (zsn_ec2, ysn_ec2) se npnt_ec2 = 1, altrimenti il baricentro dei contorni.
    ''' Sollecitazioni: solage_ec2(1) = Mz = -Int(s * (y - yp)), solage_ec2(2) = My = Int(s * (z - zp)),
    ''' solage_ec2(3) = N = Int(s); Mz positivo tende le fibre inferiori, My positivo quelle a z maggiore.
    ''' Le deformazioni impresse defima_ec2(c, 1..3) hanno la stessa forma di defsol_ec2.
    ''' </summary>
    Public Class PfdEc2
        Const NULLOLOC_generico As Double = 0.000000000001
        Const TITOLOLOC As String = "Sezione EC2"

        'tipi di materiale
        Public Const MAT_CLS_SLU As Integer = 1            'parabola-rettangolo (materiali08_dati)
        Public Const MAT_ACC_SLU As Integer = 2            'elasto-plastico incrudente (materiali08_dati)
        Public Const MAT_ACC_SLU_EPP As Integer = 3        'elastico-perfettamente plastico a fyd
        Public Const MAT_ELASTICO_COMPRESSO As Integer = 4 'elastico reagente a sola compressione
        Public Const MAT_ELASTICO As Integer = 5           'elastico a trazione e compressione

        'contorni
        Public nrocon_ec2 As Integer
        Public nrover_ec2() As Integer
        Public punmaa_ec2() As Integer
        Public zsez_ec2(,) As Double
        Public ysez_ec2(,) As Double
        Public defima_ec2(,) As Double
        'ferri
        Public nrofer_ec2 As Integer
        Public zfer_ec2() As Double
        Public yfer_ec2() As Double
        Public afer_ec2() As Double
        Public punmaf_ec2() As Integer
        Public puncof_ec2() As Integer
        Public defimf_ec2() As Double
        'materiali
        Public nromat_ec2 As Integer
        Public tipmat_ec2() As Integer
        Public nommat_ec2() As String
        Public emat_ec2() As Double          'modulo elastico (materiali elastici)
        Public epsmin_ec2() As Double        'deformazione limite di compressione (negativa)
        Public epsmax_ec2() As Double        'deformazione limite di trazione
        Public epspiv_ec2() As Double        'cls: deformazione eps_c2 del perno C
        Public matca_ec2() As materialiCA08_funzioniedati.materiali08_dati
        'polo, sollecitazioni e soluzione
        Public npnt_ec2 As Integer
        Public zsn_ec2 As Double
        Public ysn_ec2 As Double
        Public solage_ec2() As Double
        Public tolsol_ec2() As Double
        Public defsol_ec2(3) As Double
        ''' <summary>0 = tutte e tre le equazioni (flessione deviata); 1 = retta attorno a z
        ''' (defsol_ec2(2) = 0, My non equilibrato); 2 = retta attorno a y.</summary>
        Public tipoflex_ec2 As Integer
        ''' <summary>1 = gli errori di calcolo sono segnalati anche con un messaggio.</summary>
        Public msgerr_ec2 As Integer
        ''' <summary>0 = equilibrio trovato; 1 = equilibrio non raggiunto; 2 = dati non validi.</summary>
        Public errore_ec2 As Integer
        ''' <summary>1 = nella soluzione qualche deformazione supera il limite del suo materiale.</summary>
        Public rottura_ec2 As Integer
        ''' <summary>Area dei contorni.</summary>
        Public arcls_ec2 As Double

        Dim m_zp, m_yp As Double
        Dim m_E0() As Double
        Dim m_K0(2, 2) As Double
        Dim m_Nref, m_Lref As Double

        ''' <summary>
        ''' maxver: vertici per contorno (compreso quello di chiusura); maxfer: ferri; maxcon:
        ''' contorni; maxmat: materiali; maxsol: componenti di solage_ec2 e tolsol_ec2 (almeno 3).
        ''' I ferri oltre maxfer e i materiali oltre maxmat allargano i vettori.
        ''' </summary>
        Public Sub New(ByVal maxver As Integer, ByVal maxfer As Integer, ByVal maxcon As Integer, ByVal maxmat As Integer, ByVal maxsol As Integer)
            maxver = Math.Max(maxver, 4) : maxcon = Math.Max(maxcon, 1)
            ReDim nrover_ec2(maxcon), punmaa_ec2(maxcon)
            ReDim zsez_ec2(maxcon, maxver), ysez_ec2(maxcon, maxver), defima_ec2(maxcon, 3)
            DimensionaFerri(Math.Max(maxfer, 1))
            DimensionaMateriali(Math.Max(maxmat, 2))
            ReDim solage_ec2(Math.Max(maxsol, 3)), tolsol_ec2(Math.Max(maxsol, 3))
        End Sub

        Private Sub DimensionaFerri(ByVal n As Integer)
            ReDim Preserve zfer_ec2(n) : ReDim Preserve yfer_ec2(n) : ReDim Preserve afer_ec2(n)
            ReDim Preserve punmaf_ec2(n) : ReDim Preserve puncof_ec2(n) : ReDim Preserve defimf_ec2(n)
        End Sub

        Private Sub DimensionaMateriali(ByVal n As Integer)
            ReDim Preserve tipmat_ec2(n) : ReDim Preserve nommat_ec2(n) : ReDim Preserve emat_ec2(n)
            ReDim Preserve epsmin_ec2(n) : ReDim Preserve epsmax_ec2(n) : ReDim Preserve epspiv_ec2(n)
            ReDim Preserve matca_ec2(n) : ReDim Preserve m_E0(n)
        End Sub

        '=============================================================== dati
        ''' <summary>Cancella contorni, ferri, materiali, sollecitazioni e soluzione.</summary>
        Public Sub utl_annullaDataBase()
            nrocon_ec2 = 0 : nrofer_ec2 = 0 : nromat_ec2 = 0
            npnt_ec2 = 0 : zsn_ec2 = 0 : ysn_ec2 = 0 : tipoflex_ec2 = 0
            Array.Clear(solage_ec2, 0, solage_ec2.Length)
            Array.Clear(tolsol_ec2, 0, tolsol_ec2.Length)
            Array.Clear(defsol_ec2, 0, defsol_ec2.Length)
            Array.Clear(defima_ec2, 0, defima_ec2.Length)
            errore_ec2 = 0 : rottura_ec2 = 0 : arcls_ec2 = 0
        End Sub

        Public Sub Utl_InserSolage(ByVal Mz As Double, ByVal My As Double, ByVal N As Double)
            solage_ec2(1) = Mz
            solage_ec2(2) = My
            solage_ec2(3) = N
        End Sub

        ''' <summary>Aggiunge un ferro; puncon = contorno che lo contiene (-1 nessuno).</summary>
        Public Sub CA2_InseriscsiFerro(ByVal z As Double, ByVal y As Double, ByVal area As Double, ByVal punmat As Integer, ByVal puncon As Integer, Optional ByRef ritorno As Integer = 1)
            If nrofer_ec2 > zfer_ec2.Length - 1 Then DimensionaFerri(2 * zfer_ec2.Length)
            zfer_ec2(nrofer_ec2) = z
            yfer_ec2(nrofer_ec2) = y
            afer_ec2(nrofer_ec2) = area
            punmaf_ec2(nrofer_ec2) = punmat
            puncof_ec2(nrofer_ec2) = puncon
            defimf_ec2(nrofer_ec2) = 0
            nrofer_ec2 += 1
            ritorno = 1
        End Sub

        ''' <summary>
        ''' Tolleranze dell'equilibrio: tolN sullo sforzo normale, tolN per l'altezza su Mz e tolN per
        ''' la larghezza su My. ritorno = 0 se la sezione non ha estensione.
        ''' </summary>
        Public Sub CA2_impostaTolleranze(ByRef ritorno As Integer, ByVal tolN As Double)
            Dim h As Double = utl_altezzaSezione_()
            Dim b As Double = utl_larghezzaSezione_()
            If h <= NULLOLOC_generico Or b <= NULLOLOC_generico Then
                ritorno = 0
                Segnala("Sezione priva di estensione.", TITOLOLOC)
                Exit Sub
            End If
            tolsol_ec2(3) = tolN
            tolsol_ec2(1) = tolN * h
            tolsol_ec2(2) = tolN * b
            ritorno = 1
        End Sub

        '=============================================================== materiali
        Private Function PuntaMateriale_(ByVal punmat As Integer) As Integer
            If punmat < 0 Then punmat = nromat_ec2
            If punmat > tipmat_ec2.Length - 1 Then DimensionaMateriali(punmat + 2)
            If punmat >= nromat_ec2 Then nromat_ec2 = punmat + 1
            Return punmat
        End Function

        Private Sub ChiudiMateriale(ByVal punmat As Integer)
            Const h As Double = 0.000001
            Dim s0 As Double = Utl_SigmaMateriale_(0, punmat)
            m_E0(punmat) = Math.Max((s0 - Utl_SigmaMateriale_(-h, punmat)) / h, (Utl_SigmaMateriale_(h, punmat) - s0) / h)
        End Sub

        ''' <summary>Materiale elastico reagente a sola compressione; punmat &lt; 0 lo aggiunge in coda.</summary>
        Public Sub Utl_InserMaterElastCompress(ByVal epsmin As Double, ByVal E As Double, ByVal punmat As Integer, ByVal nome As String)
            punmat = PuntaMateriale_(punmat)
            tipmat_ec2(punmat) = MAT_ELASTICO_COMPRESSO
            nommat_ec2(punmat) = nome
            emat_ec2(punmat) = E
            epsmin_ec2(punmat) = -Math.Abs(epsmin)
            epsmax_ec2(punmat) = Double.PositiveInfinity
            ChiudiMateriale(punmat)
        End Sub

        ''' <summary>Materiale elastico a trazione e compressione; punmat &lt; 0 lo aggiunge in coda.</summary>
        Public Sub Utl_InserMaterElastico(ByVal epsmin As Double, ByVal epsmax As Double, ByVal E As Double, ByVal punmat As Integer, ByVal nome As String)
            punmat = PuntaMateriale_(punmat)
            tipmat_ec2(punmat) = MAT_ELASTICO
            nommat_ec2(punmat) = nome
            emat_ec2(punmat) = E
            epsmin_ec2(punmat) = -Math.Abs(epsmin)
            epsmax_ec2(punmat) = Math.Abs(epsmax)
            ChiudiMateriale(punmat)
        End Sub

        ''' <summary>
        ''' Materiali allo stato limite ultimo da mat: 0 = calcestruzzo (parabola-rettangolo), 1 =
        ''' acciaio. legameAcciaio 1 = con il ramo incrudente di mat, 0 = elastico-perfettamente
        ''' plastico a fyd. limiteElastico 1 limita le deformazioni a eps_c2 ed eps_yd (elementi che
        ''' devono restare in campo elastico), 0 a eps_cu ed eps_ud.
        ''' </summary>
        Public Sub CA2_inserisciMaterialiSLU(ByVal mat As materialiCA08_funzioniedati.materiali08_dati, Optional ByVal legameAcciaio As Integer = 1, Optional ByVal limiteElastico As Integer = 0)
            Dim m As New materialiCA08_funzioniedati.materiali08_dati
            materialiCA08_funzioniedati.m84_copiaDataBase(mat, m)
            Dim p As Integer = PuntaMateriale_(0)
            tipmat_ec2(p) = MAT_CLS_SLU
            nommat_ec2(p) = m.m82_DesCls_()
            matca_ec2(p) = m
            epsmin_ec2(p) = -m.m82_epsLimiteCls_(limiteElastico)
            epsmax_ec2(p) = Double.PositiveInfinity
            epspiv_ec2(p) = m.m82_ec2_()
            ChiudiMateriale(p)
            p = PuntaMateriale_(1)
            tipmat_ec2(p) = If(legameAcciaio = 1, MAT_ACC_SLU, MAT_ACC_SLU_EPP)
            nommat_ec2(p) = m.m82_DesAcc_()
            matca_ec2(p) = m
            epsmin_ec2(p) = -m.m82_epsLimiteAcc_(limiteElastico)
            epsmax_ec2(p) = m.m82_epsLimiteAcc_(limiteElastico)
            ChiudiMateriale(p)
        End Sub

        ''' <summary>
        ''' Materiali alle tensioni ammissibili da mat: 0 = calcestruzzo non reagente a trazione con
        ''' modulo Ecm, 1 = acciaio elastico con modulo coem * Ecm (coem &lt;= 0: m82_omog_). I limiti
        ''' sono le deformazioni delle tensioni ammissibili.
        ''' </summary>
        Public Sub CA2_inserisciMaterialiTA(ByVal mat As materialiCA08_funzioniedati.materiali08_dati, Optional ByVal coem As Double = 0)
            Dim Ec As Double = mat.m82_ecm_()
            If coem <= 0 Then coem = mat.m82_omog_()
            Utl_InserMaterElastCompress(mat.m82_SammClsTA_() / Ec, Ec, 0, mat.m82_DesCls_())
            Dim Es As Double = coem * Ec
            Utl_InserMaterElastico(mat.m82_SammAccTA_() / Es, mat.m82_SammAccTA_() / Es, Es, 1, mat.m82_DesAcc_())
        End Sub

        ''' <summary>Tensione del materiale punmat per la deformazione eps.</summary>
        Public Function Utl_SigmaMateriale_(ByVal eps As Double, ByVal punmat As Integer) As Double
            Select Case tipmat_ec2(punmat)
                Case MAT_CLS_SLU
                    Return matca_ec2(punmat).m86_SigmaClsDaEpsilonSL_(eps)
                Case MAT_ACC_SLU
                    Return matca_ec2(punmat).m86_SigmaAcciaioDaEpsilonSL_(eps)
                Case MAT_ACC_SLU_EPP
                    Dim m As materialiCA08_funzioniedati.materiali08_dati = matca_ec2(punmat)
                    Dim e As Double = Math.Abs(eps), s As Double
                    If e > m.m82_eudacc_() Then
                        s = m.m82_fyd_() + (e - m.m82_eudacc_()) * m.m81_EoltreLimiteACC
                    ElseIf e > m.m82_eydacc_() Then
                        s = m.m82_fyd_()
                    Else
                        s = e * m.m82_esacc_()
                    End If
                    Return s * Math.Sign(eps)
                Case MAT_ELASTICO_COMPRESSO
                    If eps >= 0 Then Return 0
                    Return emat_ec2(punmat) * eps
                Case MAT_ELASTICO
                    Return emat_ec2(punmat) * eps
            End Select
            Return 0
        End Function

        Private Function ModuloTangente_(ByVal eps As Double, ByVal punmat As Integer) As Double
            Const h As Double = 0.0000001
            Return (Utl_SigmaMateriale_(eps + h, punmat) - Utl_SigmaMateriale_(eps - h, punmat)) / (2 * h)
        End Function

        'deformazioni in cui il legame cambia forma
        Private Function PuntiSingolari_(ByVal punmat As Integer) As Double()
            Select Case tipmat_ec2(punmat)
                Case MAT_CLS_SLU
                    Dim m As materialiCA08_funzioniedati.materiali08_dati = matca_ec2(punmat)
                    Return New Double() {0, -m.m82_ec2_(), -m.m82_ecu_()}
                Case MAT_ACC_SLU, MAT_ACC_SLU_EPP
                    Dim m As materialiCA08_funzioniedati.materiali08_dati = matca_ec2(punmat)
                    Return New Double() {m.m82_eydacc_(), -m.m82_eydacc_(), m.m82_eudacc_(), -m.m82_eudacc_()}
                Case MAT_ELASTICO_COMPRESSO
                    Return New Double() {0}
            End Select
            Return New Double() {}
        End Function

        '=============================================================== geometria
        Private Function LimiteVertici_(ByVal puncon As Integer, ByVal coordY As Boolean, ByVal massimo As Boolean) As Double
            Dim rsp As Double = 0, primo As Boolean = True
            For c As Integer = 0 To nrocon_ec2 - 1
                If puncon >= 0 And c <> puncon Then Continue For
                For v As Integer = 0 To nrover_ec2(c) - 1
                    Dim x As Double = If(coordY, ysez_ec2(c, v), zsez_ec2(c, v))
                    If primo OrElse (massimo And x > rsp) OrElse (Not massimo And x < rsp) Then rsp = x
                    primo = False
                Next
            Next
            Return rsp
        End Function
        ''' <summary>Massima y dei vertici del contorno puncon (-1 = di tutti i contorni).</summary>
        Public Function Utl_ymaxver_(ByVal puncon As Integer) As Double
            Return LimiteVertici_(puncon, True, True)
        End Function
        Public Function Utl_yminver_(ByVal puncon As Integer) As Double
            Return LimiteVertici_(puncon, True, False)
        End Function
        Public Function Utl_zmaxver_(ByVal puncon As Integer) As Double
            Return LimiteVertici_(puncon, False, True)
        End Function
        Public Function Utl_zminver_(ByVal puncon As Integer) As Double
            Return LimiteVertici_(puncon, False, False)
        End Function
        Public Function utl_altezzaSezione_() As Double
            Return Utl_ymaxver_(-1) - Utl_yminver_(-1)
        End Function
        Public Function utl_larghezzaSezione_() As Double
            Return Utl_zmaxver_(-1) - Utl_zminver_(-1)
        End Function

        'area e baricentro dei contorni, polo, scale di riferimento e rigidezza elastica iniziale
        Private Function PreparaSezione_() As Boolean
            Dim A, Sz, Sy As Double
            For c As Integer = 0 To nrocon_ec2 - 1
                Dim ac, sz1, sy1 As Double
                For v As Integer = 0 To nrover_ec2(c) - 1
                    Dim w As Integer = If(v + 1 < nrover_ec2(c), v + 1, 0)
                    Dim cr As Double = zsez_ec2(c, v) * ysez_ec2(c, w) - zsez_ec2(c, w) * ysez_ec2(c, v)
                    ac += cr / 2
                    sz1 += (zsez_ec2(c, v) + zsez_ec2(c, w)) * cr / 6
                    sy1 += (ysez_ec2(c, v) + ysez_ec2(c, w)) * cr / 6
                Next
                If ac < 0 Then ac = -ac : sz1 = -sz1 : sy1 = -sy1
                A += ac : Sz += sz1 : Sy += sy1
            Next
            arcls_ec2 = A
            If npnt_ec2 = 1 Then
                m_zp = zsn_ec2 : m_yp = ysn_ec2
            ElseIf A > NULLOLOC_generico Then
                m_zp = Sz / A : m_yp = Sy / A
            Else
                Dim af As Double = 0 : m_zp = 0 : m_yp = 0
                For i As Integer = 0 To nrofer_ec2 - 1
                    af += afer_ec2(i) : m_zp += afer_ec2(i) * zfer_ec2(i) : m_yp += afer_ec2(i) * yfer_ec2(i)
                Next
                If af > NULLOLOC_generico Then m_zp /= af : m_yp /= af
            End If
            'controllo dei dati
            If nrocon_ec2 + nrofer_ec2 = 0 Then Return False
            For c As Integer = 0 To nrocon_ec2 - 1
                If Not MaterialeValido_(punmaa_ec2(c)) Or nrover_ec2(c) < 3 Then Return False
            Next
            For i As Integer = 0 To nrofer_ec2 - 1
                If Not MaterialeValido_(punmaf_ec2(i)) Then Return False
            Next
            'scale
            m_Lref = Math.Max(Math.Max(utl_altezzaSezione_(), utl_larghezzaSezione_()), NULLOLOC_generico)
            m_Nref = 0
            For c As Integer = 0 To nrocon_ec2 - 1
                m_Nref += SigmaLimite_(punmaa_ec2(c)) * AreaContorno_(c)
            Next
            For i As Integer = 0 To nrofer_ec2 - 1
                m_Nref += SigmaLimite_(punmaf_ec2(i)) * Math.Abs(afer_ec2(i))
            Next
            If m_Nref < NULLOLOC_generico Then m_Nref = 1
            Dim R(2) As Double, zero(3) As Double
            Integra_(zero, R, m_K0, True)
            Return True
        End Function

        Private Function MaterialeValido_(ByVal punmat As Integer) As Boolean
            Return punmat >= 0 AndAlso punmat < nromat_ec2 AndAlso tipmat_ec2(punmat) <> 0
        End Function

        Private Function SigmaLimite_(ByVal punmat As Integer) As Double
            Dim s As Double = Math.Abs(Utl_SigmaMateriale_(epsmin_ec2(punmat), punmat))
            If Not Double.IsInfinity(epsmax_ec2(punmat)) Then s = Math.Max(s, Math.Abs(Utl_SigmaMateriale_(epsmax_ec2(punmat), punmat)))
            Return s
        End Function

        Private Function AreaContorno_(ByVal c As Integer) As Double
            Dim ac As Double
            For v As Integer = 0 To nrover_ec2(c) - 1
                Dim w As Integer = If(v + 1 < nrover_ec2(c), v + 1, 0)
                ac += (zsez_ec2(c, v) * ysez_ec2(c, w) - zsez_ec2(c, w) * ysez_ec2(c, v)) / 2
            Next
            Return Math.Abs(ac)
        End Function

        '=============================================================== integrazione
        ' Risultanti R = (Mz, My, N) e rigidezza K = dR/d(defsol 1..3) della deformazione a(1..3).
        ' Il peso di ogni punto e' g = (-(y - yp), z - zp, 1): R = Int(s g), K = Int(Et g gT).
        ' iniziale = True: K con il modulo iniziale di ogni materiale (R non calcolato).
        Private Sub Integra_(ByVal a() As Double, ByRef R() As Double, ByRef K(,) As Double, ByVal iniziale As Boolean)
            Array.Clear(R, 0, 3) : Array.Clear(K, 0, 9)
            Dim ac(3) As Double
            For c As Integer = 0 To nrocon_ec2 - 1
                For j As Integer = 1 To 3
                    ac(j) = a(j) + defima_ec2(c, j)
                Next
                IntegraContorno_(c, ac, R, K, iniziale)
            Next
            For i As Integer = 0 To nrofer_ec2 - 1
                Dim u As Double = zfer_ec2(i) - m_zp, v As Double = yfer_ec2(i) - m_yp
                Dim g() As Double = {-v, u, 1}
                Dim eps As Double = a(3) - a(1) * v + a(2) * u + defimf_ec2(i)
                AggiungiPunto_(punmaf_ec2(i), eps, afer_ec2(i), g, R, K, iniziale)
                Dim c As Integer = puncof_ec2(i)
                If c >= 0 And c < nrocon_ec2 Then
                    eps = a(3) + defima_ec2(c, 3) - (a(1) + defima_ec2(c, 1)) * v + (a(2) + defima_ec2(c, 2)) * u
                    AggiungiPunto_(punmaa_ec2(c), eps, -afer_ec2(i), g, R, K, iniziale)
                End If
            Next
        End Sub

        Private Sub AggiungiPunto_(ByVal punmat As Integer, ByVal eps As Double, ByVal area As Double, ByVal g() As Double, ByRef R() As Double, ByRef K(,) As Double, ByVal iniziale As Boolean)
            Dim et As Double
            If iniziale Then
                et = m_E0(punmat)
            Else
                et = ModuloTangente_(eps, punmat)
                Dim s As Double = Utl_SigmaMateriale_(eps, punmat) * area
                For j As Integer = 0 To 2
                    R(j) += s * g(j)
                Next
            End If
            For j As Integer = 0 To 2
                For l As Integer = 0 To 2
                    K(j, l) += et * area * g(j) * g(l)
                Next
            Next
        End Sub

        ' Integrale sul contorno c col teorema di Green, nel riferimento (xi, eta) con eta lungo il
        ' gradiente della deformazione: Int f(eta) xi^p eta^q dA = Ciclo f(eta) eta^q xi^(p+1)/(p+1) d eta.
        ' Ogni lato e' diviso dove la deformazione passa per i punti singolari del legame; su ogni
        ' tratto la regola di Gauss a tre punti e' esatta (integrandi polinomiali di grado <= 5).
        Private Sub IntegraContorno_(ByVal c As Integer, ByVal a() As Double, ByRef R() As Double, ByRef K(,) As Double, ByVal iniziale As Boolean)
            Dim punmat As Integer = punmaa_ec2(c)
            Dim nv As Integer = nrover_ec2(c)
            Dim gu As Double = a(2), gv As Double = -a(1)
            Dim gm As Double = Math.Sqrt(gu * gu + gv * gv)
            Dim nu, nw As Double
            If iniziale OrElse gm * m_Lref < NULLOLOC_generico Then
                gm = 0 : nu = 0 : nw = 1
            Else
                nu = gu / gm : nw = gv / gm
            End If
            Dim tu As Double = -nw, tw As Double = nu
            Dim eta(nv), xi(nv) As Double
            For v As Integer = 0 To nv
                Dim w As Integer = If(v < nv, v, 0)
                Dim u As Double = zsez_ec2(c, w) - m_zp, y As Double = ysez_ec2(c, w) - m_yp
                eta(v) = u * nu + y * nw
                xi(v) = u * tu + y * tw
            Next
            'segno del contorno nel riferimento (xi, eta)
            Dim ar As Double
            For v As Integer = 0 To nv - 1
                ar += (xi(v) + xi(v + 1)) / 2 * (eta(v + 1) - eta(v))
            Next
            If Math.Abs(ar) < NULLOLOC_generico * m_Lref * m_Lref Then Exit Sub
            Dim sg As Double = Math.Sign(ar)
            Dim etaSing() As Double = {}
            If gm > 0 Then
                Dim ps() As Double = PuntiSingolari_(punmat)
                ReDim etaSing(ps.Length - 1)
                For j As Integer = 0 To ps.Length - 1
                    etaSing(j) = (ps(j) - a(3)) / gm
                Next
            End If
            Dim gx() As Double = {-Math.Sqrt(0.6), 0, Math.Sqrt(0.6)}
            Dim gw() As Double = {5.0 / 9.0, 8.0 / 9.0, 5.0 / 9.0}
            'S: Int s, Int s xi, Int s eta; T: Int Et, Int Et xi, Int Et eta, Int Et xi^2, Int Et xi eta, Int Et eta^2
            Dim S0, S1, S2, T0, T1, T2, T11, T12, T22 As Double
            Dim tagli As New List(Of Double)
            For v As Integer = 0 To nv - 1
                Dim de As Double = eta(v + 1) - eta(v)
                If Math.Abs(de) < NULLOLOC_generico * m_Lref Then Continue For
                Dim dx As Double = xi(v + 1) - xi(v)
                tagli.Clear()
                tagli.Add(0)
                For Each es As Double In etaSing
                    Dim s As Double = (es - eta(v)) / de
                    If s > 0 And s < 1 Then tagli.Add(s)
                Next
                tagli.Add(1)
                tagli.Sort()
                For t As Integer = 0 To tagli.Count - 2
                    Dim mezzo As Double = (tagli(t) + tagli(t + 1)) / 2, semi As Double = (tagli(t + 1) - tagli(t)) / 2
                    If semi <= 0 Then Continue For
                    For gp As Integer = 0 To 2
                        Dim s As Double = mezzo + semi * gx(gp)
                        Dim e As Double = eta(v) + s * de
                        Dim x As Double = xi(v) + s * dx
                        Dim w As Double = gw(gp) * semi * de
                        Dim eps As Double = a(3) + gm * e
                        Dim et As Double
                        If iniziale Then
                            et = m_E0(punmat)
                        Else
                            et = ModuloTangente_(eps, punmat)
                            Dim sig As Double = Utl_SigmaMateriale_(eps, punmat)
                            S0 += w * sig * x
                            S1 += w * sig * x * x / 2
                            S2 += w * sig * e * x
                        End If
                        T0 += w * et * x
                        T1 += w * et * x * x / 2
                        T2 += w * et * e * x
                        T11 += w * et * x * x * x / 3
                        T12 += w * et * e * x * x / 2
                        T22 += w * et * e * e * x
                    Next
                Next
            Next
            'ritorno in (u, v): u = eta nu + xi tu, v = eta nw + xi tw
            Dim Su As Double = nu * S2 + tu * S1, Sv As Double = nw * S2 + tw * S1
            R(0) += -Sv * sg : R(1) += Su * sg : R(2) += S0 * sg
            Dim Ku As Double = nu * T2 + tu * T1, Kv As Double = nw * T2 + tw * T1
            Dim Kuu As Double = nu * nu * T22 + 2 * nu * tu * T12 + tu * tu * T11
            Dim Kvv As Double = nw * nw * T22 + 2 * nw * tw * T12 + tw * tw * T11
            Dim Kuv As Double = nu * nw * T22 + (nu * tw + tu * nw) * T12 + tu * tw * T11
            K(0, 0) += Kvv * sg : K(0, 1) += -Kuv * sg : K(0, 2) += -Kv * sg
            K(1, 1) += Kuu * sg : K(1, 2) += Ku * sg : K(2, 2) += T0 * sg
            K(1, 0) = K(0, 1) : K(2, 0) = K(0, 2) : K(2, 1) = K(1, 2)
        End Sub

        '=============================================================== equilibrio
        ''' <summary>
        ''' Cerca la deformazione piana defsol_ec2 che equilibra solage_ec2(1..3) entro tolsol_ec2
        ''' (tolleranze nulle: 1e-8 delle resistenze della sezione). modo 1 riparte dalla soluzione
        ''' elastica, 0 dalla deformazione corrente. Esiti in errore_ec2 e rottura_ec2.
        ''' </summary>
        Public Sub Ec2_calcolodeformazioni(ByVal modo As Integer)
            rottura_ec2 = 0
            If Not PreparaSezione_() Then
                errore_ec2 = 2
                Segnala("Dati della sezione non validi.", TITOLOLOC)
                Exit Sub
            End If
            Dim x(3) As Double
            If modo = 0 Then Array.Copy(defsol_ec2, x, 4)
            If RisolviEquilibrio_(x, modo <> 0) OrElse (modo = 0 AndAlso RisolviEquilibrio_(x, True)) Then
                errore_ec2 = 0
                If SuperaLimiti_() Then rottura_ec2 = 1
            Else
                errore_ec2 = 1
                Segnala("Equilibrio della sezione non raggiunto.", TITOLOLOC)
            End If
        End Sub

        ''' <summary>
        ''' Risultanti della deformazione defsol_ec2 * molt (deformazioneNulla = 1: delle sole
        ''' deformazioni impresse); aggiornaSolage = 1 le scrive in solage_ec2(1..3). Aggiorna arcls_ec2.
        ''' </summary>
        Public Sub Ec2_calcoloreazioni(ByVal deformazioneNulla As Integer, ByVal molt As Double, ByVal aggiornaSolage As Integer)
            If Not PreparaSezione_() Then
                errore_ec2 = 2
                Exit Sub
            End If
            errore_ec2 = 0
            Dim a(3) As Double, R(2) As Double, K(2, 2) As Double
            If deformazioneNulla = 0 Then
                For j As Integer = 1 To 3
                    a(j) = defsol_ec2(j) * molt
                Next
            End If
            Integra_(a, R, K, False)
            If aggiornaSolage = 1 Then Utl_InserSolage(R(0), R(1), R(2))
        End Sub

        Private Function Tolleranza_(ByVal j As Integer) As Double
            If tolsol_ec2(j) > 0 Then Return tolsol_ec2(j)
            If j = 3 Then Return 0.00000001 * m_Nref
            Return 0.00000001 * m_Nref * m_Lref
        End Function

        ' Newton-Raphson con ricerca lineare sulla deformazione x(1..3) (defsol_ec2 se riesce).
        Private Function RisolviEquilibrio_(ByVal x0() As Double, ByVal daElastico As Boolean) As Boolean
            Dim x(3) As Double, R(2) As Double, K(2, 2) As Double, rr(2) As Double, dx(2) As Double
            Dim attivo() As Boolean = {tipoflex_ec2 <> 2, tipoflex_ec2 <> 1, True}
            Dim tol() As Double = {Tolleranza_(1), Tolleranza_(2), Tolleranza_(3)}
            If daElastico Then
                For j As Integer = 0 To 2
                    rr(j) = If(attivo(j), solage_ec2(j + 1), 0)
                Next
                If Not Risolvi3_(m_K0, rr, dx, attivo, 0) Then Array.Clear(dx, 0, 3)
                For j As Integer = 0 To 2
                    x(j + 1) = dx(j)
                Next
            Else
                Array.Copy(x0, x, 4)
            End If
            If Not attivo(0) Then x(1) = 0
            If Not attivo(1) Then x(2) = 0
            Dim merito As Double = Residuo_(x, R, K, rr, attivo, tol, False)
            Dim meritoPrima As Double = merito
            For it As Integer = 1 To 200
                If merito <= 1 Then
                    Array.Copy(x, defsol_ec2, 4)
                    Return True
                End If
                'ristagno: senza progressi apprezzabili l'equilibrio non e' raggiungibile
                If it Mod 20 = 0 Then
                    If merito > 0.999 * meritoPrima Then Return False
                    meritoPrima = merito
                End If
                If Not Risolvi3_(K, rr, dx, attivo, 0.000001) Then Return False
                Dim lam As Double = 1, accettato As Boolean = False
                Dim xt(3) As Double, Rt(2) As Double, Kt(2, 2) As Double, rrt(2) As Double
                For ls As Integer = 1 To 60
                    For j As Integer = 0 To 2
                        xt(j + 1) = x(j + 1) + lam * dx(j)
                    Next
                    Dim mt As Double = Residuo_(xt, Rt, Kt, rrt, attivo, tol, False)
                    If mt < merito Then
                        Array.Copy(xt, x, 4) : Array.Copy(rrt, rr, 3) : Array.Copy(Kt, K, 9)
                        merito = mt
                        accettato = True
                        Exit For
                    End If
                    lam /= 2
                Next
                If Not accettato Then Return False
            Next
            Return False
        End Function

        ' residuo rr = solage - R; restituisce il massimo di |rr|/tol sulle equazioni attive
        Private Function Residuo_(ByVal x() As Double, ByRef R() As Double, ByRef K(,) As Double, ByRef rr() As Double, ByVal attivo() As Boolean, ByVal tol() As Double, ByVal iniziale As Boolean) As Double
            Integra_(x, R, K, iniziale)
            Dim m As Double = 0
            For j As Integer = 0 To 2
                rr(j) = If(attivo(j), solage_ec2(j + 1) - R(j), 0)
                m = Math.Max(m, Math.Abs(rr(j)) / tol(j))
            Next
            If Double.IsNaN(m) Then Return Double.PositiveInfinity
            Return m
        End Function

        ' (K + reg K0) dx = rr sulle incognite attive, per eliminazione di Gauss
        Private Function Risolvi3_(ByVal K(,) As Double, ByVal rr() As Double, ByRef dx() As Double, ByVal attivo() As Boolean, ByVal reg As Double) As Boolean
            Dim A(2, 3) As Double
            For j As Integer = 0 To 2
                For l As Integer = 0 To 2
                    If attivo(j) And attivo(l) Then
                        A(j, l) = K(j, l) + reg * m_K0(j, l)
                    ElseIf j = l Then
                        A(j, l) = 1
                    End If
                Next
                A(j, 3) = If(attivo(j), rr(j), 0)
            Next
            For p As Integer = 0 To 2
                Dim best As Integer = p
                For j As Integer = p + 1 To 2
                    If Math.Abs(A(j, p)) > Math.Abs(A(best, p)) Then best = j
                Next
                If Math.Abs(A(best, p)) < 1.0E-300 Then Return False
                If best <> p Then
                    For l As Integer = 0 To 3
                        Dim t As Double = A(p, l) : A(p, l) = A(best, l) : A(best, l) = t
                    Next
                End If
                For j As Integer = p + 1 To 2
                    Dim f As Double = A(j, p) / A(p, p)
                    For l As Integer = p To 3
                        A(j, l) -= f * A(p, l)
                    Next
                Next
            Next
            For j As Integer = 2 To 0 Step -1
                Dim s As Double = A(j, 3)
                For l As Integer = j + 1 To 2
                    s -= A(j, l) * dx(l)
                Next
                dx(j) = s / A(j, j)
                If Double.IsNaN(dx(j)) Or Double.IsInfinity(dx(j)) Then Return False
            Next
            Return True
        End Function

        ' True se qualche deformazione della soluzione supera il limite del suo materiale. Per il
        ' calcestruzzo tutto compresso vale il perno C: la deformazione a (1 - eps_c2/eps_cu) dell'altezza
        ' dalla fibra piu' compressa non supera eps_c2.
        Private Function SuperaLimiti_() As Boolean
            Const TOLREL As Double = 1.000000001
            For c As Integer = 0 To nrocon_ec2 - 1
                Dim m As Integer = punmaa_ec2(c)
                Dim emin As Double = Double.PositiveInfinity, emax As Double = Double.NegativeInfinity
                For v As Integer = 0 To nrover_ec2(c) - 1
                    Dim e As Double = Ec2_epsela_(c, zsez_ec2(c, v), ysez_ec2(c, v))
                    emin = Math.Min(emin, e) : emax = Math.Max(emax, e)
                Next
                If tipmat_ec2(m) = MAT_CLS_SLU And emax < 0 Then
                    Dim ec As Double = emin + (emax - emin) * (1 + epspiv_ec2(m) / epsmin_ec2(m))
                    If ec < -epspiv_ec2(m) * TOLREL Then Return True
                ElseIf emin < epsmin_ec2(m) * TOLREL Then
                    Return True
                End If
                If emax > epsmax_ec2(m) * TOLREL Then Return True
            Next
            For i As Integer = 0 To nrofer_ec2 - 1
                Dim e As Double = EpsFerro_(i)
                If e < epsmin_ec2(punmaf_ec2(i)) * TOLREL Or e > epsmax_ec2(punmaf_ec2(i)) * TOLREL Then Return True
            Next
            Return False
        End Function

        '=============================================================== stato limite ultimo
        ''' <summary>
        ''' Momento ultimo nella direzione richiesta con lo sforzo normale solage_ec2(3) e l'altro
        ''' momento fissi: 1 = Mz negativo, 2 = Mz positivo, 3 = My negativo, 4 = My positivo. Il
        ''' momento trovato va in solage_ec2(1) o (2) e la deformazione ultima in defsol_ec2; ritorno = 1
        ''' se trovato, 0 se la sezione non regge gia' senza quel momento o non ha limite.
        ''' </summary>
        Public Sub CA3_pfdSolUlt(ByVal direzione As Integer, ByRef ritorno As Integer, Optional ByVal titolo As String = "")
            ritorno = 0
            rottura_ec2 = 0
            If titolo = "" Then titolo = TITOLOLOC
            If direzione < 1 Or direzione > 4 OrElse Not PreparaSezione_() Then
                errore_ec2 = 2
                Segnala("Dati della sezione non validi.", titolo)
                Exit Sub
            End If
            Dim k As Integer = If(direzione <= 2, 1, 2)
            Dim sgn As Double = If(direzione = 1 Or direzione = 3, -1.0#, 1.0#)
            Dim xlo(3) As Double
            solage_ec2(k) = 0
            If Not Prova_(xlo) Then
                errore_ec2 = 1
                Segnala("La sezione non regge lo sforzo normale e il momento assegnati.", titolo)
                Exit Sub
            End If
            Array.Copy(defsol_ec2, xlo, 4)
            Dim lo As Double = 0, hi As Double = m_Nref * m_Lref / 8
            Dim trovato As Boolean = False
            For i As Integer = 1 To 60
                solage_ec2(k) = sgn * hi
                If Not Prova_(xlo) Then
                    trovato = True
                    Exit For
                End If
                lo = hi
                Array.Copy(defsol_ec2, xlo, 4)
                hi *= 2
            Next
            If Not trovato Then
                errore_ec2 = 1
                Segnala("Momento ultimo non limitato.", titolo)
                Exit Sub
            End If
            For i As Integer = 1 To 200
                If hi - lo <= Math.Max(0.00000001 * hi, 0.0000000001 * m_Nref * m_Lref) Then Exit For
                Dim mezzo As Double = (lo + hi) / 2
                solage_ec2(k) = sgn * mezzo
                If Prova_(xlo) Then
                    lo = mezzo
                    Array.Copy(defsol_ec2, xlo, 4)
                Else
                    hi = mezzo
                End If
            Next
            solage_ec2(k) = sgn * lo
            Array.Copy(xlo, defsol_ec2, 4)
            errore_ec2 = 0
            rottura_ec2 = 0
            ritorno = 1
        End Sub

        ' equilibrio (dalla deformazione x0, poi da quella elastica) entro i limiti dei materiali
        Private Function Prova_(ByVal x0() As Double) As Boolean
            If Not (RisolviEquilibrio_(x0, False) OrElse RisolviEquilibrio_(x0, True)) Then Return False
            Return Not SuperaLimiti_()
        End Function

        '=============================================================== risultati
        ''' <summary>Deformazione nel punto (z, y) del contorno puncon (-1: senza deformazioni impresse).</summary>
        Public Function Ec2_epsela_(ByVal puncon As Integer, ByVal z As Double, ByVal y As Double) As Double
            Dim a1 As Double = defsol_ec2(1), a2 As Double = defsol_ec2(2), a3 As Double = defsol_ec2(3)
            If puncon >= 0 And puncon < nrocon_ec2 Then
                a1 += defima_ec2(puncon, 1) : a2 += defima_ec2(puncon, 2) : a3 += defima_ec2(puncon, 3)
            End If
            Return a3 - a1 * (y - m_yp) + a2 * (z - m_zp)
        End Function

        Private Function EpsFerro_(ByVal punfer As Integer) As Double
            Return Ec2_epsela_(-1, zfer_ec2(punfer), yfer_ec2(punfer)) + defimf_ec2(punfer)
        End Function

        Public Function Utl_SigmaVertice_(ByVal puncon As Integer, ByVal punver As Integer) As Double
            Return Utl_SigmaMateriale_(Ec2_epsela_(puncon, zsez_ec2(puncon, punver), ysez_ec2(puncon, punver)), punmaa_ec2(puncon))
        End Function

        ''' <summary>Tensione minima (la piu' compressa) sui vertici del contorno da primoVertice in poi.</summary>
        Public Function Utl_SigmaMinContorno_(ByVal puncon As Integer, ByVal primoVertice As Integer) As Double
            Dim rsp As Double = Double.PositiveInfinity
            For v As Integer = primoVertice To nrover_ec2(puncon) - 1
                rsp = Math.Min(rsp, Utl_SigmaVertice_(puncon, v))
            Next
            If Double.IsInfinity(rsp) Then Return 0
            Return rsp
        End Function

        Public Function Utl_SigmaMaxContorno_(ByVal puncon As Integer, ByVal primoVertice As Integer) As Double
            Dim rsp As Double = Double.NegativeInfinity
            For v As Integer = primoVertice To nrover_ec2(puncon) - 1
                rsp = Math.Max(rsp, Utl_SigmaVertice_(puncon, v))
            Next
            If Double.IsInfinity(rsp) Then Return 0
            Return rsp
        End Function

        Public Function utl_sigmaFerro_(ByVal punfer As Integer) As Double
            Return Utl_SigmaMateriale_(EpsFerro_(punfer), punmaf_ec2(punfer))
        End Function

        Public Function utl_ForzaFerro_(ByVal punfer As Integer) As Double
            Return utl_sigmaFerro_(punfer) * afer_ec2(punfer)
        End Function

        ''' <summary>Massima tensione in valore assoluto dei ferri da primoFerro in poi.</summary>
        Public Function utl_sigmaMaxFerModulo_(ByVal primoFerro As Integer) As Double
            Dim rsp As Double = 0
            For i As Integer = primoFerro To nrofer_ec2 - 1
                rsp = Math.Max(rsp, Math.Abs(utl_sigmaFerro_(i)))
            Next
            Return rsp
        End Function

        Private Sub Segnala(ByVal testo As String, ByVal titolo As String)
            If msgerr_ec2 = 1 Then MsgBox(testo, MsgBoxStyle.Exclamation, titolo)
        End Sub

    End Class
End Namespace
