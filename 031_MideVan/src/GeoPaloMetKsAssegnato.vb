''' <summary>
''' Modulo di reazione orizzontale assegnato dall'utente, costante nello strato.
''' </summary>
<Serializable()> _
Public NotInheritable Class GeoPaloMetKsAssegnato
  Inherits GeoPaloMetKs

  ''' <summary>
  ''' User-given value returned unchanged at every depth. It is 0 until set.
  ''' </summary>
  Private m_ks As Double

  ''' <summary>
  ''' Shared name used by the instance Nome and Descrizione.
  ''' </summary>
  Public Overloads Shared Function Nome() As String
    Return "Assegnato"
  End Function

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal m As GeoPaloMetKsAssegnato)
    MyBase.New(m)
    m_ks = m.m_ks
  End Sub

  ''' <summary>Modulo di reazione orizzontale.</summary>
  Public Property ModuloReazione As Double
    Get
      Return m_ks
    End Get
    Set(ByVal value As Double)
      m_ks = value
    End Set
  End Property


  Protected Overrides ReadOnly Property Metodo As Geo.MCalPaloKs
    Get
      Return Geo.MCalPaloKs.Assegnato
    End Get
  End Property

  ''' <summary>
  ''' Ignores depth, diameter and soil. Every point in the layer gets the same value, so
  ''' CalcolaKsMed gives a mean equal to m_ks.
  ''' </summary>
  Protected Overrides Function Ks(ByVal dp As GeoDatiPalo, ByVal iqc As Integer, ByVal fsic As GeoPalo.OpzCalcolo) As Double
    Return m_ks
  End Function

  ''' <summary>
  ''' There is nothing to derive from the soil or the level, because the value is assigned by the
  ''' user.
  ''' </summary>
  Public Overrides Sub Imposta(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal liv As Util.Scala5Valori)

  End Sub

  ''' <summary>
  ''' With ns True it returns the bare name, otherwise a full sentence quoting it.
  ''' </summary>
  Public Overrides Function Nome(ByVal ns As Boolean) As String
    If ns Then Return Nome()
    Return String.Format("Metodo ""{0}"".", Nome())
  End Function

  Public Overrides Function Descrizione(ByVal ino As Boolean) As String
    Dim d As String = "Modulo di reazione orizzontale assegnato, costante nello strato."
    If ino Then Return "Metodo " & Nome() & ". " & d
    Return d
  End Function

  ''' <summary>
  ''' Returns only the errors added by this check. Negative values are flagged and zero is accepted.
  ''' </summary>
  Public Overrides Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer
    Dim n0 As Integer = aee.NumeroErrori
    If m_ks < 0 Then aee.ErroreNumeroOltreLimiteInf("Modulo di reazione orizzontale non valido.", m_ks, 0.0, UMisGrandezza.Nessuna, Err.LivelloErrore.Errore)
    Return aee.NumeroErrori - n0
  End Function

  Public Overrides Function Clone() As GeoPaloMetKs
    Return New GeoPaloMetKsAssegnato(Me)
  End Function

  ''' <summary>
  ''' The base check accepts any GeoPaloMetKs, so the exact type is tested before the value is
  ''' compared.
  ''' </summary>
  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    If Not MyBase.Equals(obj) OrElse Not (TypeOf obj Is GeoPaloMetKsAssegnato) Then Return False
    Dim o As GeoPaloMetKsAssegnato = CType(obj, GeoPaloMetKsAssegnato)
    Return m_ks = o.m_ks
  End Function

  ''' <summary>
  ''' Outer element with the ks attribute. The base element is nested inside it, and the outer
  ''' element is closed last.
  ''' </summary>
  Public Overrides Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String)
    GeoPaloMetXml.ScriviInizio(wrt, ns_uri, "GeoPaloMetKsAssegnato")
    GeoPaloMetXml.ScriviAttributo(wrt, ns_uri, "ks", m_ks)
    MyBase.ConvertiInXml(wrt, ns_uri)
    wrt.WriteEndElement()
  End Sub

  ''' <summary>
  ''' Leggi calls the first delegate for each attribute and ignores unknown names. The second
  ''' delegate reads the nested base element.
  ''' </summary>
  Public Overrides Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String)
    GeoPaloMetXml.Leggi(rdr, "GeoPaloMetKsAssegnato", _
      Sub(n As String, v As String)
        Select Case n
          Case "ks" : m_ks = XmlConvert.ToDouble(v)
        End Select
      End Sub, _
      Sub(r As XmlReader) MyBase.ConvertiDaXml(r, ns_uri))
  End Sub

End Class
