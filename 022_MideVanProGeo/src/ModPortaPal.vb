Imports System.Xml

''' <summary>
''' Portata di un palo singolo (IS PortaPalo): resistenza laterale (metodo beta negli strati
''' granulari e in roccia, alfa negli strati a grana fine con resistenza non drenata) e di punta
''' (Nq di Prandtl con il fattore di profondità di Brinch Hansen, 9 cu), coefficienti parziali delle
''' NTC 2008 secondo la tecnologia del palo, cedimento sotto i carichi quasi permanenti col metodo
''' di Vesic (1977). Sforzi normali negativi di compressione. Unità: cm, daN.
''' </summary>
<Serializable()> _
Public NotInheritable Class ModPortaPal
    Inherits ModModello

    ''' <summary>Verifica da eseguire per un caso.</summary>
    <Serializable()> Public Enum ModTipoVerifica
        ''' <summary>Nessuna verifica (il palo fa solo da appoggio).</summary>
        Carrello = 0
        ''' <summary>Capacità portante.</summary>
        Debole = 1
        ''' <summary>Cedimento sotto i carichi di esercizio.</summary>
        Cedimento = 2
    End Enum

    Private m_d As ModPortaPalDati
    Private m_r As ModPortaPalRisultati

    Public Sub New()
        m_d = New ModPortaPalDati
        m_r = New ModPortaPalRisultati
    End Sub

    Public ReadOnly Property Dati() As ModPortaPalDati
        Get
            Return m_d
        End Get
    End Property
    Public ReadOnly Property Risultati() As ModPortaPalRisultati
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

#Region "Proposte"
    ''' <summary>
    ''' Propone i metodi di calcolo al livello liv (da prudente a spinto): coefficienti K e alfa
    ''' della resistenza laterale secondo la tecnologia, angolo di resistenza degli strati granulari
    ''' dalla prima prova SPT (Peck, Hanson e Thornburn) e, se verifiche, le verifiche dei casi
    ''' (cedimento per i quasi permanenti, capacità portante per gli altri). Falso senza strati.
    ''' </summary>
    Public Function ProponiMetodiCalcolo(ByVal liv As Util.Scala5Valori, ByVal verifiche As Boolean) As Boolean
        If m_d.StrNumero <= 0 Then Return False
        Dim kmin, kmax, amin, amax As Double
        Select Case m_d.PalTipologia
            Case Geo.ModEsecPalo.Trivellato
                kmin = 0.4 : kmax = 0.9 : amin = 0.35 : amax = 0.65
            Case Geo.ModEsecPalo.ElicaContinua
                kmin = 0.6 : kmax = 1.1 : amin = 0.45 : amax = 0.75
            Case Else
                kmin = 0.8 : kmax = 1.5 : amin = 0.7 : amax = 1.0
        End Select
        m_d.McK = Util.CalcolaLivello(kmin, kmax, liv)
        m_d.McAlfa = Util.CalcolaLivello(amin, amax, liv)
        If m_d.SptNumero > 0 Then
            For k As Integer = 0 To m_d.StrNumero - 1
                If Coesivo(k) OrElse m_d.StrTipo(k) = Geo.TipoTerreno.Roccia Then Continue For
                Dim s As Double = 0.0, n As Integer = 0
                For j As Integer = 0 To m_d.sptNumeroDati(0) - 1
                    If m_d.sptZ(0, j) <= m_d.StrZ0(k) AndAlso m_d.sptZ(0, j) >= m_d.StrZ1(k) Then
                        s += m_d.sptN(0, j)
                        n += 1
                    End If
                Next
                If n > 0 Then
                    s /= n
                    m_d.StrFi(k) = Math.Min(27.1 + 0.3 * s - 0.00054 * s * s, 45.0)
                End If
            Next
        End If
        If verifiche Then
            For i As Integer = 0 To m_d.CasNumero - 1
                m_d.CasTipoVerifica(i) = If(m_d.CasQuasiPermanente(i), ModTipoVerifica.Cedimento, ModTipoVerifica.Debole)
            Next
        End If
        Return True
    End Function

    ''' <summary>
    ''' Cerca, da lmin a lmax col passo dato, la lunghezza minima con cui tutte le verifiche sono
    ''' superate e la assegna al palo; falso (lunghezza invariata) se non c'è.
    ''' </summary>
    Public Function ProponiLunghezza(ByVal lmin As Double, ByVal lmax As Double, ByVal passo As Double) As Boolean
        Dim l0 As Double = m_d.PalLunghezza
        If passo <= 0.0 Then Return False
        Dim l As Double = lmin
        While l <= lmax + 0.000001
            m_d.PalLunghezza = l
            If Calcola() AndAlso m_r.VerCapPorTutteSuperate AndAlso m_r.VerCedAmmTutteSuperate Then Return True
            l += passo
        End While
        m_d.PalLunghezza = l0
        Calcola()
        Return False
    End Function
#End Region

#Region "Calcolo"
    ''' <summary>Strato a grana fine con resistenza non drenata (metodo alfa).</summary>
    Private Function Coesivo(ByVal k As Integer) As Boolean
        If m_d.StrTipo(k) = Geo.TipoTerreno.Roccia OrElse m_d.StrSu(k) <= 0.0 Then Return False
        Dim c As GeoClasseTerreno.SUCategoria = m_d.StrClasseTerreno(k).Categoria
        Return c = GeoClasseTerreno.SUCategoria.TerraAGranaFine OrElse c = GeoClasseTerreno.SUCategoria.TerraAltamenteOrganica
    End Function

    ''' <summary>Coefficienti parziali di punta, laterale a compressione e a trazione (NTC 2008, tab. 6.4.II).</summary>
    Private Sub CoefficientiR(ByVal r As Integer, ByRef gb As Double, ByRef gs As Double, ByRef gt As Double)
        Dim infisso As Boolean = (m_d.PalTipologia = Geo.ModEsecPalo.Infisso OrElse m_d.PalTipologia = Geo.ModEsecPalo.Avvitato)
        Dim trivellato As Boolean = (m_d.PalTipologia = Geo.ModEsecPalo.Trivellato OrElse m_d.PalTipologia = Geo.ModEsecPalo.Micropalo)
        Select Case r
            Case 2
                gb = If(infisso, 1.45, If(trivellato, 1.7, 1.6)) : gs = 1.45 : gt = 1.6
            Case 3
                gb = If(infisso, 1.15, If(trivellato, 1.35, 1.3)) : gs = 1.15 : gt = 1.25
            Case Else
                gb = 1.0 : gs = 1.0 : gt = 1.0
        End Select
    End Sub

    ''' <summary>Portate caratteristiche di punta e laterale, e pressione unitaria di punta, con i coefficienti del caso sui parametri.</summary>
    Private Sub Portate(ByVal gfi As Double, ByVal gcu As Double, ByRef qb As Double, ByRef qs As Double, ByRef qbu As Double)
        Dim d As Double = m_d.PalDiametro
        Dim ct As Double = Math.Cos(m_d.PalInclinazione * Math.PI / 180.0)
        Dim zt As Double = m_d.PalP0.y
        Dim zb As Double = zt - m_d.PalLunghezza * ct
        qs = 0.0
        For k As Integer = 0 To m_d.StrNumero - 1
            Dim za As Double = Math.Min(m_d.StrZ0(k), zt), zc As Double = Math.Max(m_d.StrZ1(k), zb)
            If za <= zc Then Continue For
            Dim zm As Double = 0.5 * (za + zc)
            Dim fs As Double
            If Coesivo(k) Then
                fs = m_d.McAlfa * m_d.StrSu(k) / gcu
            Else
                Dim fid As Double = Math.Atan(Math.Tan(m_d.StrFi(k) * Math.PI / 180.0) / gfi)
                fs = m_d.McK * m_d.TensioneVerticale(zm, True) * Math.Tan(m_d.McDeltaSuFi * fid)
            End If
            qs += fs * Math.PI * d * (za - zc) / ct
        Next
        qbu = 0.0
        Dim kb As Integer = m_d.StrIndiceQuota(zb)
        If kb >= 0 Then
            If Coesivo(kb) Then
                qbu = 9.0 * m_d.StrSu(kb) / gcu + m_d.TensioneVerticale(zb, False)
            Else
                Dim fid As Double = Math.Atan(Math.Tan(m_d.StrFi(kb) * Math.PI / 180.0) / gfi) * 180.0 / Math.PI
                Dim nq As Double = Geo.NqPrandtl(fid), dq, dc, dg As Double
                Geo.DBrinchHansen(fid, d, m_d.PalLunghezza * ct, Geo.NcReissner(fid), dq, dc, dg)
                qbu = nq * dq * m_d.TensioneVerticale(zb, True)
            End If
        End If
        qb = qbu * Math.PI * d * d / 4.0
    End Sub

    Public Overrides Function Calcola(ByVal eer As IErrAscoltatoreEsteso) As Boolean
        m_r.Imposta(m_d)
        If m_d.PalDiametro <= 0.0 OrElse m_d.PalLunghezza <= 0.0 Then
            eer.Errore("Il diametro e la lunghezza del palo devono essere positivi.")
            Return False
        End If
        If m_d.StrNumero <= 0 Then
            eer.Errore("La stratigrafia è vuota.")
            Return False
        End If
        Dim ap As Double = Math.PI * m_d.PalDiametro ^ 2 / 4.0
        Dim w As Double = m_d.PalPesoDiVolume * ap * m_d.PalLunghezza
        For i As Integer = 0 To m_d.CasNumero - 1
            Dim qb, qs, qbu, gb, gs, gt As Double
            Portate(m_d.CasGammaFi(i), m_d.CasGammaCu(i), qb, qs, qbu)
            CoefficientiR(m_d.CasInsiemeR(i), gb, gs, gt)
            m_r.PortQtc(i) = qb / gb + qs / gs
            m_r.PortQtt(i) = qs / gt
            For j As Integer = 0 To m_d.CasSolNumero(i) - 1
                Dim n As Double = m_d.CasSolNor(i, j) - If(m_d.CasAggiungiPesoProprio(i), w, 0.0)
                m_r.VerSolNor(i, j) = n
                Select Case m_d.CasTipoVerifica(i)
                    Case ModTipoVerifica.Debole
                        If n < 0.0 Then
                            m_r.VerCapPorFs(i, j) = m_r.PortQtc(i) / -n
                        ElseIf n > 0.0 Then
                            m_r.VerCapPorFs(i, j) = m_r.PortQtt(i) / n
                        End If
                    Case ModTipoVerifica.Cedimento
                        'Vesic: accorciamento del fusto, cedimento di punta e da attrito laterale
                        Dim nc As Double = Math.Max(-n, 0.0)
                        Dim qwb As Double = 0.0, qws As Double = nc
                        If qb + qs > 0.0 Then
                            qwb = nc * qb / (qb + qs)
                            qws = nc - qwb
                        End If
                        Dim cp As Double = If(m_d.PalTipologia = Geo.ModEsecPalo.Infisso, 0.03, 0.09)
                        Dim cs As Double = (0.93 + 0.16 * Math.Sqrt(m_d.PalLunghezza / m_d.PalDiametro)) * cp
                        Dim s As Double = (qwb + 0.5 * qws) * m_d.PalLunghezza / (ap * m_d.PalModEl)
                        If qbu > 0.0 Then s += cp * qwb / (m_d.PalDiametro * qbu) + cs * qws / (m_d.PalLunghezza * qbu)
                        m_r.VerCedimento(i, j) = s
                End Select
            Next
        Next
        m_r.Validi = True
        Return True
    End Function
#End Region

#Region "Relazione"
    ''' <summary>Relazione della portata del palo: completa o (verifica) la sintesi per caso.</summary>
    Public Function CreaRelazione(ByVal ir As Model.IndicazioniRelazione, Optional ByVal verifica As Boolean = False) As RelRelazione
        Dim rel As New RelRelazione
        Dim con As UMisConvenzioni = ir.UMConvenzioni
        If Not m_r.Validi Then Calcola()
        If verifica Then
            Par(rel, "IS PortaPalo - ", Me.Descrizione)
        Else
            Titolo(rel, "Portata del palo singolo", 1)
            If Me.Descrizione.Length > 0 Then Par(rel, Me.Descrizione)
            Par(rel, "Palo ", m_d.PalTipologia.ToString.ToLower, " di diametro ", Mis(con, m_d.PalDiametro, UMisConvenzioni.Tipologia.Lunghezza), _
                " e lunghezza ", Mis(con, m_d.PalLunghezza, UMisConvenzioni.Tipologia.Lunghezza), ", testa alla quota ", Mis(con, m_d.PalP0.y, UMisConvenzioni.Tipologia.Quota), ".")
        End If
        For i As Integer = 0 To m_d.CasNumero - 1
            If m_d.CasTipoVerifica(i) = ModTipoVerifica.Carrello Then Continue For
            Par(rel, String.Format("Caso {0}: {1}. ", i + 1, m_d.CasNome(i)), "Portata di progetto a compressione ", Mis(con, m_r.PortQtc(i), UMisConvenzioni.Tipologia.Forza), _
                ", a trazione ", Mis(con, m_r.PortQtt(i), UMisConvenzioni.Tipologia.Forza), ".")
            For j As Integer = 0 To m_d.CasSolNumero(i) - 1
                If m_d.CasTipoVerifica(i) = ModTipoVerifica.Cedimento Then
                    Par(rel, m_d.CasSolNome(i, j), ": N = ", Mis(con, m_r.VerSolNor(i, j), UMisConvenzioni.Tipologia.Forza), ", cedimento ", _
                        Mis(con, m_r.VerCedimento(i, j), UMisConvenzioni.Tipologia.Lunghezza), If(m_r.VerCedimento(i, j) <= m_d.CedimentoAmmissibile, " (VERIFICATO)", " (NON VERIFICATO)"), ".")
                Else
                    Par(rel, m_d.CasSolNome(i, j), ": N = ", Mis(con, m_r.VerSolNor(i, j), UMisConvenzioni.Tipologia.Forza), ", capacità portante ", Esito(m_r.VerCapPorFs(i, j)), ".")
                End If
            Next
        Next
        If Not verifica Then ir.AssegnaStili(rel)
        Return rel
    End Function
#End Region

    Public Overrides Function Clone() As ModModello
        Dim c As New ModPortaPal
        c.Descrizione = Me.Descrizione
        c.m_d = CType(m_d.Clone, ModPortaPalDati)
        Return c
    End Function

End Class

''' <summary>Risultati di IS PortaPalo per caso e riga di sollecitazioni.</summary>
<Serializable()> _
Public NotInheritable Class ModPortaPalRisultati

    Private m_d As ModPortaPalDati
    Private m_qtc() As Double
    Private m_qtt() As Double
    Private m_nor As New List(Of Double())
    Private m_fs As New List(Of Double())
    Private m_ced As New List(Of Double())
    Private m_val As Boolean

    Friend Sub Imposta(ByVal d As ModPortaPalDati)
        m_d = d
        m_val = False
        ReDim m_qtc(d.CasNumero - 1)
        ReDim m_qtt(d.CasNumero - 1)
        m_nor.Clear()
        m_fs.Clear()
        m_ced.Clear()
        For i As Integer = 0 To d.CasNumero - 1
            Dim n As Integer = d.CasSolNumero(i)
            m_nor.Add(New Double(n - 1) {})
            Dim f(n - 1) As Double
            For j As Integer = 0 To n - 1
                f(j) = Double.PositiveInfinity
            Next
            m_fs.Add(f)
            m_ced.Add(New Double(n - 1) {})
        Next
    End Sub

    Public Property Validi() As Boolean
        Get
            Return m_val
        End Get
        Friend Set(ByVal value As Boolean)
            m_val = value
        End Set
    End Property

    ''' <summary>Portata di progetto a compressione del caso i.</summary>
    Public Property PortQtc(ByVal i As Integer) As Double
        Get
            Return m_qtc(i)
        End Get
        Friend Set(ByVal value As Double)
            m_qtc(i) = value
        End Set
    End Property
    ''' <summary>Portata di progetto a trazione del caso i.</summary>
    Public Property PortQtt(ByVal i As Integer) As Double
        Get
            Return m_qtt(i)
        End Get
        Friend Set(ByVal value As Double)
            m_qtt(i) = value
        End Set
    End Property
    ''' <summary>Sforzo normale di progetto (col peso proprio; negativo di compressione).</summary>
    Public Property VerSolNor(ByVal i As Integer, ByVal j As Integer) As Double
        Get
            Return m_nor(i)(j)
        End Get
        Friend Set(ByVal value As Double)
            m_nor(i)(j) = value
        End Set
    End Property
    ''' <summary>Coefficiente di sicurezza della capacità portante (infinito se la verifica non riguarda la riga).</summary>
    Public Property VerCapPorFs(ByVal i As Integer, ByVal j As Integer) As Double
        Get
            Return m_fs(i)(j)
        End Get
        Friend Set(ByVal value As Double)
            m_fs(i)(j) = value
        End Set
    End Property
    ''' <summary>Cedimento della testa del palo.</summary>
    Public Property VerCedimento(ByVal i As Integer, ByVal j As Integer) As Double
        Get
            Return m_ced(i)(j)
        End Get
        Friend Set(ByVal value As Double)
            m_ced(i)(j) = value
        End Set
    End Property

    Public Function VerCapPorTutteSuperate() As Boolean
        For Each f As Double() In m_fs
            For Each v As Double In f
                If v < 1.0 Then Return False
            Next
        Next
        Return True
    End Function

    Public Function VerCedAmmTutteSuperate() As Boolean
        For Each c As Double() In m_ced
            For Each v As Double In c
                If v > m_d.CedimentoAmmissibile Then Return False
            Next
        Next
        Return True
    End Function

End Class
