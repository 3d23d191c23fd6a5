' Shows the masso from the shared cm_mas_* fields of Module1_grc as a CAD element. It is a single
' point or, when cm_mas_tipo is 1, a segment between two points. LeggiVertici copies the fields
' into m_p0 and m_p1, PcImposta edits those copies, and ScriviVertici writes them back when an
' edit is committed with pdef True. Bounds, hit distance, drawing and the control-point count
' check cm_mas_tipo at call time. The label depends on m_dv and on the three-way m_dt, while
' style, rotation, translation, intersection and projection requests are answered as unsupported.
Partial Friend Class PrxMasso
Inherits MideVan.CadElemento
Private m_dt As Integer         'visualizza il testo del nome del masso
Private m_dv As Boolean         'visualizza il valore
''' <summary>
''' First point, from (cm_mas_X0, cm_mas_Z0); it is the only point used when cm_mas_tipo is not 1.
''' </summary>
Private m_p0 As MideVan.G2dPunto
''' <summary>
''' Second point, from (cm_mas_X1, cm_mas_Z1); it is used only when cm_mas_tipo is 1, but it is kept
''' and written back in every mode.
''' </summary>
Private m_p1 As MideVan.G2dPunto
Friend Sub New(ByVal dt As Integer, ByVal dv As Boolean)
    '
    m_dt = dt
    m_dv = dv
    '
    LeggiVertici()
    '
End Sub
''' <summary>
''' Reloads both points from the shared fields and discards local edits; it runs at construction and
''' when a committed edit fails the check.
''' </summary>
Private Sub LeggiVertici()
    '
    m_p0 = New MideVan.G2dPunto(Module1_grc.cm_mas_X0, Module1_grc.cm_mas_Z0)
    m_p1 = New MideVan.G2dPunto(Module1_grc.cm_mas_X1, Module1_grc.cm_mas_Z1)
    '
End Sub
''' <summary>
''' Copies both points back unchanged, even in single-point mode, so m_p1 still overwrites X1/Z1
''' then.
''' </summary>
Private Sub ScriviVertici()
    '
    Module1_grc.cm_mas_X0 = m_p0.x
    Module1_grc.cm_mas_Z0 = m_p0.y
    Module1_grc.cm_mas_X1 = m_p1.x
    Module1_grc.cm_mas_Z1 = m_p1.y
    '
End Sub
''' <summary>
''' Accepts every pair, so a commit always goes through ScriviVertici.
''' </summary>
Private Function ControllaVertici() As Boolean
    '
    ControllaVertici = True
    '
End Function
''' <summary>
''' Reports black and ignores assignments; drawing uses Color.Black directly.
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
        Nome = String.Format("Masso")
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
''' Uses no style from the style set, so usage queries answer False and replacement or assignment
''' requests do nothing.
''' </summary>
Public Overrides Function StileUsa(ByVal ts As MideVan.CadStile.TipologiaStile, ByVal ind As Integer) As Boolean
    StileUsa = False
End Function 'StileUsa
Public Overrides Sub StileSostituisci(ByVal ts As MideVan.CadStile.TipologiaStile, ByVal ind As Integer, ByVal ind_nuovo As Integer)
End Sub 'StileSostituisci
Public Overrides Sub StileAssegna(ByVal ts As MideVan.CadStile.TipologiaStile, ByVal ind As Integer)
End Sub 'StileAssegna
Public Overrides ReadOnly Property PcNum() As Integer
    Get
        ' cm_mas_tipo is read on every call, so changing it elsewhere switches between two control
        ' points and one without rebuilding the element.
        PcNum = If(Module1_grc.cm_mas_tipo = 1, 2, 1)
    End Get
End Property
Public Overrides ReadOnly Property PcVal(ByVal i As Integer) As MideVan.G2dPunto
    Get
        ' Index 1 gives m_p1 only in two-point mode; every other index, and any index in
        ' single-point mode, gives m_p0.
        PcVal = If((Module1_grc.cm_mas_tipo = 1) And (i = 1), m_p1, m_p0)
    End Get
End Property
Public Overrides Function PcImposta(ByVal i As Integer, ByVal pc As MideVan.G2dPunto, ByVal pdef As Boolean) As Boolean
    ' Index 1 always updates m_p1, even in single-point mode where it is not shown; any other
    ' index updates m_p0. With pdef False only the local copies change.
    If i = 1 Then
        m_p1 = pc.Arrotondato(2)
    Else
        m_p0 = pc.Arrotondato(2)
    End If
    PcImposta = ControllaVertici()
    If pdef Then
        If PcImposta Then
            ScriviVertici()
        Else
            LeggiVertici()
        End If
    End If
End Function 'PcImposta
''' <summary>
''' No Pm points; PmVal answers the origin for any index.
''' </summary>
Public Overrides ReadOnly Property PmNum() As Integer
    Get
        PmNum = 0
    End Get
