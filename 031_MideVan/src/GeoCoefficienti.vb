''' <summary>
''' Coefficienti parziali sui parametri del terreno (NTC, gruppi M1 e M2): si applicano alla
''' tangente dell'angolo di resistenza al taglio, alla coesione efficace, alla resistenza non
''' drenata, alla resistenza a compressione monoassiale e al peso di volume.
''' </summary>
<Serializable()> _
Public NotInheritable Class GeoCoeffTerreno
  Public Property GammaFi As Double = 1.0
  Public Property GammaCoe As Double = 1.0
  Public Property GammaSu As Double = 1.0
  Public Property GammaQu As Double = 1.0
  Public Property GammaGt As Double = 1.0

  ''' <summary>Coefficienti del gruppo M2: 1.25, 1.25, 1.4, 1.6 e 1.</summary>
  Public Shared ReadOnly Property M2 As GeoCoeffTerreno
    Get
      Return New GeoCoeffTerreno With {.GammaFi = 1.25, .GammaCoe = 1.25, .GammaSu = 1.4, .GammaQu = 1.6, .GammaGt = 1.0}
    End Get
  End Property

  ''' <summary>Angolo di resistenza al taglio di progetto [°]: arctan(tan fi / GammaFi).</summary>
  Public Function FiCorretto(ByVal fi As Double) As Double
    Return Math.Atan(Math.Tan(fi * Math.PI / 180.0) / GammaFi) * 180.0 / Math.PI
  End Function

  Public Function CoeCorretto(ByVal c As Double) As Double
    Return c / GammaCoe
  End Function

  Public Function SuCorretto(ByVal su As Double) As Double
    Return su / GammaSu
  End Function

  Public Function QuCorretto(ByVal qu As Double) As Double
    Return qu / GammaQu
  End Function

  Public Function GtCorretto(ByVal g As Double) As Double
    Return g / GammaGt
  End Function
End Class

''' <summary>Coefficienti parziali sulle azioni.</summary>
<Serializable()> _
Public NotInheritable Class GeoCoeffAzioni
  ''' <summary>Coefficiente sui carichi permanenti strutturali favorevoli.</summary>
  Public Property GammaG1Fav As Double = 1.0
End Class

''' <summary>
''' Coefficienti parziali sulle resistenze dei pali per modalità esecutiva (NTC, R3): gb sulla
''' base, gs sulla laterale in compressione, gst sulla laterale in trazione, gT sulla resistenza
''' trasversale.
''' </summary>
<Serializable()> _
Public NotInheritable Class GeoCoeffPalo
  ' Valori per Infisso, Trivellato, ElicaContinua, Micropalo, Avvitato.
  Private m_gb() As Double = {1.15, 1.35, 1.3, 1.35, 1.15}
  Private m_gs() As Double = {1.15, 1.15, 1.15, 1.15, 1.15}
  Private m_gst() As Double = {1.25, 1.25, 1.25, 1.25, 1.25}
  Private m_gtr() As Double = {1.3, 1.3, 1.3, 1.3, 1.3}

  ''' <summary>Coefficiente sulla resistenza di base.</summary>
  Default Public Property GammaB(ByVal tp As Geo.ModEsecPalo) As Double
    Get
      Return m_gb(tp)
    End Get
    Set(ByVal value As Double)
      m_gb(tp) = value
    End Set
  End Property

  Public Property GammaS(ByVal tp As Geo.ModEsecPalo) As Double
    Get
      Return m_gs(tp)
    End Get
    Set(ByVal value As Double)
      m_gs(tp) = value
    End Set
  End Property

  Public Property GammaSt(ByVal tp As Geo.ModEsecPalo) As Double
    Get
      Return m_gst(tp)
    End Get
    Set(ByVal value As Double)
      m_gst(tp) = value
    End Set
  End Property

  Public Property GammaTr(ByVal tp As Geo.ModEsecPalo) As Double
    Get
      Return m_gtr(tp)
    End Get
    Set(ByVal value As Double)
      m_gtr(tp) = value
    End Set
  End Property
End Class

''' <summary>
''' Fattori di correlazione xi tra il numero di verticali indagate e la resistenza caratteristica
''' (NTC, tabella 6.4.IV): per ciascun numero di verticali, xi3 si applica al valore medio e xi4 al
''' minimo.
''' </summary>
<Serializable()> _
Public NotInheritable Class GeoCoeffProve
  Private m_n() As Integer = {1, 2, 3, 4, 5, 7, 10}
  Private m_xi3() As Double = {1.7, 1.65, 1.6, 1.55, 1.5, 1.45, 1.4}
  Private m_xi4() As Double = {1.7, 1.55, 1.48, 1.42, 1.34, 1.28, 1.21}

  ''' <summary>Numero di righe (numero di verticali, xi3, xi4) della tabella.</summary>
  Public ReadOnly Property NumeroCoppie As Integer
    Get
      Return m_n.Length
    End Get
  End Property

  ''' <summary>
  ''' Fattori per n verticali: xmin (xi4, sul minimo) e xmed (xi3, sulla media), della riga con il
  ''' maggior numero di verticali non superiore a n.
  ''' </summary>
  Public Sub CalcolaCsi(ByVal n As Integer, ByRef xmin As Double, ByRef xmed As Double)
    Dim k As Integer = 0
    For i As Integer = 0 To m_n.Length - 1
      If m_n(i) <= n Then k = i
    Next
    xmin = m_xi4(k)
    xmed = m_xi3(k)
  End Sub
End Class

''' <summary>Dati sismici per la verifica a liquefazione.</summary>
<Serializable()> _
Public NotInheritable Class GeoOpzSisma
  ''' <summary>Accelerazione massima al suolo, in g.</summary>
  Public Property Amaxs As Double
  ''' <summary>Magnitudo di riferimento.</summary>
  Public Property Mw As Double = 7.5
  Public Property LiquMetodo As Geo.MCalLiquefazione = Geo.MCalLiquefazione.Nessuno
  ''' <summary>Profondità massima dal piano campagna oltre la quale non si verifica la liquefazione.</summary>
  Public Property LiquZmax As Double = 20.0
  Public Property LiquIdriBouCrrdaSpt As Boolean = True
  Public Property LiquIdriBouCrrdaCpt As Boolean = True
End Class
