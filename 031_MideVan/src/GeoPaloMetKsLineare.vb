''' <summary>
''' Modulo di reazione orizzontale crescente linearmente con la profondità, kh = nh z/D. Con il
''' gradiente indicativo nh va da 0.22 a 1.8 kg/cm³ nei terreni a grana grossa (secondo la
''' densità relativa o il livello, ridotto del 40% sotto falda); nei terreni a grana fine kh = 67
''' Su/D e in roccia kh = 100 qu/D, costanti.
''' </summary>
<Serializable()> _
Public NotInheritable Class GeoPaloMetKsLineare
  Inherits GeoPaloMetKs

  Public Overloads Shared Function Nome() As String
    Return "Lineare"
  End Function

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal m As GeoPaloMetKsLineare)
    MyBase.New(m)
    m_mks = m.m_mks
    m_nh = m.m_nh
    m_liv = m.m_liv
  End Sub

  ''' <summary>Origine del gradiente: assegnato dall'utente o indicativo dal terreno.</summary>
  <Serializable()> Public Enum MetodoKs
    Assegnato
    Indicativo
  End Enum

  ''' <summary>
  ''' The defaults select the indicative gradient. m_liv is a fraction between 0 and 1 of the
  ''' coarse-soil range, used when the relative density is not defined.
  ''' </summary>
  Private m_mks As MetodoKs = MetodoKs.Indicativo
  Private m_nh As Double = 0.67
  Private m_liv As Double = 0.5

  Public Property MetKs As MetodoKs
    Get
      Return m_mks
    End Get
    Set(ByVal value As MetodoKs)
      m_mks = value
    End Set
  End Property

  ''' <summary>Gradiente del modulo di reazione con la profondità nh (con MetodoKs.Assegnato).</summary>
  Public Property Gradiente As Double
    Get
      Return m_nh
    End Get
    Set(ByVal value As Double)
      m_nh = value
    End Set
  End Property


  Protected Overrides ReadOnly Property Metodo As Geo.MCalPaloKs
    Get
      Return Geo.MCalPaloKs.Lineare
    End Get
  End Property

  ''' <summary>
  ''' A point with no layer gives 0. With Assegnato the user gradient is used on every soil;
  ''' otherwise the branch follows the soil type.
  ''' </summary>
  Protected Overrides Function Ks(ByVal dp As GeoDatiPalo, ByVal iqc As Integer, ByVal fsic As GeoPalo.OpzCalcolo) As Double
    Dim t As GeoTerreno = dp.QcStrato(iqc)
    If t Is Nothing Then Return 0.0
    ' The lower bound on the diameter avoids a division by zero at points with no section.
    Dim dd As Double = Math.Max(dp.QcDiamPaloTr(iqc), 0.000001)
    ' Depth below the top of the soil, PaTerZ0. Points above it get depth 0 and so Ks 0 on the
    ' linear branches.
    Dim z As Double = Math.Max(dp.PaTerZ0 - dp.QcZ(iqc).Coordinata, 0.0)
    ' Example: nh 0.67, z 2 and D 0.5 give 0.67·2/0.5 = 2.68.
    If m_mks = MetodoKs.Assegnato Then Return m_nh * z / dd
    If t.Tipo = Geo.TipoTerreno.Roccia Then Return 100.0 * t.QuMedio() / dd
    If t.ClasseTerreno.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaGrossa Then
      Dim f As Double = m_liv
      ' The fraction grows linearly with Dr, from 0 at Dr 20 to 1 at Dr 80, and is clamped outside
      ' that range. Example: Dr 50 gives f 0.5, so nh = 0.22 + 1.58·0.5 = 1.01.
      If t.DrDef Then f = Math.Max(0.0, Math.Min(1.0, (t.Dr - 20.0) / 60.0))
      Dim nh As Double = 0.22 + (1.8 - 0.22) * f
      ' A positive pore pressure at the point means it is below the water table, so the gradient
      ' is cut by 40%.
      If dp.QcTensPressNeut(iqc) > 0 Then nh *= 0.6
      Return nh * z / dd
    End If
    ' Soils that are neither rock nor coarse-grained get a value that is constant with depth,
    ' varying only with Su and D.
    Return 67.0 * t.SuMedio() / dd
  End Function

  Public Overrides Sub Imposta(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal liv As Util.Scala5Valori)
    ' The scale level is turned into a fraction between 0 and 1 and overwrites m_liv, which is
    ' used only for coarse soils without a defined Dr.
    m_liv = Util.CalcolaLivello(0.0, 1.0, liv)
  End Sub

  Public Overrides Function Nome(ByVal ns As Boolean) As String
    If ns Then Return Nome()
    Return String.Format("Metodo ""{0}"".", Nome())
  End Function

  Public Overrides Function Descrizione(ByVal ino As Boolean) As String
    Dim d As String = "Modulo di reazione orizzontale linearmente crescente con la profondità."
    If ino Then Return "Metodo " & Nome() & ". " & d
    Return d
  End Function

  ''' <summary>
  ''' Only the gradient is checked. m_liv comes from Imposta or from XML.
  ''' </summary>
  Public Overrides Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer
    Dim n0 As Integer = aee.NumeroErrori
    If m_nh < 0 Then aee.ErroreNumeroOltreLimiteInf("Gradiente del modulo di reazione non valido.", m_nh, 0.0, UMisGrandezza.Nessuna, Err.LivelloErrore.Errore)
    Return aee.NumeroErrori - n0
  End Function

  Public Overrides Function Clone() As GeoPaloMetKs
    Return New GeoPaloMetKsLineare(Me)
  End Function

  ''' <summary>
  ''' m_liv is compared as well, so two methods differing only in the stored level are not equal.
  ''' </summary>
  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    If Not MyBase.Equals(obj) OrElse Not (TypeOf obj Is GeoPaloMetKsLineare) Then Return False
    Dim o As GeoPaloMetKsLineare = CType(obj, GeoPaloMetKsLineare)
    Return m_mks = o.m_mks AndAlso m_nh = o.m_nh AndAlso m_liv = o.m_liv
  End Function

  Public Overrides Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String)
    GeoPaloMetXml.ScriviInizio(wrt, ns_uri, "GeoPaloMetKsLineare")
    ' The enum is written as an attribute value. On reading it is parsed as a double, truncated to
    ' an integer and cast back to MetodoKs.
    GeoPaloMetXml.ScriviAttributo(wrt, ns_uri, "mks", m_mks)
    GeoPaloMetXml.ScriviAttributo(wrt, ns_uri, "nh", m_nh)
    GeoPaloMetXml.ScriviAttributo(wrt, ns_uri, "liv", m_liv)
    MyBase.ConvertiInXml(wrt, ns_uri)
    wrt.WriteEndElement()
  End Sub

  Public Overrides Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String)
    GeoPaloMetXml.Leggi(rdr, "GeoPaloMetKsLineare", _
      Sub(n As String, v As String)
        Select Case n
          ' Attributes missing from the XML leave the current field values, that is the defaults
          ' or those set before reading.
          Case "mks" : m_mks = CType(CInt(XmlConvert.ToDouble(v)), MetodoKs)
          Case "nh" : m_nh = XmlConvert.ToDouble(v)
          Case "liv" : m_liv = XmlConvert.ToDouble(v)
        End Select
      End Sub, _
      Sub(r As XmlReader) MyBase.ConvertiDaXml(r, ns_uri))
  End Sub

End Class