End Property 'PmNum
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
''' Rotation and translation are disabled: the Attivo flags are False and the Imposta calls refuse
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
''' <summary>
''' Two-point mode spans the rectangle from m_p0 to m_p1; otherwise the rectangle collapses to m_p0,
''' and the circle's size is not included in either case.
''' </summary>
Public Overrides Function Limiti() As MideVan.G2dRett
    If (Module1_grc.cm_mas_tipo = 1) Then
        '
        Limiti = New MideVan.G2dRett(m_p0, m_p1)
        '
    Else
        '
        Limiti = New MideVan.G2dRett(m_p0, m_p0)
        '
    End If
End Function 'Limiti
''' <summary>
''' Bounds in the points' own space, mapped through tr_rf; dis and ist are not used.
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
        sb.Append("|elemento=masso|")
        InfoStringa = sb.ToString
    End Get
End Property 'InfoStringa
''' <summary>
''' Maps p0 back through the inverse of tr_rf and measures to the segment m_p0-m_p1 in two-point
''' mode, or to m_p0 otherwise, then converts the length forward with tr_rf. The circle's size is
''' not subtracted, so the distance is taken from centres and the segment.
''' </summary>
Public Overrides Function Distanza(ByVal p0 As MideVan.G2dPunto, ByVal dis As MideVan.WGdiDisegnatore, ByVal tr_rf As MideVan.G2dTrasf, ByVal ist As MideVan.CadInsStili) As Double
    Dim d As Double
    Dim trf As New MideVan.G2dTrasf
    Dim p0_fo As MideVan.G2dPunto
    '
    tr_rf.Inversa(trf)
    p0_fo = trf.Trasforma(p0)
    '
    d = 0
    If (Module1_grc.cm_mas_tipo = 1) Then
        '
        d = MideVan.G2d.DistanzaPuntoSegmento(p0_fo, m_p0, m_p1)
        '
    Else
        '
        d = MideVan.G2d.DistanzaPuntoPunto(p0_fo, m_p0)
        '
    End If
    '
    Distanza = tr_rf.Trasforma(d)
    '
