' Provides view commands for the drawing control, built on the AppComando step protocol. OnAvvia
' asks for the first input. OnCadMouseClick stores points as Passo advances, returning dato while
' more input is needed and eseguibile once complete, and then OnEsegui applies the change through
' m_f.c_cad. While the second point is pending, OnCadMouseMove redraws the form and draws a dashed
' preview from the first point to the cursor. The immediate commands only implement OnEsegui.
' CmdVistaZoom takes a typed percentage instead of clicks and restores the previous zoom when
' cancelled.
Imports MideVan

''' <summary>
''' Pans the view by the vector between two clicked points.
''' </summary>
Friend Class CmdVistaTrasla
  Inherits AppComando

  Friend Sub New(ByVal f As CadForm)
    m_f = f
  End Sub

  Public Overrides ReadOnly Property Nome() As String
    Get
      Return "Trasla Vista"
    End Get
  End Property


  Protected Overrides Function OnAvvia(ByVal info As MideVan.IAppCmdRichieste) As Boolean
    info.RichiediDato(Nome, "Inserire primo punto.")
    Return False
  End Function

  ''' <summary>
  ''' Both real points are converted to form coordinates and the view is shifted by their
  ''' difference. For example, form points (100,50) and (160,20) give CadVistaTrasla(60,-30).
  ''' </summary>
  Protected Overrides Function OnEsegui() As String
    Dim p0 = m_f.c_cad.CadPuntoFormDaReale(m_p0.x, m_p0.y)
    Dim p1 = m_f.c_cad.CadPuntoFormDaReale(m_p1.x, m_p1.y)
    m_f.c_cad.CadVistaTrasla(p1.X - p0.X, p1.Y - p0.Y)
    Return String.Empty
  End Function

  ''' <summary>
  ''' At Passo 0 the click becomes the first point and the second is requested. Any later click
  ''' stores m_p1 and makes the command executable.
  ''' </summary>
  Protected Overrides Function OnCadMouseClick(ByVal sender As Object, _
                                               ByVal e As MideVan.CtrMiniCad.PriraLorMouseEventArgs, _
                                               ByVal info As MideVan.IAppInfoComandi) As MideVan.AppComando.Risposta
    If Passo = 0 Then
      m_p0 = e.PuntoReale
      info.RichiediDato(Nome, "Inserire secondo punto.")
      Return Risposta.dato
    End If
    m_p1 = e.PuntoReale
    Return Risposta.eseguibile
  End Function

  Protected Overrides Function OnCadMouseMove(ByVal sender As Object, _
                                              ByVal e As MideVan.CtrMiniCad.PriraLorMouseEventArgs, _
                                              ByVal info As MideVan.IAppInfoComandi) As MideVan.AppComando.Risposta
    If Passo = 1 Then
      m_f.c_cad.CadFormRidisegna()
      Dim p0 = m_f.c_cad.CadPuntoFormDaReale(m_p0.x, m_p0.y)
      Dim p1 = e.PuntoMouse
      Dim pen = New Drawing.Pen(Drawing.Color.Black, 4)
      pen.DashStyle = Drawing2D.DashStyle.Dash
      pen.SetLineCap(Drawing2D.LineCap.Flat, Drawing2D.LineCap.ArrowAnchor, Drawing2D.DashCap.Flat)
      m_f.c_cad.CadFormLinea(p0, p1, pen)
      pen.Dispose()
    End If
    Return Risposta.nessuna
  End Function

  ''' <summary>
  ''' Undoing a step only redraws the form, which removes any preview line left on screen.
  ''' </summary>
  Protected Overrides Function OnAnnullaUltimoPasso(info As MideVan.IAppCmdRichieste) As Boolean
    m_f.c_cad.CadFormRidisegna()
    Return True
  End Function

  Public Overrides Function PuoSospendere(info As MideVan.IAppCmdInformazioni) As Boolean
    Return True
  End Function

  Private m_f As CadForm
  Private m_p0 As MideVan.G2dPunto
  Private m_p1 As MideVan.G2dPunto

End Class

