''' <summary>
''' Stabilità globale di un pendio con il metodo delle strisce su superfici di scivolamento
''' circolari (Fellenius e Bishop semplificato): strati come poligoni con pesi di volume secco e
''' saturo, coesione e angolo d'attrito; falda come poligono dell'acqua; carichi concentrati e
''' distribuiti; tiranti e pali che attraversano la superficie; sisma pseudostatico (Kh, Kv).
''' Le superfici nascono dai centri di una maglia e da una serie di raggi; quelle che
''' attraversano un segmento vietato sono scartate. Forze per unità di profondità, angoli in
''' gradi.
''' </summary>
Public NotInheritable Class GeoStabilitaPendioStrisce

#Region " Tipi "

    Public Enum OrigineSuperficie
        OrigineCentroMaglia
        OrigineAssegnata
    End Enum

    ''' <summary>
    ''' NonIntersecaPendio is also used when the driving moment is almost zero. NonConvergente is
    ''' set only by Bishop, when it does not converge within 200 iterations.
    ''' </summary>
    Public Enum EsitoAnalisiSuperficie
        OK
        NonIntersecaPendio
        AttraversaSegmentoVietato
        NonConvergente
    End Enum

    Public NotInheritable Class DatiStrato
        ''' <summary>
        ''' Intervalli reads the polygon with an even-odd crossing rule, so the vertices must
        ''' describe a closed outline.
        ''' </summary>
        Public Property PoligonoStrato As New G2dPoligono
        ''' <summary>Peso di volume sopra falda.</summary>
        Public Property Gd As Double
        ''' <summary>Peso di volume saturo.</summary>
        Public Property Gt As Double
        Public Property Coe As Double
        ''' <summary>
        ''' Fi is an angle in degrees. It is converted to radians when tan φ is computed for the
        ''' strip base.
        ''' </summary>
        Public Property Fi As Double
    End Class

    Public NotInheritable Class DatiFalda
        Public Property Attiva As Boolean
        Public Property PoligonoFalda As New G2dPoligono
        ''' <summary>
        ''' Only the Gw of the first active water table is used for pore pressure, through GwFalda.
        ''' </summary>
        Public Property Gw As Double
    End Class

    Public NotInheritable Class DatiAzioni
        ''' <summary>
        ''' SismaAttivo chooses the seismic or the static pair. The soil coefficient scales the
        ''' column weights, and the water coefficient scales the pore pressure.
        ''' </summary>
        Public Property CoefficienteTerrenoStatico As Double = 1.0
        Public Property CoefficienteTerrenoSismico As Double = 1.0
        Public Property CoefficienteFaldaStatico As Double = 1.0
        Public Property CoefficienteFaldaSismico As Double = 1.0
        ''' <summary>
        ''' When active, Kv raises the strip weights by the factor (1 + Kv). Kh times the factored
        ''' weight, without Kv, gives a horizontal force toward negative x.
        ''' </summary>
        Public Property SismaAttivo As Boolean
        Public Property SismaKh As Double
        Public Property SismaKv As Double
    End Class

    Public NotInheritable Class DatiCaricoConcentrato
        Public Property Punto As G2dPunto
        Public Property Forza As G2dVettore
        Public Property CoefficienteStatico As Double = 1.0
        Public Property CoefficienteSismico As Double = 1.0
    End Class

    ''' <summary>Carico distribuito tra P0 e P1, intensità (per unità di lunghezza orizzontale) da Q0 a Q1.</summary>
    Public NotInheritable Class DatiCaricoDistribuito
        Public Property P0 As G2dPunto
        Public Property P1 As G2dPunto
        Public Property Q0 As G2dVettore
        Public Property Q1 As G2dVettore
        Public Property CoefficienteStatico As Double = 1.0
        Public Property CoefficienteSismico As Double = 1.0
    End Class

    ''' <summary>Tirante dalla testa P0 al fondo P1: lavora se la superficie ne taglia il tratto libero.</summary>
    Public NotInheritable Class DatiTirante
        Public Property P0 As G2dPunto
        Public Property P1 As G2dPunto
        Public Property LunghezzaLibera As Double
        ''' <summary>
        ''' The tendon capacity per unit depth is min(ResTrazione, ResSfilamento) / Interasse.
        ''' </summary>
        Public Property Interasse As Double = 1.0
        Public Property ResTrazione As Double
        Public Property ResSfilamento As Double
    End Class

    ''' <summary>Palo dalla testa P0 alla punta P1: oppone la reazione orizzontale ReazioneStruttura dove la superficie lo taglia.</summary>
    Public NotInheritable Class DatiPalo
        Public Property P0 As G2dPunto
        Public Property P1 As G2dPunto
        Public Property Interasse As Double = 1.0
        Public Property Diametro As Double
        ''' <summary>
        ''' This reaction is multiplied by the vertical distance between the circle centre and the
        ''' cut point, giving a resisting moment.
        ''' </summary>
        Public Property ReazioneStruttura As Double
    End Class

    Public NotInheritable Class DatiMagliaCentri
        Private m_centri As New List(Of G2dPunto)
        ''' <summary>
        ''' The radii are RaggioIniziale + j·IncrementoRaggi for j from 0 to NumeroPassi − 1, with
        ''' at least one radius. For example, 5, 1 and 3 give 5, 6 and 7.
        ''' </summary>
        Public Property RaggioIniziale As Double
        Public Property IncrementoRaggi As Double
        Public Property NumeroPassi As Integer = 1
        Public Sub AggiungiCentro(ByVal c As G2dPunto)
            m_centri.Add(c)
        End Sub
        Public ReadOnly Property Centro(ByVal i As Integer) As G2dPunto
            Get
                Return m_centri(i)
            End Get
        End Property
        Public ReadOnly Property NumeroCentri As Integer
            Get
                Return m_centri.Count
            End Get
        End Property
    End Class

    Public NotInheritable Class DatiVincoliSuperfici
        Friend Vietati As New List(Of G2dSegmento)
        Public Sub AggiungiSegmentoVietato(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto)
            Vietati.Add(New G2dSegmento(p0, p1))
        End Sub
    End Class

    Public NotInheritable Class DatiSuperficiScivolamento
        Public ReadOnly Property MagliaCentri As New DatiMagliaCentri
        Public ReadOnly Property VincoliSuperfici As New DatiVincoliSuperfici
    End Class

    ''' <summary>Superficie circolare e sua origine (indice del centro della maglia).</summary>
    Public NotInheritable Class DatiSuperficie
        Public Property Centro As G2dPunto
        Public Property Raggio As Double
        Public Property Origine As OrigineSuperficie
        Public Property OrigineInd1 As Integer
        Public Property OrigineInd2 As Integer
        ''' <summary>
        ''' X0 and X1 are set by TrattoSottoPiano and NumeroStrisce by AnalizzaSuperficie. They stay
        ''' 0 for a surface that fails before it is divided into strips.
        ''' </summary>
        Friend X0 As Double
        Friend X1 As Double
        Friend NumeroStrisce As Integer
        Public Function Quota(ByVal x As Double) As Double
            ' This is the lower half of the circle. Outside the circle's x range the square-root
            ' term is clamped to 0, so the centre's y is returned.
            Dim d As Double = Raggio * Raggio - (x - Centro.x) ^ 2
            Return Centro.y - Math.Sqrt(Math.Max(d, 0))
        End Function
    End Class

    ''' <summary>Geometria delle superfici analizzate e delle loro strisce.</summary>
    Public NotInheritable Class DatiPendioSuperfici
        Friend Lista As New List(Of DatiSuperficie)
        Public ReadOnly Property Superficie(ByVal i As Integer) As DatiSuperficie
            Get
                Return Lista(i)
            End Get
        End Property
        Public ReadOnly Property SuperficieNumeroStrisce(ByVal i As Integer) As Integer
            Get
                Return Lista(i).NumeroStrisce
            End Get
        End Property
        ''' <summary>Vertice inferiore sinistro della striscia n della superficie i.</summary>
        Public ReadOnly Property SuperficiePuntoInf0(ByVal i As Integer, ByVal n As Integer) As G2dPunto
            Get
                Dim s As DatiSuperficie = Lista(i)
                ' n runs from 0 to NumeroStrisce, and Math.Max avoids a division by zero on
                ' surfaces without strips. For example, with X0 = 2, X1 = 12, 10 strips and n = 3,
                ' x is 5.
                Dim x As Double = s.X0 + (s.X1 - s.X0) * n / Math.Max(s.NumeroStrisce, 1)
                Return New G2dPunto(x, s.Quota(x))
            End Get
        End Property
        ''' <summary>Vertice inferiore destro della striscia n della superficie i.</summary>
        Public ReadOnly Property SuperficiePuntoInf1(ByVal i As Integer, ByVal n As Integer) As G2dPunto
            Get
                ' The right vertex is the left vertex of the next strip, so n must not exceed
                ' NumeroStrisce − 1.
                Return SuperficiePuntoInf0(i, n + 1)
            End Get
        End Property
    End Class

    Public NotInheritable Class ForzeIncogniteSuperficie
        Public Property EsitoAnalisi As EsitoAnalisiSuperficie
        Public Property FattoreDiSicurezza As Double
    End Class

    ''' <summary>Risultati di una superficie per ciascun metodo.</summary>
    Public NotInheritable Class DatiSuperficieAnalisi
        ''' <summary>
        ''' Results are keyed by method, and surfaces that failed also hold one entry for each
        ''' requested method.
        ''' </summary>
        Friend Risultati As New Dictionary(Of Geo.MCalPendioEquLimite, ForzeIncogniteSuperficie)
        Public ReadOnly Property ForzeIncognite(ByVal met As Geo.MCalPendioEquLimite) As ForzeIncogniteSuperficie
            Get
                Dim r As ForzeIncogniteSuperficie = Nothing
                If Risultati.TryGetValue(met, r) Then Return r
                Return Nothing
            End Get
        End Property
    End Class

    Public NotInheritable Class DatiAnalisi
        Public ReadOnly Property DatiPendio As New DatiPendioSuperfici
        ''' <summary>
        ''' This list is kept parallel to DatiPendio.Lista by index, because CalcolaFattoriSicurezza
        ''' appends to both at the same time.
        ''' </summary>
        Friend Superfici As New List(Of DatiSuperficieAnalisi)
        Public ReadOnly Property NumeroSuperfici As Integer
            Get
                Return DatiPendio.Lista.Count
            End Get
        End Property
        Public ReadOnly Property DatiSuperficie(ByVal i As Integer) As DatiSuperficieAnalisi
            Get
                Return Superfici(i)
            End Get
        End Property
        ''' <summary>Indice della superficie con il fattore di sicurezza minimo per il metodo met (-1 se nessuna).</summary>
        Public Function SuperficieCritica(ByVal met As Geo.MCalPendioEquLimite) As Integer
            Dim k As Integer = -1
            For i As Integer = 0 To Superfici.Count - 1
                Dim f As ForzeIncogniteSuperficie = Superfici(i).ForzeIncognite(met)
                If f Is Nothing OrElse f.EsitoAnalisi <> EsitoAnalisiSuperficie.OK Then Continue For
                ' Only surfaces with outcome OK are compared. Because the test is strict, a tie
                ' keeps the earlier index.
                If k < 0 OrElse f.FattoreDiSicurezza < Superfici(k).ForzeIncognite(met).FattoreDiSicurezza Then k = i
            Next
            Return k
        End Function
    End Class

