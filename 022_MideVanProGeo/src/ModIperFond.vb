Imports System.Xml

''' <summary>
''' Fondazione superficiale tridimensionale su terreno stratificato (IS IperFond). Per ogni riga
''' di sollecitazioni di ogni caso di carico riporta le azioni al centro del piano di posa (con il
''' peso proprio e le forze d'inerzia sismiche), ricava l'area ridotta di Meyerhof e verifica la
''' capacità portante (drenata con i fattori di Prandtl, Reissner, Vesic, De Beer e Brinch Hansen,
''' non drenata con Nc = 2 + pi), lo scorrimento sul piano di posa e, nei casi di equilibrio, il
''' ribaltamento e il sollevamento. Il terreno di verifica è lo strato sotto il piano di posa.
''' </summary>
<Serializable()> _
Public NotInheritable Class ModIperFond
    Inherits ModModello

    ''' <summary>Verifiche di equilibrio di corpo rigido di un caso (combinabili).</summary>
    <Flags()> <Serializable()> Public Enum ModTipoVerificaEqu
        EquNoVerifica = 0
        EquRibaltamento = 1
        EquSollevamento = 2
        EquRibaltamentoSollevamento = 3
    End Enum

    Private m_d As ModIperFondDati
    Private m_r As ModIperFondRisultati

    Public Sub New()
        m_d = New ModIperFondDati
        m_r = New ModIperFondRisultati
    End Sub

    Public ReadOnly Property Dati() As ModIperFondDati
        Get
            Return m_d
        End Get
    End Property
    Public ReadOnly Property Risultati() As ModIperFondRisultati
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

#Region "Verifiche dei casi"
    ''' <summary>Assegna al caso i le verifiche geotecniche c (senza verifiche di equilibrio).</summary>
    Public Sub AssegnaVerificheGeo(ByVal i As Integer, ByVal c As Geo.Comportamento)
        m_d.CasTipoVerificaGeo(i) = c
        m_d.CasTipoVerificaEqu(i) = ModTipoVerificaEqu.EquNoVerifica
    End Sub

    ''' <summary>
    ''' Propone le verifiche geotecniche del caso i secondo il terreno sotto il piano di posa:
    ''' drenate e non drenate nei terreni a grana fine e organici, drenate negli altri e in roccia.
    ''' Falso se la stratigrafia non arriva al piano di posa.
    ''' </summary>
    Public Function ProponiVerificheGeo(ByVal i As Integer) As Boolean
        Dim k As Integer = m_d.StrIndiceQuota(m_d.FonQuotaPosa)
        If k < 0 Then Return False
        Dim c As Geo.Comportamento = Geo.Comportamento.GeoDrenato
        If m_d.StrTipo(k) <> Geo.TipoTerreno.Roccia Then
            Select Case m_d.StrClasseTerreno(k).Categoria
                Case GeoClasseTerreno.SUCategoria.TerraAGranaFine, GeoClasseTerreno.SUCategoria.TerraAltamenteOrganica
                    c = Geo.Comportamento.GeoDrenatoNonDrenato
            End Select
        End If
        AssegnaVerificheGeo(i, c)
        Return True
    End Function

    ''' <summary>Il caso i diventa un caso di equilibrio: ribaltamento e sollevamento.</summary>
    Public Function ProponiVerificheEqu(ByVal i As Integer) As Boolean
        m_d.CasTipoVerificaGeo(i) = Geo.Comportamento.GeoNoVerifica
        m_d.CasTipoVerificaEqu(i) = ModTipoVerificaEqu.EquRibaltamentoSollevamento
        Return True
    End Function
#End Region

