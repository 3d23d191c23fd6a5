' Adds a dimension of the kind given to the constructor, from three picked points. Clicks fill
' m_p0, m_p1 and m_pt in turn, following the step counter Passo, and each click moves the snap
' anchor. Moves preview a segment in step 1 and the full dimension in step 2. The alignment is
' read again from the form's alignment style at start, on every step-2 move and at execution, so a
' change made while the command runs reaches both the preview and the result.
Imports MideVan


Friend Class CmdDisegnaQuota
  Inherits AppComando

#Region "Private"
  Private m_f As CadForm
  Private m_p0 As G2dPunto
  Private m_p1 As G2dPunto
  Private m_pt As G2dPunto
  ''' <summary>
  ''' Copy of the alignment from c_sti_allin; it is refreshed before each use, not kept from the
  ''' start.
  ''' </summary>
  Private m_all As G2d.Allineamento
  ''' <summary>
  ''' Kind of dimension, fixed for each instance by the constructor and passed unchanged to the
  ''' preview and the add.
  ''' </summary>
  Private m_taq As MideVan.Cad.TipoQuota
#End Region ' Private

#Region "Friend"
  Friend Sub New(ByVal f As CadForm, ByVal taq As MideVan.Cad.TipoQuota)
    m_f = f
    m_taq = taq
  End Sub
#End Region ' Friend

#Region "Comando"
  Public Overrides ReadOnly Property Nome As String
    Get
      Return "Disegna Quota"
    End Get
  End Property
#End Region ' Comando

#Region "Override"
  Protected Overrides Function OnAvvia(ByVal info As IAppCmdRichieste) As Boolean
    ' The points are reset at every start; the constructor only stores the form and the kind.
    m_p0 = G2dPunto.Zero
    m_p1 = G2dPunto.Zero
    m_pt = G2dPunto.Zero
    m_all = m_f.c_sti_allin.Allineamento
    info.RichiediDato(Me.Nome, "Inserire primo punto.")
    m_f.ImpostaCadTrappola(True, G2dPunto.Zero, False)
    m_f.c_cad.CadFormRidisegna()
    Return False
  End Function

  Protected Overrides Function OnEsegui() As String
    m_all = m_f.c_sti_allin.Allineamento
    m_f.c_cad.CadAggiungiQuota(m_p0, m_p1, m_pt, m_taq, m_all, "", m_f.c_sti_col.ColColore)
    Return String.Empty
  End Function

  Protected Overrides Function OnCadMouseClick(ByVal sender As Object, _
                                               ByVal e As CtrMiniCad.PriraLorMouseEventArgs, _
                                               ByVal info As IAppInfoComandi) As Risposta
    If Me.Passo = 0 Then
      m_p0 = e.TrappolaPuntoReale
      m_f.ImpostaCadTrappola(True, m_p0, True)
      info.RichiediDato(Me.Nome, "Inserire secondo punto.")
      Return Risposta.Richiedi
    ElseIf Me.Passo = 1 Then
      m_p1 = e.TrappolaPuntoReale
      ' Equal first and second points cancel the command.
      If m_p0 = m_p1 Then Return Risposta.Annulla
      m_f.ImpostaCadTrappola(True, m_p1, True)
      info.RichiediDato(Me.Nome, "Inserire terzo punto.")
      Return Risposta.Richiedi
    End If
    ' The third point has no equality check, so any position executes.
    m_pt = e.TrappolaPuntoReale
    Return Risposta.Esegui
  End Function

  Protected Overrides Function OnCadMouseMove(ByVal sender As Object, _
                                              ByVal e As CtrMiniCad.PriraLorMouseEventArgs, _
                                              ByVal info As IAppInfoComandi) As Risposta
    If Me.Passo = 1 Then
      m_f.c_cad.CadFormRidisegna()
      m_p1 = e.TrappolaPuntoReale
      Dim seg As New G2dSegmento(m_p0.x, m_p0.y, m_p1.x, m_p1.y)
      m_f.c_cad.CadDisegnaSegmento(seg, m_f.c_sti_col.ColColore)
    ElseIf Me.Passo = 2 Then
      m_f.c_cad.CadFormRidisegna()
      m_pt = e.TrappolaPuntoReale
      ' The alignment is read again on each move, so the preview follows a style change made
      ' during the command.
      m_all = m_f.c_sti_allin.Allineamento
      m_f.c_cad.CadDisegnaQuota(m_p0, m_p1, m_pt, m_taq, m_all, m_f.c_sti_col.ColColore)
    End If
    Return Risposta.NessunDato
  End Function

  Protected Overrides Function OnAnnullaUltimoPasso(ByVal info As IAppCmdRichieste) As Boolean
    ' Undo only repaints; the stored points remain until they are overwritten.
    m_f.c_cad.CadFormRidisegna()
    Return True
  End Function

  Public Overrides Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
    Return False
  End Function
#End Region ' Override

End Class ' CmdDisegnaQuota
