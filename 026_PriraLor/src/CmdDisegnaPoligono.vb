' Builds a polygon vertex by vertex, from clicks or typed "x,y" text, and adds it to the drawing.
' Each click or valid entry appends to m_pol, moves the snap anchor to that vertex and asks for
' the next one, so the command keeps returning Richiedi until an empty entry ends it. Mouse moves
' preview the polygon with the pointer as a temporary extra vertex. OnEsegui and OnChiudi both add
' the same m_pol, and undo removes its last vertex.
Imports MideVan


Friend Class CmdDisegnaPoligono
  Inherits AppComando

#Region "Private"
  Private m_f As CadForm
  ''' <summary>
  ''' Vertices entered so far. The constructor creates it once, and each step of the instance adds
  ''' to the same object.
  ''' </summary>
  Private m_pol As G2dPoligono
#End Region ' Private

#Region "Friend"
  Friend Sub New(ByVal f As CadForm)
    m_f = f
    m_pol = New G2dPoligono
  End Sub
#End Region ' Friend

#Region "Comando"
  Public Overrides ReadOnly Property Nome As String
    Get
      Return "Disegna Poligono"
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
    ' This is reached after an empty entry when there are at least two vertices.
    m_f.c_cad.CadAggiungiPoligono(m_pol, "", m_f.c_sti_col.ColColore)
    Return String.Empty
  End Function

  Protected Overrides Function OnChiudi(ByVal info As IAppCmdMessaggi) As Boolean
    ' On close the polygon is added as it stands, whatever its vertex count.
    m_f.c_cad.CadAggiungiPoligono(m_pol, "", m_f.c_sti_col.ColColore)
    Return True
  End Function

  Protected Overrides Function OnCadMouseClick(ByVal sender As Object, _
                                               ByVal e As CtrMiniCad.PriraLorMouseEventArgs, _
                                               ByVal info As IAppInfoComandi) As Risposta
    m_pol.Aggiungi(e.TrappolaPuntoReale)
    ' NumVertici - 1 indexes the vertex just appended, so snapping refers to the last point.
    m_f.ImpostaCadTrappola(True, m_pol.Vertice(m_pol.NumVertici - 1), True)
    info.RichiediDato(Me.Nome, "Inserire punto successivo.")
    Return Risposta.Richiedi
  End Function

  Protected Overrides Function OnCadMouseMove(ByVal sender As Object, _
                                              ByVal e As CtrMiniCad.PriraLorMouseEventArgs, _
                                              ByVal info As IAppInfoComandi) As Risposta
    ' From step 1 on there is at least one vertex. The pointer is appended only for drawing and
    ' removed straight after, so m_pol again holds only confirmed vertices when the handler
    ' returns; without Rimuovi every move would add a vertex.
    If Me.Passo >= 1 Then
      m_f.c_cad.CadFormRidisegna()
      m_pol.Aggiungi(e.TrappolaPuntoReale)
      m_f.c_cad.CadDisegnaPoligono(m_pol, m_f.c_sti_col.ColColore)
      m_pol.Rimuovi()
    End If
    Return Risposta.NessunDato
  End Function

  Protected Overrides Function OnCmdTestoInvio(ByVal sender As Object, _
                                               ByVal e As CtrTestoComandi.ISCtrComandiEventArgs, _
                                               ByVal info As IAppInfoComandi) As Risposta
    Dim x As Double
    Dim y As Double
    ' An empty entry finishes the polygon: with two or more vertices it executes, with none or one
    ' it cancels. For example, after clicks at (0,0) and (5,0), Enter alone adds a two-vertex
    ' polygon.
    If e.Testo = String.Empty Then
      If m_pol.NumVertici > 1 Then Return Risposta.Esegui
      Return Risposta.Annulla
    End If
    Try
      ' The entry is parsed with "," as separator into x and y. On failure the error is shown and
      ' NessunDato leaves the step and the vertices unchanged.
      Util.ParseCoppiaDouble(e.Testo, ",", x, y)
    Catch ex As Exception
      info.InviaMessaggio(ex.Message, "IS Cad", Msg.TipoMessaggio.Errore)
      Return Risposta.NessunDato
    End Try
    m_pol.Aggiungi(New G2dPunto(x, y))
    m_f.ImpostaCadTrappola(True, m_pol.Vertice(m_pol.NumVertici - 1), True)
    info.RichiediDato(Me.Nome, "Inserire punto successivo.")
    Return Risposta.Richiedi
  End Function

  Protected Overrides Function OnAnnullaUltimoPasso(ByVal info As IAppCmdRichieste) As Boolean
    ' Undo removes the last vertex and repaints. With no vertices it returns False, because there
    ' is nothing to take back.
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

End Class ' CmdDisegnaPoligono
