''' <summary>
''' Stratigrafia scambiata tra i programmi e il controllo <see cref="CtrCtlStratigrafia"/>: strati
''' orizzontali elencati dall'alto, ciascuno con la propria altezza a partire dalla quota z0, e
''' falde.
''' </summary>
<Serializable()> _
Public Class CtlStratigrafia

  Private m_str As New List(Of CtlStrato)
  Private m_fal As New List(Of CtlFalda)

  Public Property Nome As String = String.Empty
  Public Property Note As String = String.Empty
  ''' <summary>Quota della sommità del primo strato.</summary>
  Public Property z0 As Double
  ''' <summary>Periodo fondamentale del deposito.</summary>
  Public Property PeriodoFondamentale As Double
  ''' <summary>Cedimento totale ammissibile allo stato limite ultimo.</summary>
  Public Property CedimTotSlu As Double
  ''' <summary>Cedimento totale ammissibile immediato allo stato limite di esercizio.</summary>
  Public Property CedimTotSleImm As Double
  ''' <summary>Cedimento totale ammissibile a lungo termine allo stato limite di esercizio.</summary>
  Public Property CedimTotSleLun As Double

#Region "Strati"

  Public ReadOnly Property StrNumero As Integer
    Get
      Return m_str.Count
    End Get
  End Property

  Default Public ReadOnly Property Item(ByVal i As Integer) As CtlStrato
    Get
      Return m_str(i)
    End Get
  End Property

  Public ReadOnly Property Strato(ByVal i As Integer) As CtlStrato
    Get
      Return m_str(i)
    End Get
  End Property

  ''' <summary>Aggiunge in fondo uno strato di terreno con i dati geotecnici non definiti.</summary>
  Public Sub StrAggiungi()
    m_str.Add(New CtlStrato)
  End Sub

  ''' <summary>Inserisce lo strato s nella posizione i, spostando in basso i successivi.</summary>
  Public Sub StrInserisci(ByVal i As Integer, ByVal s As CtlStrato)
    m_str.Insert(i, s)
  End Sub

  Public Sub StrElimina(ByVal i As Integer)
    m_str.RemoveAt(i)
  End Sub

  ''' <summary>Scambia lo strato i con quello soprastante.</summary>
  Public Sub StrSpostaSu(ByVal i As Integer)
    If i <= 0 OrElse i >= m_str.Count Then Return
    Dim s As CtlStrato = m_str(i)
    m_str(i) = m_str(i - 1)
    m_str(i - 1) = s
  End Sub

  ''' <summary>Scambia lo strato i con quello sottostante.</summary>
  Public Sub StrSpostaGiu(ByVal i As Integer)
    If i < 0 OrElse i >= m_str.Count - 1 Then Return
    StrSpostaSu(i + 1)
  End Sub

  Public Sub StrSvuota()
    m_str.Clear()
  End Sub

  ''' <summary>Quote della sommità (z0) e della base (z1) dello strato i.</summary>
  Public Sub QuoteStrato(ByVal i As Integer, ByRef z0 As Double, ByRef z1 As Double)
    z0 = Me.z0
    For k As Integer = 0 To i - 1
      z0 -= m_str(k).Altezza
    Next
    z1 = z0 - m_str(i).Altezza
  End Sub

  ''' <summary>Somma delle altezze degli strati.</summary>
  Public Function AltezzaTotaleTerreno() As Double
    Dim h As Double = 0.0
    For Each s As CtlStrato In m_str
      h += s.Altezza
    Next
    Return h
  End Function

  ''' <summary>
  ''' Porta la sommità della stratigrafia alla quota zn, spostando delle stessa misura le falde.
  ''' </summary>
  Public Sub Trasla(ByVal zn As Double)
    Dim dz As Double = zn - Me.z0
    Me.z0 = zn
    For Each f As CtlFalda In m_fal
      f.z0 += dz
      f.z1 += dz
      f.zp += dz
    Next
  End Sub

  ''' <summary>
  ''' Sbanca il terreno sopra la quota z: gli strati che restano sopra spariscono e quello tagliato
  ''' si accorcia; la sommità passa a z. Una quota non inferiore alla sommità non cambia nulla.
  ''' </summary>
  Public Sub Sbanca(ByVal z As Double)
    If z >= Me.z0 Then Return
    Dim d As Double = Me.z0 - z
    Do While m_str.Count > 0 AndAlso d > 0
      If m_str(0).Altezza <= d Then
        d -= m_str(0).Altezza
        m_str.RemoveAt(0)
      Else
        m_str(0).Altezza -= d
        d = 0
      End If
    Loop
    Me.z0 = z
  End Sub

#End Region

#Region "Falde"

  Public ReadOnly Property FalNumero As Integer
    Get
      Return m_fal.Count
    End Get
  End Property

  Public ReadOnly Property Falda(ByVal i As Integer) As CtlFalda
    Get
      Return m_fal(i)
    End Get
  End Property

  ''' <summary>
  ''' Aggiunge una falda con la superficie libera alla sommità della stratigrafia e la base alla
  ''' base dell'ultimo strato.
  ''' </summary>
  Public Sub FalAggiungi()
    Dim f As New CtlFalda
    f.z0 = Me.z0
    f.z1 = Me.z0 - AltezzaTotaleTerreno()
    f.zp = f.z0
    m_fal.Add(f)
  End Sub

  Public Sub FalElimina(ByVal i As Integer)
    m_fal.RemoveAt(i)
  End Sub

  Public Sub FalSvuota()
    m_fal.Clear()
  End Sub

#End Region

End Class

''' <summary>
''' Strato di una <see cref="CtlStratigrafia"/>: altezza, classificazione e dati geotecnici, ciascuno
''' con l'indicazione se è definito (assegnare un valore lo rende definito).
''' </summary>
<Serializable()> _
Public Class CtlStrato

  Private m_cla As Geo.TipoTerreno = Geo.TipoTerreno.Terreno
  Private m_cla_def As Boolean
  Private m_clt As GeoClasseTerreno = GeoClasseTerreno.ClasseSabbiaMedia
  Private m_clr As GeoClasseRoccia = GeoClasseRoccia.ClasseRocciaMediaResistenza
  Private m_v As New Dictionary(Of String, Double)

  Public Property Nome As String = String.Empty
  Public Property Descrizione As String = String.Empty
  ''' <summary>Altezza dello strato (100 alla creazione).</summary>
  Public Property Altezza As Double = 100.0

  Public Property Classe As Geo.TipoTerreno
    Get
      Return m_cla
    End Get
    Set(ByVal value As Geo.TipoTerreno)
      m_cla = value
      m_cla_def = True
    End Set
  End Property

  ''' <summary>Vero se il tipo di materiale e la sua classe sono definiti.</summary>
  Public Property ClasseDef As Boolean
    Get
      Return m_cla_def
    End Get
    Set(ByVal value As Boolean)
      m_cla_def = value
    End Set
  End Property

  Public Property ClasseTerreno As GeoClasseTerreno
    Get
      Return m_clt
    End Get
    Set(ByVal value As GeoClasseTerreno)
      m_clt = value
    End Set
  End Property

  Public Property ClasseRoccia As GeoClasseRoccia
    Get
      Return m_clr
    End Get
    Set(ByVal value As GeoClasseRoccia)
      m_clr = value
    End Set
  End Property

  ' Valore e indicazione di definizione dei dati geotecnici, per nome.
  Private Function Leggi(ByVal n As String) As Double
    Dim v As Double
    If m_v.TryGetValue(n, v) Then Return v
    Return 0.0
  End Function

  Private Sub Scrivi(ByVal n As String, ByVal v As Double)
    m_v(n) = v
  End Sub

  Private Function Def(ByVal n As String) As Boolean
    Return m_v.ContainsKey(n)
  End Function

  Private Sub ImpDef(ByVal n As String, ByVal d As Boolean)
    If d Then
      If Not m_v.ContainsKey(n) Then m_v(n) = 0.0
    Else
      m_v.Remove(n)
    End If
  End Sub

  ''' <summary>Rende non definiti tutti i dati geotecnici e la classificazione.</summary>
  Public Sub ReimpostaDatiGeotecnici()
    m_v.Clear()
    m_cla = Geo.TipoTerreno.Terreno
    m_cla_def = False
    m_clt = GeoClasseTerreno.ClasseSabbiaMedia
    m_clr = GeoClasseRoccia.ClasseRocciaMediaResistenza
  End Sub

  Public Function Clone() As CtlStrato
    Dim c As CtlStrato = CType(Me.MemberwiseClone(), CtlStrato)
    c.m_v = New Dictionary(Of String, Double)(m_v)
    Return c
  End Function

  Public Property Coe As Double
    Get
      Return Leggi("coe")
    End Get
    Set(ByVal value As Double)
      Scrivi("coe", value)
    End Set
  End Property
  Public Property CoeDef As Boolean
    Get
      Return Def("coe")
    End Get
    Set(ByVal value As Boolean)
      ImpDef("coe", value)
    End Set
  End Property

  Public Property Fi As Double
    Get
      Return Leggi("fi")
    End Get
    Set(ByVal value As Double)
      Scrivi("fi", value)
    End Set
  End Property
  Public Property FiDef As Boolean
    Get
      Return Def("fi")
    End Get
    Set(ByVal value As Boolean)
      ImpDef("fi", value)
    End Set
  End Property

  Public Property Su As Double
    Get
      Return Leggi("su")
    End Get
    Set(ByVal value As Double)
      Scrivi("su", value)
    End Set
  End Property
  Public Property SuDef As Boolean
    Get
      Return Def("su")
    End Get
    Set(ByVal value As Boolean)
      ImpDef("su", value)
    End Set
  End Property

  Public Property Qu As Double
    Get
      Return Leggi("qu")
    End Get
    Set(ByVal value As Double)
      Scrivi("qu", value)
    End Set
  End Property
  Public Property QuDef As Boolean
    Get
      Return Def("qu")
    End Get
    Set(ByVal value As Boolean)
      ImpDef("qu", value)
    End Set
  End Property

  Public Property RQD As Double
    Get
      Return Leggi("rqd")
    End Get
    Set(ByVal value As Double)
      Scrivi("rqd", value)
    End Set
  End Property
  Public Property RQDDef As Boolean
    Get
      Return Def("rqd")
    End Get
    Set(ByVal value As Boolean)
      ImpDef("rqd", value)
    End Set
  End Property

  Public Property Dr As Double
    Get
      Return Leggi("dr")
    End Get
    Set(ByVal value As Double)
      Scrivi("dr", value)
    End Set
  End Property
  Public Property DrDef As Boolean
    Get
      Return Def("dr")
    End Get
    Set(ByVal value As Boolean)
      ImpDef("dr", value)
    End Set
  End Property

  Public Property D50 As Double
    Get
      Return Leggi("d50")
    End Get
    Set(ByVal value As Double)
      Scrivi("d50", value)
    End Set
  End Property
  Public Property D50Def As Boolean
    Get
      Return Def("d50")
    End Get
    Set(ByVal value As Boolean)
      ImpDef("d50", value)
    End Set
  End Property

  Public Property FC As Double
    Get
      Return Leggi("fc")
    End Get
    Set(ByVal value As Double)
      Scrivi("fc", value)
    End Set
  End Property
  Public Property FCDef As Boolean
    Get
      Return Def("fc")
    End Get
    Set(ByVal value As Boolean)
      ImpDef("fc", value)
    End Set
  End Property

  Public Property Wl As Double
    Get
      Return Leggi("wl")
    End Get
    Set(ByVal value As Double)
      Scrivi("wl", value)
    End Set
  End Property
  Public Property WlDef As Boolean
    Get
      Return Def("wl")
    End Get
    Set(ByVal value As Boolean)
      ImpDef("wl", value)
    End Set
  End Property

  Public Property Wp As Double
    Get
      Return Leggi("wp")
    End Get
    Set(ByVal value As Double)
      Scrivi("wp", value)
    End Set
  End Property
  Public Property WpDef As Boolean
    Get
      Return Def("wp")
    End Get
    Set(ByVal value As Boolean)
      ImpDef("wp", value)
    End Set
  End Property

  Public Property Gd As Double
    Get
      Return Leggi("gd")
    End Get
    Set(ByVal value As Double)
      Scrivi("gd", value)
    End Set
  End Property
  Public Property GdDef As Boolean
    Get
      Return Def("gd")
    End Get
    Set(ByVal value As Boolean)
      ImpDef("gd", value)
    End Set
  End Property

  Public Property Gt As Double
    Get
      Return Leggi("gt")
    End Get
    Set(ByVal value As Double)
      Scrivi("gt", value)
    End Set
  End Property
  Public Property GtDef As Boolean
    Get
      Return Def("gt")
    End Get
    Set(ByVal value As Boolean)
      ImpDef("gt", value)
    End Set
  End Property

  Public Property OCR As Double
    Get
      Return Leggi("ocr")
    End Get
    Set(ByVal value As Double)
      Scrivi("ocr", value)
    End Set
  End Property
  Public Property OCRDef As Boolean
    Get
      Return Def("ocr")
    End Get
    Set(ByVal value As Boolean)
      ImpDef("ocr", value)
    End Set
  End Property

  Public Property ModE1 As Double
    Get
      Return Leggi("mode1")
    End Get
    Set(ByVal value As Double)
      Scrivi("mode1", value)
    End Set
  End Property
  Public Property ModE1Def As Boolean
    Get
      Return Def("mode1")
    End Get
    Set(ByVal value As Boolean)
      ImpDef("mode1", value)
    End Set
  End Property

  Public Property ModG1 As Double
    Get
      Return Leggi("modg1")
    End Get
    Set(ByVal value As Double)
      Scrivi("modg1", value)
    End Set
  End Property
  Public Property ModG1Def As Boolean
    Get
      Return Def("modg1")
    End Get
    Set(ByVal value As Boolean)
      ImpDef("modg1", value)
    End Set
  End Property

  Public Property CoefNu1 As Double
    Get
      Return Leggi("conu1")
    End Get
    Set(ByVal value As Double)
      Scrivi("conu1", value)
    End Set
  End Property
  Public Property CoefNu1Def As Boolean
    Get
      Return Def("conu1")
    End Get
    Set(ByVal value As Boolean)
      ImpDef("conu1", value)
    End Set
  End Property

  Public Property ModEu As Double
    Get
      Return Leggi("modeu")
    End Get
    Set(ByVal value As Double)
      Scrivi("modeu", value)
    End Set
  End Property
  Public Property ModEuDef As Boolean
    Get
      Return Def("modeu")
    End Get
    Set(ByVal value As Boolean)
      ImpDef("modeu", value)
    End Set
  End Property

  Public Property ModGu As Double
    Get
      Return Leggi("modgu")
    End Get
    Set(ByVal value As Double)
      Scrivi("modgu", value)
    End Set
  End Property
  Public Property ModGuDef As Boolean
    Get
      Return Def("modgu")
    End Get
    Set(ByVal value As Boolean)
      ImpDef("modgu", value)
    End Set
  End Property

  Public Property Kid As Double
    Get
      Return Leggi("kid")
    End Get
    Set(ByVal value As Double)
      Scrivi("kid", value)
    End Set
  End Property
  Public Property KidDef As Boolean
    Get
      Return Def("kid")
    End Get
    Set(ByVal value As Boolean)
      ImpDef("kid", value)
    End Set
  End Property

  Public Property Vs As Double
    Get
      Return Leggi("vs")
    End Get
    Set(ByVal value As Double)
      Scrivi("vs", value)
    End Set
  End Property
  Public Property VsDef As Boolean
    Get
      Return Def("vs")
    End Get
    Set(ByVal value As Boolean)
      ImpDef("vs", value)
    End Set
  End Property

  ''' <summary>Vero se il terreno è suscettibile di liquefazione.</summary>
  Public Property Liquef As Boolean
    Get
      Return Leggi("liq") <> 0.0
    End Get
    Set(ByVal value As Boolean)
      Scrivi("liq", If(value, 1.0, 0.0))
    End Set
  End Property
  Public Property LiquefDef As Boolean
    Get
      Return Def("liq")
    End Get
    Set(ByVal value As Boolean)
      ImpDef("liq", value)
    End Set
  End Property

End Class

''' <summary>
''' Falda di una <see cref="CtlStratigrafia"/>: superficie libera z0, base z1 e, se usata, quota
''' piezometrica zp.
''' </summary>
<Serializable()> _
Public Class CtlFalda

  Private m_gw As Double = 9.81
  Private m_gw_def As Boolean

  Public Property z0 As Double
  Public Property z1 As Double
  Public Property UsaZp As Boolean
  Public Property zp As Double

  ''' <summary>Peso di volume del fluido; assegnarlo lo rende definito.</summary>
  Public Property Gw As Double
    Get
      Return m_gw
    End Get
    Set(ByVal value As Double)
      m_gw = value
      m_gw_def = True
    End Set
  End Property

  Public Property GwDef As Boolean
    Get
      Return m_gw_def
    End Get
    Set(ByVal value As Boolean)
      m_gw_def = value
    End Set
  End Property

End Class
