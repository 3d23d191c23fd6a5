' Interactive drawing and selection commands that act on a CadForm through its c_cad object. The
' multi-step classes keep the points they collect in fields. The base class's Passo counts the
' steps already accepted. Clicks and typed text fill those fields, and each mouse move redraws the
' form and paints a preview of the pending result. OnEsegui then commits the result through c_cad.
' The AppComandoImmediato classes carry all their data from the constructor and issue one c_cad
' call when they execute.
Imports MideVan
Imports MideVan.CtrMiniCad

''' <summary>
''' Draws a connected dimension: first a text, then the two connector ends, then any number of
''' measured points. The entity is added when OnEsegui or OnChiudi runs with at least two points
''' collected.
''' </summary>
Friend Class CmdDisegnaQuotaConnessa
	Inherits AppComando

	Private m_f As CadForm

	''' <summary>
	''' Points in input order: index 0 is read as the text point, index 1 as the line point and
	''' index 2 onward as the measured points.
	''' </summary>
	Private m_ip As New G2dInsPunti
	Private m_tes As String = String.Empty
	''' <summary>
	''' Re-read from the form's alignment control just before every preview or add, so the latest
	''' choice is the one used.
	''' </summary>
	Private m_all As G2d.Allineamento

	Friend Sub New(ByVal f As CadForm)
		m_f = f
	End Sub

	Public Overrides ReadOnly Property Nome() As String
		Get
			Return "Disegna Quota Connessa"
		End Get
	End Property

	''' <summary>
	''' Clears the points and text so a restarted command never reuses data from an earlier run,
	''' then asks for the text first. The trap is reset to the origin with its last flag False.
	''' </summary>
	Protected Overrides Function OnAvvia(info As IAppCmdRichieste) As Boolean
		m_ip.Svuota()
		m_tes = String.Empty
		m_all = m_f.c_sti_allin.Allineamento
		info.RichiediDato(Nome, "Inserire il testo.")
		m_f.ImpostaCadTrappola(True, G2dPunto.Zero, False)
		m_f.c_cad.CadFormRidisegna()
		Return False
	End Function

	Protected Overrides Function OnEsegui() As String
		' Two points are enough: PuntiQuotati then returns an empty array, and the entity is added
		' with no measured points.
		If m_ip.Numero > 1 Then
			m_all = m_f.c_sti_allin.Allineamento
			m_f.c_cad.CadAggiungiQuotaConnessa(PuntoTesto, PuntoLinea, PuntiQuotati, _
											   m_tes, m_all, 0, "", _
											   m_f.c_sti_col.ColColore)
		End If
		Return String.Empty
	End Function
	''' <summary>
	''' Closing commits the same entity as OnEsegui, and returns True only when something was
	''' actually added.
	''' </summary>
	Protected Overrides Function OnChiudi(info As IAppCmdMessaggi) As Boolean
		If m_ip.Numero > 1 Then
			m_all = m_f.c_sti_allin.Allineamento
			m_f.c_cad.CadAggiungiQuotaConnessa(PuntoTesto, PuntoLinea, PuntiQuotati, _
											   m_tes, m_all, 0, "", _
											   m_f.c_sti_col.ColColore)
			Return True
		Else
			Return False
		End If
	End Function

	Protected Overrides Function OnCadMouseClick(sender As Object, e As PriraLorMouseEventArgs, info As IAppInfoComandi) As AppComando.Risposta
		' Step 0 is reserved for the text, so clicks are refused until it has been entered.
		If Passo = 0 Then Return Risposta.Errore
		m_ip.Aggiungi(e.TrappolaPuntoReale)
		' The trap is re-anchored on the point just taken before the next prompt is issued.
		m_f.ImpostaCadTrappola(True, e.TrappolaPuntoReale, True)
		' Passo here numbers the point just added, so Passo 1 is the first connector end and the
		' prompt asks for the following one.
		Select Case Passo
			Case 1
				info.RichiediDato(Nome, "Inserire secondo estremo del connettore.")
			Case 2
				info.RichiediDato(Nome, "Inserire primo punto quotato.")
			Case Else
				info.RichiediDato(Nome, "Inserire prossimo punto quotato.")
		End Select
		Return Risposta.Prosegui
	End Function
	Protected Overrides Function OnCadMouseMove(sender As Object, e As PriraLorMouseEventArgs, info As IAppInfoComandi) As AppComando.Risposta
		' The preview only makes sense once both connector ends exist.
		If Passo < 2 Then Return Risposta.Errore
		m_f.c_cad.CadFormRidisegna()
		' The cursor position is appended as a provisional measured point, drawn, then removed at
		' the end, so moving the mouse leaves m_ip unchanged. With two stored points the preview
		' shows one measured point under the cursor.
		m_ip.Aggiungi(e.TrappolaPuntoReale)
		m_all = m_f.c_sti_allin.Allineamento
		m_f.c_cad.CadDisegnaQuotaConnessa(PuntoTesto, PuntoLinea, PuntiQuotati, _
										  m_tes, m_all, 0, m_f.c_sti_col.ColColore)
		m_ip.Rimuovi()
		Return Risposta.Errore
	End Function
	Protected Overrides Function OnCmdTestoInvio(sender As Object, e As CtrTestoComandi.ISCtrComandiEventArgs, info As IAppInfoComandi) As AppComando.Risposta
		If Passo = 0 Then
			' An empty text at the first step cancels the command.
			If e.Testo.Length > 0 Then
				m_tes = e.Testo
				info.RichiediDato(Nome, "Inserire primo estremo del connettore.")
				Return Risposta.Prosegui
			Else
				Return Risposta.Annulla
			End If
		Else
			Dim p0x As Double
			Dim p0y As Double
			Try
				' After the text, a point can be typed as "x,y". A parse error shows the exception
				' message and returns Errore without storing anything.
				Util.ParseCoppiaDouble(e.Testo, ",", p0x, p0y)
			Catch ex As Exception
				info.InviaMessaggio(ex.Message, "IS Cad", Msg.TipoMessaggio.Errore)
				Return Risposta.Errore
			End Try
			' A typed point is handled exactly like a clicked one: it is stored, anchors the trap
			' and advances the prompt.
			m_ip.Aggiungi(New G2dPunto(p0x, p0y))
			m_f.ImpostaCadTrappola(True, New G2dPunto(p0x, p0y), True)
			Select Case Passo
				Case 1
					info.RichiediDato(Nome, "Inserire secondo estremo del connettore.")
				Case 2
					info.RichiediDato(Nome, "Inserire primo punto quotato.")
				Case Else
					info.RichiediDato(Nome, "Inserire prossimo punto quotato.")
			End Select
			Return Risposta.Prosegui
		End If
	End Function
	''' <summary>
	''' Removes only the last point. The text is kept, and the method returns False when there are
	''' no points left to remove.
	''' </summary>
	Protected Overrides Function OnAnnullaUltimoPasso(info As IAppCmdRichieste) As Boolean
		If m_ip.Numero > 0 Then
			m_ip.Rimuovi()
			m_f.c_cad.CadFormRidisegna()
			Return True
		End If
		Return False
	End Function

	Public Overrides Function PuoSospendere(info As IAppCmdInformazioni) As Boolean
		Return False
	End Function

	Private Function PuntiQuotati() As G2dPunto()
		' Requires Numero >= 2. For example, with 4 points the array is v(0 To 1), filled from
		' indices 2 and 3. With 2 points the bounds are 0 To -1, which gives an empty array.
		Dim v(0 To m_ip.Numero - 3) As G2dPunto
		For i As Integer = 2 To m_ip.Numero - 1
			v(i - 2) = m_ip.Punto(i)
		Next
		Return v
	End Function
	Private Function PuntoLinea() As G2dPunto
		Return m_ip.Punto(1)
	End Function
	Private Function PuntoTesto() As G2dPunto
		Return m_ip.Punto(0)
	End Function

End Class

''' <summary>
''' Takes two points, with a preview while the second is pending. It then adds a vector from m_p0 to
''' m_p1 whose first argument, the placement point, is m_p1.
''' </summary>
Friend Class CmdDisegnaVettore
	Inherits AppComando

	Private m_f As CadForm

	Private m_p0 As G2dPunto
	Private m_p1 As G2dPunto
	Private m_all As G2d.Allineamento

	Friend Sub New(ByVal f As CadForm)
		m_f = f
	End Sub

	Public Overrides ReadOnly Property Nome() As String
		Get
			Return "Disegna Segmento"
		End Get
	End Property

	Protected Overrides Function OnEsegui() As String
		m_all = m_f.c_sti_allin.Allineamento
		m_f.c_cad.CadAggiungiVettore(m_p1, _
									 New G2dVettore(m_p0, m_p1), _
									 False, m_all, "", m_f.c_sti_col.ColColore)
		Return String.Empty
	End Function
	''' <summary>
	''' The first click fixes the start and anchors the trap on it. The second click sets the end
	''' and executes at once.
	''' </summary>
	Protected Overrides Function OnCadMouseClick(sender As Object, e As PriraLorMouseEventArgs, info As IAppInfoComandi) As AppComando.Risposta
		If Passo = 0 Then
			m_p0 = e.TrappolaPuntoReale
			m_f.ImpostaCadTrappola(True, m_p0, True)
			info.RichiediDato(Nome, "Inserire secondo punto.")
			Return Risposta.Prosegui
		Else
			m_p1 = e.TrappolaPuntoReale
			Return Risposta.Esegui
		End If
	End Function
	Protected Overrides Function OnCadMouseMove(sender As Object, e As PriraLorMouseEventArgs, info As IAppInfoComandi) As AppComando.Risposta
		' Only step 1 has a pending end to preview. m_p1 follows the cursor, so it always holds
		' the last previewed point.
		If Passo = 1 Then
			m_f.c_cad.CadFormRidisegna()
			m_p1 = e.TrappolaPuntoReale()
			m_all = m_f.c_sti_allin.Allineamento
			m_f.c_cad.CadDisegnaVettore(m_p1, _
										New G2dVettore(m_p0, m_p1), _
										False, m_all, m_f.c_sti_col.ColColore)
		End If
	End Function
	''' <summary>
	''' Undo only redraws the form to erase the preview; the stored points are not reset.
	''' </summary>
	Protected Overrides Function OnAnnullaUltimoPasso(ByVal info As IAppCmdRichieste) As Boolean
		m_f.c_cad.CadFormRidisegna()
		Return True
	End Function

	Public Overrides Function PuoSospendere(info As IAppCmdInformazioni) As Boolean
		Return False
	End Function

