Partial Public NotInheritable Class GeoMuroSpintaCuneo
    Implements IErrAutoDiagnosi

    Partial Public NotInheritable Class DatiSuperficieScivolamento

#Region "Calcolo Superficie Scivolamento"

        ''' <summary>
        ''' Finds where the slip surface starting at pft inside layer istr leaves that layer: at the
        ''' ground, at the boundary above, or at the boundary below. int_pt is the exit point and
        ''' int_stp the layer the segment runs through. int_ste stays -1 unless the exit is a
        ''' crossing into another layer, in which case int_it is 0. prec is the tolerance for both
        ''' the distance tests and the tie-breaks.
        ''' </summary>
        Private Sub CalcolaSuperficieScivolamentoTratto(ByVal dpro As DatiProfili,
                                                        ByVal str_ds As List(Of DatiStrato),
                                                        ByVal pft As G2dPunto,
                                                        ByVal istr As Integer,
                                                        ByVal osp As OpzioniSpinta,
                                                        ByRef int_pt As G2dPunto,
                                                        ByRef int_stp As Integer,
                                                        ByRef int_ste As Integer,
                                                        ByRef int_it As Integer,
                                                        ByVal prec As Double)

            Dim ist As Integer
            Dim iinst As Integer
            Dim pinst As G2dPunto

            ' All four ByRef outputs are reset before branching, so nothing from the caller's
            ' previous values survives.
            int_it = -3
            int_stp = -1
            int_ste = -1
            int_pt = G2dPunto.Zero

            Dim dpi As Double = Double.MaxValue
            ' Stays at MaxValue when istr is the last layer, so a missing lower layer counts as
            ' far away. The dps branch, which indexes istr + 1, is therefore never entered without
            ' a layer there.
            Dim dps As Double = Double.MaxValue

            'Verifica distanza del punto dal suo strato
            If istr = 0 Then 'Terreno
                ' For layer 0 the upper bound is the ground profile, so the distance is measured
                ' to that polyline rather than to a straight boundary line.
                DistanzaPuntoDaProfiloTerreno(dpro.ProfiloTerrenoCalcolo, pft, dpi, ist)
            Else 'Non è il terreno, calcola la distanza dallo strato
                dpi = G2d.DistanzaPuntoRetta(pft, str_ds(istr).PuntoStrato, str_ds(istr).VettoreStrato)
                ist = 0
            End If

            'Verifica distanza del punto dallo strato sotto
            If istr < str_ds.Count - 1 Then
                dps = G2d.DistanzaPuntoRetta(pft, str_ds(istr + 1).PuntoStrato, str_ds(istr + 1).VettoreStrato)
            End If

            'Raggi infiltrazione e superficie scivolamento
            Dim vs As G2dVettore = osp.VersoreSuperficie(str_ds(istr).Fi)

            ' Far from both boundaries, or within prec of both, every candidate exit is tested.
            ' Near only one boundary, the branches below decide which side the ray keeps to. A
            ' distance exactly equal to prec fails both tests here and falls into the
            ' single-boundary branches.
            If (dpi > prec AndAlso dps > prec) OrElse (dpi < prec AndAlso dps < prec) Then 'Intersezione tra più strati

                'Distanze tra piano campagna e superficie scivolamento
                Dim ds As Double 'distanza

                'Il raggio di infiltrazione riesce ad intercettare lo strato superiore
                Dim iits As Integer = -1
                Dim pits As G2dPunto = G2dPunto.Zero
                ' The top boundary is tested only for istr > 0; layer 0 is bounded above by the
                ' ground, which the ground intersection below already covers.
                If istr > 0 AndAlso G2d.IntersecaRaggioRetta(pft, vs, str_ds(istr).PuntoStrato, str_ds(istr).VettoreStrato, pits) = 1 Then iits = istr 'Interseca lo strato sopra

                'Il raggio di infiltrazione riesce ad intercettare lo strato inferiore
                Dim iibs As Integer = -1
                Dim pibs As G2dPunto = G2dPunto.Zero
                If istr < str_ds.Count - 1 AndAlso G2d.IntersecaRaggioRetta(pft, vs, str_ds(istr + 1).PuntoStrato, str_ds(istr + 1).VettoreStrato, pibs) = 1 Then iibs = istr + 1 'Interseca lo strato sotto

                'Intersezione del raggio di scivolamento con il terreno
                IntersecaProfiloTerrenoConRaggio(dpro.ProfiloTerrenoCalcolo, pft, vs, pinst, iinst, prec)

                ' The ground hit is the default exit; a layer boundary replaces it only if it is
                ' nearer by more than prec, so near-ties go to the ground.
                int_it = iinst
                int_ste = -1
                int_stp = istr
                int_pt = pinst

                ds = G2d.DistanzaPuntoPunto2(pft, pinst)

                If iits >= 0 Then 'Esiste uno strato sopra, verifica se è entrata prima intersecando tale strato
                    Dim dts As Double = G2d.DistanzaPuntoPunto2(pft, pits)
                    If dts < (ds - prec) Then

                        ' Exit through the top boundary: int_ste is the layer entered (istr - 1),
                        ' int_stp the layer the segment crossed.
                        int_it = 0
                        int_ste = istr - 1
                        int_stp = istr
                        int_pt = pits

                        ' ds must be updated so the lower-boundary test compares against the
                        ' nearest hit so far. A lower crossing then wins only if it beats the
                        ' upper one by more than prec.
                        ds = dts

                    End If
                End If

                If iibs >= 0 Then 'Esiste uno strato sotto, verifica se è entrata prima intersecando tale strato
                    Dim dbs As Double = G2d.DistanzaPuntoPunto2(pft, pibs)
                    If dbs < (ds - prec) Then

                        int_it = 0
                        int_ste = istr + 1
                        int_stp = istr
                        int_pt = pibs

                        ds = dbs

                    End If
                End If

            ElseIf dpi <= prec Then 'Il punto passa molto vicino a uno dei punti dello strato

                ' pri is the vertical component of the boundary's unit direction, left at 0 for a
                ' zero-length vector to avoid dividing by zero. Example: direction (4, 3) gives 3
                ' / 5 = 0.6.
                Dim pri As Double = 0
                If str_ds(istr).VettoreStrato.Modulo2 > 0 Then pri = str_ds(istr).VettoreStrato.v / str_ds(istr).VettoreStrato.Modulo
                Dim pri_ri As Double = vs.v / vs.Modulo

                ' The slip direction is measured the same way. With a slip direction of (1, 1),
                ' 0.707 > 0.6, so the surface rises above the boundary and is assigned to the
                ' layer over it.
                If pri_ri > pri Then ' si mantiene verso lo strato superiore

                    int_ste = -1
                    int_stp = istr - 1

                    'Intersezione del raggio di scivolamento con lo strato superiore
                    IntersecaProfiloTerrenoConRaggio(dpro.ProfiloTerrenoCalcolo, str_ds(istr).PuntoStrato, str_ds(istr).VettoreStrato, int_pt, int_it, prec)

                Else 'Introflessione verso lo strato inferiore

                    'Distanze tra piano campagna e superficie scivolamento
                    Dim ds As Double 'distanza

                    'Il raggio di infiltrazione riesce ad intercettare lo strato inferiore
                    Dim iibs As Integer = -1
                    ' The point lies on the top boundary, so only the boundary below and the
                    ' ground are candidate exits.
                    Dim pibs As G2dPunto = G2dPunto.Zero
                    If istr < str_ds.Count - 1 AndAlso G2d.IntersecaRaggioRetta(pft, vs, str_ds(istr + 1).PuntoStrato, str_ds(istr + 1).VettoreStrato, pibs) = 1 Then iibs = istr + 1 'Interseca lo strato sotto

                    'Intersezione del raggio di scivolamento con il terreno
                    IntersecaProfiloTerrenoConRaggio(dpro.ProfiloTerrenoCalcolo, pft, vs, pinst, iinst, prec)

                    int_it = iinst
                    int_ste = -1
                    int_stp = istr
                    int_pt = pinst

                    ds = G2d.DistanzaPuntoPunto2(pft, pinst)

                    If iibs >= 0 Then 'Esiste uno strato sotto, verifica se è entrata prima intersecando tale strato
                        Dim dbs As Double = G2d.DistanzaPuntoPunto2(pft, pibs)
                        If dbs < (ds - prec) Then

                            int_it = 0
                            int_ste = istr + 1
                            int_stp = istr
                            int_pt = pibs

                            ds = dbs

                        End If
                    End If

                End If

            ElseIf dps <= prec Then 'Il punto passa molto vicino a uno dei punti dello strato

                Dim pri As Double = 0
                ' Reached only when dpi > prec and dps is finite, so layer istr + 1 exists here.
                If str_ds(istr + 1).VettoreStrato.Modulo2 > 0 Then pri = str_ds(istr + 1).VettoreStrato.v / str_ds(istr + 1).VettoreStrato.Modulo
                Dim pri_ri As Double = vs.v / vs.Modulo

                ' Mirror of the test above: a smaller vertical component than the lower boundary
                ' means the surface keeps to that boundary and is traced along its line.
                If pri_ri < pri Then ' si mantiene verso lo strato inferiore

                    int_ste = -1
                    int_stp = istr

                    'Intersezione del raggio di scivolamento con lo strato inferiore
                    IntersecaProfiloTerrenoConRaggio(dpro.ProfiloTerrenoCalcolo, str_ds(istr + 1).PuntoStrato, str_ds(istr + 1).VettoreStrato, int_pt, int_it, prec)

                Else 'Introflessione verso lo strato superiore

                    'Distanze tra piano campagna e superficie scivolamento
                    Dim ds As Double 'distanza

                    'Il raggio di infiltrazione riesce ad intercettare lo strato superiore
                    Dim iits As Integer = -1
                    ' The point lies on the lower boundary, so only the top boundary and the
                    ' ground are candidate exits.
                    Dim pits As G2dPunto = G2dPunto.Zero
                    If istr > 0 AndAlso G2d.IntersecaRaggioRetta(pft, vs, str_ds(istr).PuntoStrato, str_ds(istr).VettoreStrato, pits) = 1 Then iits = istr 'Interseca lo strato sopra

                    'Intersezione del raggio di scivolamento con il terreno
                    IntersecaProfiloTerrenoConRaggio(dpro.ProfiloTerrenoCalcolo, pft, vs, pinst, iinst, prec)

                    int_it = iinst
                    int_ste = -1
                    int_stp = istr
                    int_pt = pinst

                    ds = G2d.DistanzaPuntoPunto2(pft, pinst)

                    If iits >= 0 Then 'Esiste uno strato sopra, verifica se è entrata prima intersecando tale strato
                        Dim dts As Double = G2d.DistanzaPuntoPunto2(pft, pits)
                        If dts < (ds - prec) Then

                            int_it = 0
                            int_ste = istr - 1
                            int_stp = istr
                            int_pt = pits

                            ds = dts

                        End If
                    End If

                End If

            Else

                int_ste = -1
                int_stp = istr

                'Intersezione del raggio di scivolamento con lo strato corrente
                IntersecaProfiloTerrenoConRaggio(dpro.ProfiloTerrenoCalcolo, str_ds(istr).PuntoStrato, str_ds(istr).VettoreStrato, int_pt, int_it, prec)

            End If

        End Sub

#End Region

    End Class

    '''<summary>
    ''' Dati sui poligoni delle strisce e delle mensole
    '''</summary>
    Public NotInheritable Class DatiPoligono

        Private m_pol As G2dPoligono
        Private m_pg As G2dPunto
        Private m_pa As Double
        Private m_istr As Integer
        Private m_mat As MaterialePoligono

        Friend Sub New()
            Me.New(Nothing)
        End Sub

        ''' <summary>
        ''' Until filled in, a piece has its centroid at the origin, zero area, layer 0 and dry-soil
        ''' material.
        ''' </summary>
        Friend Sub New(ByVal pol As G2dPoligono)
            m_pol = pol
            m_pg = G2dPunto.Zero
            m_pa = 0
            m_istr = 0
            m_mat = MaterialePoligono.TerrenoAsciutto
        End Sub

        Public Property Poligono() As G2dPoligono
            Get
                Return m_pol
            End Get
            Friend Set(ByVal value As G2dPoligono)
                m_pol = value
            End Set
        End Property

        Public Property Baricentro() As G2dPunto
            Get
                Return m_pg
            End Get
            Friend Set(ByVal value As G2dPunto)
                m_pg = value
            End Set
        End Property

        Public Property Area() As Double
            Get
                Return m_pa
            End Get
            Friend Set(ByVal value As Double)
                m_pa = value
            End Set
        End Property

        Public Property IndiceStrato() As Integer
            Get
                Return m_istr
            End Get
            Friend Set(ByVal value As Integer)
                m_istr = value
            End Set
        End Property

        Public Property Materiale() As MaterialePoligono
            Get
                Return m_mat
            End Get
            Friend Set(ByVal value As MaterialePoligono)
                m_mat = value
            End Set
        End Property

    End Class

    '''<summary>
    ''' Oggetto che permette il confronto di due poligoni in base alla coordinata y del baricentro
    '''</summary>
    Private Class ConfrontaDatiPoligonoPerQuotaBaricentro
        Implements IComparer, IComparer(Of DatiPoligono)

        ''' <summary>
        ''' This overload sorts Nothing after any polygon. The typed overload reads Baricentro
        ''' directly, so it needs both arguments non-null.
        ''' </summary>
        Friend Overloads Function Compare(ByVal a As Object, ByVal b As Object) As Integer Implements IComparer.Compare

            If a Is Nothing AndAlso b Is Nothing Then Return 0
            If a Is Nothing Then Return 1
            If b Is Nothing Then Return -1

            Dim ca As DatiPoligono = CType(a, DatiPoligono)
            Dim cb As DatiPoligono = CType(b, DatiPoligono)

            Return Compare(ca, cb)

        End Function

        Friend Overloads Function Compare(ByVal a As DatiPoligono, ByVal b As DatiPoligono) As Integer Implements IComparer(Of DatiPoligono).Compare

            Dim pa As G2dPunto = a.Baricentro
            Dim pb As G2dPunto = b.Baricentro

            ' Ascending by centroid y, then by x; only identical centroids compare equal. Example:
            ' (5, 2) comes before (1, 3), and (1, 3) before (5, 3).
            If pa.y < pb.y Then
                Return -1
            ElseIf pa.y > pb.y Then
                Return 1
            ElseIf pa.x < pb.x Then
                Return -1
            ElseIf pa.x > pb.x Then
                Return 1
            Else
                Return 0
            End If

        End Function

    End Class

    '''<summary>
    ''' Oggetto che permette il confronto di due poligoni in base alla distanza dal baricentro del punto dato
    '''</summary>
    Private Class ConfrontaDatiPoligonoPerDistanzaBaricentro
        Implements IComparer, IComparer(Of DatiPoligono)

        Dim m_p As G2dPunto

        ''' <summary>
        ''' The reference point is fixed for the comparer's lifetime, so each reference point needs
        ''' its own instance.
        ''' </summary>
        Friend Sub New(ByVal p As G2dPunto)
            m_p = p
        End Sub

        Friend Overloads Function Compare(ByVal a As Object, ByVal b As Object) As Integer Implements IComparer.Compare

            If a Is Nothing AndAlso b Is Nothing Then Return 0
            If a Is Nothing Then Return 1
            If b Is Nothing Then Return -1

            Dim ca As DatiPoligono = CType(a, DatiPoligono)
            Dim cb As DatiPoligono = CType(b, DatiPoligono)

            Return Compare(ca, cb)

        End Function

        Friend Overloads Function Compare(ByVal a As DatiPoligono, ByVal b As DatiPoligono) As Integer Implements IComparer(Of DatiPoligono).Compare

            Dim pa As G2dPunto = a.Baricentro
            Dim pb As G2dPunto = b.Baricentro

            ' Ascending by distance of the centroid from m_p. Equal distances return 0, and
            ' List.Sort does not keep such pieces in their original order.
            Dim da As Double = G2d.DistanzaPuntoPunto2(m_p, pa)
            Dim db As Double = G2d.DistanzaPuntoPunto2(m_p, pb)

            If da < db Then
                Return -1
            ElseIf da > db Then
                Return 1
            Else
                Return 0
            End If

        End Function

    End Class

    '''<summary>
    ''' Informazioni su una striscia
    '''</summary>
    Public NotInheritable Class DatiStriscia

        'Vertici che definiscono la striscia
        'Vertice 0 = estremo inferiore, sinistro  (nella versione assoluta)
        Private m_pc As G2dPoligono

        'Identificativo vertice 0 = estremo inferiore, sinistro  (nella versione assoluta)
        Private m_pn() As Integer

        '''<summary>
        ''' Poligoni che compongono la striscia
        '''</summary>
        Private m_pol As List(Of DatiPoligono)

        'Dati del lato inferiore della striscia
        Private m_prm_ind As List(Of Integer)
        Private m_prm_p0 As List(Of G2dPunto)
        Private m_prm_p1 As List(Of G2dPunto)

        Friend Sub New()
            ' An empty index array makes the corner properties throw until Calcola supplies
            ' indices.
            ReDim m_pn(-1)
            m_pc = New G2dPoligono()
            m_pol = New List(Of DatiPoligono)
            m_prm_ind = New List(Of Integer)
            m_prm_p0 = New List(Of G2dPunto)
            m_prm_p1 = New List(Of G2dPunto)
        End Sub

        Friend Sub New(ByVal pol As G2dPoligono, _
                       ByVal polpn() As Integer, _
                       ByVal str_ds As List(Of DatiStrato), _
                       ByVal fal_df As DatiFalda, _
                       ByVal prec As Double)
            Me.New()
            Calcola(pol, polpn, str_ds, fal_df, prec)
        End Sub

        Public ReadOnly Property Vertici() As G2dPoligono
            Get
                Return m_pc
            End Get
        End Property

        '''<summary>
        ''' Estremo inferiore, sinistro  (nella versione assoluta)
        '''</summary>
        Public ReadOnly Property VerticeInfSin() As G2dPunto
            Get
                Return m_pc.Vertice(m_pn(0))
            End Get
        End Property

        '''<summary>
        ''' Estremo inferiore, destro  (nella versione assoluta)
        '''</summary>
        Public ReadOnly Property VerticeInfDes() As G2dPunto
            Get
                Return m_pc.Vertice(m_pn(1))
            End Get
        End Property

        '''<summary>
        ''' Estremo superiore, destro  (nella versione assoluta)
        '''</summary>
        Public ReadOnly Property VerticeSupDes() As G2dPunto
            Get
                Return m_pc.Vertice(m_pn(2))
            End Get
        End Property

        '''<summary>
        ''' Estremo superiore, sinistro  (nella versione assoluta)
        '''</summary>
        Public ReadOnly Property VerticeSupSin() As G2dPunto
            Get
                Return m_pc.Vertice(m_pn(3))
            End Get
        End Property

        Default Public ReadOnly Property Poligono(ByVal ind As Integer) As DatiPoligono
            Get
                Return m_pol(ind)
            End Get
        End Property

        '''<summary>
        ''' Numero di poligoni che compongono la striscia
        '''</summary>
        Public ReadOnly Property NumeroPoligoni() As Integer
            Get
                Return m_pol.Count
            End Get
        End Property

        '''<summary>
        ''' Trova il poligono più vicino dalla striscia, se quest'ultima è composta da più poligoni
        '''</summary>
        Friend Function PoligonoVicino(ByVal p As G2dPunto, ByVal trfl As Boolean) As Integer
            Return CercaPoligonoVicino(m_pol, p, trfl)
        End Function

        Friend Sub Calcola(ByVal pol As G2dPoligono, _
                           ByVal polpn() As Integer, _
                           ByVal str_ds As List(Of DatiStrato), _
                           ByVal fal_df As DatiFalda, _
                           ByVal prec As Double)
            ' Fields are replaced before the guards, so after an early return Vertici and the
            ' index array hold the new arguments while the piece list is empty.
            m_pc = pol
            m_pn = polpn
            m_pol.Clear()
            If m_pc Is Nothing Then
                Return
            End If
            ' With no layers nothing is added, not even the whole polygon, and NumeroPoligoni is
            ' 0.
            If str_ds.Count <= 0 Then
                Return
            End If
            m_pol.Add(New DatiPoligono(m_pc))
            ' Cuts start at index 1: line i separates layer i - 1 from layer i, while layer 0 is
            ' topped by the ground rather than by a line.
            For i As Integer = 1 To str_ds.Count - 1
                TagliaPoligoniConRetta(m_pol, _
                                       str_ds(i).PuntoStrato, str_ds(i).VettoreStrato, prec)
            Next i
            If fal_df.Attiva Then
                TagliaPoligoniConRetta(m_pol, _
                                       fal_df.PuntoFalda, fal_df.VettoreFalda, prec)
            End If
            ' polpn needs at least six entries: 0 to 3 are the corners read by the Vertice
            ' properties, 4 and 5 are passed here, and 2 and 3 go to ZonaContieneCarico.
            CompletaDatiPoligoni(m_pol, m_pc, _
                                 m_pn(4), m_pn(5), str_ds, fal_df, prec)
        End Sub

        '''<summary>
        ''' Indica se il punto è contenuto nella striscia
        '''</summary>
        Friend Function ContieneCarico(ByVal cp As G2dPunto, ByVal prec As Double) As Boolean
            Return ZonaContieneCarico(m_pc, _
                                      m_pn(2), m_pn(3), cp, prec)
        End Function

        Public Property IndiciLati() As List(Of Integer)
            Get
                Return m_prm_ind
            End Get
            Friend Set(ByVal value As List(Of Integer))
                m_prm_ind = value
            End Set
        End Property

        Public Property LatoP0() As List(Of G2dPunto)
            Get
                Return m_prm_p0
            End Get
            Friend Set(ByVal value As List(Of G2dPunto))
                m_prm_p0 = value
            End Set
        End Property

        Public Property LatoP1() As List(Of G2dPunto)
            Get
                Return m_prm_p1
            End Get
            Friend Set(ByVal value As List(Of G2dPunto))
                m_prm_p1 = value
            End Set
        End Property

    End Class

    '''<summary>
    ''' Informazioni su una mensola di fondazione
    '''</summary>
    Public NotInheritable Class DatiMensola

        'Vertici che definiscono la mensola
        'Vertice 0 = estremo inferiore, sinistro  (nella versione assoluta)
        Private m_pc As G2dPoligono

        'Identificativo vertice 0 = estremo inferiore, sinistro  (nella versione assoluta)
        Private m_pn() As Integer

        '''<summary>
        ''' Poligoni che compongono la mensola
        '''</summary>
        Private m_pol As List(Of DatiPoligono)

        'Lato della mensola che porta la forza
        Private m_ind As Integer

        Friend Sub New()
            ' An empty index array makes the corner properties throw until Calcola supplies
            ' indices.
            ReDim m_pn(-1)
            m_pc = New G2dPoligono()
            m_pol = New List(Of DatiPoligono)
            ' Starts at -1 until IndiceLato is set.
            m_ind = -1
        End Sub

        Friend Sub New(ByVal pol As G2dPoligono, _
                       ByVal polpn() As Integer, _
                       ByVal str_ds As List(Of DatiStrato), _
                       ByVal fal_df As DatiFalda, _
                       ByVal prec As Double)
            Me.New()
            Calcola(pol, polpn, str_ds, fal_df, prec)
        End Sub

        Public ReadOnly Property Vertici() As G2dPoligono
            Get
                Return m_pc
            End Get
        End Property

        '''<summary>
        ''' Estremo inferiore, sinistro  (nella versione assoluta)
        '''</summary>
        Public ReadOnly Property VerticeInfSin() As G2dPunto
            Get
                Return m_pc.Vertice(m_pn(0))
            End Get
        End Property

        '''<summary>
        ''' Estremo inferiore, destro  (nella versione assoluta)
        '''</summary>
        Public ReadOnly Property VerticeInfDes() As G2dPunto
            Get
                Return m_pc.Vertice(m_pn(1))
            End Get
        End Property

        '''<summary>
        ''' Estremo superiore, destro  (nella versione assoluta)
        '''</summary>
        Public ReadOnly Property VerticeSupDes() As G2dPunto
            Get
                Return m_pc.Vertice(m_pn(2))
            End Get
        End Property

        '''<summary>
        ''' Estremo superiore, sinistro  (nella versione assoluta)
        '''</summary>
        Public ReadOnly Property VerticeSupSin() As G2dPunto
            Get
                Return m_pc.Vertice(m_pn(3))
            End Get
        End Property

        Default Public ReadOnly Property Poligono(ByVal ind As Integer) As DatiPoligono
            Get
                Return m_pol(ind)
            End Get
        End Property

        '''<summary>
        ''' Numero di poligoni che compongono la mensola
        '''</summary>
        Public ReadOnly Property NumeroPoligoni() As Integer
            Get
                Return m_pol.Count
            End Get
        End Property

        Public Property IndiceLato() As Integer
            Get
                Return m_ind
            End Get
            Friend Set(ByVal value As Integer)
                m_ind = value
            End Set
        End Property

        '''<summary>
        ''' Trova il poligono più vicino dalla mensola, se quest'ultima è composta da più poligoni
        '''</summary>
        Friend Function PoligonoVicino(ByVal p As G2dPunto, ByVal trfl As Boolean) As Integer
            Return CercaPoligonoVicino(m_pol, p, trfl)
        End Function

        Friend Sub Calcola(ByVal pol As G2dPoligono, _
                            ByVal polpn() As Integer, _
                            ByVal str_ds As List(Of DatiStrato), _
                            ByVal fal_df As DatiFalda, _
                            ByVal prec As Double)
            ' Same early-return behaviour and index layout as DatiStriscia.Calcola: with no
            ' polygon or no layers the piece list stays empty.
            m_pc = pol
            m_pn = polpn
            m_pol.Clear()
            If m_pc Is Nothing Then
                Return
            End If
            If str_ds.Count <= 0 Then
                Return
            End If
            m_pol.Add(New DatiPoligono(m_pc))
            For i As Integer = 1 To str_ds.Count - 1
                TagliaPoligoniConRetta(m_pol, _
                                       str_ds(i).PuntoStrato, str_ds(i).VettoreStrato, prec)
            Next i
            If fal_df.Attiva Then
                TagliaPoligoniConRetta(m_pol, _
                                       fal_df.PuntoFalda, fal_df.VettoreFalda, prec)
            End If
            ' Indices 4 and 5 of polpn must exist here, as for a strip.
            CompletaDatiPoligoni(m_pol, m_pc, m_pn(4), m_pn(5), str_ds, fal_df, prec)
        End Sub

        '''<summary>
        ''' Indica se il punto è contenuto nella mensola
        '''</summary>
        Friend Function ContieneCarico(ByVal cp As G2dPunto, ByVal prec As Double) As Boolean
            Return ZonaContieneCarico(m_pc, _
                                      m_pn(2), m_pn(3), cp, prec)
        End Function

    End Class

    '''<summary>
    ''' Informazioni su un cuneo
    '''</summary>
    Partial Public NotInheritable Class DatiCuneo

        '''<summary>
        ''' Dati delle strisce
        '''</summary>
        Private m_str As List(Of DatiStriscia)

        '''<summary>
        ''' Dati delle mensole
        '''</summary>
        Private m_men As List(Of DatiMensola)

        Friend Sub New()
            MyBase.New()
            m_str = New List(Of DatiStriscia)
            m_men = New List(Of DatiMensola)
        End Sub

        '''<summary>
        ''' Crea i dati del cuneo
        '''</summary>
        Friend Sub New(ByVal dpro As DatiProfili, _
                       ByVal dssc As DatiSuperficieScivolamento, _
                       ByVal str_ds As List(Of DatiStrato), _
                       ByVal fal_df As DatiFalda, _
                       ByVal prec As Double)
            Me.New()
            Calcola(dpro, dssc, str_ds, fal_df, prec)
        End Sub

        Default Public ReadOnly Property Striscia(ByVal ind As Integer) As DatiStriscia
            Get
                Return m_str(ind)
            End Get
        End Property

        Public ReadOnly Property NumeroStrisce() As Integer
            Get
                Return m_str.Count
            End Get
        End Property

        Public ReadOnly Property Mensola(ByVal ind As Integer) As DatiMensola
            Get
                Return m_men(ind)
            End Get
        End Property

        Public ReadOnly Property NumeroMensole() As Integer
            Get
                Return m_men.Count
            End Get
        End Property

    End Class

End Class
