''' <summary>
''' Fondazioni superficiali: opzioni di calcolo della capacità portante in condizioni drenate
''' (metodi dei fattori e degli effetti secondari).
''' </summary>
Public NotInheritable Class GeoFondSup

  Private Sub New()
  End Sub

  ''' <summary>Metodi dei fattori della formula trinomia della capacità portante drenata.</summary>
  <Serializable()> _
  Public NotInheritable Class MetodiCapPortDrenata
    Public Property McNq As Geo.MCalFondSupFattoreNq = Geo.MCalFondSupFattoreNq.Prandtl
    Public Property McNc As Geo.MCalFondSupFattoreNc = Geo.MCalFondSupFattoreNc.Reissner
    Public Property McNg As Geo.MCalFondSupFattoreNg = Geo.MCalFondSupFattoreNg.Vesic
    Public Property McForma As Geo.MCalFondSupFattoriForma = Geo.MCalFondSupFattoriForma.DeBeer
    Public Property McApprofondimento As Geo.MCalFondSupFattoriProfondita = Geo.MCalFondSupFattoriProfondita.BrinchHansen
    Public Property McInclinazioneCarico As Geo.MCalFondSupFattoriIncliCar = Geo.MCalFondSupFattoriIncliCar.Vesic
    Public Property McInclinazioneFondazione As Geo.MCalFondSupFattoriIncliFon = Geo.MCalFondSupFattoriIncliFon.Vesic
    Public Property McInclinazioneTerreno As Geo.MCalFondSupFattoriIncliTer = Geo.MCalFondSupFattoriIncliTer.Vesic
    Public Property McSisma As Geo.MCalFondSupFattoriSisma = Geo.MCalFondSupFattoriSisma.Nessuno
  End Class

  ''' <summary>Opzioni di calcolo delle fondazioni superficiali.</summary>
  <Serializable()> _
  Public NotInheritable Class OpzCalcolo
    ''' <summary>Inclinazione del piano campagna attorno all'asse X [°].</summary>
    Public Property InclinazionePianoCampagnaX As Double
    ''' <summary>Inclinazione del piano campagna attorno all'asse Y [°].</summary>
    Public Property InclinazionePianoCampagnaY As Double
    ''' <summary>Se vero il sovraccarico laterale del terreno sopra il piano di posa è trascurato.</summary>
    Public Property TrascuraCaricoLaterale As Boolean
    ''' <summary>Se vero gli effetti sismici riducono solo il termine in Ngamma.</summary>
    Public Property SismaSoloNgamma As Boolean
    Public Property McCapPorDren As New MetodiCapPortDrenata
  End Class

End Class

''' <summary>Coefficiente parziale sulla resistenza delle fondazioni superficiali (capacità portante).</summary>
<Serializable()> _
Public NotInheritable Class GeoCoeffFondSup
  Public Property GammaRv As Double = 1.0
End Class

''' <summary>
''' Caso di carico di una fondazione superficiale: coefficienti parziali in uso e coefficienti
''' sismici orizzontali.
''' </summary>
<Serializable()> _
Public NotInheritable Class GeoDatiFondSupCasoCarico
  Public Property UsaFsTerreno As Boolean
  Public Property FsTerreno As New GeoCoeffTerreno
  Public Property UsaFsFondSup As Boolean
  Public Property FsFondSup As New GeoCoeffFondSup
  Public Property Sisma As Boolean
  Public Property SismaKhX As Double
  Public Property SismaKhY As Double
End Class

''' <summary>
''' Piano di posa rettangolare di una fondazione superficiale: centro, lati B (il minore) e L,
''' profondità D dal piano campagna, inclinazione Ib della base [°] e risultanti dei carichi
''' (verticale V e orizzontali Hb e Hl paralleli ai lati). Il piano è orizzontale, con il lato B
''' lungo X e il lato L lungo Y.
''' </summary>
<Serializable()> _
Public NotInheritable Class GeoDatiFondSupPianoPosaRettangolare

  Public Sub New(ByVal centro As G3dPunto, ByVal b As Double, ByVal l As Double, ByVal d As Double)
    Me.Centro = centro
    Me.B = b
    Me.L = l
    Me.D = d
  End Sub

  Public Property Centro As G3dPunto
  Public Property B As Double
  Public Property L As Double
  Public Property D As Double
  Public Property Ib As Double
  Public Property V As Double
  Public Property Hb As Double
  Public Property Hl As Double

  Public ReadOnly Property VersoreNormalePianoPosa As G3dVettore
    Get
      Return New G3dVettore(0.0, 0.0, 1.0)
    End Get
  End Property

  Public ReadOnly Property VersoreParalleloBase As G3dVettore
    Get
      Return New G3dVettore(1.0, 0.0, 0.0)
    End Get
  End Property

  Public ReadOnly Property VersoreParalleloLunghezza As G3dVettore
    Get
      Return New G3dVettore(0.0, 1.0, 0.0)
    End Get
  End Property

  ''' <summary>Quota più alta del piano di posa.</summary>
  Public ReadOnly Property ZMax As Double
    Get
      Return Centro.z
    End Get
  End Property

End Class