End Class

''' <summary>
''' Draws a graduated scale from two clicked points and a typed text angle. The scale type, the 10
''' and the two zeros are passed unchanged both to the preview and to the add.
''' </summary>
Friend Class CmdDisegnaScalaGraduata
	Inherits AppComando

	Private m_f As CadForm

	Private m_p0 As G2dPunto
	Private m_p1 As G2dPunto
	Private m_angt As Double
	Private m_all As G2d.Allineamento

	Friend Sub New(ByVal f As CadForm)
		m_f = f
	End Sub

	Public Overrides ReadOnly Property Nome() As String
		Get
			Return "Disegna Scala Graduata"
		End Get
	End Property

	Protected Overrides Function OnEsegui() As String
		m_all = m_f.c_sti_allin.Allineamento
		' The angle is stored in degrees and converted here: for example, 90 becomes 90 * π / 180
		' ≈ 1.5708 rad.
		m_f.c_cad.CadAggiungiScalaGraduata(m_p0, m_p1, m_all, m_angt * Math.PI / 180, _
										   MideVan.Cad.TipoScalaGraduata.Quantita, _
										   10, 0, 0, "", m_f.c_sti_col.ColColore)
		Return String.Empty
	End Function
	Protected Overrides Function OnCadMouseClick(sender As Object, e As PriraLorMouseEventArgs, info As IAppInfoComandi) As AppComando.Risposta
		If Passo = 0 Then
			m_p0 = e.TrappolaPuntoReale
			m_f.ImpostaCadTrappola(True, m_p0, True)
			info.RichiediDato(Nome, "Inserire secondo punto.")
			Return Risposta.Prosegui
		ElseIf Passo = 1 Then
			m_p1 = e.TrappolaPuntoReale
			' A second point equal to the first would give a zero-length scale, so the command is
			' cancelled instead.
			If m_p1 = m_p0 Then Return Risposta.Annulla
			m_f.ImpostaCadTrappola(True, m_p1, True)
			info.RichiediDato(Nome, "Inserire angolo del testo [°].")
			Return Risposta.Prosegui
		Else
			' At step 2 only a typed angle is accepted; clicks are refused.
			Return Risposta.Errore
		End If
	End Function
	''' <summary>
	''' The text angle asked for after the second point is typed in degrees and ends the command.
	''' </summary>
	Protected Overrides Function OnCmdTestoInvio(sender As Object, e As CtrTestoComandi.ISCtrComandiEventArgs, info As IAppInfoComandi) As AppComando.Risposta
		If Passo <> 2 Then Return Risposta.Errore
		Try
			' Double.Parse uses the current culture's number format. On failure the message is
			' shown and the command stays at step 2.
			m_angt = Double.Parse(e.Testo)
		Catch ex As Exception
			info.InviaMessaggio(ex.Message, "IS Cad", Msg.TipoMessaggio.Errore)
			Return Risposta.Errore
		End Try
		Return Risposta.Esegui
	End Function
	Protected Overrides Function OnCadMouseMove(sender As Object, e As PriraLorMouseEventArgs, info As IAppInfoComandi) As AppComando.Risposta
		' While the second point is pending, the preview uses angle 0 because no angle has been
		' typed yet.
		If Passo = 1 Then
			m_f.c_cad.CadFormRidisegna()
			m_p1 = e.TrappolaPuntoReale
			m_all = m_f.c_sti_allin.Allineamento
			m_f.c_cad.CadDisegnaScalaGraduata(m_p0, m_p1, m_all, 0, _
											  MideVan.Cad.TipoScalaGraduata.Quantita, _
											  10, 0, 0, m_f.c_sti_col.ColColore)
		ElseIf Passo = 2 Then
			m_f.c_cad.CadFormRidisegna()
			m_all = m_f.c_sti_allin.Allineamento
			m_f.c_cad.CadDisegnaScalaGraduata(m_p0, m_p1, m_all, m_angt * Math.PI / 180, _
											  MideVan.Cad.TipoScalaGraduata.Quantita, _
											  10, 0, 0, m_f.c_sti_col.ColColore)
		End If
		Return Risposta.Errore
	End Function
	Protected Overrides Function OnAnnullaUltimoPasso(info As IAppCmdRichieste) As Boolean
		m_f.c_cad.CadFormRidisegna()
		Return True
	End Function

	Public Overrides Function PuoSospendere(info As IAppCmdInformazioni) As Boolean
		Return False
	End Function

End Class

''' <summary>
''' Window selection between two clicked corners. Clicks store e.PuntoReale, while the preview
''' follows e.TrappolaPuntoReale.
''' </summary>
Friend Class CmdSelezionaRettangolo
	Inherits AppComando

	Private m_f As CadForm

	Private m_p0 As G2dPunto
	Private m_p1 As G2dPunto

	Friend Sub New(ByVal f As CadForm)
		m_f = f
	End Sub

	Public Overrides ReadOnly Property Nome() As String
		Get
			Return "Seleziona Finestra"
		End Get
	End Property

	Protected Overrides Function OnAvvia(info As IAppCmdRichieste) As Boolean
		info.RichiediDato(Nome, "Inserire primo punto.")
		Return False
	End Function

	Protected Overrides Function OnEsegui() As String
		' Normalises the corners to min/max order. For example, p0 (5,2) and p1 (1,8) give x1=1,
		' y1=2, x2=5, y2=8.
		Dim x1 As Double = Math.Min(m_p0.x, m_p1.x)
		Dim y1 As Double = Math.Min(m_p0.y, m_p1.y)
		Dim x2 As Double = Math.Max(m_p0.x, m_p1.x)
		Dim y2 As Double = Math.Max(m_p0.y, m_p1.y)
		' Dragging right to left (first x greater than second) passes True. The preview draws that
		' same case with a dashed border.
		If m_p0.x > m_p1.x Then
			m_f.c_cad.CadSelCreaRettangolo(x1, y1, x2, y2, True, m_f.MetodoCadSelezione)
		Else
			m_f.c_cad.CadSelCreaRettangolo(x1, y1, x2, y2, False, m_f.MetodoCadSelezione)
		End If
		Return String.Empty
	End Function

	Protected Overrides Function OnCadMouseClick(sender As Object, e As PriraLorMouseEventArgs, info As IAppInfoComandi) As AppComando.Risposta
		If Passo = 0 Then
			m_p0 = e.PuntoReale
			info.RichiediDato(Nome, "Inserire secondo punto.")
			Return Risposta.Prosegui
		Else
			m_p1 = e.PuntoReale
			' Coinciding corners return Errore and stay at step 1, so another second point can be
			' clicked.
			If m_p0 = m_p1 Then Return Risposta.Errore
			Return Risposta.Esegui
		End If
	End Function
	Protected Overrides Function OnCadMouseMove(sender As Object, e As PriraLorMouseEventArgs, info As IAppInfoComandi) As AppComando.Risposta
		If Passo = 1 Then
			m_f.c_cad.CadFormRidisegna()
			m_p1 = e.TrappolaPuntoReale()
			Dim p0 As Point = m_f.c_cad.CadPuntoFormDaReale(m_p0.x, m_p0.y)
			Dim p1 As Point = m_f.c_cad.CadPuntoFormDaReale(m_p1.x, m_p1.y)
			' The pen and brush are created on every move and disposed right after drawing, so
			' each preview allocates and releases its own GDI objects.
			Dim p As New Pen(Color.Black, 2)
			If m_p0.x > m_p1.x Then
				p.DashStyle = Drawing2D.DashStyle.Dash
			Else
				p.DashStyle = Drawing2D.DashStyle.Solid
			End If
			p.SetLineCap(Drawing2D.LineCap.Round, Drawing2D.LineCap.Round, _
						 Drawing2D.DashCap.Flat)
			Dim br As Brush = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.Percent25, _
													   Color.Black, Color.Transparent)
			m_f.c_cad.CadFormRettangolo(p0, p1, p, br)
			br.Dispose()
			p.Dispose()
		End If
		Return Risposta.Errore
	End Function
	Protected Overrides Function OnAnnullaUltimoPasso(info As IAppCmdRichieste) As Boolean
		m_f.c_cad.CadFormRidisegna()
		Return True
	End Function

	Public Overrides Function PuoSospendere(info As IAppCmdInformazioni) As Boolean
		Return False
	End Function

End Class

''' <summary>
''' Selection along a segment between two clicked points, previewed as a dashed line with diamond
''' ends.
''' </summary>
Friend Class CmdSelezionaSegmento
	Inherits AppComando

	Private m_f As CadForm

	Private m_p0 As G2dPunto
	Private m_p1 As G2dPunto

	Friend Sub New(ByVal f As CadForm)
		m_f = f
	End Sub

	Public Overrides ReadOnly Property Nome() As String
		Get
			Return "Seleziona Segmento"
		End Get
	End Property

	Protected Overrides Function OnAvvia(info As IAppCmdRichieste) As Boolean
		info.RichiediDato(Nome, "Inserire primo punto.")
		Return False
	End Function

	Protected Overrides Function OnEsegui() As String
		m_f.c_cad.CadSelCreaSegmento(m_p0.x, m_p0.y, m_p1.x, m_p1.y, _
									 m_f.MetodoCadSelezione)
		Return String.Empty
	End Function

	Protected Overrides Function OnCadMouseClick(sender As Object, _
												 e As PriraLorMouseEventArgs, _
												 info As IAppInfoComandi) As AppComando.Risposta
		If Passo = 0 Then
			m_p0 = e.PuntoReale
			info.RichiediDato(Nome, "Inserire secondo punto.")
			Return Risposta.Prosegui
		Else
			m_p1 = e.PuntoReale
			' A zero-length segment is refused and the command waits for another second point.
			If m_p0 = m_p1 Then Return Risposta.Errore
			Return Risposta.Esegui
		End If
	End Function
	Protected Overrides Function OnCadMouseMove(sender As Object,
												e As PriraLorMouseEventArgs,
												info As IAppInfoComandi) As AppComando.Risposta
		If Passo = 1 Then
			m_f.c_cad.CadFormRidisegna()
			m_p1 = e.PuntoReale()
			Dim p0 As Point = m_f.c_cad.CadPuntoFormDaReale(m_p0.x, m_p0.y)
			Dim p1 As Point = m_f.c_cad.CadPuntoFormDaReale(m_p1.x, m_p1.y)
			Dim p As New Pen(Color.Black, 2)
			p.DashStyle = Drawing2D.DashStyle.Dash
			p.SetLineCap(Drawing2D.LineCap.DiamondAnchor, _
						 Drawing2D.LineCap.DiamondAnchor, _
						 Drawing2D.DashCap.Round)
			m_f.c_cad.CadFormLinea(p0, p1,p)
			p.Dispose()
		End If
		Return Risposta.Errore
	End Function
	Protected Overrides Function OnAnnullaUltimoPasso(info As IAppCmdRichieste) As Boolean
		m_f.c_cad.CadFormRidisegna()
		Return True
	End Function

	Public Overrides Function PuoSospendere(info As IAppCmdInformazioni) As Boolean
		Return False
	End Function

End Class

''' <summary>
''' Circular selection: the first click is the centre, and the second click's distance from it
''' becomes the radius.
''' </summary>
Friend Class CmdSelezionaDistanza
	Inherits AppComando

	Private m_f As CadForm

	Private m_p0 As G2dPunto
	Private m_dist As Double
	Friend Sub New(ByVal f As CadForm)
		m_f = f
	End Sub

	Public Overrides ReadOnly Property Nome() As String
		Get
			Return "Seleziona Distanza"
		End Get
	End Property

	Protected Overrides Function OnAvvia(info As IAppCmdRichieste) As Boolean
		info.RichiediDato(Nome, "Inserire punto.")
		Return False
	End Function

	Protected Overrides Function OnEsegui() As String
		m_f.c_cad.CadSelCreaDistanza(m_p0.x, m_p0.y, m_dist, m_f.MetodoCadSelezione)
		Return String.Empty
	End Function

	Protected Overrides Function OnCadMouseClick(sender As Object, _
												 e As PriraLorMouseEventArgs, _
												 info As IAppInfoComandi) As AppComando.Risposta
		If Passo = 0 Then
			m_p0 = e.PuntoReale
			info.RichiediDato(Nome, "Inserire distanza.")
			Return Risposta.Prosegui
		Else
			Dim p1 As G2dPunto = e.PuntoReale
			' A second click on the centre would give radius 0, so the command is cancelled.
			If p1 = m_p0 Then Return Risposta.Annulla
			' DistanzaPuntoPunto2 is squared here, as the square root shows. For example, points
			' (0,0) and (3,4) give 25, so the radius is 5.
			m_dist = Math.Sqrt(G2d.DistanzaPuntoPunto2(p1, m_p0))
			Return Risposta.Esegui
		End If
	End Function
	Protected Overrides Function OnCadMouseMove(sender As Object, _
												e As PriraLorMouseEventArgs, _
												info As IAppInfoComandi) As AppComando.Risposta
		If Passo = 1 Then
			m_f.c_cad.CadFormRidisegna()
			m_dist = Math.Sqrt(G2d.DistanzaPuntoPunto2(m_p0, e.PuntoReale))
			Dim p0 As Point = m_f.c_cad.CadPuntoFormDaReale(m_p0.x, m_p0.y)
			' The real radius is converted to form units and rounded to an Integer by CInt for the
			' circle preview.
			Dim dist As Integer = CInt(m_f.c_cad.CadLunghezzaFormDaReale(m_dist))
			Dim p As New Pen(Color.Black, 2)
			p.DashStyle = Drawing2D.DashStyle.Dash
			p.SetLineCap(Drawing2D.LineCap.Flat, _
						 Drawing2D.LineCap.Flat, _
						 Drawing2D.DashCap.Round)
			Dim b As Brush = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.Percent25, _
													  Color.Black, Color.Transparent)
			m_f.c_cad.CadFormCerchio(p0, dist, p, b)
			b.Dispose()
			p.Dispose()
		End If
		Return Risposta.Errore
	End Function
	Protected Overrides Function OnAnnullaUltimoPasso(info As IAppCmdRichieste) As Boolean
		m_f.c_cad.CadFormRidisegna()
		Return True
	End Function

	Public Overrides Function PuoSospendere(info As IAppCmdInformazioni) As Boolean
		Return False
	End Function

End Class

''' <summary>
''' Selects by the colour captured at construction, in a single call when executed.
''' </summary>
Friend Class CmdSelezionaColore
	Inherits AppComandoImmediato


	Private m_f As CadForm
	Private m_col As Color

	Friend Sub New(ByVal f As CadForm, ByVal col As Color)
		m_f = f
		m_col = col
	End Sub

	Public Overrides ReadOnly Property Nome() As String
		Get
			Return "Seleziona Colore"
		End Get
	End Property

	Protected Overrides Function OnEsegui() As String
		' m_f.MetodoCadSelezione is passed through, as in every selection command here.
		m_f.c_cad.CadSelCreaColore(m_col, m_f.MetodoCadSelezione)
		Return String.Empty
	End Function

	Public Overrides Function PuoSospendere(info As IAppCmdInformazioni) As Boolean
		Return False
	End Function

