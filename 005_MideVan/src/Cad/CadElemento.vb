''' <summary>
''' Elemento grafico di un disegno (<see cref="CadDisegno"/>): livello, stringa di informazioni,
''' punti caratteristici (i nodi che si possono spostare), limiti, distanza, disegno,
''' intersezioni e trasformazioni.
''' </summary>
''' <remarks>
''' I metodi che ricevono il disegnatore lavorano nel riferimento del foglio: tr_rf porta dal
''' riferimento reale dell'elemento al foglio [mm], tr_fd dal foglio al dispositivo.
''' </remarks>
<Serializable()> _
Public MustInherit Class CadElemento

  Private m_liv As Integer
  Private m_idati As String = String.Empty
  Private m_col As Color = Color.Empty
  Private m_all As G2d.Allineamento = G2d.Allineamento.Centrato

#Region "Servizio"

  ''' <summary>
  ''' Indice del livello dell'elemento.
  ''' </summary>
  Public Property Livello() As Integer
    Get
      Return m_liv
    End Get
    Set(ByVal value As Integer)
      m_liv = value
    End Set
  End Property

  ''' <summary>
  ''' Stringa di informazioni data all'elemento da chi lo ha aggiunto.
  ''' </summary>
  Public Property IDati() As String
    Get
      Return m_idati
    End Get
    Set(ByVal value As String)
      m_idati = If(value, String.Empty)
    End Set
  End Property

  ''' <summary>
  ''' Colore dell'elemento; vuoto per il colore dello stile.
  ''' </summary>
  Public Overridable Property Colore() As Color
    Get
      Return m_col
    End Get
    Set(ByVal value As Color)
      m_col = value
    End Set
  End Property

  ''' <summary>
  ''' Allineamento dei testi dell'elemento.
  ''' </summary>
  Public Overridable Property Allineamento() As G2d.Allineamento
    Get
      Return m_all
    End Get
    Set(ByVal value As G2d.Allineamento)
      m_all = value
    End Set
  End Property

  ''' <summary>
  ''' Nome del tipo di elemento.
  ''' </summary>
  Public MustOverride ReadOnly Property Nome() As String

  ''' <summary>
  ''' Stabilisce se l'elemento ha limiti (nel riferimento del foglio se fog è True).
  ''' </summary>
  Public Overridable ReadOnly Property HaLimiti(ByVal fog As Boolean) As Boolean
    Get
      Return True
    End Get
  End Property

  ''' <summary>
  ''' Stabilisce se l'elemento usa lo stile di tipologia ts e indice ind.
  ''' </summary>
  Public Overridable Function StileUsa(ByVal ts As CadStile.TipologiaStile, ByVal ind As Integer) As Boolean
    Return False
  End Function

  ''' <summary>
  ''' Sostituisce lo stile di tipologia ts e indice ind con quello di indice ind_nuovo.
  ''' </summary>
  Public Overridable Sub StileSostituisci(ByVal ts As CadStile.TipologiaStile, ByVal ind As Integer, ByVal ind_nuovo As Integer)
  End Sub

  ''' <summary>
  ''' Assegna all'elemento lo stile di tipologia ts e indice ind, se ne usa uno di quella
  ''' tipologia.
  ''' </summary>
  Public Overridable Sub StileAssegna(ByVal ts As CadStile.TipologiaStile, ByVal ind As Integer)
  End Sub

#End Region

#Region "Punti caratteristici"

  ''' <summary>
  ''' Numero dei punti caratteristici (nodi).
  ''' </summary>
  Public MustOverride ReadOnly Property PcNum() As Integer

  Public MustOverride ReadOnly Property PcVal(ByVal i As Integer) As G2dPunto

  ''' <summary>
  ''' Sposta il punto caratteristico i in pc; con pdef la modifica è definitiva.
  ''' </summary>
  ''' <returns>False se la nuova posizione non è valida.</returns>
  Public MustOverride Function PcImposta(ByVal i As Integer, ByVal pc As G2dPunto, ByVal pdef As Boolean) As Boolean

#End Region

#Region "Punti di manipolazione"

  Public Overridable ReadOnly Property PmNum() As Integer
    Get
      Return 0
    End Get
  End Property

  Public Overridable ReadOnly Property PmVal(ByVal i As Integer) As G2dPunto
    Get
      Return G2dPunto.Zero
    End Get
  End Property

#End Region

