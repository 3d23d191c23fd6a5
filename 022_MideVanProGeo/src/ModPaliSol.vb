Imports System.Xml

''' <summary>
''' Palificata sotto un plinto rigido in un terreno elastico (IS PaliSol). Ogni palo, anche
''' inclinato (teta sulla verticale, beta azimut), è una molla in testa: assiale secondo Randolph e
''' Wroth (1978), trasversale e rotazionale secondo Randolph (1981), in un terreno col modulo di
''' taglio G = TerModG + TerDeltaModG (profondità); la testa incernierata non trasmette momenti.
''' Le rigidezze dei pali, portate nel punto (SolX0, SolY0, SolZ0) dove agiscono le
''' sollecitazioni, danno gli spostamenti del plinto e da questi le azioni in testa ai pali.
''' Sforzo normale SolNz positivo verso l'alto (un carico è negativo). Unità: cm, daN.
''' </summary>
<Serializable()> _
Public NotInheritable Class ModPaliSol
    Inherits ModModello

    Private m_d As ModPaliSolDati
    Private m_r As ModPaliSolRisultati

    Public Sub New()
        m_d = New ModPaliSolDati
        m_r = New ModPaliSolRisultati
    End Sub

    Public ReadOnly Property Dati() As ModPaliSolDati
        Get
            Return m_d
        End Get
    End Property
    Public ReadOnly Property Risultati() As ModPaliSolRisultati
        Get
            Return m_r
        End Get
    End Property
    Protected Overrides ReadOnly Property DatiModello() As ModDati
        Get
            Return m_d
        End Get
    End Property
    Protected Overrides ReadOnly Property OpzioniModello() As ModOpzioni
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Rigidezze in testa di un palo nel suo sistema: assiale ka, trasversali khh, khm, kmm
    ''' (testa libera di ruotare se incernierato: khm = kmm = 0) e torsionale kt.
    ''' </summary>
    Private Sub RigidezzePalo(ByVal i As Integer, ByRef ka As Double, ByRef khh As Double, ByRef khm As Double, ByRef kmm As Double, ByRef kt As Double)
        Dim r0 As Double = 0.5 * m_d.PalDiametro(i)
        Dim l As Double = m_d.PalLunghezza(i)
        Dim nu As Double = m_d.TerCoeffPoisson
        Dim ep As Double = m_d.PalModEl(i)
        Dim gl As Double = m_d.TerModG + m_d.TerDeltaModG * l
        Dim gm As Double = m_d.TerModG + m_d.TerDeltaModG * 0.5 * l
        'assiale (Randolph e Wroth): palo compressibile, punta su terreno con G al livello della punta
        Dim rho As Double = gm / gl
        Dim zeta As Double = Math.Log(Math.Max(2.5 * rho * l * (1.0 - nu) / r0, 1.01))
        Dim lam As Double = ep / gl
        Dim ml As Double = Math.Sqrt(2.0 / (zeta * lam)) * l / r0
        Dim th As Double = Math.Tanh(ml) / ml
        ka = gl * r0 * (4.0 / (1.0 - nu) + 2.0 * Math.PI * rho * th * l / (zeta * r0)) / (1.0 + 4.0 / (Math.PI * lam * (1.0 - nu)) * th * l / r0)
        'trasversale (Randolph): palo flessibile di lunghezza critica lc
        Dim gs As Double = Math.Max(m_d.TerModG, 0.000001) * (1.0 + 0.75 * nu)
        Dim lc As Double = 2.0 * r0 * Math.Pow(ep / gs, 2.0 / 7.0)
        Dim gc As Double = (m_d.TerModG + m_d.TerDeltaModG * 0.25 * lc) * (1.0 + 0.75 * nu)
        lc = Math.Min(2.0 * r0 * Math.Pow(ep / gc, 2.0 / 7.0), l)
        Dim rc As Double = (m_d.TerModG + m_d.TerDeltaModG * 0.25 * lc) / (m_d.TerModG + m_d.TerDeltaModG * 0.5 * lc)
        Dim f As Double = Math.Pow(ep / gc, -1.0 / 7.0) / (rc * gc)
        Dim a As Double = 0.5 * lc
        Dim fhh As Double = f * 0.27 / a
        Dim fhm As Double = f * 0.3 / (a * a)
        Dim fmm As Double = f * 0.8 * Math.Sqrt(rc) / (a * a * a)
        If m_d.PalIncernierato(i) Then
            khh = 1.0 / fhh
            khm = 0.0
            kmm = 0.0
        Else
            Dim det As Double = fhh * fmm - fhm * fhm
            khh = fmm / det
            khm = -fhm / det
            kmm = fhh / det
        End If
        kt = 16.0 / 3.0 * m_d.TerModG * r0 ^ 3
    End Sub

    ''' <summary>Terna del palo (e2, e3, asse verso l'alto) per teta e beta in gradi.</summary>
    Private Shared Function Terna(ByVal teta As Double, ByVal beta As Double) As Double(,)
        Dim t As Double = teta * Math.PI / 180.0, b As Double = beta * Math.PI / 180.0
        'asse del palo verso l'alto (opposto alla direzione di infissione)
        Dim e1() As Double = {-Math.Sin(t) * Math.Cos(b), -Math.Sin(t) * Math.Sin(b), Math.Cos(t)}
        Dim e2() As Double = {1.0 - e1(0) * e1(0), -e1(0) * e1(1), -e1(0) * e1(2)}
        Dim n2 As Double = Math.Sqrt(e2(0) ^ 2 + e2(1) ^ 2 + e2(2) ^ 2)
        For k As Integer = 0 To 2
            e2(k) /= n2
        Next
        Dim e3() As Double = {e1(1) * e2(2) - e1(2) * e2(1), e1(2) * e2(0) - e1(0) * e2(2), e1(0) * e2(1) - e1(1) * e2(0)}
        Dim r(2, 2) As Double
        For k As Integer = 0 To 2
            r(k, 0) = e2(k)
            r(k, 1) = e3(k)
            r(k, 2) = e1(k)
        Next
        Return r
    End Function

    ''' <summary>Matrice 6x6 che porta gli spostamenti del plinto (traslazioni e rotazioni in O) in quelli locali della testa del palo i.</summary>
    Private Function Trasformazione(ByVal i As Integer) As Double(,)
        Dim r(,) As Double = Terna(m_d.PalTeta(i), m_d.PalBeta(i))
        Dim p() As Double = {m_d.PalX0(i) - m_d.SolX0, m_d.PalY0(i) - m_d.SolY0, m_d.PalZ0(i) - m_d.SolZ0}
        'spostamento della testa: u + rot x p = u - [p]x rot
        Dim a(5, 5) As Double
        Dim px(,) As Double = {{0, -p(2), p(1)}, {p(2), 0, -p(0)}, {-p(1), p(0), 0}}
        For k As Integer = 0 To 2
            a(k, k) = 1.0
            a(k + 3, k + 3) = 1.0
            For m As Integer = 0 To 2
                a(k, m + 3) = -px(k, m)
            Next
        Next
        'nel sistema del palo: T = blocchi Rt
        Dim t(5, 5) As Double
        For k As Integer = 0 To 5
            For m As Integer = 0 To 5
                Dim s As Double = 0.0
                Dim kb As Integer = If(k < 3, 0, 3)
                For q As Integer = 0 To 2
                    s += r(q, k - kb) * a(kb + q, m)
                Next
                t(k, m) = s
            Next
        Next
        Return t
    End Function

    ''' <summary>Rigidezza locale 6x6 del palo i (u2, u3, u1, r2, r3, r1).</summary>
    Private Function RigidezzaLocale(ByVal i As Integer) As Double(,)
        Dim ka, khh, khm, kmm, kt As Double
        RigidezzePalo(i, ka, khh, khm, kmm, kt)
        Dim k(5, 5) As Double
        k(0, 0) = khh : k(1, 1) = khh : k(2, 2) = ka
        k(3, 3) = kmm : k(4, 4) = kmm : k(5, 5) = kt
        'traslazione secondo e2 con la rotazione attorno a e3, secondo e3 con quella attorno a e2
        k(0, 4) = khm : k(4, 0) = khm
        k(1, 3) = -khm : k(3, 1) = -khm
        Return k
    End Function

    Public Overrides Function Calcola(ByVal eer As IErrAscoltatoreEsteso) As Boolean
        m_r.Imposta(m_d)
        If m_d.PalNumero <= 0 Then
            eer.Errore("Non ci sono pali.")
            Return False
        End If
        If m_d.TerModG <= 0.0 Then
            eer.Errore("Il modulo di taglio del terreno deve essere positivo.")
            Return False
        End If
        For i As Integer = 0 To m_d.PalNumero - 1
            If m_d.PalDiametro(i) <= 0.0 OrElse m_d.PalLunghezza(i) <= 0.0 OrElse m_d.PalModEl(i) <= 0.0 Then
                eer.Errore(String.Format("Diametro, lunghezza e modulo elastico del palo {0} devono essere positivi.", i + 1))
                Return False
            End If
        Next
        'rigidezza del plinto: somma di Tt k T
        Dim kg As New MatMatrice(6, 6)
        Dim ts As New List(Of Double(,)), ks As New List(Of Double(,))
        For i As Integer = 0 To m_d.PalNumero - 1
            Dim t(,) As Double = Trasformazione(i), k(,) As Double = RigidezzaLocale(i)
            ts.Add(t)
            ks.Add(k)
            For a As Integer = 0 To 5
                For b As Integer = 0 To 5
                    Dim s As Double = 0.0
                    For c As Integer = 0 To 5
                        For e As Integer = 0 To 5
                            s += t(c, a) * k(c, e) * t(e, b)
                        Next
                    Next
                    kg(a, b) += s
                Next
            Next
        Next
        Dim indx(5) As Integer, dsg As Double
        Try
            MatMatrici.LUFattorizza(kg, indx, dsg)
        Catch ex As Exception
            eer.Errore("La palificata è labile: " & ex.Message)
            Return False
        End Try
        For j As Integer = 0 To m_d.SolNumero - 1
            Dim u As New MatVettore(6)
            u(0) = m_d.SolTx(j) : u(1) = m_d.SolTy(j) : u(2) = m_d.SolNz(j)
            u(3) = m_d.SolMx(j) : u(4) = m_d.SolMy(j) : u(5) = 0.0
            MatMatrici.LURisolvi(kg, indx, u)
            m_r.ImpostaPlinto(j, u)
            For i As Integer = 0 To m_d.PalNumero - 1
                Dim ul(5), fl(5) As Double
                For a As Integer = 0 To 5
                    For b As Integer = 0 To 5
                        ul(a) += ts(i)(a, b) * u(b)
                    Next
                Next
                For a As Integer = 0 To 5
                    For b As Integer = 0 To 5
                        fl(a) += ks(i)(a, b) * ul(b)
                    Next
                Next
                m_r.ImpostaPalo(i, j, ul, fl)
            Next
        Next
        m_r.Validi = True
        Return True
    End Function

    Public Overrides Function Clone() As ModModello
        Dim c As New ModPaliSol
        c.Descrizione = Me.Descrizione
        c.m_d = CType(m_d.Clone, ModPaliSolDati)
        Return c
    End Function

End Class

''' <summary>
''' Risultati di IS PaliSol: spostamenti del plinto nel punto delle sollecitazioni e, per ogni
''' palo, spostamenti e azioni in testa nel sistema del palo.
''' </summary>
<Serializable()> _
Public NotInheritable Class ModPaliSolRisultati

    Private m_pli As New List(Of Double())
    Private m_spo As New Dictionary(Of Integer, Double())
    Private m_sol As New Dictionary(Of Integer, Double())
    Private m_np As Integer
    Private m_val As Boolean

    Friend Sub Imposta(ByVal d As ModPaliSolDati)
        m_val = False
        m_np = d.PalNumero
        m_pli.Clear()
        m_spo.Clear()
        m_sol.Clear()
        For j As Integer = 0 To d.SolNumero - 1
            m_pli.Add(New Double(5) {})
        Next
    End Sub

    Friend Sub ImpostaPlinto(ByVal j As Integer, ByVal u As MatVettore)
        For k As Integer = 0 To 5
            m_pli(j)(k) = u(k)
        Next
    End Sub

    ''' <summary>Spostamenti e azioni in testa al palo i, nell'ordine (u2, u3, u1, r2, r3, r1) del sistema del palo.</summary>
    Friend Sub ImpostaPalo(ByVal i As Integer, ByVal j As Integer, ByVal ul() As Double, ByVal fl() As Double)
        m_spo(j * m_np + i) = ul
        m_sol(j * m_np + i) = fl
    End Sub

    Public Property Validi() As Boolean
        Get
            Return m_val
        End Get
        Friend Set(ByVal value As Boolean)
            m_val = value
        End Set
    End Property

    ''' <summary>
    ''' Spostamenti (spo) e azioni (sol) in testa al palo i per le sollecitazioni j: 0 lungo l'asse
    ''' (sforzo normale di compressione positivo, accorciamento positivo), 1 e 2 trasversali secondo
    ''' y e x, 3 torsione, 4 e 5 rotazioni e momenti attorno a y e x.
    ''' </summary>
    Public Sub RisultatiPalo(ByVal i As Integer, ByVal j As Integer, ByVal spo As MatVettore, ByVal sol As MatVettore)
        Dim ul() As Double = m_spo(j * m_np + i)
        Dim fl() As Double = m_sol(j * m_np + i)
        spo(0) = -ul(2) : sol(0) = -fl(2)
        spo(1) = ul(1) : sol(1) = fl(1)
        spo(2) = ul(0) : sol(2) = fl(0)
        spo(3) = ul(5) : sol(3) = fl(5)
        spo(4) = ul(4) : sol(4) = fl(4)
        spo(5) = ul(3) : sol(5) = fl(3)
    End Sub

    Public Function SpostU(ByVal j As Integer) As Double
        Return m_pli(j)(0)
    End Function
    Public Function SpostV(ByVal j As Integer) As Double
        Return m_pli(j)(1)
    End Function
    Public Function SpostW(ByVal j As Integer) As Double
        Return m_pli(j)(2)
    End Function
    Public Function SpostRotX(ByVal j As Integer) As Double
        Return m_pli(j)(3)
    End Function
    Public Function SpostRotY(ByVal j As Integer) As Double
        Return m_pli(j)(4)
    End Function

End Class