End Class

''' <summary>
''' Selects by style: an index plus a style-type code, both given at construction.
''' </summary>
Friend Class CmdSelezionaStile
	Inherits AppComandoImmediato

	Private m_f As CadForm
	Private m_is As Integer
	Private m_ts As Integer

	Friend Sub New(ByVal f As CadForm, ByVal ist As Integer, ByVal tst As Integer)
		m_f = f
		m_is = ist
		m_ts = tst
	End Sub

	Public Overrides ReadOnly Property Nome() As String
		Get
			Return "Seleziona Stile"
		End Get
	End Property

	Protected Overrides Function OnEsegui() As String
		' CType converts the integer to the enum without checking that it names a defined member.
		Dim ts As CadStile.TipologiaStile = CType(m_ts, CadStile.TipologiaStile)
		m_f.c_cad.CadSelCreaStile(ts, m_is, m_f.MetodoCadSelezione)
		Return String.Empty
	End Function

	Public Overrides Function PuoSospendere(info As IAppCmdInformazioni) As Boolean
		Return False
	End Function

End Class

''' <summary>
''' Selects the level whose index was given at construction.
''' </summary>
Friend Class CmdSelezionaLivello
	Inherits AppComandoImmediato

	Private m_f As CadForm
	Private m_iliv As Integer

	Friend Sub New(ByVal f As CadForm, _
				   ByVal iliv As Integer)
		m_f = f
		m_iliv = iliv
	End Sub

	Public Overrides ReadOnly Property Nome() As String
		Get
			Return "Seleziona Livello"
		End Get
	End Property

	Protected Overrides Function OnEsegui() As String
		m_f.c_cad.CadSelCreaLivello(m_iliv, m_f.MetodoCadSelezione)
		Return String.Empty
	End Function

	Public Overrides Function PuoSospendere(info As IAppCmdInformazioni) As Boolean
		Return False
	End Function

