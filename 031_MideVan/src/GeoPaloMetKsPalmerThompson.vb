''' <summary>
''' Modulo di reazione orizzontale secondo Palmer e Thompson (1948): kh = kL (z/L)^n, con kL
''' valore alla base del palo e n tra 0 (terreni coesivi, kh costante) e 1 (terreni non coesivi,
''' kh lineare).
''' </summary>
<Serializable()> _
Public NotInheritable Class GeoPaloMetKsPalmerThompson
  Inherits GeoPaloMetKs

  ''' <summary>
  ''' Modulus at the pile base, kL, which kh reaches at z = L. Imposta overwrites it and Controlla
  ''' rejects negative values.
  ''' </summary>
  Private m_kl As Double = 5.0
  ''' <summary>
  ''' Exponent n. Controlla accepts 0 to 1: 0 keeps kh constant along the pile and 1 makes it grow
  ''' linearly with depth.
  ''' </summary>
  Private m_n As Double = 1.0

  Public Overloads Shared Function Nome() As String
    Return "Palmer e Thompson"
  End Function

  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Copy constructor behind Clone; it copies the base state and both parameters so the clone can
  ''' be edited independently.
  ''' </summary>
  Public Sub New(ByVal m As GeoPaloMetKsPalmerThompson)
    MyBase.New(m)
    m_kl = m.m_kl
    m_n = m.m_n
  End Sub

  ''' <summary>Modulo di reazione alla base del palo kL.</summary>
  Public Property ModuloBase As Double
    Get
      Return m_kl
    End Get
    Set(ByVal value As Double)
      m_kl = value
    End Set
  End Property

  ''' <summary>Esponente n.</summary>
  Public Property Esponente As Double
    Get
      Return m_n
    End Get
    Set(ByVal value As Double)
      m_n = value
    End Set
  End Property


  Protected Overrides ReadOnly Property Metodo As Geo.MCalPaloKs
    Get
      Return Geo.MCalPaloKs.PalmerThompson
    End Get
  End Property

  ''' <summary>
  ''' L runs from the top of the soil, PaTerZ0, down to PaZ1, and z from PaTerZ0 down to calculation
  ''' level iqc. Example: L = 10, z = 5, kL = 5 gives 5·0.5 = 2.5 with n = 1 and 5 with n = 0. With
  ''' n = 0 even z = 0 yields kL, because Math.Pow(0, 0) is 1.
  ''' </summary>
  Protected Overrides Function Ks(ByVal dp As GeoDatiPalo, ByVal iqc As Integer, ByVal fsic As GeoPalo.OpzCalcolo) As Double
    Dim l As Double = dp.PaTerZ0 - dp.PaZ1
    ' A zero or negative length would divide by zero or invert the ratio, so the modulus is
    ' returned as 0 instead.
    If l <= 0 Then Return 0.0
    ' Levels above the top of the soil would give a negative depth, which Math.Pow cannot raise to
    ' a fractional n, so z is clamped to 0.
    Dim z As Double = Math.Max(dp.PaTerZ0 - dp.QcZ(iqc).Coordinata, 0.0)
    Return m_kl * Math.Pow(z / l, m_n)
  End Function

  ''' <summary>
  ''' Only layers of type Terreno qualify. A missing soil or any other type writes an error to rl
  ''' and returns NonIndicato.
  ''' </summary>
  Public Overrides Function Indicato(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal cdd As Boolean, ByVal rl As IRelInsElementi) As Geo.MCalIndicazione
    GeoPalo.AggiungiTestoRelMetodo(Nome(True), rl)
    Dim t As GeoTerreno = dp.StTerreno(ist)
    If t Is Nothing OrElse t.Tipo <> Geo.TipoTerreno.Terreno Then
      GeoPalo.AggiungiTestoRelErrore("Metodo applicabile solo ai terreni sciolti.", rl)
      Return Geo.MCalIndicazione.NonIndicato
    End If
    GeoPalo.AggiungiTestoRelIdoneita(Geo.MCalIndicazione.Indicato, rl)
    Return Geo.MCalIndicazione.Indicato
  End Function

  ''' <summary>
  ''' Picks n from the soil class of layer ist. Coarse-grained soil gets the linear profile (1);
  ''' every other class, and an undefined soil, gets the constant one (0).
  ''' </summary>
  Public Overrides Sub Imposta(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal liv As Util.Scala5Valori)
    Dim t As GeoTerreno = dp.StTerreno(ist)
    If t IsNot Nothing AndAlso t.ClasseTerreno.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaGrossa Then
      m_n = 1.0
    Else
      m_n = 0.0
    End If
    ' kL is derived from liv, with 2.0 and 10.0 passed to CalcolaLivello as the ends of the scale.
    m_kl = Util.CalcolaLivello(2.0, 10.0, liv)
  End Sub

  Public Overrides Function Nome(ByVal ns As Boolean) As String
    If ns Then Return Nome()
    Return String.Format("Metodo ""{0}"".", Nome())
  End Function

  Public Overrides Function Descrizione(ByVal ino As Boolean) As String
    Dim d As String = "Modulo di reazione orizzontale secondo Palmer e Thompson: kh = kL (z/L)^n."
    If ino Then Return "Metodo " & Nome() & ". " & d
    Return d
  End Function

  ''' <summary>
  ''' Returns the number of errors this check added to aee, counted as the difference before and
  ''' after.
  ''' </summary>
  Public Overrides Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer
    Dim n0 As Integer = aee.NumeroErrori
    If m_kl < 0 Then aee.ErroreNumeroOltreLimiteInf("Modulo di reazione alla base non valido.", m_kl, 0.0, UMisGrandezza.Nessuna, Err.LivelloErrore.Errore)
    If m_n < 0 OrElse m_n > 1 Then aee.ErroreNumeroOltreLimiti("Esponente non valido.", m_n, 0.0, 1.0, UMisGrandezza.Nessuna, Err.LivelloErrore.Errore)
    Return aee.NumeroErrori - n0
  End Function

  Public Overrides Function Clone() As GeoPaloMetKs
    Return New GeoPaloMetKsPalmerThompson(Me)
  End Function

  ''' <summary>
  ''' Base equality is checked first, then both kL and n must match exactly.
  ''' </summary>
  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    If Not MyBase.Equals(obj) OrElse Not (TypeOf obj Is GeoPaloMetKsPalmerThompson) Then Return False
    Dim o As GeoPaloMetKsPalmerThompson = CType(obj, GeoPaloMetKsPalmerThompson)
    Return m_kl = o.m_kl AndAlso m_n = o.m_n
  End Function

  ''' <summary>
  ''' kl and n are written as attributes before the base content, since attributes must precede
  ''' child content, then the element opened here is closed.
  ''' </summary>
  Public Overrides Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String)
    GeoPaloMetXml.ScriviInizio(wrt, ns_uri, "GeoPaloMetKsPalmerThompson")
    GeoPaloMetXml.ScriviAttributo(wrt, ns_uri, "kl", m_kl)
    GeoPaloMetXml.ScriviAttributo(wrt, ns_uri, "n", m_n)
    MyBase.ConvertiInXml(wrt, ns_uri)
    wrt.WriteEndElement()
  End Sub

  ''' <summary>
  ''' Attributes are dispatched by name. Unknown names are ignored, and a parameter missing from the
  ''' XML keeps its current value. Nested content is handed to the base reader.
  ''' </summary>
  Public Overrides Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String)
    GeoPaloMetXml.Leggi(rdr, "GeoPaloMetKsPalmerThompson", _
      Sub(n As String, v As String)
        Select Case n
          Case "kl" : m_kl = XmlConvert.ToDouble(v)
          Case "n" : m_n = XmlConvert.ToDouble(v)
        End Select
      End Sub, _
      Sub(r As XmlReader) MyBase.ConvertiDaXml(r, ns_uri))
  End Sub

End Class
