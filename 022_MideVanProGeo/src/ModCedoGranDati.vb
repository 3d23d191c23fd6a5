Imports System.Xml

''' <summary>
''' Dati di IS CedoGran: fondazione rettangolare (piano di posa alla quota FonZ0), stratigrafia e
''' falde, prove SPT e CPT (quote e valori), carichi verticali con la loro durata, cedimenti
''' ammissibili, verifiche e metodi di calcolo con le loro opzioni.
''' </summary>
<Serializable()> _
Public NotInheritable Class ModCedoGranDati
    Inherits ModDatiStrati

    ''' <summary>Verifiche da eseguire (combinabili): SLE sui cedimenti immediati, SLU su quelli a lungo termine.</summary>
    <Flags()> <Serializable()> Public Enum ModTipoVerifica
        ''' <summary>
        ''' With None, the results class reports both the immediate and the long-term check as
        ''' verified without looking at any settlement, because no flag bit matches.
        ''' </summary>
        None = 0
        ''' <summary>
        ''' SLE gates the immediate-settlement check and SLU the long-term one; setting both (value
        ''' 3) runs both checks.
        ''' </summary>
        SLE = 1
        SLU = 2
    End Enum

    ''' <summary>
    ''' Holds every scalar setting in one object, so Clone and the XML routines handle it as a unit
    ''' through XmlCampi; the initializers are the values a new data set starts with.
    ''' </summary>
    <Serializable()> _
    Private NotInheritable Class Generali
        Public FonX0 As Double = 0.0
        Public FonZ0 As Double = 0.0
        ''' <summary>
        ''' A new foundation is square, 200 by 200 cm, so Burland's shape factor starts at
        ''' (1.25·1/1.25)² = 1 and Schmertmann's t = (1 − 1)/9 starts at 0.
        ''' </summary>
        Public FonRetBase As Double = 200.0
        Public FonRetLunghezza As Double = 200.0
        Public FonAltezza As Double = 60.0
        Public FonForma As G2d.Forma = G2d.Forma.Rettangolare
        ''' <summary>
        ''' Allowed settlements in cm; the checks fail only when a settlement is strictly greater,
        ''' so one exactly equal to the limit passes.
        ''' </summary>
        Public CedimentoImmMax As Double = 2.5
        Public CedimentoLunTerMax As Double = 5.0
        Public InterpolaDatiProve As Boolean = True
        ''' <summary>
        ''' By default only the immediate check runs; the long-term check reports verified until SLU
        ''' is added.
        ''' </summary>
        Public TipoVerifica As ModTipoVerifica = ModTipoVerifica.SLE
        ''' <summary>
        ''' Only Burland is on by default; Calcola stops unless at least one flag is true, and with
        ''' Burland on it also needs at least one SPT reading.
        ''' </summary>
        Public UsaBurland As Boolean = True
        Public UsaSchmertmann As Boolean = False
        Public UsaProvaDiretta As Boolean = False
        ''' <summary>
        ''' fh acts only when this flag is on and MetBurApplicaFhHcomp lies strictly between 0 and
        ''' the influence depth zi; a thickness of half zi gives r = 0.5 and multiplies the
        ''' settlement by 0.5·1.5 = 0.75.
        ''' </summary>
        Public MetBurApplicaFh As Boolean = False
        Public MetBurApplicaFhHcomp As Double = 0.0
        Public MetBurApplicaFs As Boolean = True
        ''' <summary>
        ''' With 30 years and static loads ft = 1 + 0.3 + 0.2·log10(30/3) = 1.5; a time below 3
        ''' years is raised to 3, giving ft = 1.3.
        ''' </summary>
        Public MetBurApplicaFt As Boolean = True
        Public MetBurApplicaFtAnni As Double = 30.0
        ''' <summary>
        ''' When the water table is at or above the reading's elevation, an N above 15 becomes 15 +
        ''' (N − 15)/2, so 25 becomes 20.
        ''' </summary>
        Public MetBurApplicaTerzaghiPeck As Boolean = False
        ''' <summary>
        ''' Switches the ft constants to R3 = 0.7 and Rt = 0.8, so 30 years gives ft = 1 + 0.7 + 0.8
        ''' = 2.5.
        ''' </summary>
        Public MetBurCarichiCiclici As Boolean = False
        ''' <summary>
        ''' C2 = 1 + 0.2·log10(30/0.1) ≈ 1.50 at the default 30 years; a time below 0.1 is raised to
        ''' 0.1, giving C2 = 1.
        ''' </summary>
        Public MetSchApplicaC2 As Boolean = True
        Public MetSchApplicaC2Anni As Double = 30.0
        ''' <summary>
        ''' Strain in a layer whose OCR exceeds 1 is divided by this value, halving it at the
        ''' default 2; zero or a negative value leaves the strain unchanged.
        ''' </summary>
        Public MetSchRiduzioneOC As Double = 2.0
        ''' <summary>
        ''' Integration step in cm; zero or a negative value makes Schmertmann use zmax/20. For the
        ''' default 200 cm square base, zmax = 400 cm, covered in 40 steps of 10.
        ''' </summary>
        Public MetSchPasso As Double = 10.0
    End Class

    ''' <summary>
    ''' One test reading: Z is its elevation and V is the SPT N or the CPT qc, depending on which
    ''' list holds it.
    ''' </summary>
    <Serializable()> _
    Friend NotInheritable Class Lettura
        Public Z As Double
        Public V As Double
    End Class

    ''' <summary>
    ''' A new load starts as QuasiPermanente, which the immediate check skips, so it must be set to
    ''' Rara or Frequente before its immediate settlement is checked.
    ''' </summary>
    <Serializable()> _
    Friend NotInheritable Class Carico
        Public Nome As String = String.Empty
        ''' <summary>
        ''' Calcola divides this force by base times length to get the bearing pressure.
        ''' </summary>
        Public N As Double
        Public Durata As ModCedoGran.DurataCarico = ModCedoGran.DurataCarico.QuasiPermanente
    End Class

    ''' <summary>
    ''' Each list is addressed by the index used in the Spt, Cpt and Sol properties; readings need
    ''' not be sorted by elevation, because ValoreProva scans all of them.
    ''' </summary>
    Private m_g As New Generali
    Private m_spt As New List(Of Lettura)
    Private m_cpt As New List(Of Lettura)
    Private m_sol As New List(Of Carico)

#Region "Fondazione e verifiche"
    Public Property FonX0() As Double
        Get
            Return m_g.FonX0
        End Get
        Set(ByVal value As Double)
            m_g.FonX0 = value
        End Set
    End Property
    ''' <summary>Quota del piano di posa.</summary>
    Public Property FonZ0() As Double
        Get
            ' Both methods take influence depths downward from this elevation, as FonZ0 minus a
            ' depth.
            Return m_g.FonZ0
        End Get
        Set(ByVal value As Double)
            m_g.FonZ0 = value
        End Set
    End Property
    ''' <summary>
    ''' B sets Burland's influence depth B^0.763 (B in metres) and Schmertmann's peak depth and
    ''' integration limit, which are multiples of B.
    ''' </summary>
    Public Property FonRetBase() As Double
        Get
            Return m_g.FonRetBase
        End Get
        Set(ByVal value As Double)
            Controlla(value > 0.0, "La base della fondazione deve essere positiva.")
            m_g.FonRetBase = value
        End Set
    End Property
    ''' <summary>
    ''' Length over base gives L/B; Schmertmann clamps it to 1–10, so a length shorter than the base
    ''' is treated as square.
    ''' </summary>
    Public Property FonRetLunghezza() As Double
        Get
            Return m_g.FonRetLunghezza
        End Get
        Set(ByVal value As Double)
            Controlla(value > 0.0, "La lunghezza della fondazione deve essere positiva.")
            m_g.FonRetLunghezza = value
        End Set
    End Property
    Public Property FonAltezza() As Double
        Get
            Return m_g.FonAltezza
        End Get
        Set(ByVal value As Double)
            m_g.FonAltezza = value
        End Set
    End Property
    Public Property FonForma() As G2d.Forma
        Get
            Return m_g.FonForma
        End Get
        Set(ByVal value As G2d.Forma)
            m_g.FonForma = value
        End Set
    End Property
    Public Property CedimentoImmMax() As Double
        Get
            Return m_g.CedimentoImmMax
        End Get
        Set(ByVal value As Double)
            m_g.CedimentoImmMax = value
        End Set
    End Property
    Public Property CedimentoLunTerMax() As Double
        Get
            Return m_g.CedimentoLunTerMax
        End Get
        Set(ByVal value As Double)
            m_g.CedimentoLunTerMax = value
        End Set
    End Property
    ''' <summary>Interpola linearmente i valori delle prove tra le letture (altrimenti vale la lettura soprastante).</summary>
    Public Property InterpolaDatiProve() As Boolean
        Get
            Return m_g.InterpolaDatiProve
        End Get
        Set(ByVal value As Boolean)
            m_g.InterpolaDatiProve = value
        End Set
    End Property
    Public Property TipoVerifica() As ModTipoVerifica
        Get
            Return m_g.TipoVerifica
        End Get
        Set(ByVal value As ModTipoVerifica)
            m_g.TipoVerifica = value
        End Set
    End Property
#End Region

#Region "Metodi"
    ''' <summary>
    ''' Any value other than Burland or Schmertmann, ProvaDiretta included, reads and writes the
    ''' ProvaDiretta flag; the aliases metBurland and metSchmert share values 0 and 1 and map to the
    ''' same flags.
    ''' </summary>
    Public Property UsaMetodo(ByVal m As ModCedoGran.ModMetodo) As Boolean
        Get
            Select Case m
                Case ModCedoGran.ModMetodo.Burland : Return m_g.UsaBurland
                Case ModCedoGran.ModMetodo.Schmertmann : Return m_g.UsaSchmertmann
                Case Else : Return m_g.UsaProvaDiretta
            End Select
        End Get
        Set(ByVal value As Boolean)
            Select Case m
                Case ModCedoGran.ModMetodo.Burland : m_g.UsaBurland = value
                Case ModCedoGran.ModMetodo.Schmertmann : m_g.UsaSchmertmann = value
                Case Else : m_g.UsaProvaDiretta = value
            End Select
        End Set
    End Property
    ''' <summary>Attiva il solo metodo m.</summary>
    Public Sub UsaMetodoSolo(ByVal m As ModCedoGran.ModMetodo)
        ' GetValues also yields the aliases, but they equal Burland and Schmertmann, so the test k
        ' = m gives them the same answer and the flags end up consistent.
        For Each k As ModCedoGran.ModMetodo In [Enum].GetValues(GetType(ModCedoGran.ModMetodo))
            UsaMetodo(k) = (k = m)
        Next
    End Sub
    ''' <summary>
    ''' Ranges from 0 to 3; Calcola stops with an error at 0.
    ''' </summary>
    Public Function NumeroMetodiAttivi() As Integer
        Return If(m_g.UsaBurland, 1, 0) + If(m_g.UsaSchmertmann, 1, 0) + If(m_g.UsaProvaDiretta, 1, 0)
    End Function
    Public Property MetBurApplicaFh() As Boolean
        Get
            Return m_g.MetBurApplicaFh
        End Get
        Set(ByVal value As Boolean)
            m_g.MetBurApplicaFh = value
        End Set
    End Property
    ''' <summary>Spessore dello strato compressibile per il fattore fh.</summary>
    Public Property MetBurApplicaFhHcomp() As Double
        Get
            Return m_g.MetBurApplicaFhHcomp
        End Get
        Set(ByVal value As Double)
            m_g.MetBurApplicaFhHcomp = value
        End Set
    End Property
    Public Property MetBurApplicaFs() As Boolean
        Get
            Return m_g.MetBurApplicaFs
        End Get
        Set(ByVal value As Boolean)
            m_g.MetBurApplicaFs = value
        End Set
    End Property
    Public Property MetBurApplicaFt() As Boolean
        Get
            Return m_g.MetBurApplicaFt
        End Get
        Set(ByVal value As Boolean)
            m_g.MetBurApplicaFt = value
        End Set
    End Property
    Public Property MetBurApplicaFtAnni() As Double
        Get
            Return m_g.MetBurApplicaFtAnni
        End Get
        Set(ByVal value As Double)
            m_g.MetBurApplicaFtAnni = value
        End Set
    End Property
    Public Property MetBurApplicaTerzaghiPeck() As Boolean
        Get
            Return m_g.MetBurApplicaTerzaghiPeck
        End Get
        Set(ByVal value As Boolean)
            m_g.MetBurApplicaTerzaghiPeck = value
        End Set
    End Property
    Public Property MetBurCarichiCiclici() As Boolean
        Get
            Return m_g.MetBurCarichiCiclici
        End Get
        Set(ByVal value As Boolean)
            m_g.MetBurCarichiCiclici = value
        End Set
    End Property
    Public Property MetSchApplicaC2() As Boolean
        Get
            Return m_g.MetSchApplicaC2
        End Get
        Set(ByVal value As Boolean)
            m_g.MetSchApplicaC2 = value
        End Set
    End Property
    Public Property MetSchApplicaC2Anni() As Double
        Get
            Return m_g.MetSchApplicaC2Anni
        End Get
        Set(ByVal value As Double)
            m_g.MetSchApplicaC2Anni = value
        End Set
    End Property
    Public Property MetSchRiduzioneOC() As Double
        Get
            Return m_g.MetSchRiduzioneOC
        End Get
        Set(ByVal value As Double)
            m_g.MetSchRiduzioneOC = value
        End Set
    End Property
    ''' <summary>Passo dell'integrazione delle deformazioni.</summary>
    Public Property MetSchPasso() As Double
        Get
            Return m_g.MetSchPasso
        End Get
        Set(ByVal value As Double)
            m_g.MetSchPasso = value
        End Set
    End Property
#End Region

#Region "Prove"
    ''' <summary>
    ''' Trims from the end or appends blank readings (Z and V zero) until the count is n; a negative
    ''' n empties the list, and readings below index n are kept.
    ''' </summary>
    Private Shared Sub Dimensiona(ByVal l As List(Of Lettura), ByVal n As Integer)
        While l.Count > Math.Max(n, 0)
            l.RemoveAt(l.Count - 1)
        End While
        While l.Count < n
            l.Add(New Lettura)
        End While
    End Sub
    ''' <summary>
    ''' With a single reading ValoreProva returns its value at every depth, flagging as extended any
    ''' depth that is not at that reading.
    ''' </summary>
    Public Property SptNum() As Integer
        Get
            Return m_spt.Count
        End Get
        Set(ByVal value As Integer)
            Dimensiona(m_spt, value)
        End Set
    End Property
    ''' <summary>
    ''' The index passes straight to the list, so one outside 0 to SptNum − 1 throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Public Property SptZ(ByVal i As Integer) As Double
        Get
            Return m_spt(i).Z
        End Get
        Set(ByVal value As Double)
            m_spt(i).Z = value
        End Set
    End Property
    Public Property SptN(ByVal i As Integer) As Double
        Get
            Return m_spt(i).V
        End Get
        Set(ByVal value As Double)
            m_spt(i).V = value
        End Set
    End Property
    ''' <summary>Sostituisce le letture SPT con quelle della prova p.</summary>
    Public Sub SptCopiaDatiCtl(ByVal p As CtlProvaSpt)
        ' Clearing first makes the copy replace the readings rather than append to them.
        m_spt.Clear()
        For i As Integer = 0 To p.SptNumero - 1
            Dim l As New Lettura
            l.Z = p.Dato(i).z
            l.V = p.Dato(i).Nspt
            m_spt.Add(l)
        Next
    End Sub
    Public Property CptNum() As Integer
        Get
            Return m_cpt.Count
        End Get
        Set(ByVal value As Integer)
            Dimensiona(m_cpt, value)
        End Set
    End Property
    Public Property CptZ(ByVal i As Integer) As Double
        Get
            Return m_cpt(i).Z
        End Get
        Set(ByVal value As Double)
            m_cpt(i).Z = value
        End Set
    End Property
    Public Property CptQc(ByVal i As Integer) As Double
        Get
            Return m_cpt(i).V
        End Get
        Set(ByVal value As Double)
            m_cpt(i).V = value
        End Set
    End Property
    ''' <summary>Sostituisce le letture CPT con quelle della prova p.</summary>
    Public Sub CptCopiaDatiCtl(ByVal p As CtlProvaCpt)
        m_cpt.Clear()
        For i As Integer = 0 To p.CptNumero - 1
            Dim l As New Lettura
            l.Z = p.Dato(i).z
            l.V = p.Dato(i).Qc
            m_cpt.Add(l)
        Next
    End Sub
#End Region

#Region "Carichi"
    ''' <summary>
    ''' Calcola sizes the result arrays from this count, so after a change the results match the new
    ''' loads only once Calcola runs again.
    ''' </summary>
    Public Property SolNumero() As Integer
        Get
            Return m_sol.Count
        End Get
        Set(ByVal value As Integer)
            While m_sol.Count > Math.Max(value, 0)
                m_sol.RemoveAt(m_sol.Count - 1)
            End While
            While m_sol.Count < value
                m_sol.Add(New Carico)
            End While
        End Set
    End Property
    ''' <summary>Accoda un carico verticale n.</summary>
    Public Sub SolAggiungi(ByVal n As Double)
        ' The new load keeps the default empty name and the QuasiPermanente duration.
        Dim c As New Carico
        c.N = n
        m_sol.Add(c)
    End Sub
    Public Property SolN(ByVal i As Integer) As Double
        Get
            Return m_sol(i).N
        End Get
        Set(ByVal value As Double)
            m_sol(i).N = value
        End Set
    End Property
    Public Property SolNome(ByVal i As Integer) As String
        Get
            Return m_sol(i).Nome
        End Get
        Set(ByVal value As String)
            ' Nothing is stored as an empty string, so the report never formats a null name.
            m_sol(i).Nome = If(value, String.Empty)
        End Set
    End Property
    ''' <summary>
    ''' The immediate check skips QuasiPermanente loads and the long-term check skips Rara ones;
    ''' Frequente loads enter both.
    ''' </summary>
    Public Property SolDurata(ByVal i As Integer) As ModCedoGran.DurataCarico
        Get
            Return m_sol(i).Durata
        End Get
        Set(ByVal value As ModCedoGran.DurataCarico)
            m_sol(i).Durata = value
        End Set
    End Property
#End Region

#Region "Copia e XML"
    ''' <summary>
    ''' The clone gets its own lists, filled by XmlCampi.Copia for each reading and load, with the
    ''' strata set through CopiaStrati.
    ''' </summary>
    Public Overrides Function Clone() As ModDati
        Dim d As New ModCedoGranDati
        CopiaStrati(d)
        d.m_g = XmlCampi.Copia(m_g)
        For Each l As Lettura In m_spt
            d.m_spt.Add(XmlCampi.Copia(l))
        Next
        For Each l As Lettura In m_cpt
            d.m_cpt.Add(XmlCampi.Copia(l))
        Next
        For Each c As Carico In m_sol
            d.m_sol.Add(XmlCampi.Copia(c))
        Next
        Return d
    End Function

    ''' <summary>
    ''' Opens the element with the Generali fields, then writes the strata and one Spt, Cpt or
    ''' Carico child per item in list order; WriteEndElement closes the element opened here.
    ''' </summary>
    Public Overrides Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String)
        XmlCampi.ApriElemento(wrt, ns_uri, "ModCedoGranDati", m_g)
        ScriviStratiXml(wrt, ns_uri)
        For Each l As Lettura In m_spt
            XmlCampi.Scrivi(wrt, ns_uri, "Spt", l)
        Next
        For Each l As Lettura In m_cpt
            XmlCampi.Scrivi(wrt, ns_uri, "Cpt", l)
        Next
        For Each c As Carico In m_sol
            XmlCampi.Scrivi(wrt, ns_uri, "Carico", c)
        Next
        wrt.WriteEndElement()
    End Sub

    Public Overrides Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String)
        ' Every list, including the inherited strata and water tables, is emptied first, so
        ' reading replaces the data rather than merging with it.
        m_str.Clear()
        m_fal.Clear()
        m_spt.Clear()
        m_cpt.Clear()
        m_sol.Clear()
        XmlCampi.LeggiConFigli(rdr, "ModCedoGranDati", m_g, _
            Sub(r As XmlReader)
                ' Children taken by the strata reader are consumed here before the names below are
                ' tested.
                If LeggiStratiXml(r) Then Return
                Select Case r.LocalName
                    ' Spt and Cpt share the Lettura shape; the saved name picks the list, and each
                    ' list keeps the order of the document.
                    Case "Spt", "Cpt"
                        Dim l As New Lettura
                        Dim n As String = r.LocalName
                        XmlCampi.Leggi(r, n, l)
                        If n = "Spt" Then m_spt.Add(l) Else m_cpt.Add(l)
                    Case "Carico"
                        Dim c As New Carico
                        XmlCampi.Leggi(r, "Carico", c)
                        m_sol.Add(c)
                    Case Else
                        ' Unknown children are skipped, so extra elements do not stop the read.
                        r.Skip()
                End Select
            End Sub)
    End Sub
#End Region

End Class