End Class

''' <summary>
''' Selects every element through a single c_cad call.
''' </summary>
Friend Class CmdSelezionaTutti
	Inherits AppComandoImmediato

	Private m_f As CadForm

	Friend Sub New(ByVal f As CadForm)
		m_f = f
	End Sub

	Public Overrides ReadOnly Property Nome() As String
		Get
			Return "Seleziona Tutti"
		End Get
	End Property

	Protected Overrides Function OnEsegui() As String
		m_f.c_cad.CadSelTutti()
		Return String.Empty
	End Function

	Public Overrides Function PuoSospendere(info As IAppCmdInformazioni) As Boolean
		Return False
	End Function

End Class

''' <summary>
''' Clears the current selection.
''' </summary>
Friend Class CmdSelezionaNessuno
	Inherits AppComandoImmediato

	Private m_f As CadForm

	Friend Sub New(ByVal f As CadForm)
		m_f = f
	End Sub

	Public Overrides ReadOnly Property Nome() As String
		Get
			Return "Seleziona Nessuno"
		End Get
	End Property

	Protected Overrides Function OnEsegui() As String
		m_f.c_cad.CadSelNessuno()
		Return String.Empty
	End Function

	Public Overrides Function PuoSospendere(info As IAppCmdInformazioni) As Boolean
		Return False
	End Function