End Function 'Distanza
Protected Overrides Sub DisegnaElemento(ByVal dis As MideVan.WGdiDisegnatore, ByVal tr_rf As MideVan.G2dTrasf, ByVal tr_fd As MideVan.G2dTrasf, ByVal ist As MideVan.CadInsStili, ByVal opzd As MideVan.Cad.OpzDisegno)
    '
    Const spc As Single = 3.5F
    Dim stt As New MideVan.CadStileTratto
    Dim sti As New MideVan.CadStileRetino
    Dim s As MideVan.G2dSegmento
    Dim cr0, cr1 As MideVan.G2dCerchio
    Dim cro As MideVan.G2dCerchio
    Dim x0, x1, z0, z1, x, z, dx, dz As Double
    Dim alt As Single
    Dim ste As MideVan.CadStileTesto
    Dim txt As String
    '
    stt.DimensioniStile = MideVan.Cad.DimensioniStile.UnitaFoglio
    ' Thickness 3.5 in sheet units, shared by the segment and the circles; sti is a default hatch
    ' style passed to every circle.
    stt.Tratto.Spessore = spc
    '
    'disegno inizio masso
    If (Module1_grc.cm_mas_tipo = 1) Then
        '
        s = New MideVan.G2dSegmento(m_p0, m_p1)
        ' Two-point mode draws the segment and a circle at each end; otherwise only one circle is
        ' drawn, at m_p0. Each circle takes cm_mas_di_d as its size argument.
        MideVan.Cad.DisegnaSegmento(dis, s, tr_rf, tr_fd, Color.Black, stt, opzd)
        cr0 = New MideVan.G2dCerchio(m_p0, Module1_grc.cm_mas_di_d)
        MideVan.Cad.DisegnaCerchio(dis, cr0, tr_rf, tr_fd, Color.Black, stt, sti, opzd)
        cr1 = New MideVan.G2dCerchio(m_p1, Module1_grc.cm_mas_di_d)
        MideVan.Cad.DisegnaCerchio(dis, cr1, tr_rf, tr_fd, Color.Black, stt, sti, opzd)
        '
    Else
        '
        cro = New MideVan.G2dCerchio(m_p0, Module1_grc.cm_mas_di_d)
        MideVan.Cad.DisegnaCerchio(dis, cro, tr_rf, tr_fd, Color.Black, stt, sti, opzd)
        '
    End If
    '
    'visualizzo il valore?
    '
    If (m_dv = True) Then
        '
        MassimiVers(x0, x1, z0, z1)
        '
        'calcolo altezza
        alt = System.Convert.ToSingle(Math.Max(x0 - z0, x1 - z1) / 150)
        ' Text height is max(x0 - z0, x1 - z1) / 150 with a floor of 0.01: x0 = 3, z0 = 1, x1 = 1,
        ' z1 = 2 gives max(2, -1) / 150, about 0.0133, and differences of 1.5 or less give 0.01.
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
        ' m_dt 0 gives coordinates, for example masso (x=1;z=2)-(x=3;z=4) in two-point mode or
        ' masso (x=1;z=2) with one point; m_dt 1 gives just masso; any other value gives empty
        ' text.
        If (m_dt = 0) Then
            '
            If (Module1_grc.cm_mas_tipo = 1) Then
                '
                txt = String.Format("masso (x={0};z={1})-(x={2};z={3})", m_p0.x, m_p0.y, m_p1.x, m_p1.y)
                '
            Else
                '
                txt = String.Format("masso (x={0};z={1})", m_p0.x, m_p0.y)
                '
            End If
            '
        ElseIf (m_dt = 1) Then
            '
            txt = String.Format("masso")
            '
        Else
            '
            txt = ""
            '
        End If
        '
        If Module1_grc.cm_mas_tipo = 1 Then
            ' In two-point mode the label sits at the segment's midpoint (parameter 0.5),
            ' otherwise at m_p0, left-aligned and vertically centred in blue.
            MideVan.Cad.DisegnaTesto(dis, MideVan.G2d.PuntoMedio(m_p0, m_p1, 0.5), txt, 0.0, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.sinistra, MideVan.G2d.AllinVert.centro), tr_rf, tr_fd, Color.Blue, ste, opzd)
        Else
            MideVan.Cad.DisegnaTesto(dis, m_p0, txt, 0.0, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.sinistra, MideVan.G2d.AllinVert.centro), tr_rf, tr_fd, Color.Blue, ste, opzd)
        End If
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
''' Ignores transformations, so the points change only through PcImposta.
''' </summary>
Public Overrides Sub Trasforma(ByVal tr As MideVan.G2dTrasf)
End Sub 'Trasforma
''' <summary>
''' The copy keeps m_dt and m_dv but rereads both points from the shared fields, so uncommitted
''' edits are lost.
''' </summary>
Public Overrides Function Clone() As MideVan.CadElemento
    Clone = New PrxMasso(m_dt, m_dv)
End Function 'Clone
End Class 'PrxMasso
