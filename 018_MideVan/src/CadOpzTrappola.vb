Namespace MideVan

''' <summary>
''' Opzioni riguardo alle trappole.
''' </summary>
<Serializable()> _
Public NotInheritable Class CadOpzTrappola

  Implements ICloneable

  ''' <summary>
  ''' Master switch, kept apart from the per-type flags below. TipoAttivo never reads it, so a type
  ''' can read as active while the switch is off.
  ''' </summary>
  Private m_att As Boolean

  Private m_pn_nodi, m_pn_pmed, m_pn_vici As Boolean
  Private m_pn_inte, m_pn_perp As Boolean

  ''' <summary>
  ''' Flag for the Griglia type only. m_gr_iel, m_gr_ico and m_gr_ipr are separate flags and change
  ''' independently of it.
  ''' </summary>
  Private m_gr_att As Boolean
  Private m_gr_p0 As G2dPunto
  Private m_gr_dx, m_gr_dy As Double
  Private m_gr_iel, m_gr_ico, m_gr_ipr As Boolean

  Private m_or_att As Boolean
  Private m_or_iel, m_or_igr As Boolean

  Private m_co_nod, m_co_pro, m_co_int, m_co_per As Boolean

  Private m_pr_int, m_pr_per As Boolean

  Private m_dele As Double
  Private m_dcos As Double
  Private m_dpro As Double
  Private m_dpnt As Double

  Private m_pch As G2dPunto

  ''' <summary>
  ''' Stabilisce se le trappole sono attive o no.
  ''' </summary>
  Public Property Attiva() As Boolean
    Get
      Return m_att
    End Get
    Set(ByVal value As Boolean)
      m_att = value
    End Set
  End Property

  ''' <summary>
  ''' Origine della griglia.
  ''' </summary>
  Public Property GriOrigine() As G2dPunto
    Get
      Return m_gr_p0
    End Get
    Set(ByVal value As G2dPunto)
      m_gr_p0 = value
    End Set
  End Property

  ''' <summary>
  ''' Passo della griglia lungo X.
  ''' </summary>
  Public Property GriPassoX() As Double
    Get
      Return m_gr_dx
    End Get
    Set(ByVal value As Double)
      ' The value is stored unchecked, so a zero or negative step is kept as given.
      m_gr_dx = value
    End Set
  End Property

  ''' <summary>
  ''' Passo della griglia lungo Y.
  ''' </summary>
  Public Property GriPassoY() As Double
    Get
      Return m_gr_dy
    End Get
    Set(ByVal value As Double)
      m_gr_dy = value
    End Set
  End Property

  ''' <summary>
  ''' Distanza di cattura dall'elemento (pari a tale convenzione).
  ''' </summary>
  Public Property DistanzaElemento() As Double
    Get
      Return m_dele
    End Get
    Set(ByVal value As Double)
      m_dele = value
    End Set
  End Property

  ''' <summary>
  ''' Distanza di cattura della geometria in costruzione (pari a tale convenzione).
  ''' </summary>
  Public Property DistanzaCostruzione() As Double
    Get
      Return m_dcos
    End Get
    Set(ByVal value As Double)
      m_dcos = value
    End Set
  End Property

  ''' <summary>
  ''' Distanza di cattura per elementi proiettati (pari a tale convenzione).
  ''' </summary>
  Public Property DistanzaProiezione() As Double
    Get
      Return m_dpro
    End Get
    Set(ByVal value As Double)
      m_dpro = value
    End Set
  End Property

  ''' <summary>
  ''' Distanza di cattura per punti (pari a tale convenzione).
  ''' </summary>
  Public Property DistanzaPunto() As Double
    Get
      Return m_dpnt
    End Get
    Set(ByVal value As Double)
      m_dpnt = value
    End Set
  End Property

  ''' <summary>
  ''' Punto chiave per catturare le locazioni circostanti.
  ''' </summary>
  Public Property PuntoChiave() As G2dPunto
    Get
      Return m_pch
    End Get
    Set(ByVal value As G2dPunto)
      m_pch = value
    End Set
  End Property

  ''' <summary>
  ''' Stabilisce quali tipologie sono attive e quali no.
  ''' </summary>
  Public Sub AttivaTutti(ByVal att As Boolean)
    ' Sets all eighteen type flags to the same value. The master switch m_att, the grid origin and
    ' steps, the capture distances and the key point are left unchanged.
    m_pn_nodi = att
    m_pn_pmed = att
    m_pn_vici = att
    m_pn_inte = att
    m_pn_perp = att

    m_gr_att = att
    m_gr_iel = att
    m_gr_ico = att
    m_gr_ipr = att

    m_or_att = att
    m_or_iel = att
    m_or_igr = att

    m_co_nod = att
    m_co_pro = att
    m_co_int = att
    m_co_per = att

    m_pr_int = att
    m_pr_per = att
  End Sub

  ''' <summary>
  ''' Stabilisce se un tipo di trappola è attivo o no.
  ''' </summary>
  ''' <param name="tipo">Tipo.</param>
  Public Function TipoAttivo(ByVal tipo As CadTipoTrappola) As Boolean
    Select Case tipo
      Case CadTipoTrappola.EleIntersezione
        Return m_pn_inte
      Case CadTipoTrappola.ElePerpendicolare
        Return m_pn_perp
      Case CadTipoTrappola.EleVicino
        Return m_pn_vici
      Case CadTipoTrappola.ElePuntiMedi
        Return m_pn_pmed
      Case CadTipoTrappola.EleNodi
        Return m_pn_nodi
      Case CadTipoTrappola.Griglia
        Return m_gr_att
      Case CadTipoTrappola.GrigliaIntEle
        Return m_gr_iel
      Case CadTipoTrappola.GrigliaIntCos
        Return m_gr_ico
      Case CadTipoTrappola.GrigliaIntPro
        Return m_gr_ipr
      Case CadTipoTrappola.Ortogonale
        Return m_or_att
      Case CadTipoTrappola.OrtogonaleIntEle
        Return m_or_iel
      Case CadTipoTrappola.OrtogonaleIntGri
        Return m_or_igr
      Case CadTipoTrappola.CosNodi
        Return m_co_nod
      Case CadTipoTrappola.CosVicino
        ' CosVicino is stored in m_co_pro. AttivaTipo writes the same field, so the two mappings
        ' must change together.
        Return m_co_pro
      Case CadTipoTrappola.CosIntersezione
        Return m_co_int
      Case CadTipoTrappola.CosPerpendicolare
        Return m_co_per
      Case CadTipoTrappola.ProIntersezione
        Return m_pr_int
      Case CadTipoTrappola.ProPerpendicolare
        Return m_pr_per
      ' Any type not listed, including a value outside the enumeration, reads as inactive.
      Case Else
        Return False
    End Select
  End Function

  ''' <summary>
  ''' Abilita il tipo di trappola desiderato.
  ''' </summary>
  ''' <param name="tipo">Tipo.</param>
  ''' <param name="att">Stato.</param>
  Public Sub AttivaTipo(ByVal tipo As CadTipoTrappola, ByVal att As Boolean)
    ' A type not listed is ignored with no error and leaves the state unchanged.
    Select Case tipo
      Case CadTipoTrappola.EleIntersezione
        m_pn_inte = att
      Case CadTipoTrappola.ElePerpendicolare
        m_pn_perp = att
      Case CadTipoTrappola.EleVicino
        m_pn_vici = att
      Case CadTipoTrappola.ElePuntiMedi
        m_pn_pmed = att
      Case CadTipoTrappola.EleNodi
        m_pn_nodi = att
      Case CadTipoTrappola.Griglia
        m_gr_att = att
      Case CadTipoTrappola.GrigliaIntEle
        m_gr_iel = att
      Case CadTipoTrappola.GrigliaIntCos
        m_gr_ico = att
      Case CadTipoTrappola.GrigliaIntPro
        m_gr_ipr = att
      Case CadTipoTrappola.Ortogonale
        m_or_att = att
      Case CadTipoTrappola.OrtogonaleIntEle
        m_or_iel = att
      Case CadTipoTrappola.OrtogonaleIntGri
        m_or_igr = att
      Case CadTipoTrappola.CosNodi
        m_co_nod = att
      Case CadTipoTrappola.CosVicino
        m_co_pro = att
      Case CadTipoTrappola.CosIntersezione
        m_co_int = att
      Case CadTipoTrappola.CosPerpendicolare
        m_co_per = att
      Case CadTipoTrappola.ProIntersezione
        m_pr_int = att
      Case CadTipoTrappola.ProPerpendicolare
        m_pr_per = att
    End Select
  End Sub

#Region "ICloneable"

  ''' <summary>
  ''' Private ICloneable implementation. Callers holding the class type get the typed Clone without
  ''' a cast.
  ''' </summary>
  Private Function CreaCopia() As Object Implements ICloneable.Clone
    Return Clone()
  End Function

  ''' <summary>
  ''' Clona l'oggetto senza doverlo castare.
  ''' </summary>
  ''' <returns>Copia dell'oggetto.</returns>
  Public Function Clone() As CadOpzTrappola
    ' MemberwiseClone copies every field at once, so a field added to the class is copied with no
    ' further code. No field is copied separately.
    Return DirectCast(Me.MemberwiseClone(), CadOpzTrappola)
  End Function

#End Region

End Class

End Namespace