End Class

''' <summary>
''' Inverts the current selection.
''' </summary>
Friend Class CmdSelezionaInverti
	Inherits AppComandoImmediato

	Private m_f As CadForm

	Friend Sub New(ByVal f As CadForm)
		m_f = f
	End Sub

	Public Overrides ReadOnly Property Nome() As String
		Get
			Return "Seleziona Inverti"
		End Get
	End Property

	Protected Overrides Function OnEsegui() As String
		m_f.c_cad.CadSelInverti()
		Return String.Empty
	End Function

	Public Overrides Function PuoSospendere(info As IAppCmdInformazioni) As Boolean
		Return False
	End Function

End Class

''' <summary>
''' Moves the current selection by the vector between two clicked points. It shows the moved
''' elements and an arrow while the second point is pending.
''' </summary>
Friend Class CmdSelezioneTrasla
	Inherits AppComando

	Private m_f As CadForm

	Private m_p0 As G2dPunto
	Private m_p1 As G2dPunto

	Friend Sub New(ByVal f As CadForm)
		m_f = f
	End Sub

	Public Overrides ReadOnly Property Nome() As String
		Get
			Return "Trasla Selezione"
		End Get
	End Property

	Protected Overrides Function OnAvvia(info As IAppCmdRichieste) As Boolean
		info.RichiediDato(Nome, "Inserire primo punto.")
		m_f.ImpostaCadTrappola(True, G2dPunto.Zero, False)
		Return False
	End Function

	Protected Overrides Function OnEsegui() As String
		' The translation is p1 minus p0. For example, p0 (2,3) and p1 (7,1) give a shift of
		' (5,-2).
		Dim t As New G2dTrasf(m_p1.x - m_p0.x, m_p1.y - m_p0.y)
		m_f.c_cad.CadSelEleTrasforma(t)
		' The selection is cleared after the move, so the next command starts with nothing
		' selected.
		m_f.c_cad.CadSelNessuno()
		Return String.Empty
	End Function

	Protected Overrides Function OnCadMouseClick(sender As Object, _
												 e As PriraLorMouseEventArgs, _
												 info As IAppInfoComandi) As AppComando.Risposta
		If Passo = 0 Then
			m_p0 = e.TrappolaPuntoReale
			m_f.ImpostaCadTrappola(True, m_p0, True)
			info.RichiediDato(Nome, "Inserire secondo punto.")
			Return Risposta.Prosegui
		Else
			m_p1 = e.TrappolaPuntoReale
			' A zero displacement would change nothing, so the command is cancelled.
			If m_p1 = m_p0 Then Return Risposta.Annulla
			Return Risposta.Esegui
		End If
	End Function
	Protected Overrides Function OnCadMouseMove(sender As Object, _
												e As PriraLorMouseEventArgs, _
												info As IAppInfoComandi) As AppComando.Risposta
		If Passo = 1 Then
			' This redraw and the one in undo pass (True, True), unlike the other commands' plain
			' redraw.
			m_f.c_cad.CadFormRidisegna(True, True)
			m_p1 = e.TrappolaPuntoReale()
			Dim p0 As Point = m_f.c_cad.CadPuntoFormDaReale(m_p0.x, m_p0.y)
			Dim p1 As Point = m_f.c_cad.CadPuntoFormDaReale(m_p1.x, m_p1.y)
			Dim p As New Pen(Color.Black, 4)
			p.DashStyle = Drawing2D.DashStyle.Dash
			p.SetLineCap(Drawing2D.LineCap.Flat, _
						 Drawing2D.LineCap.ArrowAnchor, _
						 Drawing2D.DashCap.Flat)
			m_f.c_cad.CadFormLinea(p0, p1, p)
			p.Dispose()
			' The same displacement that OnEsegui will apply is used to draw the selected elements
			' at their prospective position.
			Dim t As New G2dTrasf(m_p1.x - m_p0.x, m_p1.y - m_p0.y)
			m_f.c_cad.CadSelEleDisegna(t)
		End If
		Return Risposta.Errore
	End Function
	Protected Overrides Function OnAnnullaUltimoPasso(info As IAppCmdRichieste) As Boolean
		m_f.c_cad.CadFormRidisegna(True, True)
		Return True
	End Function

	Public Overrides Function PuoSospendere(info As IAppCmdInformazioni) As Boolean
		Return False
	End Function

End Class
