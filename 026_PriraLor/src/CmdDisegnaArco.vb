' Draws an arc through three points picked on the drawing. OnAvvia asks for the first point and
' repaints. Each click stores the next point according to the inherited step counter Passo, moves
' the snap anchor to that point with ImpostaCadTrappola and asks for the next one. Between clicks
' OnCadMouseMove repaints and previews the shape the pointer would give. The third click returns
' Esegui, and OnEsegui adds the arc from m_p0, m_p1 and m_p2 in the current colour.
Imports MideVan


Friend Class CmdDisegnaArco
  Inherits AppComando

#Region "Private"
  ''' <summary>
  ''' Form that gives access to the drawing control c_cad, the colour style and the snap anchor;
  ''' every handler goes through it.
  ''' </summary>
  Private m_f As CadForm
  ''' <summary>
  ''' The arc points in pick order. Mouse moves also overwrite m_p1 and m_p2 for the preview, and
  ''' the matching click then fixes each one.
  ''' </summary>
  Private m_p0 As G2dPunto
  Private m_p1 As G2dPunto
  Private m_p2 As G2dPunto
#End Region ' Private

#Region "Friend"
  Friend Sub New(ByVal f As CadForm)
    m_f = f
    m_p0 = G2dPunto.Zero
    m_p1 = G2dPunto.Zero
    m_p2 = G2dPunto.Zero
  End Sub
#End Region ' Friend

#Region "Comando"
  Public Overrides ReadOnly Property Nome As String
    Get
      Return "Disegna Arco"
    End Get
  End Property
#End Region ' Comando

#Region "Override"
  Protected Overrides Function OnAvvia(ByVal info As IAppCmdRichieste) As Boolean
    info.RichiediDato(Me.Nome, "Inserire primo punto.")
    ' The anchor starts at the origin with the last flag False, since no point exists yet; later
    ' steps pass True with the point just picked.
    m_f.ImpostaCadTrappola(True, G2dPunto.Zero, False)
    m_f.c_cad.CadFormRidisegna()
    Return False
  End Function

  Protected Overrides Function OnEsegui() As String
    m_f.c_cad.CadAggiungiArco(m_p0, m_p1, m_p2, "", m_f.c_sti_col.ColColore)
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
      ' A second point equal to the first cancels the command instead of going on with coincident
      ' points.
      If e.TrappolaPuntoReale = m_p0 Then Return Risposta.Annulla
      m_p1 = e.TrappolaPuntoReale
      m_f.ImpostaCadTrappola(True, m_p1, True)
      info.RichiediDato(Me.Nome, "Inserire terzo punto.")
      Return Risposta.Richiedi
    End If
    ' The third point must differ from both earlier ones; for example, clicks at (0,0), (1,1),
    ' (1,1) cancel.
    If e.TrappolaPuntoReale = m_p0 OrElse e.TrappolaPuntoReale = m_p1 Then Return Risposta.Annulla
    m_p2 = e.TrappolaPuntoReale
    Return Risposta.Esegui
  End Function

  Protected Overrides Function OnCadMouseMove(ByVal sender As Object, _
                                              ByVal e As CtrMiniCad.PriraLorMouseEventArgs, _
                                              ByVal info As IAppInfoComandi) As Risposta
    ' The repaint runs on every move, before anything is drawn, so the preview from the last move
    ' does not stay on screen.
    m_f.c_cad.CadFormRidisegna()
    ' In step 1 a segment runs from the first point to the pointer; in step 2 the arc runs through
    ' the two fixed points and the pointer.
    If Me.Passo = 1 Then
      m_p1 = e.TrappolaPuntoReale
      Dim seg As New G2dSegmento(m_p0, m_p1)
      m_f.c_cad.CadDisegnaSegmento(seg, m_f.c_sti_col.ColColore)
    ElseIf Me.Passo = 2 Then
      m_p2 = e.TrappolaPuntoReale
      Dim arco As New G2dArco(m_p0, m_p1, m_p2, False)
      m_f.c_cad.CadDisegnaArco(arco, m_f.c_sti_col.ColColore)
    End If
    Return Risposta.NessunDato
  End Function

  Protected Overrides Function OnAnnullaUltimoPasso(ByVal info As IAppCmdRichieste) As Boolean
    ' Undo only repaints. The stored points stay until the next move or click overwrites them.
    m_f.c_cad.CadFormRidisegna()
    Return True
  End Function

  Public Overrides Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
    Return False
  End Function
#End Region ' Override

End Class ' CmdDisegnaArco
