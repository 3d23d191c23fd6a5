Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

' Selezione degli elementi, nodi da spostare, appunti e ricerca delle informazioni.
Partial Public Class CtrMiniCad

  Private ReadOnly m_sel As New List(Of CadElemento)
  Private m_nodiatt As Boolean = True
  Private ReadOnly m_nodiliv As New HashSet(Of Integer)
  Private ReadOnly m_nodib As New List(Of KeyValuePair(Of CadElemento, Integer))
  Private m_nodidist As Integer = 10

  ''' <summary>
  ''' Formato degli elementi del disegno negli appunti.
  ''' </summary>
  Private Const FORMATO_APPUNTI As String = "MideVan.CadDisegno"

  Private Sub SvuotaSelezioneENodi()
    m_sel.Clear()
    m_nodiliv.Clear()
    m_nodib.Clear()
  End Sub

#Region "Selezione"

  ''' <summary>
  ''' Numero degli elementi selezionati.
  ''' </summary>
  <Browsable(False)> _
  Public ReadOnly Property CadSelNumero() As Integer
    Get
      Return m_sel.Count
    End Get
  End Property

  ''' <summary>
  ''' Combina gli elementi trovati con la selezione secondo il metodo e ridisegna.
  ''' </summary>
  Private Function Seleziona(ByVal trovati As List(Of CadElemento), ByVal metodo As MCSelezione) As Integer
    Select Case metodo
      Case MCSelezione.Unione
        For Each e As CadElemento In trovati
          If Not m_sel.Contains(e) Then m_sel.Add(e)
        Next
      Case MCSelezione.Intersezione
        m_sel.RemoveAll(Function(e) Not trovati.Contains(e))
      Case MCSelezione.Esclusione
        m_sel.RemoveAll(Function(e) trovati.Contains(e))
      Case Else
        m_sel.Clear()
        m_sel.AddRange(trovati)
    End Select
    Invalidate()
    Return trovati.Count
  End Function

  ''' <summary>
  ''' Elementi dei livelli selezionabili che soddisfano la condizione.
  ''' </summary>
  Private Function Trova(ByVal cond As Func(Of CadElemento, Boolean)) As List(Of CadElemento)
    Dim l As New List(Of CadElemento)
    For Each e As CadElemento In m_dis.Elementi
      If m_dis.LivelloSelezionabile(e.Livello) AndAlso cond(e) Then l.Add(e)
    Next
    Return l
  End Function

  ''' <summary>
  ''' Seleziona l'elemento più vicino al punto reale (x, y), entro la distanza reale d.
  ''' </summary>
  ''' <returns>Numero degli elementi trovati: 0 o 1 (senza elementi la selezione non cambia).</returns>
  Public Function CadSelCreaUno(ByVal x As Double, ByVal y As Double, ByVal d As Double, ByVal metodo As MCSelezione) As Integer
    Dim tr_rf As G2dTrasf = m_dis.TrasfRealeFoglio()
    Dim pf As G2dPunto = tr_rf.Trasforma(New G2dPunto(x, y))
    Dim df As Double = tr_rf.Trasforma(d)
    Dim best As CadElemento = Nothing
    Dim dmin As Double = Double.MaxValue
    For Each e As CadElemento In Trova(Function(x0) True)
      Dim de As Double = e.Distanza(pf, Nothing, tr_rf, m_dis.Stili)
      If de <= df AndAlso de < dmin Then
        dmin = de
        best = e
      End If
    Next
    If best Is Nothing Then Return 0
    Return Seleziona(New List(Of CadElemento)({best}), metodo)
  End Function

  ''' <summary>
  ''' Seleziona gli elementi contenuti nel rettangolo reale da (x1, y1) a (x2, y2) e, con
  ''' interseca, anche quelli che ne attraversano il bordo.
  ''' </summary>
  Public Function CadSelCreaRettangolo(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal interseca As Boolean, ByVal metodo As MCSelezione) As Integer
    Dim tr_rf As G2dTrasf = m_dis.TrasfRealeFoglio()
    Dim a As G2dPunto = tr_rf.Trasforma(New G2dPunto(Math.Min(x1, x2), Math.Min(y1, y2)))
    Dim b As G2dPunto = tr_rf.Trasforma(New G2dPunto(Math.Max(x1, x2), Math.Max(y1, y2)))
    Dim v() As G2dPunto = {a, New G2dPunto(b.x, a.y), b, New G2dPunto(a.x, b.y)}
    Return Seleziona(Trova(Function(e)
                             If Not e.HaLimiti(True) Then Return False
                             Dim r As G2dRett = e.Limiti(Nothing, tr_rf, m_dis.Stili)
                             If r.p0.x >= a.x AndAlso r.p1.x <= b.x AndAlso r.p0.y >= a.y AndAlso r.p1.y <= b.y Then Return True
                             If Not interseca Then Return False
                             For i As Integer = 0 To 3
                               If e.Interseca(v(i), v((i + 1) Mod 4), Nothing, tr_rf, m_dis.Stili) Then Return True
                             Next
                             Return False
                           End Function), metodo)
  End Function

  ''' <summary>
  ''' Seleziona gli elementi che intersecano il segmento reale da (x0, y0) a (x1, y1).
  ''' </summary>
  Public Function CadSelCreaSegmento(ByVal x0 As Double, ByVal y0 As Double, ByVal x1 As Double, ByVal y1 As Double, ByVal metodo As MCSelezione) As Integer
    Dim tr_rf As G2dTrasf = m_dis.TrasfRealeFoglio()
    Dim a As G2dPunto = tr_rf.Trasforma(New G2dPunto(x0, y0))
    Dim b As G2dPunto = tr_rf.Trasforma(New G2dPunto(x1, y1))
    Return Seleziona(Trova(Function(e) e.Interseca(a, b, Nothing, tr_rf, m_dis.Stili)), metodo)
  End Function

  ''' <summary>
  ''' Seleziona gli elementi entro la distanza reale d dal punto reale (x, y).
  ''' </summary>
  Public Function CadSelCreaDistanza(ByVal x As Double, ByVal y As Double, ByVal d As Double, ByVal metodo As MCSelezione) As Integer
    Dim tr_rf As G2dTrasf = m_dis.TrasfRealeFoglio()
    Dim pf As G2dPunto = tr_rf.Trasforma(New G2dPunto(x, y))
    Dim df As Double = tr_rf.Trasforma(d)
    Return Seleziona(Trova(Function(e) e.Distanza(pf, Nothing, tr_rf, m_dis.Stili) <= df), metodo)
  End Function

  Public Function CadSelCreaColore(ByVal col As Color, ByVal metodo As MCSelezione) As Integer
    Return Seleziona(Trova(Function(e) e.Colore.ToArgb() = col.ToArgb()), metodo)
  End Function

  Public Function CadSelCreaStile(ByVal ts As CadStile.TipologiaStile, ByVal ind As Integer, ByVal metodo As MCSelezione) As Integer
    Return Seleziona(Trova(Function(e) e.StileUsa(ts, ind)), metodo)
  End Function

  Public Function CadSelCreaLivello(ByVal iliv As Integer, ByVal metodo As MCSelezione) As Integer
    Return Seleziona(Trova(Function(e) e.Livello = iliv), metodo)
  End Function

  Public Sub CadSelTutti()
    Seleziona(Trova(Function(e) True), MCSelezione.UnoSolo)
  End Sub

  Public Sub CadSelNessuno()
    m_sel.Clear()
    Invalidate()
  End Sub

  Public Sub CadSelInverti()
    Seleziona(Trova(Function(e) Not m_sel.Contains(e)), MCSelezione.UnoSolo)
  End Sub

  ''' <summary>
  ''' Elementi selezionati che si possono modificare.
  ''' </summary>
  Private Function SelModificabili() As List(Of CadElemento)
    Return m_sel.FindAll(Function(e) m_dis.LivelloModificabile(e.Livello))
  End Function

  Public Sub CadSelEleTrasforma(ByVal t As G2dTrasf)
    For Each e As CadElemento In SelModificabili()
      e.Trasforma(t)
    Next
    m_dis.Cambiato()
  End Sub

  ''' <summary>
  ''' Disegna sullo schermo gli elementi selezionati trasformati con t, senza modificarli.
  ''' </summary>
  Public Sub CadSelEleDisegna(ByVal t As G2dTrasf)
    For Each e As CadElemento In m_sel
      Dim c As CadElemento = e.Copia()
      c.Trasforma(t)
      DisegnaProvvisorio(c)
    Next
  End Sub

  ''' <summary>
  ''' Aggiunge al disegno le copie degli elementi selezionati trasformate con t, nei livelli degli
  ''' originali; con selezionacopie le copie diventano la selezione.
  ''' </summary>
  Public Sub CadSelEleDuplica(ByVal t As G2dTrasf, ByVal selezionacopie As Boolean)
    Dim copie As New List(Of CadElemento)
    For Each e As CadElemento In m_sel
      Dim c As CadElemento = e.Copia()
      c.Trasforma(t)
      m_dis.Elementi.Add(c)
      copie.Add(c)
    Next
    If selezionacopie Then
      m_sel.Clear()
      m_sel.AddRange(copie)
    End If
    m_dis.Cambiato()
  End Sub

  Public Sub CadSelEleElimina()
    For Each e As CadElemento In SelModificabili()
      m_dis.Elementi.Remove(e)
      m_sel.Remove(e)
    Next
    m_nodib.Clear()
    m_dis.Cambiato()
  End Sub

  Public Sub CadSelEleColore(ByVal col As Color)
    For Each e As CadElemento In SelModificabili()
      e.Colore = col
    Next
    m_dis.Cambiato()
  End Sub

  Public Sub CadSelEleStileAssegna(ByVal ts As CadStile.TipologiaStile, ByVal ind As Integer)
    For Each e As CadElemento In SelModificabili()
      e.StileAssegna(ts, ind)
    Next
    m_dis.Cambiato()
  End Sub

  Public Sub CadSelEleAllineamento(ByVal allo As G2d.AllinOriz)
    For Each e As CadElemento In SelModificabili()
      e.Allineamento = New G2d.Allineamento(allo, e.Allineamento.Vert)
    Next
    m_dis.Cambiato()
  End Sub

  Public Sub CadSelEleAllineamento(ByVal allv As G2d.AllinVert)
    For Each e As CadElemento In SelModificabili()
      e.Allineamento = New G2d.Allineamento(e.Allineamento.Oriz, allv)
    Next
    m_dis.Cambiato()
  End Sub

  Public Sub CadSelEleLivello(ByVal iliv As Integer)
    If iliv < 0 OrElse iliv >= m_dis.Livelli.Numero Then Exit Sub
    For Each e As CadElemento In SelModificabili()
      e.Livello = iliv
    Next
    m_dis.Cambiato()
  End Sub

  ''' <summary>
  ''' Riquadro tratteggiato attorno a ogni elemento selezionato.
  ''' </summary>
  Private Sub DisegnaSelezione(ByVal g As Graphics)
    If m_sel.Count = 0 Then Exit Sub
    Dim tr_rf As G2dTrasf = m_dis.TrasfRealeFoglio()
    Dim tr_fd As G2dTrasf = TrasfFoglioSchermo()
    Using p As New Pen(Color.DodgerBlue)
      p.DashStyle = Drawing2D.DashStyle.Dash
      For Each e As CadElemento In m_sel
        If Not e.HaLimiti(True) Then Continue For
        Dim r As G2dRett = e.Limiti(Nothing, tr_rf, m_dis.Stili)
        Dim a As G2dPunto = tr_fd.Trasforma(r.p0), b As G2dPunto = tr_fd.Trasforma(r.p1)
        Dim x As Single = CSng(Math.Max(Math.Min(a.x, b.x), -100000.0)), y As Single = CSng(Math.Max(Math.Min(a.y, b.y), -100000.0))
        g.DrawRectangle(p, x - 3, y - 3, CSng(Math.Min(Math.Abs(b.x - a.x), 200000.0)) + 6, CSng(Math.Min(Math.Abs(b.y - a.y), 200000.0)) + 6)
      Next
    End Using
  End Sub

#End Region

#Region "Nodi"

  ''' <summary>
  ''' Con i nodi attivi si possono spostare i nodi degli elementi selezionati.
  ''' </summary>
  <DefaultValue(True)> _
  Public Property CadNodiAttivi() As Boolean
    Get
      Return m_nodiatt
    End Get
    Set(ByVal value As Boolean)
      m_nodiatt = value
      Invalidate()
    End Set
  End Property

  ''' <summary>
  ''' Distanza [pixel] entro cui un click blocca un nodo.
  ''' </summary>
  <DefaultValue(10)> _
  Public Property CadNodiDistanza() As Integer
    Get
      Return m_nodidist
    End Get
    Set(ByVal value As Integer)
      m_nodidist = Math.Max(value, 0)
    End Set
  End Property

  ''' <summary>
  ''' Attiva i nodi degli elementi del livello iliv, combinandoli con i livelli già attivi.
  ''' </summary>
  Public Sub CadNodiAttivaLivello(ByVal iliv As Integer, ByVal metodo As MCSelezione)
    If iliv < 0 Then Exit Sub
    Select Case metodo
      Case MCSelezione.Unione
        m_nodiliv.Add(iliv)
      Case MCSelezione.Intersezione
        Dim c As Boolean = m_nodiliv.Contains(iliv)
        m_nodiliv.Clear()
        If c Then m_nodiliv.Add(iliv)
      Case MCSelezione.Esclusione
        m_nodiliv.Remove(iliv)
      Case Else
        m_nodiliv.Clear()
        m_nodiliv.Add(iliv)
    End Select
    Invalidate()
  End Sub

  Public Sub CadNodiAttivaNessuno()
    m_nodiliv.Clear()
    m_nodib.Clear()
    Invalidate()
  End Sub

  ''' <summary>
  ''' Elementi con i nodi attivi: quelli dei livelli attivati e, con i nodi attivi, i selezionati.
  ''' </summary>
  Private Function ElementiNodi() As List(Of CadElemento)
    Dim l As New List(Of CadElemento)
    For Each e As CadElemento In m_dis.Elementi
      If (m_nodiliv.Contains(e.Livello) OrElse (m_nodiatt AndAlso m_sel.Contains(e))) AndAlso _
         m_dis.LivelloModificabile(e.Livello) AndAlso m_dis.LivelloVisibile(e.Livello) Then l.Add(e)
    Next
    Return l
  End Function

  ''' <summary>
  ''' Blocca i nodi attivi più vicini al punto reale p (entro CadNodiDistanza pixel), compresi
  ''' quelli di altri elementi nella stessa posizione.
  ''' </summary>
  ''' <returns>Posizione dei nodi bloccati; p se non ce ne sono.</returns>
  Public Function CadNodiBlocca(ByVal p As G2dPunto) As G2dPunto
    m_nodib.Clear()
    Dim toll As Double = CadLunghezzaRealeDaForm(m_nodidist)
    Dim dmin As Double = Double.MaxValue
    Dim pn As G2dPunto = p
    Dim l As List(Of CadElemento) = ElementiNodi()
    For Each e As CadElemento In l
      For i As Integer = 0 To e.PcNum - 1
        Dim d As Double = G2d.DistanzaPuntoPunto(p, e.PcVal(i))
        If d <= toll AndAlso d < dmin Then
          dmin = d
          pn = e.PcVal(i)
        End If
      Next
    Next
    If dmin = Double.MaxValue Then Return p
    Dim coinc As Double = CadLunghezzaRealeDaForm(0.5)
    For Each e As CadElemento In l
      For i As Integer = 0 To e.PcNum - 1
        If G2d.DistanzaPuntoPunto(pn, e.PcVal(i)) <= coinc Then m_nodib.Add(New KeyValuePair(Of CadElemento, Integer)(e, i))
      Next
    Next
    Return pn
  End Function

  ''' <summary>
  ''' Numero dei nodi bloccati.
  ''' </summary>
  <Browsable(False)> _
  Public ReadOnly Property CadNodiBloccati() As Integer
    Get
      Return m_nodib.Count
    End Get
  End Property

  ''' <summary>
  ''' Sposta definitivamente nel punto p i nodi bloccati.
  ''' </summary>
  Public Sub CadNodiBloccatiSposta(ByVal p As G2dPunto)
    For Each kv As KeyValuePair(Of CadElemento, Integer) In m_nodib
      kv.Key.PcImposta(kv.Value, p, True)
    Next
    m_dis.Cambiato()
  End Sub

  ''' <summary>
  ''' Disegna sullo schermo gli elementi con i nodi bloccati spostati in p, senza modificarli.
  ''' </summary>
  Public Sub CadNodiBloccatiDisegna(ByVal p As G2dPunto)
    Dim copie As New Dictionary(Of CadElemento, CadElemento)
    For Each kv As KeyValuePair(Of CadElemento, Integer) In m_nodib
      If Not copie.ContainsKey(kv.Key) Then copie(kv.Key) = kv.Key.Copia()
      copie(kv.Key).PcImposta(kv.Value, p, False)
    Next
    For Each c As CadElemento In copie.Values
      DisegnaProvvisorio(c)
    Next
  End Sub

  Public Sub CadNodiSblocca()
    m_nodib.Clear()
  End Sub

  ''' <summary>
  ''' Quadratini sui nodi attivi.
  ''' </summary>
  Private Sub DisegnaNodi(ByVal g As Graphics)
    If m_nodiliv.Count = 0 AndAlso (Not m_nodiatt OrElse m_sel.Count = 0) Then Exit Sub
    Dim tr_rf As G2dTrasf = m_dis.TrasfRealeFoglio()
    Dim tr_fd As G2dTrasf = TrasfFoglioSchermo()
    Using br As New SolidBrush(Color.DodgerBlue)
      For Each e As CadElemento In ElementiNodi()
        For i As Integer = 0 To e.PcNum - 1
          Dim q As G2dPunto = tr_fd.Trasforma(tr_rf.Trasforma(e.PcVal(i)))
          If Math.Abs(q.x) < 100000.0 AndAlso Math.Abs(q.y) < 100000.0 Then g.FillRectangle(br, CSng(q.x) - 3, CSng(q.y) - 3, 6, 6)
        Next
      Next
    End Using
  End Sub

