' Places a text string at a picked point. The first click fixes m_p0 and asks for the text. Each
' edit in the command box then redraws a preview of the current text at that point with the
' current alignment. Enter with non-empty text stores it and returns Esegui, and OnEsegui reads
' the alignment again and adds the text at angle m_ang.
Imports MideVan


Friend Class CmdDisegnaTesto
  Inherits AppComando

#Region "Private"
  Private m_f As CadForm
  Private m_p0 As G2dPunto
  Private m_all As G2d.Allineamento
  ''' <summary>
  ''' Rotation passed to both the preview and the add; only OnAvvia sets it, to 0.
  ''' </summary>
  Private m_ang As Double
  ''' <summary>
  ''' Current text. It starts as "Testo" and then follows the command box.
  ''' </summary>
  Private m_s As String
#End Region ' Private

#Region "Friend"
  Friend Sub New(ByVal f As CadForm)
    m_f = f
  End Sub
#End Region ' Friend

#Region "Comando"
  Public Overrides ReadOnly Property Nome As String
    Get
      Return "Disegna Testo"
    End Get
  End Property
#End Region ' Comando

#Region "Override"
  Protected Overrides Function OnAvvia(ByVal info As IAppCmdRichieste) As Boolean
    m_p0 = G2dPunto.Zero
    m_all = m_f.c_sti_allin.Allineamento
    m_ang = 0
    m_s = "Testo"
    info.RichiediDato(Me.Nome, "Inserire punto.")
    m_f.ImpostaCadTrappola(True, m_p0, False)
    m_f.c_cad.CadFormRidisegna()
    Return False
  End Function

  Protected Overrides Function OnEsegui() As String
    m_all = m_f.c_sti_allin.Allineamento
    m_f.c_cad.CadAggiungiTesto(m_p0, m_s, m_ang, m_all, "", m_f.c_sti_col.ColColore)
    Return String.Empty
  End Function

  Protected Overrides Function OnCadMouseClick(ByVal sender As Object, _
                                               ByVal e As CtrMiniCad.PriraLorMouseEventArgs, _
                                               ByVal info As IAppInfoComandi) As Risposta
    If Me.Passo = 0 Then
      m_p0 = e.TrappolaPuntoReale
      m_f.ImpostaCadTrappola(True, m_p0, True)
      info.RichiediDato(Me.Nome, "Inserire testo.")
      Return Risposta.Richiedi
    End If
    ' Clicks after the point has been placed are ignored.
    Return Risposta.NessunDato
  End Function

  Protected Overrides Function OnCmdTestoInvio(ByVal sender As Object, _
                                               ByVal e As CtrTestoComandi.ISCtrComandiEventArgs, _
                                               ByVal info As IAppInfoComandi) As Risposta
    ' Enter counts only in step 1, once the point exists; empty text cancels there. In other steps
    ' Enter returns NessunDato.
    If Me.Passo = 1 Then
      If e.Testo.Length <= 0 Then Return Risposta.Annulla
      m_s = e.Testo
      Return Risposta.Esegui
    End If
    Return Risposta.NessunDato
  End Function

  Protected Overrides Function OnCmdTestoCambiato(ByVal sender As Object, _
                                                  ByVal e As CtrTestoComandi.ISCtrComandiEventArgs, _
                                                  ByVal info As IAppInfoComandi) As Risposta
    ' This runs on each change in the box, in any step, so text typed before the click previews at
    ' m_p0 as OnAvvia left it.
    m_s = e.Testo
    m_all = m_f.c_sti_allin.Allineamento
    m_f.c_cad.CadFormRidisegna()
    m_f.c_cad.CadDisegnaTesto(m_p0, m_s, m_ang, m_all, m_f.c_sti_col.ColColore)
    Return Risposta.NessunDato
  End Function

  Protected Overrides Function OnAnnullaUltimoPasso(ByVal info As IAppCmdRichieste) As Boolean
    ' Undo only repaints; m_p0 and m_s stay as they were.
    m_f.c_cad.CadFormRidisegna()
    Return True
  End Function

  Public Overrides Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
    Return False
  End Function
#End Region ' Override

End Class ' CmdDisegnaTesto
