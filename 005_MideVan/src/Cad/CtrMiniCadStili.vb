Imports System.ComponentModel

''' <summary>
''' Elenco degli stili di un disegno, raggruppati per tipologia; un click su uno stile genera
''' PriraLorStileClick.
''' </summary>
<DefaultEvent("PriraLorStileClick")> _
Public Class CtrMiniCadStili
  Inherits UserControl

  ''' <summary>
  ''' Dati dell'evento di click su uno stile: tipologia e indice.
  ''' </summary>
  Public Class PriraLorStileEventArgs
    Inherits EventArgs

    Private ReadOnly m_tipo As CadStile.TipologiaStile
    Private ReadOnly m_ind As Integer

    Friend Sub New(ByVal tipo As CadStile.TipologiaStile, ByVal ind As Integer)
      m_tipo = tipo
      m_ind = ind
    End Sub

    Public ReadOnly Property Tipo() As CadStile.TipologiaStile
      Get
        Return m_tipo
      End Get
    End Property

    Public ReadOnly Property Indice() As Integer
      Get
        Return m_ind
      End Get
    End Property
  End Class

  Public Event PriraLorStileClick(ByVal sender As Object, ByVal e As PriraLorStileEventArgs)

  Private WithEvents c_albero As TreeView
  Private m_ist As CadInsStili

  Public Sub New()
    c_albero = New TreeView()
    c_albero.Dock = DockStyle.Fill
    c_albero.HideSelection = False
    Controls.Add(c_albero)
  End Sub

  ''' <summary>
  ''' Mostra gli stili dell'insieme ist; lo stile attivo di ogni tipologia è in grassetto.
  ''' </summary>
  Public Sub CadCollega(ByVal ist As CadInsStili)
    m_ist = ist
    c_albero.BeginUpdate()
    c_albero.Nodes.Clear()
    If ist IsNot Nothing Then
      For Each ts As CadStile.TipologiaStile In [Enum].GetValues(GetType(CadStile.TipologiaStile))
        Dim nt As TreeNode = c_albero.Nodes.Add(ts.ToString())
        Dim i As Integer = 0
        Dim st As CadStile = ist.Stile(ts, i)
        While st IsNot Nothing
          Dim n As TreeNode = nt.Nodes.Add(st.Nome)
          n.Tag = New PriraLorStileEventArgs(ts, i)
          If i = ist.Attivo(ts) Then n.NodeFont = New Font(c_albero.Font, FontStyle.Bold)
          i += 1
          st = ist.Stile(ts, i)
        End While
      Next
      c_albero.ExpandAll()
    End If
    c_albero.EndUpdate()
  End Sub

  Private Sub c_albero_NodeMouseClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs) Handles c_albero.NodeMouseClick
    Dim a As PriraLorStileEventArgs = TryCast(e.Node.Tag, PriraLorStileEventArgs)
    If a IsNot Nothing Then RaiseEvent PriraLorStileClick(Me, a)
  End Sub

End Class
