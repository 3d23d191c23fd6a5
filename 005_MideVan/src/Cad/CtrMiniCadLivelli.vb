Imports System.ComponentModel

''' <summary>
''' Elenco dei livelli di un disegno: la casella di ogni livello ne comanda la visibilità e un
''' click su un livello genera PriraLorLivelloClick.
''' </summary>
<DefaultEvent("PriraLorLivelloClick")> _
Public Class CtrMiniCadLivelli
  Inherits UserControl

  ''' <summary>
  ''' Dati dell'evento di click su un livello: il suo indice.
  ''' </summary>
  Public Class PriraLorLivelloEventArgs
    Inherits EventArgs

    Private ReadOnly m_ind As Integer

    Friend Sub New(ByVal ind As Integer)
      m_ind = ind
    End Sub

    Public ReadOnly Property Indice() As Integer
      Get
        Return m_ind
      End Get
    End Property
  End Class

  Public Event PriraLorLivelloClick(ByVal sender As Object, ByVal e As PriraLorLivelloEventArgs)

  Private WithEvents c_elenco As CheckedListBox
  Private m_liv As CadInsLivelli
  Private m_noeventi As Boolean

  Public Sub New()
    c_elenco = New CheckedListBox()
    c_elenco.Dock = DockStyle.Fill
    c_elenco.IntegralHeight = False
    Controls.Add(c_elenco)
  End Sub

  ''' <summary>
  ''' Mostra i livelli dell'insieme liv.
  ''' </summary>
  Public Sub CadCollega(ByVal liv As CadInsLivelli)
    m_liv = liv
    m_noeventi = True
    c_elenco.Items.Clear()
    If liv IsNot Nothing Then
      For i As Integer = 0 To liv.Numero - 1
        c_elenco.Items.Add(liv(i), liv.StatoVisibile(liv(i)))
      Next
    End If
    m_noeventi = False
  End Sub

  Private Sub c_elenco_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs) Handles c_elenco.ItemCheck
    If m_noeventi OrElse m_liv Is Nothing OrElse e.Index >= m_liv.Numero Then Exit Sub
    m_liv.StatoVisibile(m_liv(e.Index)) = (e.NewValue = CheckState.Checked)
  End Sub

  Private Sub c_elenco_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles c_elenco.MouseClick
    Dim i As Integer = c_elenco.IndexFromPoint(e.Location)
    ' il click sulla casella cambia solo la visibilità
    If i < 0 OrElse e.X < c_elenco.GetItemHeight(0) Then Exit Sub
    RaiseEvent PriraLorLivelloClick(Me, New PriraLorLivelloEventArgs(i))
  End Sub

End Class
