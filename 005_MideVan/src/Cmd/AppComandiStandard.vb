''' <summary>
''' Comandi comuni ai programmi che usano il controllo <see cref="CtrMiniCad"/>.
''' </summary>
Public NotInheritable Class AppComandiStandard

  Private Sub New()
  End Sub

  ''' <summary>
  ''' Spostamento dei nodi bloccati del disegno: segue il puntatore con un'anteprima e un click
  ''' li sposta nel punto agganciato.
  ''' </summary>
  Public Class CadSpostaNodi
    Inherits AppComando

    Private ReadOnly m_cad As CtrMiniCad
    Private ReadOnly m_p0 As G2dPunto
    Private m_p1 As G2dPunto

    ''' <param name="x">Ascissa reale dei nodi bloccati.</param>
    ''' <param name="y">Ordinata reale dei nodi bloccati.</param>
    Public Sub New(ByVal cad As CtrMiniCad, ByVal x As Double, ByVal y As Double)
      m_cad = cad
      m_p0 = New G2dPunto(x, y)
      m_p1 = m_p0
    End Sub

    Public Overrides ReadOnly Property Nome() As String
      Get
        Return "Sposta Nodi"
      End Get
    End Property

    Protected Overrides Function OnAvvia(ByVal info As IAppCmdRichieste) As Boolean
      info.RichiediDato(Nome, "Inserire il nuovo punto.")
      m_cad.CadTrappolaPuntoChiave = m_p0
      Return False
    End Function

    Protected Overrides Function OnEsegui() As String
      m_cad.CadNodiBloccatiSposta(m_p1)
      m_cad.CadNodiSblocca()
      Return String.Empty
    End Function

    Protected Overrides Function OnCadMouseClick(ByVal sender As Object, ByVal e As CtrMiniCad.PriraLorMouseEventArgs, ByVal info As IAppInfoComandi) As Risposta
      m_p1 = e.TrappolaPuntoReale
      Return Risposta.Esegui
    End Function

    Protected Overrides Function OnCadMouseMove(ByVal sender As Object, ByVal e As CtrMiniCad.PriraLorMouseEventArgs, ByVal info As IAppInfoComandi) As Risposta
      m_cad.CadFormRidisegna(True, True)
      Using pen As New Pen(Color.Black, 2)
        pen.DashStyle = Drawing2D.DashStyle.Dash
        m_cad.CadFormLinea(m_cad.CadPuntoFormDaReale(m_p0.x, m_p0.y), e.TrappolaPuntoMouse, pen)
      End Using
      m_cad.CadNodiBloccatiDisegna(e.TrappolaPuntoReale)
      Return Risposta.NessunDato
    End Function

    Protected Overrides Function OnAnnulla() As String
      m_cad.CadNodiSblocca()
      m_cad.CadFormRidisegna(True, True)
      Return String.Empty
    End Function

    Public Overrides Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
      Return False
    End Function

  End Class

End Class