#Region "Calcolo"
    Public Overrides Function Calcola(ByVal eer As IErrAscoltatoreEsteso) As Boolean
        m_r.Imposta(m_d)
        If Not m_d.ControllaDati(eer) Then Return False
        For i As Integer = 0 To m_d.CasNumero - 1
            For j As Integer = 0 To m_d.CasSolNumero(i) - 1
                CalcolaRiga(i, j, m_r.Riga(i, j))
            Next
        Next
        m_r.Validi = True
        Return True
    End Function

    Private Sub CalcolaRiga(ByVal i As Integer, ByVal j As Integer, ByVal r As ModIperFondRisultati.RisRiga)
        Dim c As ModIperFondDati.Caso = m_d.m_cas(i)
        Dim s As ModIperFondDati.Sollecitazione = c.Sol(j)
        Dim fa As Double = If(c.FattoreAzioni, c.GammaAzioni, 1.0)
        Dim zp As Double = m_d.FonQuotaPosa
        Dim cen As G3dPunto = m_d.FonCentro
        Dim lx0, ly0, lx, ly As Double
        m_d.FonLati(False, lx0, ly0)
        m_d.FonLati(True, lx, ly)

        'azioni nel punto di applicazione, riportate al centro del piano di posa
        Dim fx As Double = s.NorX * fa, fy As Double = s.NorY * fa, fz As Double = s.NorZ * fa
        Dim mx As Double = s.MomX * fa, my As Double = s.MomY * fa
        Dim pa As G3dPunto = cen.Traslato(m_d.FonScostamentoPuntoSollecitazioni)
        Dim rx As Double = pa.x - cen.x, ry As Double = pa.y - cen.y, rz As Double = pa.z - zp
        mx += ry * fz - rz * fy
        my += rz * fx - rx * fz

        'pesi propri e forze d'inerzia nei loro baricentri, sulla verticale del centro
        Dim hs As Double = If(m_d.FonConSottofondo, m_d.FonSottofondoAltezza, 0.0)
        Dim wf As Double = 0.0, ws As Double = 0.0
        If c.PesoProprioFondazione Then wf = m_d.FonPesoDiVolumeFondazione * m_d.FonArea(False) * m_d.FonAltezza
        If c.PesoProprioSottofondo Then ws = m_d.FonPesoDiVolumeSottofondo * m_d.FonArea(True) * hs
        Dim hw As Double = 0.0
        If wf + ws > 0.0 Then hw = (wf * (hs + 0.5 * m_d.FonAltezza) + ws * 0.5 * hs) / (wf + ws)
        Dim ix As Double = c.SismaKhX * (wf + ws) * If(fx < 0.0, -1.0, 1.0)
        Dim iy As Double = c.SismaKhY * (wf + ws) * If(fy < 0.0, -1.0, 1.0)
        fx += ix
        fy += iy
        my += hw * ix
        mx -= hw * iy
        fz -= wf + ws

        'eccentricità e azioni orizzontali negli assi della fondazione
        Dim n As Double = -fz
        Dim a As Double = 0.0
        If m_d.FonForma <> G2d.Forma.Circolare Then a = m_d.FonRetAngoloRotazione * Math.PI / 180.0
        Dim exg As Double = 0.0, eyg As Double = 0.0
        If n > 0.0 Then
            exg = my / n
            eyg = -mx / n
        End If
        Dim ex As Double = exg * Math.Cos(a) + eyg * Math.Sin(a)
        Dim ey As Double = -exg * Math.Sin(a) + eyg * Math.Cos(a)
        Dim mxl As Double = mx * Math.Cos(a) + my * Math.Sin(a)
        Dim myl As Double = -mx * Math.Sin(a) + my * Math.Cos(a)
        Dim h As Double = Math.Sqrt(fx * fx + fy * fy)
        r.N = n
        r.H = h
        r.Ex = ex
        r.Ey = ey

        'area ridotta (il cerchio come il quadrato della stessa area)
        Dim br, lr As Double
        If m_d.FonForma = G2d.Forma.Circolare Then
            Dim leq As Double = lx * Math.Sqrt(Math.PI) / 2.0
            br = leq - 2.0 * Math.Sqrt(ex * ex + ey * ey)
            lr = leq
        Else
            br = lx - 2.0 * Math.Abs(ex)
            lr = ly - 2.0 * Math.Abs(ey)
        End If
        r.Brid = Math.Max(br, 0.0)
        r.Lrid = Math.Max(lr, 0.0)

        If c.TipoGeo <> Geo.Comportamento.GeoNoVerifica Then
            Dim k As Integer = m_d.StrIndiceQuota(zp)
            If (c.TipoGeo And Geo.Comportamento.GeoDrenato) <> 0 Then CalcolaGeo(c, k, zp, r.Dr, r, False)
            If (c.TipoGeo And Geo.Comportamento.GeoNonDrenato) <> 0 Then CalcolaGeo(c, k, zp, r.NonDr, r, True)
        End If

        If (c.TipoEqu And ModTipoVerificaEqu.EquRibaltamento) <> 0 Then
            'momento stabilizzante del carico verticale attorno agli spigoli, contro quello ribaltante
            Dim fs As Double = Double.PositiveInfinity
            If n <= 0.0 Then
                fs = 0.0
            Else
                If myl <> 0.0 Then fs = Math.Min(fs, n * 0.5 * lx / Math.Abs(myl))
                If mxl <> 0.0 Then fs = Math.Min(fs, n * 0.5 * ly / Math.Abs(mxl))
            End If
            r.FsRib = fs
        End If
        If (c.TipoEqu And ModTipoVerificaEqu.EquSollevamento) <> 0 Then
            'pesi propri contro la parte verso l'alto delle azioni
            Dim su As Double = s.NorZ * fa
            r.FsSol = If(su > 0.0, (wf + ws) / su, Double.PositiveInfinity)
        End If
    End Sub

    ''' <summary>
    ''' Capacità portante e scorrimento di una riga, drenati o non drenati, con i parametri di
    ''' progetto dello strato k (sotto il piano di posa zp).
    ''' </summary>
    Private Sub CalcolaGeo(ByVal c As ModIperFondDati.Caso, ByVal k As Integer, ByVal zp As Double, _
                           ByVal g As ModIperFondRisultati.RisGeo, ByVal r As ModIperFondRisultati.RisRiga, ByVal nondr As Boolean)
        g.Eseguita = True
        Dim b As Double = Math.Min(r.Brid, r.Lrid), l As Double = Math.Max(r.Brid, r.Lrid)
        Dim ar As Double = r.Brid * r.Lrid
        g.Qapp = If(ar > 0.0, r.N / ar, Double.PositiveInfinity)
        g.Happ = r.H
        If k < 0 OrElse r.N <= 0.0 OrElse ar <= 0.0 Then
            g.Qlim = 0.0
            g.FsCapPor = 0.0
            g.Hlim = 0.0
            g.FsResSco = 0.0
            Return
        End If

        Dim fid As Double = Math.Atan(Math.Tan(m_d.StrFi(k) * Math.PI / 180.0) / c.GammaFi) * 180.0 / Math.PI
        Dim cd As Double = m_d.StrCoe(k) / c.GammaCoe
        Dim cud As Double = m_d.StrSu(k) / c.GammaCu
        Dim d As Double = 0.0, q As Double = 0.0
        If Not m_d.McCapPorTrascuraCaricoLaterale AndAlso m_d.StrNumero > 0 Then
            d = Math.Max(m_d.StrZ0(0) - zp, 0.0)
            q = m_d.TensioneVerticale(zp, Not nondr)
        End If
        Dim qlim As Double
        If nondr Then
            Dim nc As Double = 2.0 + Math.PI
            Dim sc As Double = 1.0 + 0.2 * b / l
            Dim dc As Double = 1.0 + 0.4 * Math.Min(d / b, 1.0)
            Dim ic As Double = 1.0
            If cud > 0.0 Then ic = Math.Max(1.0 - 2.0 * r.H / (ar * cud * nc), 0.0)
            qlim = cud * nc * sc * dc * ic + q
            g.Hlim = m_d.McResScoBaseAderenzaSuSu * cud * ar
        Else
            'peso di volume sotto il piano di posa: immerso se la falda arriva entro b
            Dim g1 As Double = m_d.StrGd(k)
            If m_d.QuotaFalda(zp - b) >= zp - b Then g1 = m_d.StrGt(k) - ModDatiStrati.PesoDiVolumeAcqua
            Dim nq As Double = Geo.NqPrandtl(fid), nc As Double = Geo.NcReissner(fid), ng As Double = Geo.NgVesic(fid)
            Dim sq, sc, sg, dq, dc, dg, iq, ic, ig As Double
            Geo.SDeBeer(fid, b, l, nq, nc, sq, sc, sg)
            Geo.DBrinchHansen(fid, b, d, nc, dq, dc, dg)
            Geo.IbVesic(fid, cd, b, l, r.N, r.H, nc, iq, ic, ig)
            Dim zq As Double = 1.0, zc As Double = 1.0, zg As Double = 1.0
            Dim kh As Double = Math.Max(c.SismaKhX, c.SismaKhY)
            If c.SismaAttivo AndAlso kh > 0.0 AndAlso fid > 0.0 Then Geo.ZPaolucciPecker(fid, kh, zq, zc, zg)
            qlim = cd * nc * sc * dc * ic * zc + q * nq * sq * dq * iq * zq + 0.5 * g1 * b * ng * sg * dg * ig * zg
            g.Hlim = r.N * Math.Tan(m_d.McResScoBaseDeltaSuFi * fid * Math.PI / 180.0) + m_d.McResScoBaseAderenzaSuCoe * cd * ar
        End If
        If c.TensioniAmmissibili Then
            g.Qlim = q + (qlim - q) / c.FsCapPor
        Else
            g.Qlim = qlim / c.FsCapPor
        End If
        g.FsCapPor = g.Qlim / g.Qapp
        g.Hlim /= c.FsResSco
        g.FsResSco = If(r.H > 0.0, g.Hlim / r.H, Double.PositiveInfinity)
    End Sub
