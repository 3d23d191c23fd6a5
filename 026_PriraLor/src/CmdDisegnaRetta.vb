' Adds a line defined by a base point and a direction. The first click fixes m_ret.p0 and anchors
' snapping there. After that, the direction v0 is built from p0 and the pointer: it is refreshed
' on each move to preview the line and fixed by the second click. OnEsegui passes p0 and v0 to the
' drawing.
Imports MideVan


Friend Class CmdDisegnaRetta
  Inherits AppComando

#Region "Private"
  Private m_f As CadForm
  ''' <summary>
  ''' Holds both the base point and the direction; the same object serves the preview and the final
  ''' add.
  ''' </summary>
  Private m_ret As G2dRetta
#End Region ' Private

#Region "Friend"
  Friend Sub New(ByVal f As CadForm)
    m_f = f
    ' It starts as all zeros; p0 and v0 are overwritten by clicks before OnEsegui can run.
    m_ret = New G2dRetta(0, 0, 0, 0)
  End Sub
#End Region ' Friend

#Region "Comando"
  Public Overrides ReadOnly Property Nome As String
    Get
      Return "Disegna Retta"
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
    m_f.c_cad.CadAggiungiRetta(m_ret.p0, m_ret.v0, "", m_f.c_sti_col.ColColore)
    Return String.Empty
  End Function

  Protected Overrides Function OnCadMouseClick(ByVal sender As Object, _
                                               ByVal e As CtrMiniCad.PriraLorMouseEventArgs, _
                                               ByVal info As IAppInfoComandi) As Risposta
    If Me.Passo = 0 Then
      m_ret.p0 = e.TrappolaPuntoReale
      m_f.ImpostaCadTrappola(True, m_ret.p0, True)
      info.RichiediDato(Me.Nome, "Inserire secondo punto.")
      Return Risposta.Richiedi
    End If
    m_ret.v0 = New G2dVettore(m_ret.p0, e.TrappolaPuntoReale)
    ' A click on the base point gives a null vector, from which no direction can be taken, so the
    ' command cancels.
    If m_ret.v0.Nullo Then Return Risposta.Annulla
    Return Risposta.Esegui
  End Function

  Protected Overrides Function OnCadMouseMove(ByVal sender As Object, _
                                              ByVal e As CtrMiniCad.PriraLorMouseEventArgs, _
                                              ByVal info As IAppInfoComandi) As Risposta
    ' The preview draws m_ret itself, so v0 keeps the last pointer direction until the click
    ' replaces it.
    If Me.Passo = 1 Then
      m_f.c_cad.CadFormRidisegna()
      m_ret.v0 = New G2dVettore(m_ret.p0, e.TrappolaPuntoReale)
      m_f.c_cad.CadDisegnaRetta(m_ret, m_f.c_sti_col.ColColore)
    End If
    Return Risposta.NessunDato
  End Function

  Protected Overrides Function OnAnnullaUltimoPasso(ByVal info As IAppCmdRichieste) As Boolean
    ' Undo only repaints; m_ret keeps its values.
    m_f.c_cad.CadFormRidisegna()
    Return True
  End Function

  Public Overrides Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
    Return False
  End Function
#End Region ' Override

End Class ' CmdDisegnaRetta
