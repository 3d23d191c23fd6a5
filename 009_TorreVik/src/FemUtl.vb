' Telaio piano a elementi finiti del muro: nodi, aste, incognite, molle e carichi, con la
' soluzione del sistema. Numerazione da 1 per nodi, aste e incognite, come in FemLocale.
' Convenzioni: x orizzontale, y verticale verso l'alto; le incognite di rotazione sono positive
' in senso orario; i carichi concentrati sulle incognite sono positivi nel verso dell'incognita;
' i carichi d'asta verticali globali sono positivi verso il basso, quelli ortogonali locali verso
' la normale destra dell'asta (asse dell'asta ruotato in senso orario).
Namespace MideVan2

    Public Class fem2d

        ' nodi: fem_nod(i, 0) = x, fem_nod(i, 1) = y
        Public fem_nnod As Integer
        Public fem_nod(,) As Double
        Public fem_InfoNod() As String

        ' aste: nodo iniziale e finale, incognite (1-3 inizio: rotazione, verticale, orizzontale;
        ' 4-6 fine), rigidezze e lunghezza
        Public fem_nast As Integer
        Public fem_ast(,) As Integer
        Public fem_minc(,) As Integer
        Public fem_InfoAst() As String
        Public fem_J() As Double
        Public fem_A() As Double
        Public fem_E() As Double
        Public fem_last() As Double
        Public fem_lamimp() As Double

        ' incognite
        Public fem_ninc As Integer
        Public fem_InfoInc() As String
        Public fem_X() As Double

        ' molle su incognita
        Public fem_mol_nro As Integer
        Public fem_mol_inc() As Integer
        Public fem_mol_val() As Double

        ' carichi: concentrati sulle incognite, distribuiti lineari sulle aste
        Friend m_carinc() As Double
        Friend m_carOriz(,) As Double
        Friend m_carVert(,) As Double
        Friend m_carOrto(,) As Double

        Private m_K As MatMatrice
        Private m_indx() As Integer

        Public Sub New()
            ReDim fem_nod(10, 1)
            ReDim fem_InfoNod(10)
            ReDim fem_ast(10, 1)
            ReDim fem_minc(10, 6)
            ReDim fem_InfoAst(10)
            ReDim fem_J(10) : ReDim fem_A(10) : ReDim fem_E(10) : ReDim fem_last(10) : ReDim fem_lamimp(10)
            ReDim m_carOriz(10, 1) : ReDim m_carVert(10, 1) : ReDim m_carOrto(10, 1)
            ReDim fem_InfoInc(10)
            ReDim fem_X(10)
            ReDim m_carinc(10)
            ReDim fem_mol_inc(10) : ReDim fem_mol_val(10)
        End Sub

#Region " Capacità "

        Friend Sub SpazioNodi(ByVal n As Integer)
            If n + 1 < fem_InfoNod.Length Then Return
            Dim nn As Integer = 2 * n + 2
            Dim a(nn, 1) As Double
            For i As Integer = 0 To fem_InfoNod.Length - 1
                a(i, 0) = fem_nod(i, 0) : a(i, 1) = fem_nod(i, 1)
            Next
            fem_nod = a
            ReDim Preserve fem_InfoNod(nn)
        End Sub

        Friend Sub SpazioAste(ByVal n As Integer)
            If n + 1 < fem_InfoAst.Length Then Return
            Dim nn As Integer = 2 * n + 2
            Dim a(nn, 1) As Integer, m(nn, 6) As Integer
            Dim co(nn, 1) As Double, cv(nn, 1) As Double, ct(nn, 1) As Double
            For i As Integer = 0 To fem_InfoAst.Length - 1
                a(i, 0) = fem_ast(i, 0) : a(i, 1) = fem_ast(i, 1)
                For k As Integer = 0 To 6
                    m(i, k) = fem_minc(i, k)
                Next
                For k As Integer = 0 To 1
                    co(i, k) = m_carOriz(i, k) : cv(i, k) = m_carVert(i, k) : ct(i, k) = m_carOrto(i, k)
                Next
            Next
            fem_ast = a : fem_minc = m : m_carOriz = co : m_carVert = cv : m_carOrto = ct
            ReDim Preserve fem_InfoAst(nn)
            ReDim Preserve fem_J(nn) : ReDim Preserve fem_A(nn) : ReDim Preserve fem_E(nn)
            ReDim Preserve fem_last(nn) : ReDim Preserve fem_lamimp(nn)
        End Sub

        Friend Sub SpazioIncognite(ByVal n As Integer)
            If n + 1 < fem_InfoInc.Length Then Return
            Dim nn As Integer = 2 * n + 2
            ReDim Preserve fem_InfoInc(nn)
            ReDim Preserve fem_X(nn)
            ReDim Preserve m_carinc(nn)
        End Sub

        Friend Sub SpazioMolle(ByVal n As Integer)
            If n + 1 < fem_mol_inc.Length Then Return
            Dim nn As Integer = 2 * n + 2
            ReDim Preserve fem_mol_inc(nn)
            ReDim Preserve fem_mol_val(nn)
        End Sub

#End Region

#Region " Asta "

        Private Sub Direzione(ByVal k As Integer, ByRef c As Double, ByRef s As Double)
            Dim dx As Double = fem_nod(fem_ast(k, 1), 0) - fem_nod(fem_ast(k, 0), 0)
            Dim dy As Double = fem_nod(fem_ast(k, 1), 1) - fem_nod(fem_ast(k, 0), 1)
            Dim l As Double = Math.Sqrt(dx * dx + dy * dy)
            c = dx / l : s = dy / l
        End Sub

        ''' <summary>Rigidezza locale (u, v, θ antiorario per ciascun estremo).</summary>
        Private Function RigidezzaLocale(ByVal k As Integer) As Double(,)
            Dim l As Double = fem_last(k)
            Dim r11, r2, r4, r6, r12 As Double
            Fs2.TerminiRigidezzaTraveLon(l, fem_A(k), fem_E(k), r11)
            Fs2.TerminiRigidezzaTraveTraIncInc(l, fem_J(k), fem_E(k), r2, r4, r6, r12)
            Return New Double(,) {
                {r11, 0, 0, -r11, 0, 0},
                {0, r12, r6, 0, -r12, r6},
                {0, r6, r4, 0, -r6, r2},
                {-r11, 0, 0, r11, 0, 0},
                {0, -r12, -r6, 0, r12, -r6},
                {0, r6, r2, 0, -r6, r4}}
        End Function

        ''' <summary>Carichi per unità di lunghezza nel riferimento locale, all'inizio e alla fine.</summary>
        Private Sub CarichiLocali(ByVal k As Integer, ByRef px0 As Double, ByRef px1 As Double, ByRef py0 As Double, ByRef py1 As Double)
            Dim c, s As Double
            Direzione(k, c, s)
            ' carico globale (qx, qy verso l'alto) = (oriz, -vert); normale destra = (s, -c)
            Dim qx0 As Double = m_carOriz(k, 0) + m_carOrto(k, 0) * s
            Dim qx1 As Double = m_carOriz(k, 1) + m_carOrto(k, 1) * s
            Dim qy0 As Double = -m_carVert(k, 0) - m_carOrto(k, 0) * c
            Dim qy1 As Double = -m_carVert(k, 1) - m_carOrto(k, 1) * c
            px0 = qx0 * c + qy0 * s : px1 = qx1 * c + qy1 * s
            py0 = -qx0 * s + qy0 * c : py1 = -qx1 * s + qy1 * c
        End Sub

        ''' <summary>Forze nodali equivalenti locali dei carichi e della deformazione impressa.</summary>
        Private Function ForzeEquivalentiLocali(ByVal k As Integer) As Double()
            Dim px0, px1, py0, py1 As Double
            CarichiLocali(k, px0, px1, py0, py1)
            Dim l As Double = fem_last(k)
            Dim tn0, tn1, t1, t2, t4, t5 As Double
            Fs2.TerminiNotiCarLonTraveIncInc(px0, px1, l, tn0, tn1)
            Fs2.TerminiNotiCarTraTraveIncInc(py0, py1, l, t1, t2, t4, t5)
            Dim ea As Double = fem_E(k) * fem_A(k) * fem_lamimp(k)
            Return New Double() {tn0 - ea, t1, t2, tn1 + ea, t4, t5}
        End Function

        ''' <summary>Spostamenti locali dell'asta (u, v, θ antiorario) dalla soluzione.</summary>
        Private Function SpostamentiLocali(ByVal k As Integer) As Double()
            Dim c, s As Double
            Direzione(k, c, s)
            Dim d(5) As Double
            For e As Integer = 0 To 1
                Dim rot As Double = -Valore(fem_minc(k, 1 + 3 * e))
                Dim v As Double = Valore(fem_minc(k, 2 + 3 * e))
                Dim u As Double = Valore(fem_minc(k, 3 + 3 * e))
                d(3 * e) = u * c + v * s
                d(3 * e + 1) = -u * s + v * c
                d(3 * e + 2) = rot
            Next
            Return d
        End Function

        Private Function Valore(ByVal inc As Integer) As Double
            If inc <= 0 OrElse inc >= fem_X.Length Then Return 0
            Return fem_X(inc)
        End Function

        ''' <summary>Forze di estremità locali agenti sull'asta.</summary>
        Private Function ForzeEstremita(ByVal k As Integer) As Double()
            Dim kl(,) As Double = RigidezzaLocale(k)
            Dim d() As Double = SpostamentiLocali(k)
            Dim fe() As Double = ForzeEquivalentiLocali(k)
            Dim f(5) As Double
            For i As Integer = 0 To 5
                Dim t As Double = -fe(i)
                For j As Integer = 0 To 5
                    t += kl(i, j) * d(j)
                Next
                f(i) = t
            Next
            Return f
        End Function

#End Region

#Region " Soluzione "

        ''' <summary>Assembla e fattorizza la matrice di rigidezza (aste e molle).</summary>
        Public Sub fem_risolvo_sistema_str(ByRef ritorno As Integer)
            ritorno = 1
            Dim n As Integer = fem_ninc
            If n <= 0 Then ritorno = 0 : Return
            m_K = New MatMatrice(n, n)
            For k As Integer = 1 To fem_nast
                Dim c, s As Double
                Direzione(k, c, s)
                Dim kl(,) As Double = RigidezzaLocale(k)
                ' T: locale = T · (θorario, v, u) globali di ciascun estremo
                Dim t(5, 5) As Double
                For e As Integer = 0 To 1
                    Dim o As Integer = 3 * e
                    t(o, o + 1) = s : t(o, o + 2) = c
                    t(o + 1, o + 1) = c : t(o + 1, o + 2) = -s
                    t(o + 2, o) = -1
                Next
                Dim kg(5, 5) As Double
                For i As Integer = 0 To 5
                    For j As Integer = 0 To 5
                        Dim sum As Double = 0
                        For a As Integer = 0 To 5
                            If t(a, i) = 0 Then Continue For
                            For b As Integer = 0 To 5
                                If t(b, j) <> 0 Then sum += t(a, i) * kl(a, b) * t(b, j)
                            Next
                        Next
                        kg(i, j) = sum
                    Next
                Next
                For i As Integer = 0 To 5
                    Dim gi As Integer = fem_minc(k, i + 1)
                    If gi <= 0 Then Continue For
                    For j As Integer = 0 To 5
                        Dim gj As Integer = fem_minc(k, j + 1)
                        If gj <= 0 Then Continue For
                        m_K(gi - 1, gj - 1) += kg(i, j)
                    Next
                Next
            Next
            For m As Integer = 1 To fem_mol_nro
                Dim g As Integer = fem_mol_inc(m)
                If g > 0 Then m_K(g - 1, g - 1) += fem_mol_val(m)
            Next
            ReDim m_indx(n - 1)
            Dim d As Double
            Try
                MatMatrici.LUFattorizza(m_K, m_indx, d)
            Catch ex As Mat.ErrMatriceSingolareException
                m_K = Nothing
                ritorno = 0
            End Try
        End Sub

        ''' <summary>Assembla i carichi e risolve: gli spostamenti vanno in fem_X.</summary>
        Public Sub fem_risolvo_sistema_car(ByRef ritorno As Integer)
            ritorno = 1
            If m_K Is Nothing Then ritorno = 0 : Return
            Dim n As Integer = fem_ninc
            Dim b As New MatVettore(n)
            For i As Integer = 1 To n
                b(i - 1) = m_carinc(i)
            Next
            For k As Integer = 1 To fem_nast
                Dim c, s As Double
                Direzione(k, c, s)
                Dim fe() As Double = ForzeEquivalentiLocali(k)
                For e As Integer = 0 To 1
                    Dim fx As Double = fe(3 * e), fy As Double = fe(3 * e + 1), m As Double = fe(3 * e + 2)
                    Dim gu As Integer = fem_minc(k, 3 + 3 * e), gv As Integer = fem_minc(k, 2 + 3 * e), gr As Integer = fem_minc(k, 1 + 3 * e)
                    If gu > 0 Then b(gu - 1) += fx * c - fy * s
                    If gv > 0 Then b(gv - 1) += fx * s + fy * c
                    If gr > 0 Then b(gr - 1) -= m
                Next
            Next
            MatMatrici.LURisolvi(m_K, m_indx, b)
            For i As Integer = 1 To n
                If Double.IsNaN(b(i - 1)) OrElse Double.IsInfinity(b(i - 1)) Then ritorno = 0 : Return
                fem_X(i) = b(i - 1)
            Next
        End Sub

#End Region

#Region " Risultati "

        Private Sub Sollecitazioni(ByVal k As Integer, ByVal pf As Double, ByRef m As Double, ByRef t As Double, ByRef n As Double)
            Dim f() As Double = ForzeEstremita(k)
            Dim px0, px1, py0, py1 As Double
            CarichiLocali(k, px0, px1, py0, py1)
            Dim l As Double = fem_last(k)
            Dim a As Double = If(l > 0, pf / l, 0)
            ' risultanti del carico lineare sul tratto [0, pf] e loro momento rispetto alla sezione
            Dim pyS As Double = py0 + (py1 - py0) * a
            Dim rx As Double = 0.5 * (px0 + px0 + (px1 - px0) * a) * pf
            Dim ry As Double = 0.5 * (py0 + pyS) * pf
            Dim my As Double = pf * pf * (py0 / 3.0 + pyS / 6.0)
            n = -f(0) - rx
            t = f(1) + ry
            m = -f(2) + f(1) * pf + my
        End Sub

        ''' <summary>Momento flettente (positivo se tende il lato destro dell'asta) alla distanza pf dall'inizio.</summary>
        Public Function fem_mom_(ByVal k As Integer, ByVal pf As Double) As Double
            Dim m, t, n As Double
            Sollecitazioni(k, pf, m, t, n)
            Return m
        End Function

        ''' <summary>Taglio (derivata del momento lungo l'asta) alla distanza pf dall'inizio.</summary>
        Public Function fem_tag_(ByVal k As Integer, ByVal pf As Double) As Double
            Dim m, t, n As Double
            Sollecitazioni(k, pf, m, t, n)
            Return t
        End Function

        ''' <summary>Sforzo normale (positivo di trazione) alla distanza pf dall'inizio.</summary>
        Public Function fem_nor_(ByVal k As Integer, ByVal pf As Double) As Double
            Dim m, t, n As Double
            Sollecitazioni(k, pf, m, t, n)
            Return n
        End Function

        ''' <summary>Spostamento globale del punto a distanza pf dall'inizio dell'asta (funzioni di forma della trave).</summary>
        Public Sub fem_spostam(ByVal k As Integer, ByVal pf As Double, ByVal tipo As Integer, ByRef dx As Double, ByRef dy As Double)
            Dim d() As Double = SpostamentiLocali(k)
            Dim l As Double = fem_last(k)
            Dim x As Double = If(l > 0, pf / l, 0)
            Dim u As Double = d(0) * (1 - x) + d(3) * x
            Dim v As Double = d(1) * (1 - 3 * x * x + 2 * x ^ 3) + d(2) * l * (x - 2 * x * x + x ^ 3) +
                              d(4) * (3 * x * x - 2 * x ^ 3) + d(5) * l * (x ^ 3 - x * x)
            Dim c, s As Double
            Direzione(k, c, s)
            dx = u * c - v * s
            dy = u * s + v * c
        End Sub

        ''' <summary>
        ''' Reazioni delle molle applicate alle incognite del nodo: r(1) momento (orario), r(2)
        ''' verticale, r(3) orizzontale.
        ''' </summary>
        Public Sub fem_reazioni(ByVal r() As Double, ByVal nodo As Integer, ByVal tipo As Integer)
            r(1) = 0 : r(2) = 0 : r(3) = 0
            Dim sn As String = CStr(nodo)
            For m As Integer = 1 To fem_mol_nro
                Dim g As Integer = fem_mol_inc(m)
                If g <= 0 Then Continue For
                Dim nn As String = ""
                Dim tp As String = ""
                If Not MideVan03.FunzioniBanali.EstraiStringaDaTesto(fem_InfoInc(g), "NomeNodo", nn, "=") OrElse nn <> sn Then Continue For
                MideVan03.FunzioniBanali.EstraiStringaDaTesto(fem_InfoInc(g), "Tipo", tp, "=")
                Dim f As Double = -fem_mol_val(m) * Valore(g)
                Select Case tp
                    Case "rotazione" : r(1) += f
                    Case "verticale" : r(2) += f
                    Case "orizzontale" : r(3) += f
                End Select
            Next
        End Sub

#End Region

    End Class

    Namespace FemUtl

        ''' <summary>Costruzione del modello fem2d: nodi, aste, incognite, molle e carichi.</summary>
        Public Module Utili

            ''' <summary>Nuovo modello vuoto.</summary>
            Public Sub ResettaTutto(ByRef f As fem2d)
                f = New fem2d
            End Sub

            ''' <summary>
            ''' Aggiunge un nodo e ne restituisce l'indice; un nodo già presente entro la tolleranza
            ''' tol è riusato.
            ''' </summary>
            Public Function AggiungiNodo_(ByVal f As fem2d, ByVal x As Double, ByVal y As Double, ByVal info As String,
                                         ByVal tipo As Integer, ByVal gruppo As Integer, ByVal tol As Double, ByVal unisci As Integer) As Integer
                If unisci <> 0 Then
                    For i As Integer = 1 To f.fem_nnod
                        If Math.Abs(f.fem_nod(i, 0) - x) <= tol AndAlso Math.Abs(f.fem_nod(i, 1) - y) <= tol Then Return i
                    Next
                End If
                f.fem_nnod += 1
                f.SpazioNodi(f.fem_nnod)
                f.fem_nod(f.fem_nnod, 0) = x
                f.fem_nod(f.fem_nnod, 1) = y
                f.fem_InfoNod(f.fem_nnod) = info
                Return f.fem_nnod
            End Function

            ''' <summary>Scambia due nodi (coordinate e informazioni), prima della creazione delle aste.</summary>
            Public Sub ScambiaNodo(ByVal f As fem2d, ByVal k1 As Integer, ByVal k2 As Integer)
                For c As Integer = 0 To 1
                    Dim t As Double = f.fem_nod(k1, c)
                    f.fem_nod(k1, c) = f.fem_nod(k2, c)
                    f.fem_nod(k2, c) = t
                Next
                Dim s As String = f.fem_InfoNod(k1)
                f.fem_InfoNod(k1) = f.fem_InfoNod(k2)
                f.fem_InfoNod(k2) = s
            End Sub

            ''' <summary>Aggiunge un'asta tra i nodi n1 e n2 con inerzia J, area A e modulo E.</summary>
            Public Sub AggiungiAsta(ByVal f As fem2d, ByVal n1 As Integer, ByVal n2 As Integer, ByVal J As Double, ByVal A As Double, ByVal E As Double,
                                    ByRef ritorno As Integer, ByVal info As String, ByVal svincolo1 As Integer, ByVal svincolo2 As Integer)
                ritorno = 1
                If n1 < 1 OrElse n2 < 1 OrElse n1 > f.fem_nnod OrElse n2 > f.fem_nnod OrElse n1 = n2 Then ritorno = 0 : Return
                Dim dx As Double = f.fem_nod(n2, 0) - f.fem_nod(n1, 0)
                Dim dy As Double = f.fem_nod(n2, 1) - f.fem_nod(n1, 1)
                Dim l As Double = Math.Sqrt(dx * dx + dy * dy)
                If l <= 0 Then ritorno = 0 : Return
                f.fem_nast += 1
                f.SpazioAste(f.fem_nast)
                Dim k As Integer = f.fem_nast
                f.fem_ast(k, 0) = n1 : f.fem_ast(k, 1) = n2
                f.fem_J(k) = J : f.fem_A(k) = A : f.fem_E(k) = E
                f.fem_last(k) = l : f.fem_lamimp(k) = 0
                f.fem_InfoAst(k) = info
            End Sub

            ''' <summary>Aggiunge un'incognita descritta da info (|NomeNodo=..|Tipo=..|).</summary>
            Public Sub AggiungiIncognita(ByVal f As fem2d, ByRef ritorno As Integer, ByVal info As String)
                ritorno = 1
                f.fem_ninc += 1
                f.SpazioIncognite(f.fem_ninc)
                f.fem_InfoInc(f.fem_ninc) = info
                f.fem_X(f.fem_ninc) = 0
            End Sub

            ''' <summary>Aggiunge una molla di rigidezza k sull'incognita inc.</summary>
            Public Sub aggiungi_molla_(ByVal f As fem2d, ByVal inc As Integer, ByVal k As Double, ByVal tipo As Integer)
                f.fem_mol_nro += 1
                f.SpazioMolle(f.fem_mol_nro)
                f.fem_mol_inc(f.fem_mol_nro) = inc
                f.fem_mol_val(f.fem_mol_nro) = k
            End Sub

            ''' <summary>Azzera tutti i carichi.</summary>
            Public Sub ResettaCarichiAgenti(ByVal f As fem2d)
                Array.Clear(f.m_carinc, 0, f.m_carinc.Length)
                Array.Clear(f.m_carOriz, 0, f.m_carOriz.Length)
                Array.Clear(f.m_carVert, 0, f.m_carVert.Length)
                Array.Clear(f.m_carOrto, 0, f.m_carOrto.Length)
            End Sub

            ''' <summary>Somma un carico concentrato all'incognita inc.</summary>
            Public Sub AggiungiCaricoConcentratoSuIncognita(ByVal f As fem2d, ByVal inc As Integer, ByVal valore As Double)
                If inc < 1 OrElse inc > f.fem_ninc Then Return
                f.m_carinc(inc) += valore
            End Sub

            ''' <summary>Carico orizzontale per unità di lunghezza d'asta, da q0 all'inizio a q1 alla fine.</summary>
            Public Sub AggiungiCaricoAstaOrizzontaleGlobale(ByVal f As fem2d, ByVal k As Integer, ByVal q0 As Double, ByVal q1 As Double)
                f.m_carOriz(k, 0) += q0 : f.m_carOriz(k, 1) += q1
            End Sub

            ''' <summary>Carico verticale (positivo verso il basso) per unità di lunghezza d'asta.</summary>
            Public Sub AggiungiCaricoAstaVerticaleGlobale(ByVal f As fem2d, ByVal k As Integer, ByVal q0 As Double, ByVal q1 As Double)
                f.m_carVert(k, 0) += q0 : f.m_carVert(k, 1) += q1
            End Sub

            ''' <summary>Carico ortogonale all'asta, positivo verso la normale destra.</summary>
            Public Sub AggiungiCaricoAstaOrtogonaleLocale(ByVal f As fem2d, ByVal k As Integer, ByVal q0 As Double, ByVal q1 As Double)
                f.m_carOrto(k, 0) += q0 : f.m_carOrto(k, 1) += q1
            End Sub

        End Module

    End Namespace

End Namespace