#End Region

#Region "Relazione"
    ''' <summary>
    ''' Relazione delle verifiche: completa, o (verifica) la sintesi di una riga per caso con i
    ''' coefficienti di sicurezza minimi.
    ''' </summary>
    Public Function CreaRelazione(ByVal ir As Model.IndicazioniRelazione, Optional ByVal verifica As Boolean = False) As RelRelazione
        Dim rel As New RelRelazione
        Dim con As UMisConvenzioni = ir.UMConvenzioni
        If Not m_r.Validi Then Calcola()
        If verifica Then
            Par(rel, "IS IperFond - ", Me.Descrizione)
            For i As Integer = 0 To m_d.CasNumero - 1
                Par(rel, String.Format("Caso {0} ({1}): capacità portante {2}; scorrimento {3}; ribaltamento {4}; sollevamento {5}", _
                    i + 1, m_d.CasNome(i), Esito(m_r.FsMinimo(i, 0)), Esito(m_r.FsMinimo(i, 1)), Esito(m_r.FsMinimo(i, 2)), Esito(m_r.FsMinimo(i, 3))))
            Next
            Return rel
        End If
        Dim lx, ly As Double
        m_d.FonLati(False, lx, ly)
        Titolo(rel, "Verifica della fondazione superficiale", 1)
        If Me.Descrizione.Length > 0 Then Par(rel, Me.Descrizione)
        Titolo(rel, "Geometria", 2)
        If m_d.FonForma = G2d.Forma.Circolare Then
            Par(rel, "Fondazione circolare di diametro ", Mis(con, lx, UMisConvenzioni.Tipologia.Lunghezza), ", altezza ", Mis(con, m_d.FonAltezza, UMisConvenzioni.Tipologia.Lunghezza), ".")
        Else
            Par(rel, "Fondazione rettangolare di lati ", Mis(con, lx, UMisConvenzioni.Tipologia.Lunghezza), " x ", Mis(con, ly, UMisConvenzioni.Tipologia.Lunghezza), _
                ", altezza ", Mis(con, m_d.FonAltezza, UMisConvenzioni.Tipologia.Lunghezza), ".")
        End If
        If m_d.FonConSottofondo Then Par(rel, "Sottofondo di altezza ", Mis(con, m_d.FonSottofondoAltezza, UMisConvenzioni.Tipologia.Lunghezza), _
                                         " e fuoriuscita ", Mis(con, m_d.FonSottofondoFuoriuscita, UMisConvenzioni.Tipologia.Lunghezza), ".")
        Par(rel, "Quota del piano di posa: ", Mis(con, m_d.FonQuotaPosa, UMisConvenzioni.Tipologia.Quota), ".")
        Titolo(rel, "Stratigrafia", 2)
        For k As Integer = 0 To m_d.StrNumero - 1
            Par(rel, String.Format("Strato {0} {1}: da ", k + 1, m_d.StrNome(k)), Mis(con, m_d.StrZ0(k), UMisConvenzioni.Tipologia.Quota), " a ", _
                Mis(con, m_d.StrZ1(k), UMisConvenzioni.Tipologia.Quota), "; φ' = ", Mis(con, m_d.StrFi(k), UMisConvenzioni.Tipologia.Angolo), _
                ", c' = ", Mis(con, m_d.StrCoe(k), UMisConvenzioni.Tipologia.Pressione), ", cu = ", Mis(con, m_d.StrSu(k), UMisConvenzioni.Tipologia.Pressione), _
                ", γ = ", Mis(con, m_d.StrGd(k), UMisConvenzioni.Tipologia.PesoDiVolume), ", γsat = ", Mis(con, m_d.StrGt(k), UMisConvenzioni.Tipologia.PesoDiVolume), ".")
        Next
        For k As Integer = 0 To m_d.FalNumero - 1
            If m_d.FalAttiva(k) Then Par(rel, "Falda alla quota ", Mis(con, m_d.FalZ0(k), UMisConvenzioni.Tipologia.Quota), ".")
        Next
        Titolo(rel, "Verifiche", 2)
        For i As Integer = 0 To m_d.CasNumero - 1
            Titolo(rel, String.Format("Caso {0}: {1}", i + 1, m_d.CasNome(i)), 3)
            For j As Integer = 0 To m_d.CasSolNumero(i) - 1
                Dim r As ModIperFondRisultati.RisRiga = m_r.Riga(i, j)
                Par(rel, m_d.CasSolNome(i, j), ": N = ", Mis(con, r.N, UMisConvenzioni.Tipologia.Forza), ", H = ", Mis(con, r.H, UMisConvenzioni.Tipologia.Forza), _
                    ", area ridotta ", Mis(con, r.Brid, UMisConvenzioni.Tipologia.Lunghezza), " x ", Mis(con, r.Lrid, UMisConvenzioni.Tipologia.Lunghezza), ".")
                For Each g As ModIperFondRisultati.RisGeo In New ModIperFondRisultati.RisGeo() {r.Dr, r.NonDr}
                    If Not g.Eseguita Then Continue For
                    Par(rel, If(g Is r.Dr, "Condizioni drenate", "Condizioni non drenate"), ": pressione applicata ", Mis(con, g.Qapp, UMisConvenzioni.Tipologia.Pressione), _
                        ", pressione limite di progetto ", Mis(con, g.Qlim, UMisConvenzioni.Tipologia.Pressione), ", capacità portante ", Esito(g.FsCapPor), _
                        "; resistenza allo scorrimento ", Mis(con, g.Hlim, UMisConvenzioni.Tipologia.Forza), ", scorrimento ", Esito(g.FsResSco), ".")
                Next
                If r.FsRib.HasValue Then Par(rel, "Ribaltamento ", Esito(r.FsRib), ".")
                If r.FsSol.HasValue Then Par(rel, "Sollevamento ", Esito(r.FsSol), ".")
            Next
        Next
        ir.AssegnaStili(rel)
        Return rel
    End Function
