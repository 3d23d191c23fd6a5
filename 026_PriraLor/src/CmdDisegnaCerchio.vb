' Draws a circle from a centre and a point on its edge. The first click stores the centre m_c and
' anchors snapping there. The second click stores m_p0 and returns Esegui, and OnEsegui turns the
' pair into a radius and adds the circle in the current colour. While the command waits for the
' second point, each mouse move previews the circle through the pointer.
Imports MideVan


Friend Class CmdDisegnaCerchio
  Inherits AppComando

#Region "Private"
  Private m_f As CadForm
  ''' <summary>
  ''' Centre from the first click. m_p0 is the edge point: it is replaced on every move during step
  ''' 1 and fixed by the second click.
  ''' </summary>
  Private m_c As G2dPunto
  Private m_p0 As G2dPunto
#End Region ' Private

#Region "Friend"
  ''' <summary>
  ''' The points are not set here; the first click sets m_c before the preview or OnEsegui reads it.
  ''' </summary>
  Friend Sub New(ByVal f As CadForm)
    m_f = f
  End Sub
#End Region ' Friend

#Region "Comando"
  Public Overrides ReadOnly Property Nome As String
    Get
      Return "Disegna Cerchio"
    End Get
  End Property
#End Region ' Comando

#Region "Override"
  Protected Overrides Function OnAvvia(ByVal info As IAppCmdRichieste) As Boolean
    info.RichiediDato(Me.Nome, "Inserire primo punto.")
    m_f.ImpostaCadTrappola(True, G2dPunto.Zero, False)
    m_f.c_cad.CadFormRidisegna()
    Return False
  End Function

  Protected Overrides Function OnEsegui() As String
    ' This uses the same squared-distance-to-radius step as the preview, so the added circle
    ' matches the one last shown.
    Dim raggio As Double = Math.Sqrt(G2d.DistanzaPuntoPunto2(m_c, m_p0))
    m_f.c_cad.CadAggiungiCerchio(m_c, raggio, "", m_f.c_sti_col.ColColore)
    Return String.Empty
  End Function

  Protected Overrides Function OnCadMouseClick(ByVal sender As Object, _
                                               ByVal e As CtrMiniCad.PriraLorMouseEventArgs, _
                                               ByVal info As IAppInfoComandi) As Risposta
    If Me.Passo = 0 Then
      m_c = e.TrappolaPuntoReale
      m_f.ImpostaCadTrappola(True, m_c, True)
      info.RichiediDato(Me.Nome, "Inserire secondo punto.")
      Return Risposta.Richiedi
    End If
    ' An edge point on the centre would give a radius of 0, so the command cancels instead.
    If m_c = e.TrappolaPuntoReale Then Return Risposta.Annulla
    m_p0 = e.TrappolaPuntoReale
    Return Risposta.Esegui
  End Function

  Protected Overrides Function OnCadMouseMove(ByVal sender As Object, _
                                              ByVal e As CtrMiniCad.PriraLorMouseEventArgs, _
                                              ByVal info As IAppInfoComandi) As Risposta
    ' A centre exists only from step 1, so in step 0 a move draws nothing.
    If Me.Passo = 1 Then
      m_f.c_cad.CadFormRidisegna()
      m_p0 = e.TrappolaPuntoReale
      ' DistanzaPuntoPunto2 is squared, so the square root is taken. For example, a centre at
      ' (0,0) and a pointer at (3,4) give 25, then a radius of 5: the circle passes through the
      ' second point.
      Dim raggio As Double = Math.Sqrt(G2d.DistanzaPuntoPunto2(m_c, m_p0))
      m_f.c_cad.CadDisegnaCerchio(New G2dCerchio(m_c, raggio), m_f.c_sti_col.ColColore)
    End If
    Return Risposta.NessunDato
  End Function

  Protected Overrides Function OnAnnullaUltimoPasso(ByVal info As IAppCmdRichieste) As Boolean
    ' Undo only repaints; m_c stays until the next first click replaces it.
    m_f.c_cad.CadFormRidisegna()
    Return True
  End Function

  Public Overrides Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
    Return False
  End Function
#End Region ' Override

End Class ' CmdDisegnaCerchio
