Imports System.Xml

''' <summary>
''' Cedimenti di una fondazione superficiale rettangolare su terreni granulari (IS CedoGran): dalla
''' prova SPT col metodo di Burland e Burbidge (1985), dalla prova CPT col metodo di Schmertmann
''' (1978). Per ogni carico verticale dà il cedimento immediato e quello a lungo termine e li
''' confronta con i cedimenti ammissibili. Unità: lunghezze in cm, forze in daN (le formule
''' empiriche sono riportate in m, kPa e mm).
''' </summary>
<Serializable()> _
Public NotInheritable Class ModCedoGran
    Inherits ModModello

    ''' <summary>Metodi di calcolo dei cedimenti.</summary>
    <Serializable()> Public Enum ModMetodo
        Burland = 0
        Schmertmann = 1
        ProvaDiretta = 2
        metBurland = Burland
        metSchmert = Schmertmann
    End Enum

    ''' <summary>Durata del carico (combinazione da cui viene).</summary>
    <Serializable()> Public Enum DurataCarico
        Rara = 0
        Frequente = 1
        QuasiPermanente = 2
    End Enum

    ' conversioni dalle unità del modello a quelle delle formule
    Private Const KPA_DA_DAN_CM2 As Double = 100.0
    Private Const M_DA_CM As Double = 0.01
    Private Const CM_DA_MM As Double = 0.1

    Private m_d As ModCedoGranDati
    Private m_r As ModCedoGranRisultati

    Public Sub New()
        m_d = New ModCedoGranDati
        m_r = New ModCedoGranRisultati
    End Sub

    Public ReadOnly Property Dati() As ModCedoGranDati
        Get
            Return m_d
        End Get
    End Property
    Public ReadOnly Property Risultati() As ModCedoGranRisultati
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

#Region "Calcolo"
    Public Overrides Function Calcola(ByVal eer As IErrAscoltatoreEsteso) As Boolean
        m_r.Imposta(m_d)
        If m_d.FonRetBase <= 0.0 OrElse m_d.FonRetLunghezza <= 0.0 Then
            eer.Errore("La base e la lunghezza della fondazione devono essere positive.")
            Return False
        End If
        If m_d.NumeroMetodiAttivi <= 0 Then
            eer.Errore("Nessun metodo di calcolo dei cedimenti è attivo.")
            Return False
        End If
        If m_d.UsaMetodo(ModMetodo.Burland) AndAlso m_d.SptNum < 1 Then
            eer.Errore("Il metodo di Burland e Burbidge richiede una prova SPT.")
            Return False
        End If
        If m_d.UsaMetodo(ModMetodo.Schmertmann) AndAlso m_d.CptNum < 1 Then
            eer.Errore("Il metodo di Schmertmann richiede una prova CPT.")
            Return False
        End If
        For i As Integer = 0 To m_d.SolNumero - 1
            If m_d.UsaMetodo(ModMetodo.Burland) Then CalcolaBurland(i)
            If m_d.UsaMetodo(ModMetodo.Schmertmann) Then CalcolaSchmertmann(i)
        Next
        m_r.Validi = True
        Return True
    End Function

    ''' <summary>Pressione lorda sul piano di posa e tensione verticale efficace alla sua quota.</summary>
    Private Sub Pressioni(ByVal i As Integer, ByRef q As Double, ByRef sv0 As Double)
        q = m_d.SolN(i) / (m_d.FonRetBase * m_d.FonRetLunghezza)
        sv0 = m_d.TensioneVerticale(m_d.FonZ0, True)
    End Sub

    ''' <summary>
    ''' Burland e Burbidge: s = fs fh ft [q' - 2/3 s'v0] B^0.7 Ic (s'v0 B^0.7 Ic/3 se q' non supera
    ''' s'v0), con Ic = 1.71/N^1.4 e N medio nella profondità d'influenza zi = B^0.763.
    ''' </summary>
    Private Sub CalcolaBurland(ByVal i As Integer)
        Dim q, sv0 As Double
        Pressioni(i, q, sv0)
        Dim bm As Double = m_d.FonRetBase * M_DA_CM
        Dim lb As Double = m_d.FonRetLunghezza / m_d.FonRetBase
        Dim zi As Double = Math.Pow(bm, 0.763) / M_DA_CM
        Dim estesa As Boolean
        Dim n As Double = MediaProva(m_d.SptNum, Function(k As Integer) m_d.SptZ(k), Function(k As Integer) BurlandN(k), m_d.FonZ0, m_d.FonZ0 - zi, estesa)
        If estesa Then m_r.Interpolati(ModMetodo.Burland) = True
        Dim ic As Double = 1.71 / Math.Pow(Math.Max(n, 1.0), 1.4)
        Dim qk As Double = q * KPA_DA_DAN_CM2, sk As Double = sv0 * KPA_DA_DAN_CM2
        Dim smm As Double
        If qk <= sk Then
            smm = qk * Math.Pow(bm, 0.7) * ic / 3.0
        Else
            smm = (qk - 2.0 / 3.0 * sk) * Math.Pow(bm, 0.7) * ic
        End If
        If m_d.MetBurApplicaFs Then smm *= Math.Pow(1.25 * lb / (lb + 0.25), 2)
        If m_d.MetBurApplicaFh AndAlso m_d.MetBurApplicaFhHcomp > 0.0 AndAlso m_d.MetBurApplicaFhHcomp < zi Then
            Dim r As Double = m_d.MetBurApplicaFhHcomp / zi
            smm *= r * (2.0 - r)
        End If
        Dim ft As Double = 1.0
        If m_d.MetBurApplicaFt Then
            Dim r3 As Double = If(m_d.MetBurCarichiCiclici, 0.7, 0.3)
            Dim rt As Double = If(m_d.MetBurCarichiCiclici, 0.8, 0.2)
            ft = 1.0 + r3 + rt * Math.Log10(Math.Max(m_d.MetBurApplicaFtAnni, 3.0) / 3.0)
        End If
        m_r.Imposta(ModMetodo.Burland, i, smm * CM_DA_MM, smm * ft * CM_DA_MM)
    End Sub

    ''' <summary>N della lettura k, con la correzione di Terzaghi e Peck (N > 15, sotto falda) se chiesta.</summary>
    Private Function BurlandN(ByVal k As Integer) As Double
        Dim n As Double = m_d.SptN(k)
        If m_d.MetBurApplicaTerzaghiPeck AndAlso n > 15.0 AndAlso m_d.QuotaFalda(m_d.SptZ(k)) >= m_d.SptZ(k) Then n = 15.0 + 0.5 * (n - 15.0)
        Return n
    End Function

    ''' <summary>
    ''' Schmertmann: s = C1 C2 dp Somma(Iz/E dz) fino a 2B (fondazione quadrata) o 4B (nastro),
    ''' con E = 2.5 qc (3.5 qc per il nastro), Iz di picco 0.5 + 0.1 radq(dp/s'vp), C1 = 1 - 0.5
    ''' s'v0/dp e C2 = 1 + 0.2 log10(t/0.1). Negli strati sovraconsolidati la deformazione è divisa
    ''' per MetSchRiduzioneOC.
    ''' </summary>
    Private Sub CalcolaSchmertmann(ByVal i As Integer)
        Dim q, sv0 As Double
        Pressioni(i, q, sv0)
        Dim b As Double = m_d.FonRetBase
        Dim lb As Double = Math.Min(Math.Max(m_d.FonRetLunghezza / b, 1.0), 10.0)
        Dim t As Double = (lb - 1.0) / 9.0
        Dim dp As Double = q - sv0
        If dp <= 0.0 Then
            m_r.Imposta(ModMetodo.Schmertmann, i, 0.0, 0.0)
            Return
        End If
        Dim zp As Double = b * (0.5 + 0.5 * t)
        Dim zmax As Double = b * (2.0 + 2.0 * t)
        Dim iz0 As Double = 0.1 + 0.1 * t
        Dim izp As Double = 0.5 + 0.1 * Math.Sqrt(dp / Math.Max(m_d.TensioneVerticale(m_d.FonZ0 - zp, True), 0.000001))
        Dim ke As Double = 2.5 + t
        Dim passo As Double = If(m_d.MetSchPasso > 0.0, m_d.MetSchPasso, zmax / 20.0)
        Dim somma As Double = 0.0
        Dim estesa As Boolean
        Dim z As Double = 0.5 * passo
        While z < zmax
            Dim dz As Double = Math.Min(passo, zmax - (z - 0.5 * passo))
            Dim iz As Double = If(z <= zp, iz0 + (izp - iz0) * z / zp, izp * (zmax - z) / (zmax - zp))
            Dim qc As Double = ValoreProva(m_d.CptNum, Function(k As Integer) m_d.CptZ(k), Function(k As Integer) m_d.CptQc(k), m_d.FonZ0 - z, estesa)
            If estesa Then m_r.Interpolati(ModMetodo.Schmertmann) = True
            If qc > 0.0 Then
                Dim eps As Double = iz / (ke * qc) * dz
                Dim k As Integer = m_d.StrIndiceQuota(m_d.FonZ0 - z)
                If k >= 0 AndAlso m_d.StrOCR(k) > 1.0 AndAlso m_d.MetSchRiduzioneOC > 0.0 Then eps /= m_d.MetSchRiduzioneOC
                somma += eps
            End If
            z += passo
        End While
        Dim c1 As Double = Math.Max(1.0 - 0.5 * sv0 / dp, 0.5)
        Dim c2 As Double = 1.0
        If m_d.MetSchApplicaC2 Then c2 = 1.0 + 0.2 * Math.Log10(Math.Max(m_d.MetSchApplicaC2Anni, 0.1) / 0.1)
        m_r.Imposta(ModMetodo.Schmertmann, i, c1 * dp * somma, c1 * c2 * dp * somma)
    End Sub

    ''' <summary>
    ''' Valore della prova alla quota z: interpolato tra le letture (InterpolaDatiProve) o quello
    ''' della lettura soprastante; oltre le letture si usa la più vicina ed estesa diventa vero.
    ''' </summary>
    Private Function ValoreProva(ByVal num As Integer, ByVal qz As Func(Of Integer, Double), ByVal qv As Func(Of Integer, Double), _
                                 ByVal z As Double, ByRef estesa As Boolean) As Double
        estesa = False
        If num <= 0 Then Return 0.0
        Dim ia As Integer = -1, ib As Integer = -1
        For k As Integer = 0 To num - 1
            If qz(k) >= z AndAlso (ia < 0 OrElse qz(k) < qz(ia)) Then ia = k
            If qz(k) <= z AndAlso (ib < 0 OrElse qz(k) > qz(ib)) Then ib = k
        Next
        If ia < 0 Then
            estesa = True
            Return qv(ib)
        End If
        If ib < 0 Then
            estesa = True
            Return qv(ia)
        End If
        If Not m_d.InterpolaDatiProve OrElse ia = ib OrElse qz(ia) = qz(ib) Then Return qv(ia)
        Return qv(ia) + (qv(ib) - qv(ia)) * (qz(ia) - z) / (qz(ia) - qz(ib))
    End Function

    ''' <summary>Media del valore della prova tra le quote z0 e z1 (z0 sopra z1).</summary>
    Private Function MediaProva(ByVal num As Integer, ByVal qz As Func(Of Integer, Double), ByVal qv As Func(Of Integer, Double), _
                                ByVal z0 As Double, ByVal z1 As Double, ByRef estesa As Boolean) As Double
        Const NP As Integer = 20
        Dim s As Double = 0.0
        Dim e As Boolean
        estesa = False
        For k As Integer = 0 To NP - 1
            s += ValoreProva(num, qz, qv, z0 - (z0 - z1) * (k + 0.5) / NP, e)
            estesa = estesa OrElse e
        Next
        Return s / NP
    End Function
#End Region

#Region "Relazione"
    ''' <summary>Relazione dei cedimenti: completa o (verifica) la sola sintesi per carico.</summary>
    Public Function CreaRelazione(ByVal ir As Model.IndicazioniRelazione, Optional ByVal verifica As Boolean = False) As RelRelazione
        Dim rel As New RelRelazione
        Dim con As UMisConvenzioni = ir.UMConvenzioni
        If Not m_r.Validi Then Calcola()
        If Not verifica Then
            Titolo(rel, "Cedimenti della fondazione superficiale", 1)
            If Me.Descrizione.Length > 0 Then Par(rel, Me.Descrizione)
            Par(rel, "Fondazione di base ", Mis(con, m_d.FonRetBase, UMisConvenzioni.Tipologia.Lunghezza), " e lunghezza ", _
                Mis(con, m_d.FonRetLunghezza, UMisConvenzioni.Tipologia.Lunghezza), ", piano di posa alla quota ", Mis(con, m_d.FonZ0, UMisConvenzioni.Tipologia.Quota), ".")
            Par(rel, "Cedimenti ammissibili: immediato ", Mis(con, m_d.CedimentoImmMax, UMisConvenzioni.Tipologia.Lunghezza), _
                ", a lungo termine ", Mis(con, m_d.CedimentoLunTerMax, UMisConvenzioni.Tipologia.Lunghezza), ".")
        Else
            Par(rel, "IS CedoGran - ", Me.Descrizione)
        End If
        For i As Integer = 0 To m_d.SolNumero - 1
            For Each m As ModMetodo In New ModMetodo() {ModMetodo.Burland, ModMetodo.Schmertmann}
                If Not m_d.UsaMetodo(m) Then Continue For
                Dim ci, cl, vl As Double
                ci = m_r.CedimentoImm(m, i)
                m_r.CedimentoLunTer(m, i, cl, vl)
                Par(rel, String.Format("{0} ({1}), metodo di {2}: ", m_d.SolNome(i), Mis(con, m_d.SolN(i), UMisConvenzioni.Tipologia.Forza), _
                    If(m = ModMetodo.Burland, "Burland e Burbidge", "Schmertmann")), "cedimento immediato ", Mis(con, ci, UMisConvenzioni.Tipologia.Lunghezza), _
                    ", a lungo termine ", Mis(con, cl, UMisConvenzioni.Tipologia.Lunghezza), ".")
            Next
        Next
        Par(rel, "Cedimenti immediati: ", If(m_r.VerCedImmTutteSuperate, "VERIFICATO", "NON VERIFICATO"), _
            "; cedimenti a lungo termine: ", If(m_r.VerCedLunTerTutteSuperate, "VERIFICATO", "NON VERIFICATO"), ".")
        If Not verifica Then ir.AssegnaStili(rel)
        Return rel
    End Function
#End Region

    Public Overrides Function Clone() As ModModello
        Dim c As New ModCedoGran
        c.Descrizione = Me.Descrizione
        c.m_d = CType(m_d.Clone, ModCedoGranDati)
        Return c
    End Function

End Class

''' <summary>Cedimenti calcolati da IS CedoGran, per metodo e carico.</summary>
<Serializable()> _
Public NotInheritable Class ModCedoGranRisultati

    Private m_imm(2)() As Double
    Private m_lun(2)() As Double
    Private m_int(2) As Boolean
    Private m_d As ModCedoGranDati
    Private m_val As Boolean

    Friend Sub Imposta(ByVal d As ModCedoGranDati)
        m_d = d
        m_val = False
        For m As Integer = 0 To 2
            ReDim m_imm(m)(d.SolNumero - 1)
            ReDim m_lun(m)(d.SolNumero - 1)
            m_int(m) = False
        Next
    End Sub

    Friend Sub Imposta(ByVal m As ModCedoGran.ModMetodo, ByVal i As Integer, ByVal imm As Double, ByVal lun As Double)
        m_imm(m)(i) = imm
        m_lun(m)(i) = lun
    End Sub

    Friend Property Interpolati(ByVal m As ModCedoGran.ModMetodo) As Boolean
        Get
            Return m_int(m)
        End Get
        Set(ByVal value As Boolean)
            m_int(m) = value
        End Set
    End Property

    Public Property Validi() As Boolean
        Get
            Return m_val
        End Get
        Friend Set(ByVal value As Boolean)
            m_val = value
        End Set
    End Property

    ''' <summary>Cedimento immediato del carico i col metodo m.</summary>
    Public Function CedimentoImm(ByVal m As ModCedoGran.ModMetodo, ByVal i As Integer) As Double
        Return m_imm(m)(i)
    End Function

    ''' <summary>Cedimento a lungo termine (ced) e sua variazione dall'immediato (var) del carico i col metodo m.</summary>
    Public Sub CedimentoLunTer(ByVal m As ModCedoGran.ModMetodo, ByVal i As Integer, ByRef ced As Double, ByRef var As Double)
        ced = m_lun(m)(i)
        var = m_lun(m)(i) - m_imm(m)(i)
    End Sub

    ''' <summary>Vero se col metodo m i dati della prova sono stati estesi oltre le letture per coprire la zona d'influenza.</summary>
    Public Function CedDatiInterpolati(ByVal m As ModCedoGran.ModMetodo) As Boolean
        Return m_int(m)
    End Function

    ''' <summary>
    ''' Vero se (con le verifiche SLE) i cedimenti immediati dei carichi rari e frequenti non
    ''' superano il cedimento immediato ammissibile, con ogni metodo attivo.
    ''' </summary>
    Public Function VerCedImmTutteSuperate() As Boolean
        Return Superate(ModCedoGranDati.ModTipoVerifica.SLE, m_imm, m_d.CedimentoImmMax, ModCedoGran.DurataCarico.QuasiPermanente)
    End Function

    ''' <summary>
    ''' Vero se (con le verifiche SLU) i cedimenti a lungo termine dei carichi frequenti e quasi
    ''' permanenti non superano quello ammissibile, con ogni metodo attivo.
    ''' </summary>
    Public Function VerCedLunTerTutteSuperate() As Boolean
        Return Superate(ModCedoGranDati.ModTipoVerifica.SLU, m_lun, m_d.CedimentoLunTerMax, ModCedoGran.DurataCarico.Rara)
    End Function

    Private Function Superate(ByVal tv As ModCedoGranDati.ModTipoVerifica, ByVal c()() As Double, ByVal cmax As Double, ByVal escluso As ModCedoGran.DurataCarico) As Boolean
        If m_d Is Nothing OrElse (m_d.TipoVerifica And tv) = 0 Then Return True
        For m As Integer = 0 To 1
            If Not m_d.UsaMetodo(CType(m, ModCedoGran.ModMetodo)) Then Continue For
            For i As Integer = 0 To m_d.SolNumero - 1
                If m_d.SolDurata(i) <> escluso AndAlso c(m)(i) > cmax Then Return False
            Next
        Next
        Return True
    End Function

End Class