#End Region

    Public Overrides Function Clone() As ModModello
        Dim c As New ModIperFond
        c.Descrizione = Me.Descrizione
        c.m_d = CType(m_d.Clone, ModIperFondDati)
        Return c
    End Function

End Class

''' <summary>
''' Risultati di IS IperFond per caso e riga di sollecitazioni: azioni al piano di posa, area
''' ridotta, verifiche drenate e non drenate (pressione applicata e limite di progetto, resistenza
''' allo scorrimento e coefficienti di sicurezza) e di equilibrio.
''' </summary>
<Serializable()> _
Public NotInheritable Class ModIperFondRisultati

    <Serializable()> _
    Friend NotInheritable Class RisGeo
        Public Eseguita As Boolean
        Public Qapp, Qlim, FsCapPor, Happ, Hlim, FsResSco As Double
    End Class

    <Serializable()> _
    Friend NotInheritable Class RisRiga
        Public N, H, Ex, Ey, Brid, Lrid As Double
        Public Dr As New RisGeo
        Public NonDr As New RisGeo
        Public FsRib As Double?
        Public FsSol As Double?
    End Class

    Private m_ris As New List(Of List(Of RisRiga))
    Private m_val As Boolean

    Friend Sub Imposta(ByVal d As ModIperFondDati)
        m_val = False
        m_ris.Clear()
        For i As Integer = 0 To d.CasNumero - 1
            Dim l As New List(Of RisRiga)
            For j As Integer = 0 To d.CasSolNumero(i) - 1
                l.Add(New RisRiga)
            Next
            m_ris.Add(l)
        Next
    End Sub

    ''' <summary>Vero dopo un calcolo riuscito.</summary>
    Public Property Validi() As Boolean
        Get
            Return m_val
        End Get
        Friend Set(ByVal value As Boolean)
            m_val = value
        End Set
    End Property

    Friend ReadOnly Property Riga(ByVal i As Integer, ByVal j As Integer) As RisRiga
        Get
            Return m_ris(i)(j)
        End Get
    End Property

    Private Function Geo(ByVal i As Integer, ByVal j As Integer, ByVal nondr As Boolean) As RisGeo
        Return If(nondr, m_ris(i)(j).NonDr, m_ris(i)(j).Dr)
    End Function

    ''' <summary>Pressione applicata sull'area ridotta.</summary>
    Public Function PresQapp(ByVal i As Integer, ByVal j As Integer, ByVal nondr As Boolean) As Double
        Return Geo(i, j, nondr).Qapp
    End Function
    ''' <summary>Pressione limite di progetto (divisa per il coefficiente della resistenza).</summary>
    Public Function PresQlim(ByVal i As Integer, ByVal j As Integer, ByVal nondr As Boolean) As Double
        Return Geo(i, j, nondr).Qlim
    End Function
    ''' <summary>Lati dell'area ridotta.</summary>
    Public Sub PresAreaRidotta(ByVal i As Integer, ByVal j As Integer, ByVal nondr As Boolean, ByRef b As Double, ByRef l As Double)
        b = m_ris(i)(j).Brid
        l = m_ris(i)(j).Lrid
    End Sub
    Public Function ScorHapp(ByVal i As Integer, ByVal j As Integer, ByVal nondr As Boolean) As Double
        Return Geo(i, j, nondr).Happ
    End Function
    ''' <summary>Resistenza di progetto allo scorrimento.</summary>
    Public Function ScorHlim(ByVal i As Integer, ByVal j As Integer, ByVal nondr As Boolean) As Double
        Return Geo(i, j, nondr).Hlim
    End Function
    ''' <summary>Coefficiente di sicurezza della capacità portante (Nothing se la verifica non è eseguita).</summary>
    Public Function VerCapPorFs(ByVal i As Integer, ByVal j As Integer, ByVal nondr As Boolean) As Double?
        Dim g As RisGeo = Geo(i, j, nondr)
        If Not g.Eseguita Then Return Nothing
        Return g.FsCapPor
    End Function
    ''' <summary>Coefficiente di sicurezza allo scorrimento (Nothing se la verifica non è eseguita).</summary>
    Public Function VerResScoFs(ByVal i As Integer, ByVal j As Integer, ByVal nondr As Boolean) As Double?
        Dim g As RisGeo = Geo(i, j, nondr)
        If Not g.Eseguita Then Return Nothing
        Return g.FsResSco
    End Function

    ''' <summary>
    ''' Minimo coefficiente di sicurezza del caso i tra le righe, per la verifica v (0 capacità
    ''' portante, 1 scorrimento, 2 ribaltamento, 3 sollevamento); Nothing se non eseguita.
    ''' </summary>
    Friend Function FsMinimo(ByVal i As Integer, ByVal v As Integer) As Double?
        Dim m As Double? = Nothing
        For Each r As RisRiga In m_ris(i)
            Dim vs As New List(Of Double?)
            Select Case v
                Case 0
                    vs.Add(If(r.Dr.Eseguita, r.Dr.FsCapPor, CType(Nothing, Double?)))
                    vs.Add(If(r.NonDr.Eseguita, r.NonDr.FsCapPor, CType(Nothing, Double?)))
                Case 1
                    vs.Add(If(r.Dr.Eseguita, r.Dr.FsResSco, CType(Nothing, Double?)))
                    vs.Add(If(r.NonDr.Eseguita, r.NonDr.FsResSco, CType(Nothing, Double?)))
                Case 2
                    vs.Add(r.FsRib)
                Case Else
                    vs.Add(r.FsSol)
            End Select
            For Each f As Double? In vs
                If f.HasValue AndAlso (Not m.HasValue OrElse f.Value < m.Value) Then m = f
            Next
        Next
        Return m
    End Function

    Private Function TutteSuperate(ByVal v As Integer) As Boolean
        For i As Integer = 0 To m_ris.Count - 1
            Dim f As Double? = FsMinimo(i, v)
            If f.HasValue AndAlso f.Value < 1.0 Then Return False
        Next
        Return True
    End Function

    Public Function VerCapPorTutteSuperate() As Boolean
        Return TutteSuperate(0)
    End Function
    Public Function VerResScoTutteSuperate() As Boolean
        Return TutteSuperate(1)
    End Function
    Public Function VerEquRibTutteSuperate() As Boolean
        Return TutteSuperate(2)
    End Function
    Public Function VerEquSolTutteSuperate() As Boolean
        Return TutteSuperate(3)
    End Function

End Class