#End Region

#Region " Dati "

    Private m_strati As New List(Of DatiStrato)
    Private m_falde As New List(Of DatiFalda)
    Private m_cc As New List(Of DatiCaricoConcentrato)
    Private m_cd As New List(Of DatiCaricoDistribuito)
    Private m_tir As New List(Of DatiTirante)
    Private m_pal As New List(Of DatiPalo)

    Public ReadOnly Property Azioni As New DatiAzioni
    Public ReadOnly Property SuperficiScivolamento As New DatiSuperficiScivolamento
    ''' <summary>Tolleranza relativa della convergenza del metodo di Bishop.</summary>
    Public Property PrecisioneDiCalcolo As Double = 0.01
    ''' <summary>Passo (nelle unità delle coordinate) della ricerca delle intersezioni con il piano campagna.</summary>
    Public Property ArrotondamentoDiCalcolo As Double = 0.1
    Public Property ProfonditaCalcolo As Double = 1.0
    ''' <summary>
    ''' The number of strips is ceil(width / LarghezzaMaxStriscia), but never fewer than 10.
    ''' </summary>
    Public Property LarghezzaMaxStriscia As Double = 50.0

    Public Sub AggiungiStrato(ByVal ds As DatiStrato)
        m_strati.Add(ds)
    End Sub

    Public Sub AggiungiFalda(ByVal df As DatiFalda)
        m_falde.Add(df)
    End Sub

    Public Sub AggiungiCaricoConcentrato(ByVal p As G2dPunto, ByVal f As G2dVettore)
        m_cc.Add(New DatiCaricoConcentrato With {.Punto = p, .Forza = f})
    End Sub

    Public ReadOnly Property CaricoConcentrato(ByVal i As Integer) As DatiCaricoConcentrato
        Get
            Return m_cc(i)
        End Get
    End Property

    Public ReadOnly Property NumeroCarichiConcentrati As Integer
        Get
            Return m_cc.Count
        End Get
    End Property

    ''' <summary>Carico distribuito tra i punti p0 e p1.</summary>
    Public Sub AggiungiCaricoDistribuito(ByVal p0 As G2dPunto, ByVal q0 As G2dVettore, ByVal p1 As G2dPunto, ByVal q1 As G2dVettore)
        m_cd.Add(New DatiCaricoDistribuito With {.P0 = p0, .P1 = p1, .Q0 = q0, .Q1 = q1})
    End Sub

    ''' <summary>
    ''' Carico distribuito sul piano campagna tra le ascisse x0 e x1: un carico per ogni tratto
    ''' del profilo superiore degli strati; restituisce il numero dei carichi aggiunti.
    ''' </summary>
    Public Function AggiungiCaricoDistribuito(ByVal x0 As Double, ByVal q0 As G2dVettore, ByVal x1 As Double, ByVal q1 As G2dVettore) As Integer
        ' The abscissae are put in order and the intensities are swapped with them, so that each
        ' intensity stays with its own end.
        If x1 < x0 Then
            Dim t As Double = x0 : x0 = x1 : x1 = t
            Dim v As G2dVettore = q0 : q0 = q1 : q1 = v
        End If
        ' The breakpoints are both ends plus every layer vertex abscissa strictly between them.
        ' Duplicates remain after sorting, but the length test below skips them.
        Dim xs As New List(Of Double) From {x0, x1}
        For Each ds As DatiStrato In m_strati
            For i As Integer = 0 To ds.PoligonoStrato.NumVertici - 1
                Dim x As Double = ds.PoligonoStrato.Vertice(i).x
                If x > x0 AndAlso x < x1 Then xs.Add(x)
            Next
        Next
        xs.Sort()
        Dim n As Integer = 0
        For k As Integer = 0 To xs.Count - 2
            Dim a As Double = xs(k), b As Double = xs(k + 1)
            If b - a <= 0.000001 Then Continue For
            ' The intensity is interpolated linearly along the span. For example, with x0 = 0, x1
            ' = 10, q0 = −10, q1 = −20 and the piece [4, 6], ta = 0.4 and tb = 0.6 give −14 and
            ' −16. When x0 = x1 no piece is long enough, so the function returns 0.
            Dim ta As Double = If(x1 > x0, (a - x0) / (x1 - x0), 0), tb As Double = If(x1 > x0, (b - x0) / (x1 - x0), 0)
            ' Each piece is placed on the ground profile through QuotaPiano, which is NaN where no
            ' layer exists.
            AggiungiCaricoDistribuito(New G2dPunto(a, QuotaPiano(a)), q0 * (1 - ta) + q1 * ta, New G2dPunto(b, QuotaPiano(b)), q0 * (1 - tb) + q1 * tb)
            n += 1
        Next
        Return n
    End Function

    Public ReadOnly Property CaricoDistribuito(ByVal i As Integer) As DatiCaricoDistribuito
        Get
            Return m_cd(i)
        End Get
    End Property

    Public ReadOnly Property NumeroCarichiDistribuiti As Integer
        Get
            Return m_cd.Count
        End Get
    End Property

    Public Sub AggiungiTirante(ByVal t As DatiTirante)
        m_tir.Add(t)
    End Sub

    Public Sub AggiungiPalo(ByVal p As DatiPalo)
        m_pal.Add(p)
    End Sub

