''' <summary>
''' Sondaggio verticale su una <see cref="GeoStrPiana2d"/>, all'ascissa x, a partire dalla quota
''' della campagna zc: strati e falde incontrati e tensioni geostatiche alle quote.
''' </summary>
''' <remarks>
''' La tensione verticale totale somma, dalla campagna in giù, i pesi di volume degli strati
''' (saturo Gt dove una falda bagna il terreno, secco Gd altrove); la pressione neutra è quella
''' idrostatica della falda, misurata dalla superficie libera o dalla quota piezometrica. Le
''' tensioni orizzontali efficaci sono quelle verticali efficaci per K0. I coefficienti cgt e cgf
''' moltiplicano rispettivamente i pesi del terreno e del fluido.
''' </remarks>
Public NotInheritable Class GeoSondStrPiana2d
  Implements IGeoSondaggioVerticale

  Private m_str As GeoStrPiana2d
  Private m_x As Double
  Private m_y As Double
  Private m_zc As Double

  Public Sub New(ByVal str As GeoStrPiana2d, ByVal x As Double, ByVal y As Double, ByVal zc As Double)
    m_str = str
    m_x = x
    m_y = y
    m_zc = zc
  End Sub

#Region "Strati e falde"

  Public Function StratoInd(ByVal i As Integer) As GeoTerreno Implements IGeoSondaggio.StratoInd
    Return m_str(i).Terra
  End Function

  Public Function IdStratoInd(ByVal i As Integer) As String Implements IGeoSondaggio.IdStratoInd
    Return m_str.StrId(i)
  End Function

  Public Function NumeroStrati() As Integer Implements IGeoSondaggio.NumeroStrati
    Return m_str.StrNumero
  End Function

  Public Function FaldaInd(ByVal i As Integer) As GeoFluido Implements IGeoSondaggio.FaldaInd
    Return m_str.Falda(i).Fluido
  End Function

  Public Function IdFaldaInd(ByVal i As Integer) As String Implements IGeoSondaggio.IdFaldaInd
    Return m_str.FalId(i)
  End Function

  Public Function NumeroFalde() As Integer Implements IGeoSondaggio.NumeroFalde
    Return m_str.FalNumero
  End Function

  Public Sub ZStratoInd(ByVal i As Integer, ByRef z0 As Double, ByRef z1 As Double) Implements IGeoSondaggioVerticale.ZStratoInd
    m_str.StrZInd(i, m_x, z0, z1)
  End Sub

  Public Sub ZFaldaInd(ByVal i As Integer, ByRef z0 As Double, ByRef z1 As Double) Implements IGeoSondaggioVerticale.ZFaldaInd
    m_str.FalZInd(i, z0, z1)
  End Sub

  Public Function ZMax() As Double Implements IGeoSondaggioVerticale.ZMax
    Return m_str.ZMax(m_x)
  End Function

  Public Function ZMin() As Double Implements IGeoSondaggioVerticale.ZMin
    Return m_str.ZMin(m_x)
  End Function

  Public Function ZCampagna() As Double Implements IGeoSondaggioVerticale.ZCampagna
    Return m_zc
  End Function

#End Region

#Region "Tensioni"

  ' Scostamento con cui si legge il materiale appena sopra o appena sotto una quota di confine.
  Private Shared Function Scostamento(ByVal z As Double) As Double
    Return 1.0E-9 * (1.0 + Math.Abs(z))
  End Function

  ' Quote di confine (strati e superfici libere delle falde) tra la campagna e z, dall'alto.
  Private Function QuoteConfine(ByVal z As Double) As List(Of Double)
    Dim qs As New List(Of Double)
    qs.Add(m_zc)
    Dim z0, z1 As Double
    For i As Integer = 0 To m_str.StrNumero - 1
      m_str.StrZInd(i, m_x, z0, z1)
      qs.Add(z0)
      qs.Add(z1)
    Next
    For i As Integer = 0 To m_str.FalNumero - 1
      If m_str.Falda(i).Attiva Then
        qs.Add(m_str.Falda(i).z0)
        qs.Add(m_str.Falda(i).z1)
      End If
    Next
    Dim r As New List(Of Double)
    For Each q As Double In qs
      If q <= m_zc AndAlso q > z AndAlso Not r.Contains(q) Then r.Add(q)
    Next
    r.Add(z)
    r.Sort()
    r.Reverse()
    Return r
  End Function

  ''' <summary>Tensione verticale totale alla quota z, con i pesi del terreno moltiplicati per cgt.</summary>
  Private Function SigmaV(ByVal z As Double, ByVal cgt As Double) As Double
    If z >= m_zc Then Return 0.0
    Dim qs As List(Of Double) = QuoteConfine(z)
    Dim sv As Double = 0.0
    For k As Integer = 0 To qs.Count - 2
      Dim zm As Double = 0.5 * (qs(k) + qs(k + 1))
      Dim ist As Integer = m_str.StrIndice(m_x, zm)
      If ist < 0 Then Continue For
      Dim t As GeoTerreno = m_str(ist).Terra
      Dim g As Double = t.Gd
      If m_str.FalIndice(zm) >= 0 Then g = t.Gt
      sv += g * cgt * (qs(k) - qs(k + 1))
    Next
    Return sv
  End Function

  ''' <summary>Pressione neutra alla quota z, con il peso del fluido moltiplicato per cgf.</summary>
  Private Function PressNeut(ByVal z As Double, ByVal cgf As Double) As Double
    Dim ifa As Integer = m_str.FalIndice(z)
    If ifa < 0 Then Return 0.0
    Dim f As GeoStrPiana2d.GeoFalda = m_str.Falda(ifa)
    Dim zl As Double = f.z0
    If f.UsaZp Then zl = f.zp
    Return Math.Max(zl - z, 0.0) * f.Fluido.Gw * cgf
  End Function

  ' Coefficiente di spinta a riposo del terreno alla quota z.
  Private Function K0(ByVal z As Double) As Double
    Dim ist As Integer = m_str.StrIndice(m_x, z)
    If ist < 0 Then Return 0.0
    Dim t As GeoTerreno = m_str(ist).Terra
    Dim ocr As Double = 1.0
    If t.OCRDef AndAlso t.OCR > 1.0 Then ocr = t.OCR
    If t.K0McDef Then
      Select Case t.K0Mc
        Case Geo.MCalK0.Assegnato
          Return t.K00K0
        Case Geo.MCalK0.JakyOCR
          Return Geo.K0Jaky(t.FiMedio(), ocr, t.K01Alfa)
        Case Geo.MCalK0.AssegnatoOCR
          Return t.K00K0 * Math.Pow(ocr, t.K02Alfa)
      End Select
    End If
    Return Geo.K0Jaky(t.FiMedio(), ocr, 0.5)
  End Function

  Public Function TensPressNeut(ByVal z As Double) As Double Implements IGeoSondaggioVerticale.TensPressNeut
    Return PressNeut(z, 1.0)
  End Function

  Public Function TensPressNeut(ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double Implements IGeoSondaggioVerticale.TensPressNeut
    Return PressNeut(z, cgf)
  End Function

  Public Function TensSigmav(ByVal z As Double) As Double Implements IGeoSondaggioVerticale.TensSigmav
    Return SigmaV(z, 1.0)
  End Function

  Public Function TensSigmav(ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double Implements IGeoSondaggioVerticale.TensSigmav
    Return SigmaV(z, cgt)
  End Function

  ''' <summary>Tensione verticale efficace, non negativa.</summary>
  Public Function TensSigma1v(ByVal z As Double) As Double Implements IGeoSondaggioVerticale.TensSigma1v
    Return Math.Max(SigmaV(z, 1.0) - PressNeut(z, 1.0), 0.0)
  End Function

  Public Function TensSigma1v(ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double Implements IGeoSondaggioVerticale.TensSigma1v
    Return Math.Max(SigmaV(z, cgt) - PressNeut(z, cgf), 0.0)
  End Function

  Public Function TensSigma1h(ByVal z As Double) As Double Implements IGeoSondaggioVerticale.TensSigma1h
    Return K0(z) * TensSigma1v(z)
  End Function

  Public Function TensSigma1h(ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double Implements IGeoSondaggioVerticale.TensSigma1h
    Return K0(z) * TensSigma1v(z, cgt, cgf)
  End Function

  Public Function TensSigmah(ByVal z As Double) As Double Implements IGeoSondaggioVerticale.TensSigmah
    Return TensSigma1h(z) + PressNeut(z, 1.0)
  End Function

  Public Function TensSigmah(ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double Implements IGeoSondaggioVerticale.TensSigmah
    Return TensSigma1h(z, cgt, cgf) + PressNeut(z, cgf)
  End Function

  Public Sub DatiQuotaZ(ByVal z As MatCoordLim, ByRef sv As Double, ByRef pn As Double, ByRef ite As Integer, ByRef ifa As Integer) Implements IGeoSondaggioVerticale.DatiQuotaZ
    DatiQuotaZ(z, 1.0, 1.0, sv, pn, ite, ifa)
  End Sub

  ''' <summary>
  ''' Tensione verticale totale e pressione neutra alla quota z e indici dello strato e della
  ''' falda (-1 se assenti); alle quote di confine lo strato e la falda sono quelli dal lato
  ''' indicato dalla posizione di z.
  ''' </summary>
  Public Sub DatiQuotaZ(ByVal z As MatCoordLim, ByVal cgt As Double, ByVal cgf As Double, ByRef sv As Double, ByRef pn As Double, ByRef ite As Integer, ByRef ifa As Integer) Implements IGeoSondaggioVerticale.DatiQuotaZ
    Dim zc As Double = z.Coordinata
    Dim zz As Double = z.Valore(Scostamento(zc))
    sv = SigmaV(zc, cgt)
    pn = PressNeut(zc, cgf)
    If zz > m_zc Then
      ite = -1
    Else
      ite = m_str.StrIndice(m_x, zz)
    End If
    ifa = m_str.FalIndice(zz)
  End Sub

#End Region

End Class
