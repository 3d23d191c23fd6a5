Imports System.Xml

''' <summary>
''' Spinta attiva del terreno su un muro (IS SpintaMuro) secondo Coulomb: terrapieno omogeneo di
''' altezza H con inclinazione i, paramento inclinato di beta sulla verticale, attrito
''' terreno-muro delta, coesione c e sovraccarico uniforme q. Spinta risultante
''' S = (1/2 gamma H² + q H) Ka - 2 c radq(Ka) H, non negativa.
''' </summary>
<Serializable()> _
Public NotInheritable Class ModSpintaMuro
    Inherits ModModello

    Private m_d As ModSpintaMuroDati
    Private m_ka As Double
    Private m_sp As Double
    Private m_val As Boolean

    Public Sub New()
        m_d = New ModSpintaMuroDati
    End Sub

    Public ReadOnly Property Dati() As ModSpintaMuroDati
        Get
            Return m_d
        End Get
    End Property
    ''' <summary>Coefficiente di spinta attiva dell'ultimo calcolo.</summary>
    Public ReadOnly Property RisKa() As Double
        Get
            Return m_ka
        End Get
    End Property
    ''' <summary>Spinta attiva risultante dell'ultimo calcolo.</summary>
    Public ReadOnly Property RisSpinta() As Double
        Get
            Return m_sp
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

    Public Overrides Function Calcola(ByVal eer As IErrAscoltatoreEsteso) As Boolean
        m_val = False
        If m_d.Altezza <= 0.0 OrElse m_d.Fi <= 0.0 OrElse m_d.Fi >= 90.0 OrElse m_d.Gamma <= 0.0 Then
            eer.Errore("Altezza, angolo di resistenza e peso di volume del terreno non sono adatti.")
            Return False
        End If
        m_ka = Geo.KaCoulomb(m_d.Fi, m_d.InclinazioneTerrapieno, m_d.Delta, m_d.InclinazioneParamento)
        Dim h As Double = m_d.Altezza
        m_sp = Math.Max((0.5 * m_d.Gamma * h * h + m_d.Sovraccarico * h) * m_ka + Geo.CaRankine(m_d.Coe, m_ka) * h, 0.0)
        m_val = True
        Return True
    End Function

    Public Overrides Function Clone() As ModModello
        Dim c As New ModSpintaMuro
        c.Descrizione = Me.Descrizione
        c.m_d = CType(m_d.Clone, ModSpintaMuroDati)
        Return c
    End Function

End Class

''' <summary>Dati di IS SpintaMuro.</summary>
<Serializable()> _
Public NotInheritable Class ModSpintaMuroDati
    Inherits ModDati

    Public Altezza As Double = 300.0
    Public Fi As Double = 30.0
    Public Coe As Double = 0.0
    Public Gamma As Double = 0.0018
    Public Delta As Double = 20.0
    Public InclinazioneTerrapieno As Double = 0.0
    Public InclinazioneParamento As Double = 0.0
    Public Sovraccarico As Double = 0.0

    Public Overrides Function Clone() As ModDati
        Return XmlCampi.Copia(Me)
    End Function

    Public Overrides Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String)
        XmlCampi.Scrivi(wrt, ns_uri, "ModSpintaMuroDati", Me)
    End Sub

    Public Overrides Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String)
        XmlCampi.Leggi(rdr, "ModSpintaMuroDati", Me)
    End Sub

End Class
