' Draws a segment from two points, given either by clicks or as typed "x,y" text. Both routes
' write into the same m_seg and follow the same step counter, so the first point can be clicked
' and the second typed, or the other way round. In step 1 mouse moves preview the segment to the
' pointer, and OnEsegui adds p0 to p1 in the current colour.
Imports MideVan


Friend Class CmdDisegnaSegmento
  Inherits AppComando

#Region "Private"
  Private m_f As CadForm
  ''' <summary>
  ''' Endpoints shared by clicks, typed input and the preview.
  ''' </summary>
  Private m_seg As G2dSegmento
#End Region ' Private

#Region "Friend"
  Friend Sub New(ByVal f As CadForm)
    m_f = f
    ' A zero placeholder; step 0 sets p0 before any preview or add reads it.
    m_seg = New G2dSegmento(0, 0, 0, 0)
  End Sub
#End Region ' Friend

#Region "Comando"
  Public Overrides ReadOnly Property Nome As String
    Get
      Return "Disegna Segmento"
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
    m_f.c_cad.CadAggiungiSegmento(m_seg.p0, m_seg.p1, "", m_f.c_sti_col.ColColore)
    Return String.Empty
  End Function

  Protected Overrides Function OnCadMouseClick(ByVal sender As Object, _
                                               ByVal e As CtrMiniCad.PriraLorMouseEventArgs, _
                                               ByVal info As IAppInfoComandi) As Risposta
    If Me.Passo = 0 Then
      m_seg.p0 = e.TrappolaPuntoReale
      m_f.ImpostaCadTrappola(True, m_seg.p0, True)
      info.RichiediDato(Me.Nome, "Inserire secondo punto.")
      Return Risposta.Richiedi
    End If
    ' A clicked second point is taken as it is and executes at once.
    m_seg.p1 = e.TrappolaPuntoReale
    Return Risposta.Esegui
  End Function

  Protected Overrides Function OnCadMouseMove(ByVal sender As Object, _
                                              ByVal e As CtrMiniCad.PriraLorMouseEventArgs, _
                                              ByVal info As IAppInfoComandi) As Risposta
    If Me.Passo = 1 Then
      m_f.c_cad.CadFormRidisegna()
      m_seg.p1 = e.TrappolaPuntoReale
      m_f.c_cad.CadDisegnaSegmento(m_seg, m_f.c_sti_col.ColColore)
    End If
    Return Risposta.NessunDato
  End Function

  Protected Overrides Function OnCmdTestoInvio(ByVal sender As Object, _
                                               ByVal e As CtrTestoComandi.ISCtrComandiEventArgs, _
                                               ByVal info As IAppInfoComandi) As Risposta
    Dim x As Double
    Dim y As Double
    ' Parsing happens before the step is checked, so in either step a bad entry is reported and
    ' the step stays the same.
    Try
      Util.ParseCoppiaDouble(e.Testo, ",", x, y)
    Catch ex As Exception
      info.InviaMessaggio(ex.Message, "IS Cad", Msg.TipoMessaggio.Errore)
      Return Risposta.NessunDato
    End Try
    ' A typed first point has the same effect as a click in step 0.
    If Me.Passo = 0 Then
      m_seg.p0 = New G2dPunto(x, y)
      m_f.ImpostaCadTrappola(True, m_seg.p0, True)
      info.RichiediDato(Me.Nome, "Inserire secondo punto.")
      Return Risposta.Richiedi
    End If
    m_seg.p1 = New G2dPunto(x, y)
    ' A typed second point equal to the first cancels; for example, "2,3" followed by "2,3".
    If m_seg.p1 = m_seg.p0 Then Return Risposta.Annulla
    Return Risposta.Esegui
  End Function

  Protected Overrides Function OnAnnullaUltimoPasso(ByVal info As IAppCmdRichieste) As Boolean
    ' Undo only repaints; m_seg keeps its points until the next input.
    m_f.c_cad.CadFormRidisegna()
    Return True
  End Function

  Public Overrides Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
    Return False
  End Function
#End Region ' Override

End Class ' CmdDisegnaSegmento