#Region "Punti di riferimento"

  Public Overridable ReadOnly Property PtRot() As G2dPunto
    Get
      Return G2dPunto.Zero
    End Get
  End Property

  Public Overridable ReadOnly Property PtRotAttivo() As Boolean
    Get
      Return False
    End Get
  End Property

  Public Overridable Function PtRotImposta(ByVal p As G2dPunto, ByVal pdef As Boolean) As Boolean
    Return False
  End Function

  Public Overridable ReadOnly Property PtTra() As G2dPunto
    Get
      Return G2dPunto.Zero
    End Get
  End Property

  Public Overridable ReadOnly Property PtTraAttivo() As Boolean
    Get
      Return False
    End Get
  End Property

  Public Overridable Function PtTraImposta(ByVal p As G2dPunto, ByVal pdef As Boolean) As Boolean
    Return False
  End Function

#End Region

#Region "Funzioni geometriche"

  ''' <summary>
  ''' Limiti dell'elemento nel riferimento reale.
  ''' </summary>
  Public MustOverride Function Limiti() As G2dRett

  ''' <summary>
  ''' Limiti dell'elemento nel riferimento del foglio, testi compresi.
  ''' </summary>
  Public Overridable Function Limiti(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili) As G2dRett
    Dim r As G2dRett = Limiti()
    r.Trasforma(tr_rf)
    Return r
  End Function

  ''' <summary>
  ''' Stringa di informazioni dell'elemento.
  ''' </summary>
  Public Overridable ReadOnly Property InfoStringa() As String
    Get
      Return m_idati
    End Get
  End Property

  ''' <summary>
  ''' Stringa di informazioni dell'elemento nel punto pf del foglio.
  ''' </summary>
  Public Overridable Function InfoStringaPunto(ByRef pf As G2dPunto, ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili) As String
    Return InfoStringa
  End Function

  ''' <summary>
  ''' Distanza nel foglio dell'elemento dal punto p0 del foglio.
  ''' </summary>
  Public MustOverride Function Distanza(ByVal p0 As G2dPunto, ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili) As Double

#End Region

#Region "Disegno"

  ''' <summary>
  ''' Disegna l'elemento con il disegnatore dis.
  ''' </summary>
  Public Sub Disegna(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal ist As CadInsStili, ByVal opzd As Cad.OpzDisegno)
    DisegnaElemento(dis, tr_rf, tr_fd, ist, opzd)
  End Sub

  Protected MustOverride Sub DisegnaElemento(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal ist As CadInsStili, ByVal opzd As Cad.OpzDisegno)

#End Region

#Region "Intersezioni"

  ''' <summary>
  ''' Stabilisce se l'elemento interseca la linea lin (riferimento reale).
  ''' </summary>
  Public Overridable Function Interseca(ByVal lin As IG2dLinea) As Boolean
    Return False
  End Function

  ''' <summary>
  ''' Intersezioni con la linea lin (riferimento reale), aggiunte a ip; restituisce il loro numero.
  ''' </summary>
  Public Overridable Function Interseca(ByVal lin As IG2dLinea, ByVal ip As G2dInsPunti) As Integer
    Return 0
  End Function

  Public Overridable Function Interseca(ByVal ele As CadElemento) As Boolean
    Return False
  End Function

  Public Overridable Function Interseca(ByVal ele As CadElemento, ByVal ip As G2dInsPunti) As Integer
    Return 0
  End Function

  ''' <summary>
  ''' Stabilisce se l'elemento interseca il segmento p0p1 del foglio.
  ''' </summary>
  Public Overridable Function Interseca(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal dis As WGdiDisegnatore, ByVal tr As G2dTrasf, ByVal ist As CadInsStili) As Boolean
    Return False
  End Function

  ''' <summary>
  ''' Intersezioni con il segmento p0p1 del foglio, aggiunte a ip (nel foglio); restituisce il
  ''' loro numero.
  ''' </summary>
  Public Overridable Function Interseca(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal ip As G2dInsPunti, ByVal dis As WGdiDisegnatore, ByVal tr As G2dTrasf, ByVal ist As CadInsStili) As Integer
    Return 0
  End Function

  ''' <summary>
  ''' Proiezione ppr del punto p (riferimento reale) sull'elemento.
  ''' </summary>
  Public Overridable Function Proietta(ByVal p As G2dPunto, ByRef ppr As G2dPunto) As Boolean
    Return False
  End Function

#End Region

#Region "Trasformazioni"

  ''' <summary>
  ''' Trasforma l'elemento nel riferimento reale.
  ''' </summary>
  Public MustOverride Sub Trasforma(ByVal tr As G2dTrasf)

  ''' <summary>
  ''' Copia indipendente dell'elemento.
  ''' </summary>
  Public MustOverride Function Clone() As CadElemento

  ''' <summary>
  ''' Copia dell'elemento con il suo livello e le sue informazioni.
  ''' </summary>
  Friend Function Copia() As CadElemento
    Dim c As CadElemento = Clone()
    c.m_liv = m_liv
    c.m_idati = m_idati
    Return c
  End Function

#End Region

End Class