#End Region

#Region "Informazioni"

  ''' <summary>
  ''' Cerca l'elemento leggibile più vicino al punto (x, y) dello schermo, entro d pixel: in nome
  ''' il tipo dell'elemento e in info la sua stringa di informazioni in quel punto.
  ''' </summary>
  ''' <returns>True se un elemento è stato trovato.</returns>
  Public Function CadRicercaInfo(ByVal x As Integer, ByVal y As Integer, ByVal d As Integer, ByRef nome As String, ByRef info As String) As Boolean
    nome = String.Empty
    info = String.Empty
    Dim tr_rf As G2dTrasf = m_dis.TrasfRealeFoglio()
    Dim pf As G2dPunto = FoglioDaSchermo(x, y)
    Dim df As Double = d / PixelPerMm
    Dim best As CadElemento = Nothing
    Dim dmin As Double = Double.MaxValue
    For Each e As CadElemento In m_dis.Elementi
      If Not m_dis.LivelloLeggibile(e.Livello) Then Continue For
      Dim de As Double = e.Distanza(pf, Nothing, tr_rf, m_dis.Stili)
      If de <= df AndAlso de < dmin Then
        dmin = de
        best = e
      End If
    Next
    If best Is Nothing Then Return False
    nome = best.Nome
    info = best.InfoStringaPunto(pf, Nothing, tr_rf, m_dis.Stili)
    Return True
  End Function

#End Region

#Region "Appunti"

  ''' <summary>
  ''' Elementi negli appunti con i nomi dei loro livelli.
  ''' </summary>
  <Serializable()> _
  Private NotInheritable Class CadAppunti
    Public Elementi As New List(Of CadElemento)
    Public Livelli As New List(Of String)
  End Class

  Private Sub Copia(ByVal l As IEnumerable(Of CadElemento))
    Dim a As New CadAppunti
    For Each e As CadElemento In l
      ' solo gli elementi che si possono scrivere negli appunti
      If Not e.GetType().IsSerializable Then Continue For
      a.Elementi.Add(e)
      a.Livelli.Add(If(e.Livello >= 0 AndAlso e.Livello < m_dis.Livelli.Numero, m_dis.Livelli(e.Livello), "0"))
    Next
    Using ms As New MemoryStream()
      Dim bf As New BinaryFormatter()
      bf.Serialize(ms, a)
      Dim d As New DataObject()
      d.SetData(FORMATO_APPUNTI, False, ms.ToArray())
      Clipboard.SetDataObject(d, True)
    End Using
  End Sub

  Private Function Appunti() As CadAppunti
    Try
      Dim d As IDataObject = Clipboard.GetDataObject()
      If d Is Nothing OrElse Not d.GetDataPresent(FORMATO_APPUNTI) Then Return Nothing
      Dim b() As Byte = TryCast(d.GetData(FORMATO_APPUNTI), Byte())
      If b Is Nothing Then Return Nothing
      Using ms As New MemoryStream(b)
        Return TryCast(New BinaryFormatter().Deserialize(ms), CadAppunti)
      End Using
    Catch ex As Exception
      Return Nothing
    End Try
  End Function

  ''' <summary>
  ''' Copia negli appunti gli elementi selezionati.
  ''' </summary>
  Public Sub CadAppuntiCopia()
    Copia(m_sel)
  End Sub

  ''' <summary>
  ''' Copia negli appunti tutti gli elementi.
  ''' </summary>
  Public Sub CadAppuntiCopiaTutto()
    Copia(m_dis.Elementi)
  End Sub

  ''' <summary>
  ''' Stabilisce se gli appunti contengono elementi da incollare.
  ''' </summary>
  Public Function CadAppuntiIncollabili() As Boolean
    Try
      Dim d As IDataObject = Clipboard.GetDataObject()
      Return d IsNot Nothing AndAlso d.GetDataPresent(FORMATO_APPUNTI)
    Catch ex As Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Stabilisce se gli appunti possono sostituire la selezione.
  ''' </summary>
  Public Function CadAppuntiSostituibile() As Boolean
    Return m_sel.Count > 0 AndAlso CadAppuntiIncollabili()
  End Function

  ''' <summary>
  ''' Aggiunge gli elementi degli appunti nei loro livelli (creati se mancano); diventano la
  ''' selezione.
  ''' </summary>
  Public Sub CadAppuntiIncolla()
    Dim a As CadAppunti = Appunti()
    If a Is Nothing Then Exit Sub
    m_sel.Clear()
    Dim att As Integer = m_dis.Livelli.Attivo
    For i As Integer = 0 To a.Elementi.Count - 1
      m_dis.Livelli.Crea(a.Livelli(i), False)
      Dim e As CadElemento = a.Elementi(i)
      e.Livello = m_dis.Livelli.IndiceDi(a.Livelli(i))
      m_dis.Elementi.Add(e)
      m_sel.Add(e)
    Next
    m_dis.Livelli.Attiva(att)
    m_dis.Cambiato()
  End Sub

  ''' <summary>
  ''' Sostituisce gli elementi selezionati con quelli degli appunti.
  ''' </summary>
  Public Sub CadAppuntiSostituisci()
    If Appunti() Is Nothing Then Exit Sub
    For Each e As CadElemento In SelModificabili()
      m_dis.Elementi.Remove(e)
    Next
    m_nodib.Clear()
    CadAppuntiIncolla()
  End Sub

#End Region

End Class
