' Builds a polyline from clicked points or typed "x,y" pairs and adds it to the drawing. Every
' accepted point is appended to m_pol, becomes the snap anchor and leads to a request for the next
' one. The command runs in Richiedi until an empty entry either executes it or cancels it. During
' input, mouse moves draw the polyline extended to the pointer. Closing the command also adds
' m_pol, and undo drops points from its end.
Imports MideVan


Friend Class CmdDisegnaPolilinea
  Inherits AppComando

#Region "Private"
  Private m_f As CadForm
  ''' <summary>
  ''' Points accepted so far. The object is created in the constructor and grows across the steps of
  ''' the command.
  ''' </summary>
  Private m_pol As G2dPolilinea
#End Region ' Private

#Region "Friend"
  Friend Sub New(ByVal f As CadForm)
    m_f = f
    m_pol = New G2dPolilinea
  End Sub
#End Region ' Friend

#Region "Comando"
  Public Overrides ReadOnly Property Nome As String
    Get
      Return "Disegna Polilinea"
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
    ' This runs only after an empty entry with more than one point, so the polyline has at least
    ' one segment.
    m_f.c_cad.CadAggiungiPolilinea(m_pol, "", m_f.c_sti_col.ColColore)
    Return String.Empty
  End Function

  Protected Overrides Function OnChiudi(ByVal info As IAppCmdMessaggi) As Boolean
    ' Closing adds the polyline with the points it has at that moment, with no count check.
    m_f.c_cad.CadAggiungiPolilinea(m_pol, "", m_f.c_sti_col.ColColore)
    Return True
  End Function

  Protected Overrides Function OnCadMouseClick(ByVal sender As Object, _
                                               ByVal e As CtrMiniCad.PriraLorMouseEventArgs, _
                                               ByVal info As IAppInfoComandi) As Risposta
    m_pol.Aggiungi(e.TrappolaPuntoReale)
    ' The anchor follows the newest point, which is the last index after Aggiungi.
    m_f.ImpostaCadTrappola(True, m_pol.Vertice(m_pol.NumVertici - 1), True)
    info.RichiediDato(Me.Nome, "Inserire punto successivo.")
    Return Risposta.Richiedi
  End Function

  Protected Overrides Function OnCadMouseMove(ByVal sender As Object, _
                                              ByVal e As CtrMiniCad.PriraLorMouseEventArgs, _
                                              ByVal info As IAppInfoComandi) As Risposta
    ' The pointer position is added only while the preview is drawn. Rimuovi takes it off again,
    ' so clicks and typed points are the only lasting changes to m_pol.
    If Me.Passo >= 1 Then
      m_f.c_cad.CadFormRidisegna()
      m_pol.Aggiungi(e.TrappolaPuntoReale)
      m_f.c_cad.CadDisegnaPolilinea(m_pol, m_f.c_sti_col.ColColore)
      m_pol.Rimuovi()
    End If
    Return Risposta.NessunDato
  End Function

  Protected Overrides Function OnCmdTestoInvio(ByVal sender As Object, _
                                               ByVal e As CtrTestoComandi.ISCtrComandiEventArgs, _
                                               ByVal info As IAppInfoComandi) As Risposta
    Dim x As Double
    Dim y As Double
    ' Enter on an empty box ends input: more than one point executes, otherwise the command
    ' cancels. For example, a single typed "1,2" followed by an empty Enter cancels.
    If e.Testo = String.Empty Then
      If m_pol.NumVertici > 1 Then Return Risposta.Esegui
      Return Risposta.Annulla
    End If
    Try
      ' A parse failure shows the message and returns NessunDato, so the user can type the pair
      ' again at the same step.
      Util.ParseCoppiaDouble(e.Testo, ",", x, y)
    Catch ex As Exception
      info.InviaMessaggio(ex.Message, "IS Cad", Msg.TipoMessaggio.Errore)
      Return Risposta.NessunDato
    End Try
    m_pol.Aggiungi(New G2dPunto(x, y))
    ' Typed points move the anchor in the same way as clicked ones.
    m_f.ImpostaCadTrappola(True, m_pol.Vertice(m_pol.NumVertici - 1), True)
    info.RichiediDato(Me.Nome, "Inserire punto successivo.")
    Return Risposta.Richiedi
  End Function

  Protected Overrides Function OnAnnullaUltimoPasso(ByVal info As IAppCmdRichieste) As Boolean
    ' Undo drops the newest point and repaints; it returns False once the polyline is empty.
    If m_pol.NumVertici > 0 Then
      m_pol.Rimuovi()
      m_f.c_cad.CadFormRidisegna()
      Return True
    End If
    Return False
  End Function

  Public Overrides Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
    Return False
  End Function
#End Region ' Override

End Class ' CmdDisegnaPolilinea
