' Builds the polylines for a wall's contact face, the ground behind it, a water level along the
' wall and a slip surface running from a wall point up to the ground. DatiProfili turns the input
' wall and ground polylines into calculation profiles, bridging shallow overhangs with vertical
' rays, tagging wall segments with a contact material and a layer, and splitting segments at layer
' boundaries and at the fill X. DatiProfiloFalda climbs the wall from a start point up to the
' lowest water level found along it. DatiSuperficieScivolamento follows layer-dependent directions
' from a wall point to the ground, then trims the result at the first crossing with a higher wall
' segment. The material and layer lists run parallel to their polylines, with entry k describing
' the segment from vertex k to k+1, so every vertex insertion is matched in those lists. The slip
' surface reads the calculation profiles of DatiProfili and may append a point to its ground
' profile, so those profiles must be built first.
Option Explicit On

Imports MideVan.MathGL
Imports MideVan.MathGL.GIS
Imports MideVan.MathGL.Algebra
Imports MideVan.Base
Partial Public NotInheritable Class GeoMuroSpintaCuneo
  Implements IErrAutoDiagnosi

#Region "Classi annidate"
#Region "Classi annidate - DatiProfili"
  Partial Public NotInheritable Class DatiProfili
    ''' <summary>
    ''' Input wall polyline; vertex 0 is used as the wall head and the last vertex as its foot, and
    ''' their y difference is the length given to horizontal ground stretches.
    ''' </summary>
    Private m_prmor_pol As G2dPolilinea
    ''' <summary>
    ''' Calculation wall polyline, built from the foot toward the head by inserting at index 0.
    ''' </summary>
    Private m_prmco_pol As G2dPolilinea
    ''' <summary>
    ''' Input ground polyline, with its first vertex placed on the wall head.
    ''' </summary>
    Private m_prtor_pol As G2dPolilinea
    Private m_prtco_pol As G2dPolilinea
    ''' <summary>
    ''' One contact material per segment of the matching polyline, entry k for the segment from
    ''' vertex k to k+1.
    ''' </summary>
    Private m_prmor_mat As List(Of MaterialeContatto)
    Private m_prmco_mat As List(Of MaterialeContatto)
    ''' <summary>
    ''' Angle limit in degrees: a wall segment within this angle of the horizontal counts as an
    ''' overhang.
    ''' </summary>
    Private m_angmen As Double

    ''' <summary>
    ''' Appends to m_prtor_pol using the intersection result ii: -2 means no hit, -1 means the whole
    ''' ground is used, any other value is the ground segment holding the hit point pi.
    ''' </summary>
    Private Sub DefinisciProfiloTerrenoOriginaleDaIntersezione(ByVal prf_ter As G2dPolilinea, ByVal pi As G2dPunto, ByVal ii As Integer, ByVal prec As Double)
      Dim dy As Double
      Dim iv As Integer

      Select Case ii
        Case -2
          ' Nessuna intersezione: profilo orizzontale dalla testa del muro
          m_prtor_pol.Aggiungi(m_prmor_pol(0))
          ' Example: head (0, 5) and foot (0, 0) give dy = 5, so the second point is the head
          ' moved by 5 along x, (5, 5).
          dy = m_prmor_pol(0).y - m_prmor_pol(m_prmor_pol.NumVertici - 1).y
          m_prtor_pol.Aggiungi(m_prmor_pol(0).Traslato(dy, 0.0))
        Case -1
          m_prtor_pol = prf_ter.Clone()
          ' Distances are compared squared against prec squared; a ground start farther than prec
          ' from the head gets the head prepended, a closer one is snapped onto it.
          If G2d.DistanzaPuntoPunto2(m_prmor_pol(0), m_prtor_pol(0)) > prec * prec Then
            m_prtor_pol.Inserisci(m_prmor_pol(0), 0)
          Else
            m_prtor_pol(0) = m_prmor_pol(0)
          End If
        Case Else
          ' pi is skipped when it coincides with the next ground vertex, to avoid a zero-length
          ' segment.
          If G2d.DistanzaPuntoPunto2(pi, prf_ter(ii + 1)) > prec * prec Then
            m_prtor_pol.Aggiungi(pi)
          End If
          For iv = ii + 1 To prf_ter.NumVertici - 1
            m_prtor_pol.Aggiungi(prf_ter(iv))
          Next
          ' Whichever vertex came first is moved onto the wall head, so the ground starts at the
          ' wall.
          m_prtor_pol(0) = m_prmor_pol(0)
          ' A single vertex means the hit fell on the end of the last ground segment, so the
          ' wall-height horizontal stretch is added.
          If m_prtor_pol.NumVertici = 1 Then
            dy = m_prmor_pol(0).y - m_prmor_pol(m_prmor_pol.NumVertici - 1).y
            m_prtor_pol.Aggiungi(m_prmor_pol(0).Traslato(dy, 0.0))
          End If
      End Select
    End Sub

    ''' <summary>
    ''' Returns True with calculation profiles built, or with the originals when no overhang exists;
    ''' returns False, restoring the originals, when a bridging ray meets neither wall nor ground or
    ''' the ground index is -1.
    ''' </summary>
    Private Function DefinisciProfiliDiCalcolo(ByVal prec As Double) As Boolean
      Dim pim As G2dPunto
      Dim pim2 As G2dPunto
      Dim pit As G2dPunto
      Dim ang_lim As Double = m_angmen * Math.PI / 180.0
      Dim ipt As Integer
      Dim iv As Integer
      Dim trovato As Boolean = False
      Dim ivc As Integer
      Dim ang As Double
      Dim vct As G2dVettore
      Dim mensola As Boolean
      Dim ivm As Integer
      Dim itr As Integer
      Dim iq As Integer
      Dim ip As Integer
      Dim dy As Double
      Dim it As Integer

      ' Verifica se esistono tratti a mensola
      For ivc = 0 To m_prmor_pol.NumVertici - 2
        ' Only segments advancing in x are tested, and the angle to the x axis must lie between 0
        ' and ang_lim.
        If m_prmor_pol(ivc).x < m_prmor_pol(ivc + 1).x Then
          vct = New G2dVettore(m_prmor_pol(ivc), m_prmor_pol(ivc + 1))
          ang = vct.Angolo(G2dVettore.VersoreIx)
          If ang >= 0.0 AndAlso ang <= ang_lim Then
            trovato = True
            Exit For
          End If
        End If
      Next
      If Not trovato Then
        m_prtco_pol = m_prtor_pol
        m_prmco_pol = m_prmor_pol
        m_prmco_mat = m_prmor_mat
        Return True
      End If

      ' Walk from the foot toward the head; each vertex is inserted at index 0 with the material
      ' of the segment it opens, keeping m_prmco_mat aligned.
      m_prmco_pol.Aggiungi(m_prmor_pol(m_prmor_pol.NumVertici - 1))
      ' ipt stays -3 until the walk reaches the head (0) or stops on the ground (the ray's ground
      ' segment index).
      ipt = -3
      iv = m_prmor_pol.NumVertici - 2
      Do While iv >= 0
        mensola = False
        If m_prmor_pol(iv).x < m_prmor_pol(iv + 1).x Then
          vct = New G2dVettore(m_prmor_pol(iv), m_prmor_pol(iv + 1))
          ang = vct.Angolo(G2dVettore.VersoreIx)
          If ang >= 0.0 AndAlso ang <= ang_lim Then
            mensola = True
          End If
        End If
        If mensola Then
          ' Raggio verticale dall'estremo della mensola
          itr = -3
          ' itr is preset to -3, so an unchanged value after the call means no ground was hit.
          Call IntersecaProfiloTerrenoConRaggio(m_prtor_pol, m_prmor_pol(iv + 1), G2dVettore.VersoreJy, pit, itr, prec)
          ivm = -1
          If iv > 0 Then
            For iq = iv - 1 To 0 Step -1
              ' Only wall segments nearer the head are tested, closest first; when two points are
              ' returned (ip = 2) the lower one is kept.
              ip = G2d.IntersecaSegmentoRaggio(m_prmor_pol(iq), m_prmor_pol(iq + 1), m_prmor_pol(iv + 1), G2dVettore.VersoreJy, pim, pim2, prec)
              If ip = 2 Then
                ip = 1
                If pim.y > pim2.y Then
                  pim = pim2
                End If
              End If
              If ip = 1 Then
                ivm = iq
                Exit For
              End If
            Next
          End If
          ' The vertical stretch up to the wall hit becomes a soil segment, then the hit segment's
          ' upper vertex is added as wall if distinct.
          If ivm >= 0 AndAlso (itr = -3 OrElse pim.y < pit.y) Then
            ' Il raggio incontra prima il muro
            m_prmco_pol.Inserisci(pim, 0)
            m_prmco_mat.Insert(0, MaterialeContatto.Terreno)
            If G2d.DistanzaPuntoPunto2(pim, m_prmor_pol(ivm)) > prec * prec Then
              m_prmco_pol.Inserisci(m_prmor_pol(ivm), 0)
              m_prmco_mat.Insert(0, MaterialeContatto.Muro)
            End If
            ' Resuming before ivm skips the overhanging vertices under the ray; if none remain the
            ' head is reached and ipt becomes 0.
            iv = ivm - 1
            If iv < 0 Then
              ipt = 0
            End If
          ElseIf itr <> -3 Then
            ' Il raggio incontra prima il terreno
            If G2d.DistanzaPuntoPunto2(pit, m_prmco_pol(0)) > prec * prec Then
              m_prmco_pol.Inserisci(pit, 0)
              m_prmco_mat.Insert(0, MaterialeContatto.Terreno)
            End If
            ipt = itr
            Exit Do
          Else
            m_prtco_pol = m_prtor_pol
            m_prmco_pol = m_prmor_pol
            m_prmco_mat = m_prmor_mat
            Return False
          End If
        Else
          ' Ordinary segment: the vertex is copied and its segment marked as wall.
          m_prmco_pol.Inserisci(m_prmor_pol(iv), 0)
          m_prmco_mat.Insert(0, MaterialeContatto.Muro)
          iv = iv - 1
          If iv < 0 Then
            ipt = 0
          End If
        End If
      Loop

      ' A ground index of -1 leads to the same fallback as the untouched -3.
      If ipt = -3 OrElse ipt = -1 Then
        m_prtco_pol = m_prtor_pol
        m_prmco_pol = m_prmor_pol
        m_prmco_mat = m_prmor_mat
        Return False
      End If

      ' Reaching the head where the ground already starts keeps the original ground; -2 gives a
      ' wall-height horizontal stretch from the new front; otherwise the ground is rebuilt from
      ' the front, the end of the hit segment and the rest of the ground.
      If ipt = 0 AndAlso G2d.DistanzaPuntoPunto2(m_prmco_pol(0), m_prtor_pol(0)) <= prec * prec Then
        m_prtco_pol = m_prtor_pol
      ElseIf ipt = -2 Then
        m_prtco_pol.Aggiungi(m_prmco_pol(0))
        dy = m_prmor_pol(0).y - m_prmor_pol(m_prmor_pol.NumVertici - 1).y
        m_prtco_pol.Aggiungi(m_prtco_pol(0).Traslato(dy, 0.0))
      Else
        m_prtco_pol.Aggiungi(m_prmco_pol(0))
        If G2d.DistanzaPuntoPunto2(m_prmco_pol(0), m_prtor_pol(ipt + 1)) > prec * prec Then
          m_prtco_pol.Aggiungi(m_prtor_pol(ipt + 1))
        End If
        For it = ipt + 2 To m_prtor_pol.NumVertici - 1
          m_prtco_pol.Aggiungi(m_prtor_pol(it))
        Next
        If m_prtco_pol.NumVertici = 1 Then
          dy = m_prmor_pol(0).y - m_prmor_pol(m_prmor_pol.NumVertici - 1).y
          m_prtco_pol.Aggiungi(m_prtco_pol(0).Traslato(dy, 0.0))
        End If
      End If
      Return True
    End Function

    ''' <summary>
    ''' Fills prm_ist with one layer per wall segment, starting from the layer holding vertex 0, and
    ''' splits segments where later layer lines cross them; returns False only when vertex 0 lies in
    ''' no layer.
    ''' </summary>
    Private Function SuddividiProfiloMuroPerStrati(ByVal prm_pol As G2dPolilinea,
                                                   ByVal prm_mat As List(Of MaterialeContatto),
                                                   ByVal prm_ist As List(Of Integer),
                                                   ByVal str_ds As List(Of DatiStrato),
                                                   ByVal prec As Double) As Boolean
      Dim iv0 As Integer
      Dim ist As Integer = CercaStratoDaPunto(str_ds, prm_pol(0))
      If ist < 0 Then
        Return False
      End If
      Dim iv As Integer
      Dim jst As Integer
      Dim ivs As Integer
      Dim ip As Integer
      Dim pin As G2dPunto
      Dim k As Integer

      ' Every segment first gets the starting layer; each later crossing relabels all segments
      ' from that point on.
      For iv = 0 To prm_pol.NumVertici - 2
        prm_ist.Add(ist)
      Next
      iv0 = 0
      ' Layers are taken in list order and each search resumes at iv0, so boundaries must be met
      ' further along the profile; a line crossing no remaining segment changes nothing.
      For jst = ist + 1 To str_ds.Count - 1
        For ivs = iv0 To prm_pol.NumVertici - 2
          ip = G2d.IntersecaSegmentoRetta(prm_pol(ivs), prm_pol(ivs + 1), str_ds(jst).PuntoStrato, str_ds(jst).VettoreStrato, pin, prec)
          ' ip = 2 is treated as a hit at the segment end.
          If ip = 2 Then
            ip = 1
            pin = prm_pol(ivs + 1)
          End If
          If ip = 1 Then
            ' A crossing within prec of a vertex reuses it; otherwise the segment is split and its
            ' entries duplicated. Example: labels [0,0,0] with layer 1 crossing segment 1 mid-way
            ' give four segments labelled [0,0,1,1].
            If G2d.DistanzaPuntoPunto2(prm_pol(ivs), pin) <= prec * prec Then
              iv0 = ivs
            ElseIf G2d.DistanzaPuntoPunto2(prm_pol(ivs + 1), pin) <= prec * prec Then
              iv0 = ivs + 1
            Else
              prm_pol.Inserisci(pin, ivs + 1)
              prm_mat.Insert(ivs + 1, prm_mat(ivs))
              prm_ist.Insert(ivs + 1, prm_ist(ivs))
              iv0 = ivs + 1
            End If
            For k = iv0 To prm_ist.Count - 1
              prm_ist(k) = jst
            Next
            ' Only the first crossing of each layer line is used.
            Exit For
          End If
        Next
      Next
      Return True
    End Function

    ''' <summary>
    ''' Reclassifies non-soil segments: zero length becomes detached, running toward smaller x
    ''' within m_angmen of the horizontal becomes overhang, running toward larger x less steeply
    ''' than its layer's slip direction becomes detached.
    ''' </summary>
    Private Function ControllaProfiloMuro(ByVal prm_pol As G2dPolilinea,
                                          ByVal prm_mat As List(Of MaterialeContatto),
                                          ByVal prm_ist As List(Of Integer),
                                          ByVal str_ds As List(Of DatiStrato),
                                          ByVal osp As OpzioniSpinta, ByVal prec As Double) As Boolean
      Dim ang_lim As Double = m_angmen * Math.PI / 180.0
      Dim esito As Boolean
      Dim iv As Integer
      Dim vct As G2dVettore
      Dim ang As Double
      Dim sen_mur As Double
      Dim sen_sup As Double
      Dim ist As Integer
      Dim vss As G2dVettore

      For iv = 0 To prm_pol.NumVertici - 2
        If prm_mat(iv) <> MaterialeContatto.Terreno Then
          ' The vector runs from vertex iv+1 back to vertex iv, so u < 0 means vertex iv lies at
          ' smaller x.
          vct = New G2dVettore(prm_pol(iv + 1), prm_pol(iv))
          If vct.Modulo2 <= prec * prec Then
            prm_mat(iv) = MaterialeContatto.MuroDistacco
          ElseIf vct.u < 0.0 Then
            ang = vct.Angolo(New G2dVettore(-1.0, 0.0))
            If ang >= 0.0 AndAlso ang <= ang_lim Then
              prm_mat(iv) = MaterialeContatto.MuroMensola
            End If
          ElseIf vct.u > 0.0 Then
            ist = prm_ist(iv)
            ' The slip direction depends on the layer's Fi, so prm_ist must be filled before this
            ' call.
            vss = osp.VersoreSuperficie(str_ds(ist).Fi)
            ' Sines compare slopes: a wall vector (1, 1) has sine 0.707, so a slip direction with
            ' sine 0.8 marks the segment detached.
            sen_mur = vct.v / vct.Modulo
            sen_sup = vss.v / vss.Modulo
            If sen_sup > sen_mur Then
              prm_mat(iv) = MaterialeContatto.MuroDistacco
            End If
          End If
        End If
      Next
      Return esito
    End Function

    ''' <summary>
    ''' When the fill is active, puts a vertex at x = str_dr.X on the first segment crossing it by
    ''' more than prec.
    ''' </summary>
    Private Sub SuddividiTerrenoPerRiempimento(ByVal prm_pol As G2dPolilinea, ByVal str_dr As DatiRiempimento, ByVal prec As Double)
      If str_dr.Attivo Then
        Dim iv As Integer
        Dim dxp As Double
        Dim pip As G2dPunto
        Dim pin As G2dPunto
        For iv = 0 To prm_pol.NumVertici - 2
          pin = prm_pol(iv)
          ' A segment starting at or past X - prec ends the scan, so a vertex already within prec
          ' of X prevents a split.
          If pin.x > str_dr.X - prec Then Exit For
          pin = prm_pol(iv + 1)
          If pin.x > str_dr.X + prec Then
            ' dxp is the fraction of the x span up to X: from x = 0 to x = 4 with X = 1, dxp =
            ' 0.25; with prec > 0 the two checks keep the span above 2·prec.
            dxp = (str_dr.X - prm_pol(iv).x) / (prm_pol(iv + 1).x - prm_pol(iv).x)
            pip = G2d.PuntoMedio(prm_pol(iv), prm_pol(iv + 1), dxp)
            prm_pol.Inserisci(pip, iv + 1)
            Exit For
          End If
        Next
      End If
    End Sub
  End Class
#End Region
#Region "Classi annidate - DatiProfiloFalda"
  ''' <summary>
  ''' Water contact profile along the wall, vertex 0 at the top, with one material entry per
  ''' segment.
  ''' </summary>
  Public NotInheritable Class DatiProfiloFalda
    Private m_prflb_pol As New G2dPolilinea

    Private m_prflb_mat As New List(Of MaterialeContattoFalda)

    Private m_angmen As Double = 30.0
    Friend Sub New()
    End Sub
    ''' <summary>
    ''' Computes at once; results are read through ProfiloFalda and MaterialeProfiloFalda.
    ''' </summary>
    Friend Sub New(ByVal prf_mur As G2dPolilinea, ByVal pc As G2dPunto, ByVal fal_df As DatiFalda, ByVal prec As Double)
      Call Me.New()
      Call Me.Calcola(prf_mur, pc, fal_df, prec)
    End Sub
    Public ReadOnly Property ProfiloFalda As G2dPolilinea
      Get
        ProfiloFalda = m_prflb_pol
      End Get
    End Property
    Public ReadOnly Property MaterialeProfiloFalda As IList(Of MaterialeContattoFalda)
      Get
        MaterialeProfiloFalda = m_prflb_mat
      End Get
    End Property
    ''' <summary>
    ''' Results are cleared first, so an inactive water table, a wall under two vertices or a failed
    ''' build all leave both lists empty.
    ''' </summary>
    Friend Sub Calcola(ByVal prf_mur As G2dPolilinea, ByVal pc As G2dPunto, ByVal fal_df As DatiFalda, ByVal prec As Double)
      SvuotaDati()
      If prf_mur.NumVertici > 1 Then
        If Not fal_df.Attiva Then Return
        If Not DefinisciProfiloFalda(prf_mur, pc, fal_df, prec) Then
          SvuotaDati()
        End If
      End If
    End Sub

    Private Sub SvuotaDati()
      m_prflb_pol.Svuota()
      m_prflb_mat.Clear()
    End Sub

    Private Function DefinisciProfiloFalda(ByVal prf_mur As G2dPolilinea, ByVal pc As G2dPunto, ByVal fal_df As DatiFalda, ByVal prec As Double) As Boolean
      m_prflb_pol.Svuota()
      If prf_mur.NumVertici < 2 Then
        Return False
      End If
      If Not fal_df.Attiva Then
        Return True
      End If

      Dim ivp As Integer
      Dim quo As Double
      Dim iv As Integer
      Dim ivr As Integer
      Dim pin As G2dPunto
      Dim pip As G2dPunto
      Dim ip As Integer
      Dim p0 As G2dPunto
      Dim p1 As G2dPunto
      Dim vct As G2dVettore
      Dim ang As Double

      ' Quota minima della falda lungo il profilo del muro
      quo = prf_mur(0).y
      For iv = 0 To prf_mur.NumVertici - 1
        quo = Math.Min(quo, fal_df.Quota(prf_mur(iv).x))
      Next
      ' Water not above pc by more than prec: the profile stays empty.
      If quo - pc.y <= prec Then
        Return True
      End If

      ' Cerca il tratto di muro che contiene il punto
      ivp = -1
      ' Segments are scanned from the foot upward; the first within prec of pc is used.
      For iv = prf_mur.NumVertici - 2 To 0 Step -1
        If G2d.DistanzaPuntoSegmento2(pc, prf_mur(iv + 1), prf_mur(iv)) <= prec * prec Then
          ivp = iv
          Exit For
        End If
      Next
      If ivp < 0 Then
        ivr = -1
        For iv = prf_mur.NumVertici - 2 To 0 Step -1
          ' pc is off the wall, so a ray from pc along the y unit vector seeks the first wall
          ' segment from the foot, keeping the lower point when two are returned.
          ip = G2d.IntersecaSegmentoRaggio(prf_mur(iv + 1), prf_mur(iv), pc, G2dVettore.VersoreJy, pin, pip, prec)
          If ip = 2 Then
            ip = 1
            If pin.y > pip.y Then
              pin = pip
            End If
          End If
          If ip = 1 Then
            ivr = iv
            Exit For
          End If
        Next
        If ivr >= 0 Then
          ' A wall hit at or above the level, or no hit, gives the single vertical water segment
          ' from (pc.x, quo) down to pc.
          If pin.y >= quo - prec Then
            m_prflb_pol.Aggiungi(New G2dPunto(pc.x, quo))
            m_prflb_pol.Aggiungi(pc)
            m_prflb_mat.Add(MaterialeContattoFalda.Falda)
            Return True
          End If
          ' Otherwise the ray stretch from the wall hit to pc is the first water segment and the
          ' climb goes on along the hit segment.
          m_prflb_pol.Aggiungi(pin)
          m_prflb_pol.Aggiungi(pc)
          m_prflb_mat.Add(MaterialeContattoFalda.Falda)
          ivp = ivr
        Else
          m_prflb_pol.Aggiungi(New G2dPunto(pc.x, quo))
          m_prflb_pol.Aggiungi(pc)
          m_prflb_mat.Add(MaterialeContattoFalda.Falda)
          Return True
        End If
      Else
        m_prflb_pol.Aggiungi(pc)
      End If

      ' When pc coincides with vertex ivp, the climb starts from the segment nearer the head; at
      ' vertex 0 pc alone is the profile.
      If G2d.DistanzaPuntoPunto2(pc, prf_mur(ivp)) <= prec * prec Then
        If ivp = 0 Then
          Return True
        End If
        ivp = ivp - 1
      End If

      ' Risale lungo il muro fino alla quota della falda
      For iv = ivp To 0 Step -1
        ' Each step inserts the next wall vertex toward the head at index 0, skipping one that
        ' coincides with the current front.
        p0 = m_prflb_pol(0)
        p1 = prf_mur(iv)
        If G2d.DistanzaPuntoPunto2(p0, p1) <= prec * prec Then
          Continue For
        End If
        ' A vertex above the level is replaced by the point at height quo on the line from the
        ' front: front (0, 0), vertex (1, 4), quo = 2 gives factor 0.5 and (0.5, 2).
        If p1.y > quo AndAlso p1.y > p0.y Then
          p1 = p0 + (quo - p0.y) / (p1.y - p0.y) * (p1 - p0)
        End If
        If G2d.DistanzaPuntoPunto2(m_prflb_pol(0), p1) > prec * prec Then
          m_prflb_pol.Inserisci(p1, 0)
          m_prflb_mat.Insert(0, MaterialeContattoFalda.Muro)
          ' The new segment, read from the previous front to the new one, is an overhang when it
          ' goes toward smaller x within 30 degrees of the horizontal.
          vct = New G2dVettore(m_prflb_pol(1), m_prflb_pol(0))
          If vct.u < 0.0 Then
            ang = vct.Angolo(New G2dVettore(-1.0, 0.0))
            If ang >= 0.0 AndAlso ang <= m_angmen * Math.PI / 180.0 Then
              m_prflb_mat(0) = MaterialeContattoFalda.MuroMensola
            End If
          End If
        End If
        ' The climb ends once the front is within prec of the water level.
        If quo - m_prflb_pol(0).y <= prec Then
          Exit For
        End If
      Next
      Return True
    End Function
  End Class