Friend Class CmdVistaZoomFinestraIn
  Inherits AppComando

  Friend Sub New(ByVal f As CadForm)
    m_f = f
  End Sub

  Public Overrides ReadOnly Property Nome() As String
    Get
      Return "Zoom Finestra (In)"
    End Get
  End Property


  Protected Overrides Function OnAvvia(ByVal info As MideVan.IAppCmdRichieste) As Boolean
    info.RichiediDato(Nome, "Inserire primo punto.")
    Return False
  End Function

  ''' <summary>
  ''' The corners are normalised so the click order does not matter. For example, clicks (10,40) and
  ''' (30,5) give the window (10,5)-(30,40) in real units.
  ''' </summary>
  Protected Overrides Function OnEsegui() As String
    Dim x0 = Math.Min(m_p0.x, m_p1.x)
    Dim x1 = Math.Max(m_p0.x, m_p1.x)
    Dim y0 = Math.Min(m_p0.y, m_p1.y)
    Dim y1 = Math.Max(m_p0.y, m_p1.y)
    m_f.c_cad.CadVistaFinestra(x0, y0, x1, y1)
    Return String.Empty
  End Function

  Protected Overrides Function OnCadMouseClick(ByVal sender As Object, _
                                               ByVal e As MideVan.CtrMiniCad.PriraLorMouseEventArgs, _
                                               ByVal info As MideVan.IAppInfoComandi) As MideVan.AppComando.Risposta
    If Passo = 0 Then
      m_p0 = e.PuntoReale
      info.RichiediDato(Nome, "Inserire secondo punto.")
      Return Risposta.dato
    End If
    m_p1 = e.PuntoReale
    Return Risposta.eseguibile
  End Function

  ''' <summary>
  ''' Same preview approach as the pan command, but drawing a 2-wide dashed rectangle with round
  ''' caps.
  ''' </summary>
  Protected Overrides Function OnCadMouseMove(ByVal sender As Object, _
                                              ByVal e As MideVan.CtrMiniCad.PriraLorMouseEventArgs, _
                                              ByVal info As MideVan.IAppInfoComandi) As MideVan.AppComando.Risposta
    If Passo = 1 Then
      m_f.c_cad.CadFormRidisegna()
      Dim p0 = m_f.c_cad.CadPuntoFormDaReale(m_p0.x, m_p0.y)
      Dim p1 = e.PuntoMouse
      Dim pen = New Drawing.Pen(Drawing.Color.Black, 2)
      pen.DashStyle = Drawing2D.DashStyle.Dash
      pen.SetLineCap(Drawing2D.LineCap.Round, Drawing2D.LineCap.Round, Drawing2D.DashCap.Flat)
      m_f.c_cad.CadFormRettangolo(p0, p1, pen)
      pen.Dispose()
    End If
    Return Risposta.nessuna
  End Function

  Protected Overrides Function OnAnnullaUltimoPasso(info As MideVan.IAppCmdRichieste) As Boolean
    m_f.c_cad.CadFormRidisegna()
    Return True
  End Function

  Public Overrides Function PuoSospendere(info As MideVan.IAppCmdInformazioni) As Boolean
    Return True
  End Function

  Private m_f As CadForm
  Private m_p0 As MideVan.G2dPunto
  Private m_p1 As MideVan.G2dPunto

End Class

Friend Class CmdVistaZoomFinestraOut
  Inherits AppComando

  Friend Sub New(ByVal f As CadForm)
    m_f = f
  End Sub

  Public Overrides ReadOnly Property Nome() As String
    Get
      Return "Zoom Finestra (Out)"
    End Get
  End Property

  Protected Overrides Function OnAvvia(ByVal info As MideVan.IAppCmdRichieste) As Boolean
    info.RichiediDato(Nome, "Inserire primo punto.")
    Return False
  End Function

  ''' <summary>
  ''' The corners are normalised in real units, like the zoom-in command. They are then converted to
  ''' form coordinates and passed to the four-argument CadVistaOttimizza, whereas the zoom-in
  ''' command passes real coordinates to CadVistaFinestra.
  ''' </summary>
  Protected Overrides Function OnEsegui() As String
    Dim x0 = Math.Min(m_p0.x, m_p1.x)
    Dim x1 = Math.Max(m_p0.x, m_p1.x)
    Dim y0 = Math.Min(m_p0.y, m_p1.y)
    Dim y1 = Math.Max(m_p0.y, m_p1.y)
    Dim p0 = m_f.c_cad.CadPuntoFormDaReale(x0, y0)
    Dim p1 = m_f.c_cad.CadPuntoFormDaReale(x1, y1)
    m_f.c_cad.CadVistaOttimizza(p0.X, p0.Y, p1.X, p1.Y)
    Return String.Empty
  End Function

  Protected Overrides Function OnCadMouseClick(ByVal sender As Object, _
                                               ByVal e As MideVan.CtrMiniCad.PriraLorMouseEventArgs, _
                                               ByVal info As MideVan.IAppInfoComandi) As MideVan.AppComando.Risposta
    If Passo = 0 Then
      m_p0 = e.PuntoReale
      info.RichiediDato(Nome, "Inserire secondo punto.")
      Return Risposta.dato
    End If
    m_p1 = e.PuntoReale
    Return Risposta.eseguibile
  End Function

  Protected Overrides Function OnCadMouseMove(ByVal sender As Object, _
                                              ByVal e As MideVan.CtrMiniCad.PriraLorMouseEventArgs, _
                                              ByVal info As MideVan.IAppInfoComandi) As MideVan.AppComando.Risposta
    If Passo = 1 Then
      m_f.c_cad.CadFormRidisegna()
      Dim p0 = m_f.c_cad.CadPuntoFormDaReale(m_p0.x, m_p0.y)
      Dim p1 = e.PuntoMouse
      Dim pen = New Drawing.Pen(Drawing.Color.Black, 2)
      pen.DashStyle = Drawing2D.DashStyle.Dash
      pen.SetLineCap(Drawing2D.LineCap.Round, Drawing2D.LineCap.Round, Drawing2D.DashCap.Flat)
      m_f.c_cad.CadFormRettangolo(p0, p1, pen)
      pen.Dispose()
    End If
    Return Risposta.nessuna
  End Function

  Protected Overrides Function OnAnnullaUltimoPasso(info As MideVan.IAppCmdRichieste) As Boolean
    m_f.c_cad.CadFormRidisegna()
    Return True
  End Function

  Public Overrides Function PuoSospendere(info As MideVan.IAppCmdInformazioni) As Boolean
    Return True
  End Function

  Private m_f As CadForm
  Private m_p0 As MideVan.G2dPunto
  Private m_p1 As MideVan.G2dPunto


End Class

''' <summary>
''' Immediate command that calls CadVistaCentra with 1.0.
''' </summary>
Friend Class CmdVistaZoomCentra
  Inherits AppComandoImmediato

  Friend Sub New(ByVal f As CadForm)
    m_f = f
  End Sub

  Public Overrides ReadOnly Property Nome() As String
    Get
      Return "Zoom Centra"
    End Get
  End Property

  Protected Overrides Function OnEsegui() As String
    m_f.c_cad.CadVistaCentra(1.0)
    Return String.Empty
  End Function

  Public Overrides Function PuoSospendere(info As MideVan.IAppCmdInformazioni) As Boolean
    Return True
  End Function

  Private m_f As CadForm

