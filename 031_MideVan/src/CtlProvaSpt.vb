''' <summary>
''' Prova penetrometrica dinamica (SPT) scambiata tra i programmi: letture di Nspt alle quote z,
''' nell'ordine di inserimento.
''' </summary>
<Serializable()> _
Public Class CtlProvaSpt

  ''' <summary>Lettura della prova: quota z e numero di colpi Nspt.</summary>
  <Serializable()> _
  Public Structure DatoSpt
    Public z As Double
    Public Nspt As Double
  End Structure

  Private m_dat As New List(Of DatoSpt)

  Public Property Nome As String = String.Empty

  Public ReadOnly Property SptNumero As Integer
    Get
      Return m_dat.Count
    End Get
  End Property

  Public ReadOnly Property Dato(ByVal i As Integer) As DatoSpt
    Get
      Return m_dat(i)
    End Get
  End Property

  ''' <summary>Aggiunge in fondo la lettura nspt alla quota z.</summary>
  Public Sub SptAggiungi(ByVal z As Double, ByVal nspt As Double)
    m_dat.Add(New DatoSpt With {.z = z, .Nspt = nspt})
  End Sub

End Class