#End Region
#Region "Classi annidate - DatiSuperficieScivolamento"
  Partial Public NotInheritable Class DatiSuperficieScivolamento
    ''' <summary>
    ''' Slip surface from the wall point to its end; m_ssc_ist holds one layer per segment.
    ''' </summary>
    Private m_ssc_pol As New G2dPolilinea

    Private m_ssc_ist As New List(Of Integer)

    ''' <summary>
    ''' Wall segment where the surface starts; -1 until computed.
    ''' </summary>
    Private m_ssc_ip0 As Integer = -1

    ''' <summary>
    ''' Segment where the surface ends, on ground or wall as TipoFine says; -1 until computed.
    ''' </summary>
    Private m_ssc_ip1 As Integer = -1
    Private m_ssc_tp1 As MaterialeContatto = MaterialeContatto.Terreno
    Friend Sub New()
    End Sub
    Friend Sub New(ByVal dpro As DatiProfili, ByVal pc_mur As G2dPunto, ByVal ic_mur As Integer,
                   ByVal str_ds As List(Of DatiStrato),
                   ByVal str_dr As DatiRiempimento,
                   ByVal osp As OpzioniSpinta, ByVal prec As Double)
      Call Me.New()
      Call Me.Calcola(dpro, pc_mur, ic_mur, str_ds, str_dr, osp, prec)
    End Sub
    Public ReadOnly Property Superficie As G2dPolilinea
      Get
        Superficie = m_ssc_pol
      End Get
    End Property
    Public ReadOnly Property StratoSuperficie As IList(Of Integer)
      Get
        StratoSuperficie = m_ssc_ist
      End Get
    End Property

    Public ReadOnly Property IndiceInizio As Integer
      Get
        IndiceInizio = m_ssc_ip0
      End Get
    End Property

    Public ReadOnly Property IndiceFine As Integer
      Get
        IndiceFine = m_ssc_ip1
      End Get
    End Property
    Public ReadOnly Property TipoFine As MaterialeContatto
      Get
        TipoFine = m_ssc_tp1
      End Get
    End Property
    ''' <summary>
    ''' Resets all results, then returns False without building when a calculation profile has under
    ''' two vertices, there are no layers or the start lies on a detached segment.
    ''' </summary>
    Friend Function Calcola(ByVal dpro As DatiProfili, ByVal pc_mur As G2dPunto, ByVal ic_mur As Integer,
                   ByVal str_ds As List(Of DatiStrato),
                   ByVal str_dr As DatiRiempimento,
                   ByVal osp As OpzioniSpinta, ByVal prec As Double) As Boolean

      m_ssc_pol.Svuota()
      m_ssc_ist.Clear()
      m_ssc_ip0 = -1
      m_ssc_ip1 = -1
      m_ssc_tp1 = MaterialeContatto.Terreno
      If dpro.ProfiloMuroCalcolo.NumVertici <= 1 OrElse
         dpro.ProfiloTerrenoCalcolo.NumVertici <= 1 OrElse
         str_ds.Count <= 0 Then
        Return False
      End If
      If Not ControllaPuntoDiAvvio(dpro, pc_mur, ic_mur, str_ds, prec) Then
        Return False
      End If
      Call CalcolaSuperficieScivolamento(dpro, pc_mur, ic_mur, str_ds, str_dr, osp, prec)

      Return True
    End Function

    Private Function ControllaPuntoDiAvvio(ByVal dpro As DatiProfili, ByVal pc_mur As G2dPunto, ByVal ic_mur As Integer,
                                           ByVal str_ds As List(Of DatiStrato),
                                           ByVal prec As Double) As Boolean
      Dim mtc_mur As MaterialeContatto
      ' A start on vertex ic_mur belongs to the segment before it, so vertex 0 is rejected.
      If G2d.DistanzaPuntoPunto2(dpro.ProfiloMuroCalcolo(ic_mur), pc_mur) <= prec * prec Then
        If ic_mur <= 0 Then Return False
        mtc_mur = dpro.MaterialeProfiloMuroCalcolo(ic_mur - 1)
      Else
        mtc_mur = dpro.MaterialeProfiloMuroCalcolo(ic_mur)
      End If
      ' Se il punto appartiene ad un tratto distaccato
      If mtc_mur = MaterialeContatto.MuroDistacco Then _
         Return False
      Return True
    End Function

    Private Sub CalcolaSuperficieScivolamento(ByVal dpro As DatiProfili, ByVal pc_mur As G2dPunto, ByVal ic_mur As Integer,
                                          ByVal str_ds As List(Of DatiStrato),
                                          ByVal str_dr As DatiRiempimento,
                                          ByVal osp As OpzioniSpinta, ByVal prec As Double)
      ' Si assume:
      ' - Il profilo ha coordinata X crescente
      ' - Il punto pc_mur appartiene al muro

      Dim dxp As Double
      Dim vcs As G2dVettore
      Dim ip As Integer
      Dim pip As G2dPunto
      Dim ivm As Integer
      Dim iv As Integer
      Dim pin As G2dPunto
      Dim ivr As Integer

      m_ssc_ip0 = ic_mur
      ' One layer: the surface is a single ray in that layer's slip direction.
      If str_ds.Count = 1 Then
        ' Caso particolare di un solo strato
        vcs = osp.VersoreSuperficie(str_ds(0).Fi)
        m_ssc_pol.Aggiungi(pc_mur)
        Call IntersecaProfiloTerrenoConRaggio(dpro.ProfiloTerrenoCalcolo, pc_mur, vcs, pip, ip, prec)
        ' Code -2 appends the returned point to the calculation ground, so the end index becomes
        ' its new last segment, NumVertici - 2.
        If ip = -2 Then
          Call dpro.AggiungiPuntoAProfiloTerrenoCalcolo(pip)
          m_ssc_ip1 = dpro.ProfiloTerrenoCalcolo.NumVertici - 2
        Else
          m_ssc_ip1 = ip
        End If
        m_ssc_tp1 = MaterialeContatto.Terreno
        m_ssc_pol.Aggiungi(pip)
        m_ssc_ist.Add(0)

      Else
        ' Caso generale
        Call m_ssc_pol.Aggiungi(pc_mur)
        pin = G2dPunto.Zero
        iv = dpro.StratoProfiloMuroCalcolo(ic_mur)
        ' As in ControllaPuntoDiAvvio, a start on vertex ic_mur takes the layer of the segment
        ' before it.
        If ic_mur > 0 AndAlso G2d.DistanzaPuntoPunto2(dpro.ProfiloMuroCalcolo(ic_mur), pc_mur) <= prec * prec Then iv = dpro.StratoProfiloMuroCalcolo(ic_mur - 1)
        ivr = -1 : ivm = -3
        ' Scorre tutti gli strati fino a che trova l'intersezione con il profilo del terreno
        Do While iv >= 0
          ' Each call starts at the current last point and updates pin, the segment layer ivr, the
          ' next layer iv and the ground result ivm; the loop ends only when iv turns negative.
          Call CalcolaSuperficieScivolamentoTratto(dpro, str_ds, m_ssc_pol(m_ssc_pol.NumVertici - 1),
                            iv, osp, pin, ivr, iv, ivm, prec)
          ' Points within prec of the last one are dropped, adding no segment or layer entry.
          If G2d.DistanzaPuntoPunto(m_ssc_pol(m_ssc_pol.NumVertici - 1), pin) > prec Then
            m_ssc_pol.Aggiungi(pin)
            m_ssc_ist.Add(ivr)
          End If
        Loop
        If ivm = -2 Then
          Call dpro.AggiungiPuntoAProfiloTerrenoCalcolo(pin)
          m_ssc_ip1 = dpro.ProfiloTerrenoCalcolo.NumVertici - 2
        Else
          m_ssc_ip1 = ivm
        End If
        m_ssc_tp1 = MaterialeContatto.Terreno

      End If


      ' Verifico se sono intercettato dal profilo del muro
      For iv = m_ssc_ip0 - 1 To 0 Step -1
        ' Wall segments go from the start toward the head, surface segments from the start onward;
        ' the first crossing found ends the surface.
        For ivm = 0 To m_ssc_pol.NumVertici - 2
          ip = G2d.IntersecaSegmenti(m_ssc_pol(ivm), m_ssc_pol(ivm + 1),
                                     dpro.ProfiloMuroCalcolo(iv), dpro.ProfiloMuroCalcolo(iv + 1),
                                     pin, pip, prec)
          If ip = 2 Then
            ' Interseco un vertice, quello che mi ha intercettato è il vertice
            ip = 1
            ' On overlap the wall vertex nearer the surface segment's start becomes the end point.
            If G2d.DistanzaPuntoPunto2(m_ssc_pol(ivm), dpro.ProfiloMuroCalcolo(iv)) < G2d.DistanzaPuntoPunto2(m_ssc_pol(ivm), dpro.ProfiloMuroCalcolo(iv + 1)) Then
              pin = dpro.ProfiloMuroCalcolo(iv)
            Else
              pin = dpro.ProfiloMuroCalcolo(iv + 1)
            End If
          End If
          If ip = 1 Then
            ' Intercettato dal muro
            m_ssc_ip1 = iv : m_ssc_tp1 = MaterialeContatto.Muro
            ' Vertices 0..ivm and their ivm+1 layer entries are kept, so the closing segment to
            ' pin keeps the crossed segment's layer.
            Do While m_ssc_pol.NumVertici > ivm + 1
              m_ssc_pol.Rimuovi()
            Loop
            Do While m_ssc_ist.Count > ivm + 1
              Call m_ssc_ist.RemoveAt(m_ssc_ist.Count - 1)
            Loop
            m_ssc_pol.Aggiungi(pin)
            Return
          End If
        Next
      Next
      ' Se il muro si appoggia ad un riempimento con pendenza orizzontale,
      ' oppure se il profilo del terreno è vario prima di raggiungere
      ' il muro allora non sono intercettato dal muro, ma dovrei
      ' comunque intercettare il profilo del riempimento
      If str_dr.Attivo Then
        For ivm = 0 To m_ssc_pol.NumVertici - 2
          pin = m_ssc_pol(ivm)
          If pin.x > str_dr.X - prec Then Exit For
          pin = m_ssc_pol(ivm + 1)
          If pin.x > str_dr.X + prec Then
            dxp = (str_dr.X - m_ssc_pol(ivm).x) / (m_ssc_pol(ivm + 1).x - m_ssc_pol(ivm).x)
            pip = G2d.PuntoMedio(m_ssc_pol(ivm), m_ssc_pol(ivm + 1), dxp)
            m_ssc_pol.Inserisci(pip, ivm + 1)
            m_ssc_ist.Insert(ivm + 1, m_ssc_ist(ivm))
            Exit For
          End If
        Next
      End If
    End Sub
  End Class
#End Region
#End Region
End Class
