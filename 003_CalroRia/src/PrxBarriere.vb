''' <summary>
''' Shows one barrier, taken from the shared cm_bar_* arrays of Module1_grc, as an editable CAD
''' element. It is a two-vertex segment whose endpoints are its control points, and it can carry a
''' label with the barrier's number and coordinates. The constructor and LeggiVertici copy the
''' endpoints selected by m_ib into a local polyline. PcImposta edits that copy and, when pdef is
''' True, ScriviVertici writes it back, replacing the first vertex's z with the value from
''' ZBarrieraDaX. Drawing, bounds and hit distance read only the local copy, so they show edits that
''' have not been written back yet, while style, rotation, translation, intersection and projection
''' requests are all answered as unsupported.
''' </summary>
Friend Class PrxBarriere
Inherits MideVan.CadElemento
Private m_dt As Boolean         'visualizza il testo del nome del masso
Private m_dv As Boolean         'visualizza il valore
''' <summary>
''' Index of this barrier in the cm_bar_* arrays; every read and write of the vertices goes through
''' it, and the label shows it as m_ib + 1.
''' </summary>
Private m_ib As Integer
''' <summary>
''' Two-vertex working copy: vertex 0 holds (cm_bar_X0, cm_bar_Z0) and vertex 1 holds (cm_bar_X1,
''' cm_bar_Z1), with Z kept in the point's y.
''' </summary>
Private m_p As MideVan.G2dPolilinea
Friend Sub New(ByVal dt As Boolean, ByVal dv As Boolean, ByVal ib As Integer)
    '
    m_dt = dt
    m_dv = dv
    m_ib = ib
    '
    LeggiVertici()
    '
End Sub
''' <summary>
''' Rebuilds m_p from the shared arrays and discards any local edit; it runs at construction and
''' when a committed edit fails ControllaVertici.
''' </summary>
Private Sub LeggiVertici()
    '
    m_p = New MideVan.G2dPolilinea(2)
    m_p.Vertice(0) = New MideVan.G2dPunto(Module1_grc.cm_bar_X0(m_ib), Module1_grc.cm_bar_Z0(m_ib))
    m_p.Vertice(1) = New MideVan.G2dPunto(Module1_grc.cm_bar_X1(m_ib), Module1_grc.cm_bar_Z1(m_ib))
    '
End Sub
Private Sub ScriviVertici()
    '
    Dim x As Double = Module1_grc.cm_bar_X0(m_ib)
    m_p.Vertice(0) = New MideVan.G2dPunto(m_p.Vertice(0).x, ModuleCadutaMAssi.ZBarrieraDaX(m_ib, m_p.Vertice(0).x, x))
    Module1_grc.cm_bar_X0(m_ib) = m_p.Vertice(0).x
    Module1_grc.cm_bar_Z0(m_ib) = m_p.Vertice(0).y
    Module1_grc.cm_bar_X1(m_ib) = m_p.Vertice(1).x
    Module1_grc.cm_bar_Z1(m_ib) = m_p.Vertice(1).y
    '
End Sub
''' <summary>
''' Accepts every vertex pair, so PcImposta with pdef True always commits through ScriviVertici and
''' never falls back to LeggiVertici.
''' </summary>
Private Function ControllaVertici() As Boolean
    '
    ControllaVertici = True
    '
End Function
''' <summary>
''' Reports black and ignores assignments; the segment is actually drawn in cm_col_bar.
''' </summary>
Public Overrides Property Colore() As System.Drawing.Color
    '
    Get
        Colore = System.Drawing.Color.Black
    End Get 'Colore
    Set(ByVal value As System.Drawing.Color)
        '
    End Set 'Colore
    '
End Property 'Colore
Public Overrides Property Allineamento() As MideVan.G2d.Allineamento
    '
    Get
        Allineamento = MideVan.G2d.Allineamento.Centrato
    End Get
    Set(ByVal value As MideVan.G2d.Allineamento)
    End Set
    '
End Property 'Allineamento
Public Overrides ReadOnly Property Nome() As String
    '
    Get
        Nome = String.Format("Barriere")
    End Get 'Nome
    '
End Property 'Nome
''' <summary>
''' Bounds exist whatever fog is.
''' </summary>
Public Overrides ReadOnly Property HaLimiti(ByVal fog As Boolean) As Boolean
    Get
        HaLimiti = True
    End Get
End Property
''' <summary>
''' The element uses no style from the style set, so usage queries answer False and replacement or
''' assignment requests do nothing.
''' </summary>
Public Overrides Function StileUsa(ByVal ts As MideVan.CadStile.TipologiaStile, ByVal ind As Integer) As Boolean
    StileUsa = False
End Function 'StileUsa
Public Overrides Sub StileSostituisci(ByVal ts As MideVan.CadStile.TipologiaStile, ByVal ind As Integer, ByVal ind_nuovo As Integer)
End Sub 'StileSostituisci
Public Overrides Sub StileAssegna(ByVal ts As MideVan.CadStile.TipologiaStile, ByVal ind As Integer)
End Sub 'StileAssegna
''' <summary>
''' Two control points, the polyline's vertices; PcVal hands out vertex i directly.
''' </summary>
Public Overrides ReadOnly Property PcNum() As Integer
    '
    Get
        PcNum = m_p.NumVertici
    End Get 'PcNum
    '
End Property
Public Overrides ReadOnly Property PcVal(ByVal i As Integer) As MideVan.G2dPunto
    Get
        PcVal = m_p.Vertice(i)
    End Get 'PcVal
End Property
''' <summary>
''' Stores pc after Arrotondato(2) in vertex i. With pdef False only m_p changes and the shared
''' arrays keep their old values; with pdef True the pair is written back.
''' </summary>
Public Overrides Function PcImposta(ByVal i As Integer, ByVal pc As MideVan.G2dPunto, ByVal pdef As Boolean) As Boolean
    '
    m_p.Vertice(i) = pc.Arrotondato(2)
    PcImposta = ControllaVertici()
    If pdef Then
        If PcImposta Then
            ScriviVertici()
        Else
            LeggiVertici()
        End If
    End If
    '
End Function 'PcImposta
''' <summary>
''' No Pm points; PmVal answers the origin for any index.
''' </summary>
Public Overrides ReadOnly Property PmNum() As Integer
    '
    Get
        PmNum = 0
    End Get
    '
End Property
Public Overrides ReadOnly Property PmVal(ByVal i As Integer) As MideVan.G2dPunto
    Get
        PmVal = MideVan.G2dPunto.Zero
    End Get 'PmVal
End Property
Public Overrides ReadOnly Property PtRot() As MideVan.G2dPunto
    Get
        PtRot = MideVan.G2dPunto.Zero
    End Get
End Property 'PtRot
''' <summary>
''' Rotation and translation are disabled: both Attivo flags are False and both Imposta calls refuse
''' with False.
''' </summary>
Public Overrides ReadOnly Property PtRotAttivo() As Boolean
    Get
        PtRotAttivo = False
    End Get
End Property 'PtRotAttivo
Public Overrides Function PtRotImposta(ByVal p As MideVan.G2dPunto, ByVal pdef As Boolean) As Boolean
    PtRotImposta = False
End Function 'PtRotImposta
Public Overrides ReadOnly Property PtTra() As MideVan.G2dPunto
    Get
        PtTra = MideVan.G2dPunto.Zero
    End Get
End Property 'PtTra
Public Overrides ReadOnly Property PtTraAttivo() As Boolean
    Get
        PtTraAttivo = False
    End Get
End Property 'PtTraAttivo
Public Overrides Function PtTraImposta(ByVal p As MideVan.G2dPunto, ByVal pdef As Boolean) As Boolean
    PtTraImposta = False
End Function 'PtTraImposta
Public Overrides Function Limiti() As MideVan.G2dRett
    '
    Limiti = m_p.Limiti
    '
End Function 'Limiti
''' <summary>
''' Takes the bounds of m_p in its own space and maps them through tr_rf; dis and ist are not used.
''' </summary>
Public Overrides Function Limiti(ByVal dis As MideVan.WGdiDisegnatore, ByVal tr_rf As MideVan.G2dTrasf, ByVal ist As MideVan.CadInsStili) As MideVan.G2dRett
    '
    Limiti = Limiti()
    Limiti.Trasforma(tr_rf)
    '
End Function 'Limiti
Public Overrides ReadOnly Property InfoStringa() As String
    Get
        Dim sb As New System.Text.StringBuilder
        sb.Append("|elemento=barriere|")
        InfoStringa = sb.ToString
    End Get
End Property 'InfoStringa
Public Overrides Function InfoStringaPunto(ByRef pf As MideVan.G2dPunto, ByVal dis As MideVan.WGdiDisegnatore, ByVal tr_rf As MideVan.G2dTrasf, ByVal ist As MideVan.CadInsStili) As String
    InfoStringaPunto = ""
End Function 'InfoStringaPunto
''' <summary>
''' Maps p0 back through the inverse of tr_rf into the polyline's space, measures there, then
''' converts the length forward with tr_rf so the result is in the caller's units.
''' </summary>
Public Overrides Function Distanza(ByVal p0 As MideVan.G2dPunto, ByVal dis As MideVan.WGdiDisegnatore, ByVal tr_rf As MideVan.G2dTrasf, ByVal ist As MideVan.CadInsStili) As Double
    Dim d As Double
    Dim trf As New MideVan.G2dTrasf
    Dim p0_fo As MideVan.G2dPunto
    '
    tr_rf.Inversa(trf)
    p0_fo = trf.Trasforma(p0)
    '
    d = m_p.Distanza(p0_fo)
    '
    Distanza = tr_rf.Trasforma(d)
    '
End Function 'Distanza
''' <summary>
''' Draws the segment, then, only when m_dv is True, a blue label at vertex 1, left-aligned and
''' vertically centred. With m_dt True the label is m_ib + 1, vertex 1 as xt/zt and, on a second
''' line, vertex 0 as xb/zb: m_ib = 0 with vertex 0 at (2;5) and vertex 1 at (2;8) gives
''' 1(xt=2;zt=8) then (xb=2;zb=5). With m_dt False the text is empty.
''' </summary>
Protected Overrides Sub DisegnaElemento(ByVal dis As MideVan.WGdiDisegnatore, ByVal tr_rf As MideVan.G2dTrasf, ByVal tr_fd As MideVan.G2dTrasf, ByVal ist As MideVan.CadInsStili, ByVal opzd As MideVan.Cad.OpzDisegno)
    '
    Const spc As Single = 10.0F
    Dim stt As New MideVan.CadStileTratto
    Dim s As MideVan.G2dSegmento
    Dim x0, x1, z0, z1, x, z, dx, dz As Double
    Dim alt As Single
    Dim ste As MideVan.CadStileTesto
    Dim txt As String
    '
    stt.DimensioniStile = MideVan.Cad.DimensioniStile.UnitaFoglio
    ' Thickness 10 in sheet units, because DimensioniStile is UnitaFoglio; the colour is the
    ' shared cm_col_bar, not Colore.
    stt.Tratto.Spessore = spc
    '
    s = New MideVan.G2dSegmento(m_p.Vertice(0), m_p.Vertice(1))
    MideVan.Cad.DisegnaSegmento(dis, s, tr_rf, tr_fd, Module1_grc.cm_col_bar, stt, opzd)
    '
    'visualizzo il valore?
    '
    If (m_dv = True) Then
        '
        MassimiVers(x0, x1, z0, z1)
        '
        'calcolo altezza
        alt = System.Convert.ToSingle(Math.Max(x0 - z0, x1 - z1) / 150)
        ' Text height is the larger of x0 - z0 and x1 - z1 from MassimiVers, divided by 150, with
        ' a floor of 0.01: x0 = 10, z0 = 4, x1 = 20, z1 = 5 gives max(6, 15) / 150 = 0.1, while
        ' differences of 1.5 or less, or negative ones, give 0.01.
        alt = Math.Max(alt, 0.01F)
        '
        ste = New MideVan.CadStileTesto
        '
        'imposto dimensioni stile in unita di foglio
        ste.DimensioniStile = MideVan.Cad.DimensioniStile.UnitaFoglio
        '
        'imposto tratto
        ste.Testo.Altezza = alt
        ste.Testo.NomeFont = "Arial"
        ' Background and border are switched on, but both fills use TipoRetino.nessuno; the border
        ' stroke is 0.01.
        ste.UsaSfondo = True
        ste.UsaBordo = True
        ste.TrattoBordo.Spessore = 0.01F
        ste.RiempimentoBordo.Tipo = MideVan.CadDatiTinta.TipoRetino.nessuno
        ste.RiempimentoBordo.Colore = Color.Black
        ste.RiempimentoSfondo.Tipo = MideVan.CadDatiTinta.TipoRetino.nessuno
        ste.RiempimentoSfondo.Colore = Color.WhiteSmoke
        '
        txt = ""
        '
        If (m_dt = True) And (m_dv = True) Then
            '
            txt = String.Format("{2}(xt={0};zt={1}){3}   (xb={4};zb={5})", m_p.Vertice(1).x, m_p.Vertice(1).y, m_ib + 1, vbCrLf, m_p.Vertice(0).x, m_p.Vertice(0).y)
            '
        ElseIf (m_dt = True) Then
            '
            txt = String.Format("{0}", m_ib + 1)
            '
        Else
            '
            txt = ""
            '
        End If
        '
        MideVan.Cad.DisegnaTesto(dis, m_p.Vertice(1), txt, 0.0, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.sinistra, MideVan.G2d.AllinVert.centro), tr_rf, tr_fd, Color.Blue, ste, opzd)
        '
    End If
End Sub 'DisegnaElemento
''' <summary>
''' No intersection support: every overload reports no hit and zero points.
''' </summary>
Public Overrides Function Interseca(ByVal lin As MideVan.IG2dLinea) As Boolean
    Interseca = False
End Function 'Interseca
Public Overrides Function Interseca(ByVal lin As MideVan.IG2dLinea, ByVal ip As MideVan.G2dInsPunti) As Integer
    Interseca = 0
End Function 'Interseca
Public Overrides Function Interseca(ByVal ele As MideVan.CadElemento) As Boolean
    Interseca = False
End Function 'Interseca
Public Overrides Function Interseca(ByVal ele As MideVan.CadElemento, ByVal ip As MideVan.G2dInsPunti) As Integer
    Interseca = 0
End Function 'Interseca
Public Overrides Function Interseca(ByVal p0 As MideVan.G2dPunto, ByVal p1 As MideVan.G2dPunto, ByVal dis As MideVan.WGdiDisegnatore, ByVal tr As MideVan.G2dTrasf, ByVal ist As MideVan.CadInsStili) As Boolean
    Interseca = False
End Function 'Interseca
Public Overrides Function Interseca(ByVal p0 As MideVan.G2dPunto, ByVal p1 As MideVan.G2dPunto, ByVal ip As MideVan.G2dInsPunti, ByVal dis As MideVan.WGdiDisegnatore, ByVal tr As MideVan.G2dTrasf, ByVal ist As MideVan.CadInsStili) As Integer
    Interseca = 0
End Function 'Interseca
''' <summary>
''' Projection is refused and ppr is left untouched.
''' </summary>
Public Overrides Function Proietta(ByVal p As MideVan.G2dPunto, ByRef ppr As MideVan.G2dPunto) As Boolean
    Proietta = False
End Function 'Proietta
''' <summary>
''' Ignores transformations, so the geometry changes only through PcImposta.
''' </summary>
Public Overrides Sub Trasforma(ByVal tr As MideVan.G2dTrasf)
End Sub 'Trasforma
''' <summary>
''' The copy rereads the shared arrays for m_ib, so an edit made with pdef False and not yet
''' committed is not carried over.
''' </summary>
Public Overrides Function Clone() As MideVan.CadElemento
    Clone = New PrxBarriere(m_dt, m_dv, m_ib)
End Function 'Clone
End Class 'PrxBarriere