#End Region

#Region " Geometria "

    ''' <summary>Tratti [y0, y1] della verticale x interni al poligono.</summary>
    Private Shared Function Intervalli(ByVal pol As G2dPoligono, ByVal x As Double) As List(Of Double)
        Dim ys As New List(Of Double)
        Dim n As Integer = pol.NumVertici
        For i As Integer = 0 To n - 1
            Dim a As G2dPunto = pol.Vertice(i), b As G2dPunto = pol.Vertice((i + 1) Mod n)
            ' The half-open rule counts a crossing at a shared vertex only once, and vertical
            ' edges never count, so the sorted crossings pair up into intervals inside the
            ' polygon.
            If (a.x <= x AndAlso b.x > x) OrElse (b.x <= x AndAlso a.x > x) Then
                ys.Add(a.y + (b.y - a.y) * (x - a.x) / (b.x - a.x))
            End If
        Next
        ys.Sort()
        ' If the count is odd, the highest crossing is dropped so that only complete pairs remain.
        If ys.Count Mod 2 = 1 Then ys.RemoveAt(ys.Count - 1)
        Return ys
    End Function

    ''' <summary>Quota del piano campagna (massima quota degli strati) all'ascissa x; NaN fuori dagli strati.</summary>
    Private Function QuotaPiano(ByVal x As Double) As Double
        Dim y As Double = Double.NaN
        For Each ds As DatiStrato In m_strati
            Dim iv As List(Of Double) = Intervalli(ds.PoligonoStrato, x)
            ' The highest top among all layers at x becomes the ground level.
            If iv.Count > 0 AndAlso (Double.IsNaN(y) OrElse iv(iv.Count - 1) > y) Then y = iv(iv.Count - 1)
        Next
        Return y
    End Function

    ''' <summary>Quota dell'acqua all'ascissa x sopra la quota y (NaN senza falda).</summary>
    Private Function QuotaFalda(ByVal x As Double) As Double
        Dim y As Double = Double.NaN
        For Each df As DatiFalda In m_falde
            If Not df.Attiva Then Continue For
            Dim iv As List(Of Double) = Intervalli(df.PoligonoFalda, x)
            If iv.Count > 0 AndAlso (Double.IsNaN(y) OrElse iv(iv.Count - 1) > y) Then y = iv(iv.Count - 1)
        Next
        Return y
    End Function

    ''' <summary>
    ''' The first active water table gives the unit weight, or 0 if none is active.
    ''' </summary>
    Private Function GwFalda() As Double
        For Each df As DatiFalda In m_falde
            If df.Attiva Then Return df.Gw
        Next
        Return 0
    End Function

    ''' <summary>Strato alla quota y dell'ascissa x (Nothing fuori dagli strati).</summary>
    Private Function StratoIn(ByVal x As Double, ByVal y As Double) As DatiStrato
        ' Boundaries are inclusive, and the first layer in insertion order that contains y is
        ' returned.
        For Each ds As DatiStrato In m_strati
            Dim iv As List(Of Double) = Intervalli(ds.PoligonoStrato, x)
            For k As Integer = 0 To iv.Count - 2 Step 2
                If y >= iv(k) AndAlso y <= iv(k + 1) Then Return ds
            Next
        Next
        Return Nothing
    End Function

    ''' <summary>Peso (per unità di larghezza) della colonna all'ascissa x sopra la quota yb e quota del suo baricentro.</summary>
    Private Sub PesoColonna(ByVal x As Double, ByVal yb As Double, ByRef w As Double, ByRef yg As Double)
        w = 0 : yg = 0
        Dim yw As Double = QuotaFalda(x)
        For Each ds As DatiStrato In m_strati
            Dim iv As List(Of Double) = Intervalli(ds.PoligonoStrato, x)
            For k As Integer = 0 To iv.Count - 2 Step 2
                ' Each interval is clipped below at the base yb. ys is the water level clamped
                ' into [y0, y1]; with no water it is y0, so the whole interval is dry. For
                ' example, with an interval 0–10, yb = 2 and yw = 5, Gt acts over 3 and Gd over 5,
                ' with centroids at 3.5 and 7.5.
                Dim y0 As Double = Math.Max(iv(k), yb), y1 As Double = iv(k + 1)
                If y1 <= y0 Then Continue For
                ' parte satura sotto la falda, asciutta sopra
                Dim ys As Double = If(Double.IsNaN(yw), y0, Math.Min(Math.Max(yw, y0), y1))
                Dim ws As Double = ds.Gt * (ys - y0), wd As Double = ds.Gd * (y1 - ys)
                w += ws + wd
                yg += ws * 0.5 * (y0 + ys) + wd * 0.5 * (ys + y1)
            Next
        Next
        ' The weight per unit width is returned here; the caller multiplies it by the strip width.
        If w > 0 Then yg /= w
    End Sub

    ''' <summary>True se la circonferenza taglia il segmento s.</summary>
    Private Shared Function TagliaSegmento(ByVal c As G2dPunto, ByVal r As Double, ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByRef pint As G2dPunto) As Boolean
        Dim dx As Double = p1.x - p0.x, dy As Double = p1.y - p0.y
        Dim fx As Double = p0.x - c.x, fy As Double = p0.y - c.y
        Dim a As Double = dx * dx + dy * dy
        If a <= 0 Then Return False
        ' These are the coefficients of |p0 + t·d − c|² = r², and roots with t in [0, 1] lie on
        ' the segment.
        Dim b As Double = 2 * (fx * dx + fy * dy), cc As Double = fx * fx + fy * fy - r * r
        Dim disc As Double = b * b - 4 * a * cc
        If disc < 0 Then Return False
        Dim sq As Double = Math.Sqrt(disc)
        For Each t As Double In {(-b - sq) / (2 * a), (-b + sq) / (2 * a)}
            If t >= 0 AndAlso t <= 1 Then
                pint = New G2dPunto(p0.x + dx * t, p0.y + dy * t)
                ' Only intersections at or below the centre count, because the slip surface is the
                ' lower half of the circle. The smaller root is tried first.
                If pint.y <= c.y Then Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>Tratto [x0, x1] della superficie circolare sotto il piano campagna (il più largo); False se non c'è.</summary>
    Private Function TrattoSottoPiano(ByVal s As DatiSuperficie) As Boolean
        ' The step is at least ArrotondamentoDiCalcolo and at least R/400. For example, with R =
        ' 20 it is max(0.1, 0.05) = 0.1.
        Dim passo As Double = Math.Max(ArrotondamentoDiCalcolo, s.Raggio / 400)
        Dim best0 As Double = 0, best1 As Double = 0, inizio As Double = Double.NaN
        Dim x As Double = s.Centro.x - s.Raggio
        Dim fine As Double = s.Centro.x + s.Raggio
        Do
            Dim g As Double = QuotaPiano(x)
            Dim dentro As Boolean = Not Double.IsNaN(g) AndAlso s.Quota(x) < g
            If dentro AndAlso Double.IsNaN(inizio) Then inizio = x
            ' A run closes at the first sample outside the ground, or at the end of the scan, and
            ' the widest run found is kept.
            If (Not dentro OrElse x >= fine) AndAlso Not Double.IsNaN(inizio) Then
                If x - inizio > best1 - best0 Then best0 = inizio : best1 = x
                inizio = Double.NaN
            End If
            If x >= fine Then Exit Do
            x = Math.Min(x + passo, fine)
        Loop
        s.X0 = best0 : s.X1 = best1
        ' The section is accepted only if it is wider than two steps.
        Return best1 - best0 > 2 * passo
    End Function

#End Region

#Region " Calcolo "

    ''' <summary>Forze di una striscia: verticale (verso il basso), orizzontale, punto e pressione dell'acqua alla base.</summary>
    Private Structure Striscia
        ''' <summary>
        ''' W is positive downward, H is positive toward negative x, u is the pore pressure at the
        ''' base, and mcw is the strip's clockwise driving moment.
        ''' </summary>
        Public x, b, yb, alfaSin, alfaCos, l, W, H, u, c, tphi As Double
        Public mcw As Double
    End Structure

    ''' <summary>Momento orario rispetto al centro c della forza f applicata in p.</summary>
    Private Shared Function MomentoOrario(ByVal c As G2dPunto, ByVal p As G2dPunto, ByVal fx As Double, ByVal fy As Double) As Double
        ' This is the negated cross product, so clockwise is positive. For example, with c at (0,
        ' 0), p at (3, −4) and fy = −10, the result is 30: a weight to the right of the centre
        ' turns the mass clockwise.
        Return -((p.x - c.x) * fy - (p.y - c.y) * fx)
    End Function

    ''' <summary>
    ''' Fattori di sicurezza di tutte le superfici (centri della maglia per i raggi richiesti)
    ''' con i metodi met. Nothing senza strati o senza centri.
    ''' </summary>
    Public Function CalcolaFattoriSicurezza(ByVal ParamArray met() As Geo.MCalPendioEquLimite) As DatiAnalisi
        If m_strati.Count = 0 Then Return Nothing
        Dim mc As DatiMagliaCentri = SuperficiScivolamento.MagliaCentri
        If mc.NumeroCentri = 0 Then Return Nothing
        Dim da As New DatiAnalisi
        For k As Integer = 0 To mc.NumeroCentri - 1
            ' Each surface is analysed on its own, and its list index is k·passi + j.
            For j As Integer = 0 To Math.Max(mc.NumeroPassi, 1) - 1
                Dim s As New DatiSuperficie With {.Centro = mc.Centro(k), .Raggio = mc.RaggioIniziale + j * mc.IncrementoRaggi,
                                                  .Origine = OrigineSuperficie.OrigineCentroMaglia, .OrigineInd1 = k, .OrigineInd2 = j}
                da.DatiPendio.Lista.Add(s)
                da.Superfici.Add(AnalizzaSuperficie(s, met))
            Next
        Next
        Return da
    End Function

    Private Function AnalizzaSuperficie(ByVal s As DatiSuperficie, ByVal met() As Geo.MCalPendioEquLimite) As DatiSuperficieAnalisi
        Dim r As New DatiSuperficieAnalisi
        Dim esito As EsitoAnalisiSuperficie = EsitoAnalisiSuperficie.OK
        If s.Raggio <= 0 OrElse Not TrattoSottoPiano(s) Then
            esito = EsitoAnalisiSuperficie.NonIntersecaPendio
        Else
            Dim pint As G2dPunto
            For Each sv As G2dSegmento In SuperficiScivolamento.VincoliSuperfici.Vietati
                ' The first forbidden segment that is crossed rejects the surface.
                If TagliaSegmento(s.Centro, s.Raggio, sv.p0, sv.p1, pint) Then esito = EsitoAnalisiSuperficie.AttraversaSegmentoVietato : Exit For
            Next
        End If
        If esito <> EsitoAnalisiSuperficie.OK Then
            ' A rejected surface gets the same outcome for every requested method, with a safety
            ' factor of 0.
            For Each m As Geo.MCalPendioEquLimite In met
                r.Risultati(m) = New ForzeIncogniteSuperficie With {.EsitoAnalisi = esito}
            Next
            Return r
        End If

        ' For example, a width of 120 with a maximum of 50 gives ceil(2.4) = 3, so the minimum of
        ' 10 strips is used; a width of 800 gives 16 strips.
        Dim ns As Integer = Math.Max(10, CInt(Math.Ceiling((s.X1 - s.X0) / Math.Max(LarghezzaMaxStriscia, 0.000001))))
        s.NumeroStrisce = ns
        Dim st(ns - 1) As Striscia
        Dim c As G2dPunto = s.Centro
        Dim sism As Boolean = Azioni.SismaAttivo
        Dim ct As Double = If(sism, Azioni.CoefficienteTerrenoSismico, Azioni.CoefficienteTerrenoStatico)
        Dim cw As Double = If(sism, Azioni.CoefficienteFaldaSismico, Azioni.CoefficienteFaldaStatico)
        Dim gw As Double = GwFalda()
        Dim mom As Double = 0
        For i As Integer = 0 To ns - 1
            Dim xa As Double = s.X0 + (s.X1 - s.X0) * i / ns, xb As Double = s.X0 + (s.X1 - s.X0) * (i + 1) / ns
            Dim x As Double = 0.5 * (xa + xb), b As Double = xb - xa
            Dim yb As Double = s.Quota(x)
            Dim w, yg As Double
            PesoColonna(x, yb, w, yg)
            w *= b * ct
            ' The strength is read 0.001 above the base, from the material just above the slip
            ' surface. If no layer is found there, c and tan φ stay 0.
            Dim sti As DatiStrato = StratoIn(x, yb + 0.001)
            Dim q As Striscia
            q.x = x : q.b = b : q.yb = yb
            ' sin α is the horizontal offset divided by the radius, so it is positive for strips
            ' to the right of the centre.
            q.alfaSin = (x - c.x) / s.Raggio
            q.alfaCos = Math.Sqrt(Math.Max(1 - q.alfaSin * q.alfaSin, 0))
            ' base della striscia lungo la tangente a metà striscia: b / cosα
            q.l = b / Math.Max(q.alfaCos, 0.000001)
            q.W = w * (1 + If(sism, Azioni.SismaKv, 0))
            q.H = 0
            Dim yw As Double = QuotaFalda(x)
            ' Pore pressure acts only where the water level is above the base, as gw·cw·(yw − yb).
            q.u = If(Double.IsNaN(yw) OrElse yw <= yb, 0, gw * cw * (yw - yb))
            If sti IsNot Nothing Then
                q.c = sti.Coe : q.tphi = Math.Tan(sti.Fi * Math.PI / 180)
            End If
            ' momento orario di peso e sisma orizzontale (verso le x negative) rispetto al centro
            q.mcw = MomentoOrario(c, New G2dPunto(x, yg), 0, -q.W)
            If sism Then
                q.H = Azioni.SismaKh * w
                q.mcw += MomentoOrario(c, New G2dPunto(x, yg), -q.H, 0)
            End If
            st(i) = q
            mom += q.mcw
        Next
        ' carichi sulla superficie
        For Each cc As DatiCaricoConcentrato In m_cc
            ' A concentrated load counts only if it lies within [X0, X1] and at or above the slip
            ' surface. It is assigned to the strip under its abscissa, and Math.Min keeps x = X1
            ' inside the last strip.
            If cc.Punto.x < s.X0 OrElse cc.Punto.x > s.X1 OrElse cc.Punto.y < s.Quota(cc.Punto.x) Then Continue For
            Dim f As G2dVettore = cc.Forza * If(sism, cc.CoefficienteSismico, cc.CoefficienteStatico)
            Dim i As Integer = Math.Min(ns - 1, CInt(Math.Floor((cc.Punto.x - s.X0) / (s.X1 - s.X0) * ns)))
            ' Forces with positive v point upward, so subtracting them keeps W downward-positive
            ' and H positive toward negative x.
            st(i).W -= f.v : st(i).H -= f.u
            Dim m As Double = MomentoOrario(c, cc.Punto, f.u, f.v)
            st(i).mcw += m : mom += m
        Next
        For Each cd As DatiCaricoDistribuito In m_cd
            Dim coef As Double = If(sism, cd.CoefficienteSismico, cd.CoefficienteStatico)
            For i As Integer = 0 To ns - 1
                Dim xa As Double = st(i).x - st(i).b / 2, xb As Double = st(i).x + st(i).b / 2
                ' The load span is overlapped with the strip. The resultant is the intensity at
                ' the midpoint of the overlap, times the overlap length and the coefficient,
                ' applied on the load line.
                Dim a0 As Double = Math.Max(xa, Math.Min(cd.P0.x, cd.P1.x)), a1 As Double = Math.Min(xb, Math.Max(cd.P0.x, cd.P1.x))
                If a1 <= a0 Then Continue For
                Dim xm As Double = 0.5 * (a0 + a1)
                Dim t As Double = If(Math.Abs(cd.P1.x - cd.P0.x) > 0, (xm - cd.P0.x) / (cd.P1.x - cd.P0.x), 0)
                Dim q As G2dVettore = (cd.Q0 * (1 - t) + cd.Q1 * t) * ((a1 - a0) * coef)
                Dim pm As New G2dPunto(xm, cd.P0.y + (cd.P1.y - cd.P0.y) * t)
                st(i).W -= q.v : st(i).H -= q.u
                Dim m As Double = MomentoOrario(c, pm, q.u, q.v)
                st(i).mcw += m : mom += m
            Next
        Next
        ' verso del moto: orario se il momento instabilizzante è positivo
        Dim verso As Double = If(mom >= 0, 1.0, -1.0)
        ' verso records the direction of sliding, and md is the magnitude of the driving moment.
        Dim md As Double = Math.Abs(mom)
        ' tiranti e pali tagliati dalla superficie: momenti resistenti
        Dim mres As Double = 0
        Dim pt As G2dPunto
        For Each tr As DatiTirante In m_tir
            If Not TagliaSegmento(c, s.Raggio, tr.P0, tr.P1, pt) Then Continue For
            Dim tmax As Double = Math.Min(tr.ResTrazione, tr.ResSfilamento) / Math.Max(tr.Interasse, 0.000001)
            Dim v As New G2dVettore(tr.P0, tr.P1)
            v.Versore()
            ' The tendon pulls from the cut point toward its head. Only the part of that moment
            ' which opposes the motion is added; an adverse moment is clamped to 0.
            mres += Math.Max(-verso * MomentoOrario(c, pt, -v.u * tmax, -v.v * tmax), 0)
        Next
        For Each pa As DatiPalo In m_pal
            If Not TagliaSegmento(c, s.Raggio, pa.P0, pa.P1, pt) Then Continue For
            ' The pile reaction is taken as horizontal, so its lever arm is the vertical distance
            ' from the centre.
            mres += Math.Abs(pa.ReazioneStruttura) * Math.Abs(c.y - pt.y)
        Next

        For Each m As Geo.MCalPendioEquLimite In met
            Dim fi As New ForzeIncogniteSuperficie
            ' A driving moment close to zero is recorded as NonIntersecaPendio. Bishop is used
            ' only when it is requested, and every other method falls back to Fellenius.
            If md <= 0.000000001 Then
                fi.EsitoAnalisi = EsitoAnalisiSuperficie.NonIntersecaPendio
            ElseIf m = Geo.MCalPendioEquLimite.Bishop Then
                fi.FattoreDiSicurezza = FsBishop(st, verso, s.Raggio, md, mres)
                fi.EsitoAnalisi = If(Double.IsNaN(fi.FattoreDiSicurezza), EsitoAnalisiSuperficie.NonConvergente, EsitoAnalisiSuperficie.OK)
            Else
                fi.FattoreDiSicurezza = FsFellenius(st, verso, s.Raggio, md, mres)
                fi.EsitoAnalisi = EsitoAnalisiSuperficie.OK
            End If
            r.Risultati(m) = fi
        Next
        Return r
    End Function

    ''' <summary>Fellenius: R Σ(c l + (W cosα - H sinα - u l) tanφ) / momento instabilizzante.</summary>
    Private Shared Function FsFellenius(ByVal st() As Striscia, ByVal verso As Double, ByVal r As Double, ByVal md As Double, ByVal mres As Double) As Double
        Dim res As Double = 0
        For Each q As Striscia In st
            ' Multiplying by verso makes α positive in the direction of motion.
            Dim sa As Double = verso * q.alfaSin
            ' A negative normal force is clamped to 0 for friction, while cohesion still acts over
            ' the full base length l.
            Dim n As Double = q.W * q.alfaCos - q.H * sa - q.u * q.l
            res += q.c * q.l + Math.Max(n, 0) * q.tphi
        Next
        Return (r * res + mres) / md
    End Function

    ''' <summary>Bishop semplificato: iterazione su F di R Σ[(c b + (W - u b) tanφ)/mα] / momento instabilizzante.</summary>
    Private Function FsBishop(ByVal st() As Striscia, ByVal verso As Double, ByVal r As Double, ByVal md As Double, ByVal mres As Double) As Double
        ' The Fellenius value is the starting guess, and a non-positive value is replaced by 1.
        Dim f As Double = FsFellenius(st, verso, r, md, mres)
        If f <= 0 Then f = 1
        For it As Integer = 1 To 200
            Dim res As Double = 0
            For Each q As Striscia In st
                Dim sa As Double = verso * q.alfaSin
                Dim ma As Double = q.alfaCos + sa * q.tphi / f
                ' mα has a floor of 0.2 so that steep strips leaning against the motion cannot
                ' make a term blow up.
                If ma < 0.2 Then ma = 0.2
                res += (q.c * q.b + Math.Max(q.W - q.u * q.b, 0) * q.tphi) / ma
            Next
            Dim fn As Double = (r * res + mres) / md
            ' The tolerance is relative, PrecisioneDiCalcolo · 0.01 · max(fn, 1). With the default
            ' 0.01, this is 1e-4 for a factor up to 1.
            If Math.Abs(fn - f) <= PrecisioneDiCalcolo * 0.01 * Math.Max(fn, 1) Then Return fn
            f = fn
        Next
        ' NaN means the iteration did not converge within 200 steps; the caller records it as
        ' NonConvergente.
        Return Double.NaN
    End Function

#End Region

End Class