End Class

''' <summary>
''' Immediate command that calls the parameterless CadVistaOttimizza.
''' </summary>
Friend Class CmdVistaOttimizza
  Inherits AppComandoImmediato

  Friend Sub New(ByVal f As CadForm)
    m_f = f
  End Sub

  Public Overrides ReadOnly Property Nome() As String
    Get
      Return "Zoom Ottimizza"
    End Get
  End Property

  Protected Overrides Function OnEsegui() As String
    m_f.c_cad.CadVistaOttimizza()
    Return String.Empty
  End Function

  Public Overrides Function PuoSospendere(info As MideVan.IAppCmdInformazioni) As Boolean
    Return True
  End Function

  Private m_f As CadForm

End Class

Friend Class CmdVistaZoom
  Inherits AppComando

  Friend Sub New(ByVal f As CadForm)
    m_f = f
    ' The zoom is captured again when the command starts, and cancelling restores that
    ' value.
    m_vz = m_f.c_cad.CadZoom
  End Sub

  Public Overrides ReadOnly Property Nome() As String
    Get
      Return "Imposta Zoom"
    End Get
  End Property

  ''' <summary>
  ''' Calls ImpostaCadTrappola with False, G2dPunto.Zero and False before asking for the value.
  ''' </summary>
  Protected Overrides Function OnAvvia(ByVal info As MideVan.IAppCmdRichieste) As Boolean
    m_f.ImpostaCadTrappola(False, G2dPunto.Zero, False)
    m_vz = m_f.c_cad.CadZoom
    info.RichiediDato(Nome, "Inserire il valore di zoom (%).")
    Return False
  End Function

  ''' <summary>
  ''' m_z is a factor, not a percentage, which matches the scaling the form's zoom box passes to
  ''' CadVistaScala.
  ''' </summary>
  Protected Overrides Function OnEsegui() As String
    m_f.c_cad.CadVistaScala(m_z)
    Return String.Empty
  End Function

  ''' <summary>
  ''' The text is read as a percentage, so "250" gives m_z = 2.5 and the command becomes executable.
  ''' Zero, negative or unparsable input returns errato; parse exceptions are swallowed.
  ''' </summary>
  Protected Overrides Function OnCmdTestoInvio(ByVal sender As Object, ByVal e As MideVan.CtrTestoComandi.ISCtrComandiEventArgs, ByVal info As MideVan.IAppInfoComandi) As MideVan.AppComando.Risposta
    Dim txt = e.Testo
    Try
      m_z = Double.Parse(txt) / 100.0
      If m_z > 0 Then Return Risposta.eseguibile
    Catch ex As Exception
    End Try
    Return Risposta.errato
  End Function

  ''' <summary>
  ''' Restores the zoom saved in m_vz. The overload taking info delegates to this one and returns
  ''' True.
  ''' </summary>
  Protected Overrides Function OnAnnulla() As String
    m_f.c_cad.CadVistaScala(m_vz)
    Return String.Empty
  End Function

  Protected Overrides Function OnAnnulla(info As MideVan.IAppCmdMessaggi) As Boolean
    Me.OnAnnulla()
    Return True
  End Function

  Public Overrides Function PuoSospendere(info As MideVan.IAppCmdInformazioni) As Boolean
    Return True
  End Function

  Private m_f As CadForm
  Private m_vz As Double
  Private m_z As Double


End Class
