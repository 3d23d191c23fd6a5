Imports System.Xml

''' <summary>
''' Dati di IS PortaPalo: palo (tecnologia, diametro, lunghezza, inclinazione, testa in PalP0
''' con la quota in y), stratigrafia e falde, prove SPT, metodi di calcolo, casi di carico con i
''' coefficienti parziali e gli sforzi normali in testa (negativi di compressione).
''' </summary>
<Serializable()> _
Public NotInheritable Class ModPortaPalDati
    Inherits ModDatiStrati

    ''' <summary>
    ''' Holds the pile and calculation-method parameters in one object, so Clone copies them with a
    ''' single XmlCampi.Copia and ConvertiInXml attaches them to the root element. Units are cm and
    ''' daN, so ModEl is in daN/cm², PesoDiVolume in daN/cm³ and CedimentoAmmissibile in cm.
    ''' </summary>
    <Serializable()> _
    Private NotInheritable Class Palo
        Public Tipologia As Geo.ModEsecPalo = Geo.ModEsecPalo.Trivellato
        Public Diametro As Double = 60.0
        Public Lunghezza As Double = 1200.0
        Public Inclinazione As Double = 0.0
        Public P0 As G2dPunto = New G2dPunto(0, 0)
        Public ModEl As Double = 300000.0
        Public PesoDiVolume As Double = 0.0025
        ''' <summary>
        ''' ProponiMetodiCalcolo overwrites McK and McAlfa with values between the bounds of the
        ''' pile technology. McDeltaSuFi is never changed there.
        ''' </summary>
        Public McK As Double = 0.7
        Public McAlfa As Double = 0.5
        Public McDeltaSuFi As Double = 0.75
        ''' <summary>
        ''' VerCedAmmTutteSuperate and CreaRelazione compare each settlement with this value. A
        ''' settlement equal to the limit passes.
        ''' </summary>
        Public CedimentoAmmissibile As Double = 2.5
    End Class

    ''' <summary>
    ''' A single SPT reading. ProponiMetodiCalcolo averages N over the readings whose elevation Z
    ''' lies between a layer's top StrZ0 and its bottom StrZ1, so Z is an elevation and not a depth.
    ''' </summary>
    <Serializable()> _
    Friend NotInheritable Class Lettura
        Public Z As Double
        Public N As Double
    End Class

    ''' <summary>
    ''' A named normal force at the pile head, negative in compression, that is checked separately
    ''' for each load case.
    ''' </summary>
    <Serializable()> _
    Friend NotInheritable Class Sollecitazione
        Public Nome As String = String.Empty
        Public Nor As Double
    End Class

    <Serializable()> _
    Friend NotInheritable Class Caso
        Public Nome As String = String.Empty
        ''' <summary>
        ''' CasAggiungi runs the Approccio2 preset straight after construction, so a new case ends
        ''' up with the name and coefficient set of that preset rather than these field defaults.
        ''' </summary>
        Public TipoVerifica As ModPortaPal.ModTipoVerifica = ModPortaPal.ModTipoVerifica.Debole
        ''' <summary>Insieme dei coefficienti delle resistenze (1, 2, 3: R1, R2, R3).</summary>
        Public InsiemeR As Integer = 3
        ''' <summary>
        ''' Portate divides tan(fi) by GammaFi and divides cu by GammaCu. Every preset sets both to
        ''' 1.0, which leaves the soil parameters unfactored.
        ''' </summary>
        Public GammaFi As Double = 1.0
        Public GammaCu As Double = 1.0
        ''' <summary>
        ''' ProponiMetodiCalcolo uses this flag to choose the Cedimento check instead of Debole when
        ''' it proposes the checks.
        ''' </summary>
        Public QuasiPermanente As Boolean = False
        Public Sisma As Boolean = False
        ''' <summary>
        ''' When true, Calcola subtracts the pile weight from the head force, making it more
        ''' compressive. With the defaults, area = π·60²/4 ≈ 2827 cm², so the weight is
        ''' 0.0025·2827·1200 ≈ 8482 daN.
        ''' </summary>
        Public PesoProprio As Boolean = True
        ''' <summary>
        ''' Marked NonSerialized, so CopiaCaso and the XML routines handle the forces of a case
        ''' explicitly as separate items.
        ''' </summary>
        <NonSerialized()> Public Sol As New List(Of Sollecitazione)
    End Class

    Private m_p As New Palo
    ''' <summary>
    ''' Each entry is one SPT test with its list of readings. ProponiMetodiCalcolo reads only test
    ''' 0.
    ''' </summary>
    Private m_spt As New List(Of List(Of Lettura))
    ''' <summary>
    ''' The position of a case in this list is the index i that ModPortaPalRisultati uses for its
    ''' results.
    ''' </summary>
    Private m_cas As New List(Of Caso)

#Region "Palo e metodi"
    Public Property PalTipologia() As Geo.ModEsecPalo
        Get
            Return m_p.Tipologia
        End Get
        Set(ByVal value As Geo.ModEsecPalo)
            m_p.Tipologia = value
        End Set
    End Property
    Public Property PalDiametro() As Double
        Get
            Return m_p.Diametro
        End Get
        Set(ByVal value As Double)
            ' Calcola repeats the positivity check on the diameter and reports an error through
            ' the listener if it fails.
            Controlla(value > 0.0, "Il diametro del palo deve essere positivo.")
            m_p.Diametro = value
        End Set
    End Property
    Public Property PalLunghezza() As Double
        Get
            Return m_p.Lunghezza
        End Get
        Set(ByVal value As Double)
            ' ProponiLunghezza assigns trial lengths starting from lmin through this setter, so
            ' this condition also applies to them.
            Controlla(value > 0.0, "La lunghezza del palo deve essere positiva.")
            m_p.Lunghezza = value
        End Set
    End Property
    ''' <summary>Inclinazione del palo sulla verticale [°].</summary>
    Public Property PalInclinazione() As Double
        Get
            Return m_p.Inclinazione
        End Get
        Set(ByVal value As Double)
            ' Portate projects the length with cos(inclination). For example, 1200 cm at 30° puts
            ' the tip 1200·0.866 ≈ 1039 cm below the head elevation.
            m_p.Inclinazione = value
        End Set
    End Property
    ''' <summary>Testa del palo: ascissa in x, quota in y.</summary>
    Public Property PalP0() As G2dPunto
        Get
            Return m_p.P0
        End Get
        Set(ByVal value As G2dPunto)
            ' Portate takes the head elevation zt from P0.y and places the tip at zt − L·cos.
            ' Elevations therefore decrease with depth.
            m_p.P0 = value
        End Set
    End Property
    Public Property PalModEl() As Double
        Get
            Return m_p.ModEl
        End Get
        Set(ByVal value As Double)
            m_p.ModEl = value
        End Set
    End Property
    Public Property PalPesoDiVolume() As Double
        Get
            Return m_p.PesoDiVolume
        End Get
        Set(ByVal value As Double)
            m_p.PesoDiVolume = value
        End Set
    End Property
    ''' <summary>Coefficiente di spinta K della resistenza laterale negli strati granulari.</summary>
    Public Property McK() As Double
        Get
            Return m_p.McK
        End Get
        Set(ByVal value As Double)
            m_p.McK = value
        End Set
    End Property
    ''' <summary>Coefficiente di adesione alfa della resistenza laterale negli strati coesivi.</summary>
    Public Property McAlfa() As Double
        Get
            Return m_p.McAlfa
        End Get
        Set(ByVal value As Double)
            m_p.McAlfa = value
        End Set
    End Property
    ''' <summary>Rapporto tra l'angolo d'attrito palo-terreno e quello del terreno.</summary>
    Public Property McDeltaSuFi() As Double
        Get
            Return m_p.McDeltaSuFi
        End Get
        Set(ByVal value As Double)
            m_p.McDeltaSuFi = value
        End Set
    End Property
    Public Property CedimentoAmmissibile() As Double
        Get
            Return m_p.CedimentoAmmissibile
        End Get
        Set(ByVal value As Double)
            m_p.CedimentoAmmissibile = value
        End Set
    End Property
#End Region

#Region "Prove SPT"
    Public Property SptNumero() As Integer
        Get
            Return m_spt.Count
        End Get
        Set(ByVal value As Integer)
            ' Trims from the end, and a negative value counts as zero. Growing appends empty
            ' tests. CasNumero, sptNumeroDati and CasSolNumero resize in the same way.
            While m_spt.Count > Math.Max(value, 0)
                m_spt.RemoveAt(m_spt.Count - 1)
            End While
            While m_spt.Count < value
                SptAggiungi()
            End While
        End Set
    End Property
    ''' <summary>Accoda una prova SPT senza letture.</summary>
    Public Sub SptAggiungi()
        m_spt.Add(New List(Of Lettura))
    End Sub
    Public Property sptNumeroDati(ByVal it As Integer) As Integer
        Get
            Return m_spt(it).Count
        End Get
        Set(ByVal value As Integer)
            Dim l As List(Of Lettura) = m_spt(it)
            While l.Count > Math.Max(value, 0)
                l.RemoveAt(l.Count - 1)
            End While
            While l.Count < value
                ' New readings start with Z = 0 and N = 0 until they are set.
                l.Add(New Lettura)
            End While
        End Set
    End Property
    Public Property sptZ(ByVal it As Integer, ByVal j As Integer) As Double
        Get
            Return m_spt(it)(j).Z
        End Get
        Set(ByVal value As Double)
            m_spt(it)(j).Z = value
        End Set
    End Property
    Public Property sptN(ByVal it As Integer, ByVal j As Integer) As Double
        Get
            Return m_spt(it)(j).N
        End Get
        Set(ByVal value As Double)
            m_spt(it)(j).N = value
        End Set
    End Property
    ''' <summary>Sostituisce le prove SPT con la prova p.</summary>
    Public Sub SptCopiaDatiCtl(ByVal p As CtlProvaSpt)
        ' Discards every existing test, so the readings of p always become test 0, which is the
        ' only test ProponiMetodiCalcolo uses.
        m_spt.Clear()
        SptAggiungi()
        For i As Integer = 0 To p.SptNumero - 1
            Dim l As New Lettura
            l.Z = p.Dato(i).z
            l.N = p.Dato(i).Nspt
            m_spt(0).Add(l)
        Next
    End Sub
#End Region

#Region "Casi di carico"
    Public Property CasNumero() As Integer
        Get
            Return m_cas.Count
        End Get
        Set(ByVal value As Integer)
            While m_cas.Count > Math.Max(value, 0)
                m_cas.RemoveAt(m_cas.Count - 1)
            End While
            While m_cas.Count < value
                ' Cases added by growing the count go through CasAggiungi, so they get the
                ' Approccio2 preset.
                CasAggiungi()
            End While
        End Set
    End Property
    Public Sub CasAggiungi()
        m_cas.Add(New Caso)
        ' The new case is the last one, so its index is Count − 1. The preset is non-seismic with
        ' resistance set R3.
        CasImpostaNTC08Approccio2(m_cas.Count - 1, False)
    End Sub
    Public Sub CasDuplica(ByVal i As Integer)
        ' Appends the copy at the end of the list, not after case i.
        m_cas.Add(CopiaCaso(m_cas(i)))
    End Sub
    Private Shared Function CopiaCaso(ByVal c As Caso) As Caso
        Dim n As Caso = XmlCampi.Copia(c)
        ' Gives the copy its own new list built from per-item copies, so the two cases never share
        ' one force list.
        n.Sol = New List(Of Sollecitazione)
        For Each s As Sollecitazione In c.Sol
            n.Sol.Add(XmlCampi.Copia(s))
        Next
        Return n
    End Function
    Public Property CasNome(ByVal i As Integer) As String
        Get
            Return m_cas(i).Nome
        End Get
        Set(ByVal value As String)
            ' Nothing is stored as an empty string, so later string operations on the name need no
            ' null check.
            m_cas(i).Nome = If(value, String.Empty)
        End Set
    End Property
    Public Property CasTipoVerifica(ByVal i As Integer) As ModPortaPal.ModTipoVerifica
        Get
            Return m_cas(i).TipoVerifica
        End Get
        Set(ByVal value As ModPortaPal.ModTipoVerifica)
            m_cas(i).TipoVerifica = value
        End Set
    End Property
    Public Function CasNumeroTipoVerifica(ByVal t As ModPortaPal.ModTipoVerifica) As Integer
        ' Counts the cases whose check type equals t.
        Return m_cas.FindAll(Function(c As Caso) c.TipoVerifica = t).Count
    End Function
    Public Property CasAggiungiPesoProprio(ByVal i As Integer) As Boolean
        Get
            Return m_cas(i).PesoProprio
        End Get
        Set(ByVal value As Boolean)
            m_cas(i).PesoProprio = value
        End Set
    End Property
    ''' <summary>
    ''' InsiemeR, GammaFi and GammaCu have no public setters. Only the CasImposta presets change
    ''' them.
    ''' </summary>
    Friend ReadOnly Property CasInsiemeR(ByVal i As Integer) As Integer
        Get
            Return m_cas(i).InsiemeR
        End Get
    End Property
    Friend ReadOnly Property CasGammaFi(ByVal i As Integer) As Double
        Get
            Return m_cas(i).GammaFi
        End Get
    End Property
    Friend ReadOnly Property CasGammaCu(ByVal i As Integer) As Double
        Get
            Return m_cas(i).GammaCu
        End Get
    End Property
    ''' <summary>Vero per i casi della combinazione quasi permanente (verifiche di esercizio).</summary>
    Public ReadOnly Property CasQuasiPermanente(ByVal i As Integer) As Boolean
        Get
            Return m_cas(i).QuasiPermanente
        End Get
    End Property

    ''' <summary>
    ''' Shared body of the presets. It clears QuasiPermanente and turns a Cedimento check into
    ''' Debole, so an ultimate-state preset cannot keep a settlement check. A Carrello case stays
    ''' Carrello.
    ''' </summary>
    Private Sub CasImposta(ByVal i As Integer, ByVal nome As String, ByVal r As Integer, ByVal gfi As Double, ByVal gcu As Double, ByVal sisma As Boolean)
        With m_cas(i)
            .Nome = nome
            .InsiemeR = r
            .GammaFi = gfi
            .GammaCu = gcu
            .Sisma = sisma
            .QuasiPermanente = False
            If .TipoVerifica = ModPortaPal.ModTipoVerifica.Cedimento Then .TipoVerifica = ModPortaPal.ModTipoVerifica.Debole
        End With
    End Sub
    ''' <summary>NTC 2008, approccio 1, combinazione 1 (A1+M1+R1).</summary>
    Public Sub CasImpostaNTC08Approccio1Comb1(ByVal i As Integer, ByVal sisma As Boolean)
        ' In CoefficientiR, set 1 falls to the Case Else branch, which gives 1.0 for tip, shaft
        ' and tension.
        CasImposta(i, "SLU Appr.1 Comb.1", 1, 1.0, 1.0, sisma)
    End Sub
    ''' <summary>NTC 2008, approccio 1, combinazione 2 (A2+M1+R2: per i pali i parametri restano M1).</summary>
    Public Sub CasImpostaNTC08Approccio1Comb2(ByVal i As Integer, ByVal sisma As Boolean)
        ' With set R2, a bored pile gets tip 1.7, shaft 1.45 and tension 1.6.
        CasImposta(i, "SLU Appr.1 Comb.2", 2, 1.0, 1.0, sisma)
    End Sub
    ''' <summary>NTC 2008, approccio 2 (A1+M1+R3).</summary>
    Public Sub CasImpostaNTC08Approccio2(ByVal i As Integer, ByVal sisma As Boolean)
        ' With set R3 on a bored pile, qb = 100000 and qs = 200000 give a design capacity of
        ' 100000/1.35 + 200000/1.15 ≈ 247987 daN in compression and 200000/1.25 = 160000 daN in
        ' tension.
        CasImposta(i, "SLU Appr.2", 3, 1.0, 1.0, sisma)
    End Sub
    ''' <summary>NTC 2008, combinazione quasi permanente: verifica del cedimento.</summary>
    Public Sub CasImpostaNTC08QuasiPermanente(ByVal i As Integer)
        CasImposta(i, "SLE Quasi Permanente", 1, 1.0, 1.0, False)
        ' These two assignments must follow CasImposta, because CasImposta resets QuasiPermanente
        ' and would demote Cedimento to Debole.
        m_cas(i).QuasiPermanente = True
        m_cas(i).TipoVerifica = ModPortaPal.ModTipoVerifica.Cedimento
    End Sub

    Public Property CasSolNumero(ByVal i As Integer) As Integer
        Get
            Return m_cas(i).Sol.Count
        End Get
        Set(ByVal value As Integer)
            Dim l As List(Of Sollecitazione) = m_cas(i).Sol
            While l.Count > Math.Max(value, 0)
                l.RemoveAt(l.Count - 1)
            End While
            While l.Count < value
                ' New forces start with an empty name and zero force. In Calcola, a zero force
                ' leaves the safety factor of a Debole row infinite once the pile weight is
                ' excluded.
                l.Add(New Sollecitazione)
            End While
        End Set
    End Property
    Public Property CasSolNome(ByVal i As Integer, ByVal j As Integer) As String
        Get
            Return m_cas(i).Sol(j).Nome
        End Get
        Set(ByVal value As String)
            m_cas(i).Sol(j).Nome = If(value, String.Empty)
        End Set
    End Property
    ''' <summary>Sforzo normale in testa al palo (negativo di compressione).</summary>
    Public Property CasSolNor(ByVal i As Integer, ByVal j As Integer) As Double
        Get
            Return m_cas(i).Sol(j).Nor
        End Get
        Set(ByVal value As Double)
            ' For example, −50000 with PesoProprio on and the default pile becomes about −58482 in
            ' Calcola.
            m_cas(i).Sol(j).Nor = value
        End Set
    End Property
#End Region

#Region "Copia e XML"
    Public Overrides Function Clone() As ModDati
        ' Builds an independent copy: CopiaStrati handles the layers, m_p is copied, each SPT test
        ' is rebuilt reading by reading with ConvertAll, and each case goes through CopiaCaso.
        Dim d As New ModPortaPalDati
        CopiaStrati(d)
        d.m_p = XmlCampi.Copia(m_p)
        For Each t As List(Of Lettura) In m_spt
            d.m_spt.Add(t.ConvertAll(Function(l As Lettura) XmlCampi.Copia(l)))
        Next
        For Each c As Caso In m_cas
            d.m_cas.Add(CopiaCaso(c))
        Next
        Return d
    End Function

    Public Overrides Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String)
        ' Opens the root element with the Palo fields and leaves it open until the final
        ' WriteEndElement, so the layers, SPT tests and cases are written nested inside it in that
        ' order.
        XmlCampi.ApriElemento(wrt, ns_uri, "ModPortaPalDati", m_p)
        ScriviStratiXml(wrt, ns_uri)
        For Each t As List(Of Lettura) In m_spt
            wrt.WriteStartElement("ProvaSpt", ns_uri)
            wrt.WriteAttributeString("versione", ns_uri, "1.0")
            For Each l As Lettura In t
                XmlCampi.Scrivi(wrt, ns_uri, "Spt", l)
            Next
            wrt.WriteEndElement()
        Next
        For Each c As Caso In m_cas
            ' The Caso element stays open so that its forces are written as children, and the
            ' WriteEndElement after the loop closes it.
            XmlCampi.ApriElemento(wrt, ns_uri, "Caso", c)
            For Each s As Sollecitazione In c.Sol
                XmlCampi.Scrivi(wrt, ns_uri, "Sollecitazione", s)
            Next
            wrt.WriteEndElement()
        Next
        wrt.WriteEndElement()
    End Sub

    Public Overrides Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String)
        ' Clears every collection first, so reading into an existing object replaces its data
        ' instead of appending to it.
        m_str.Clear()
        m_fal.Clear()
        m_spt.Clear()
        m_cas.Clear()
        XmlCampi.LeggiConFigli(rdr, "ModPortaPalDati", m_p, _
            Sub(r As XmlReader)
                ' LeggiStratiXml returns true when it has consumed the current child as layer or
                ' water-table data. Only other children reach the Select.
                If LeggiStratiXml(r) Then Return
                Select Case r.LocalName
                    Case "ProvaSpt"
                        Dim t As New List(Of Lettura)
                        ' The test attributes are read into a throwaway object, so the versione
                        ' attribute does not affect the readings.
                        XmlCampi.LeggiConFigli(r, "ProvaSpt", New Object, _
                            Sub(rs As XmlReader)
                                Dim l As New Lettura
                                XmlCampi.Leggi(rs, "Spt", l)
                                t.Add(l)
                            End Sub)
                        m_spt.Add(t)
                    Case "Caso"
                        Dim c As New Caso
                        XmlCampi.LeggiConFigli(r, "Caso", c, _
                            Sub(rs As XmlReader)
                                Dim s As New Sollecitazione
                                XmlCampi.Leggi(rs, "Sollecitazione", s)
                                c.Sol.Add(s)
                            End Sub)
                        m_cas.Add(c)
                    Case Else
                        ' Unrecognised children are skipped whole, so the read continues with the
                        ' next sibling.
                        r.Skip()
                End Select
            End Sub)
    End Sub
#End Region

End Class
