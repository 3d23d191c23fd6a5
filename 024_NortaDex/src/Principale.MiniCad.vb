' Connects the main form to the m_minicad drawing control. CadDisegnaTutto rebuilds the whole
' drawing from the gp_ arrays and the display check boxes, and the drag-and-drop, menu and key
' handlers change those arrays and then call it again. Every mouse move does four things: it
' updates the coordinate label, searches the strata vertices for a snap point, sets the snap
' fields that Trappola reads, and uses hit tests to choose which Properties and Delete menu
' entries appear and which element index they act on. Measurement and snap markers go on the
' "Temporaneo2" layer, which is emptied on its own rather than by a full rebuild. Drops and
' deletions call BackUpCrea before they change the arrays.
Imports MideVan
Imports MideVan03
Imports System.Math

Partial Public Class Principale
	Inherits Form

	' Disegna tutto.
	Public Sub CadDisegnaTutto(Optional ByVal ottim As Boolean = False)
		' Drawing stays suspended through the emptying of levels and styles, the rebuild and the
		' optional view fit, and is switched back on only as the last step.
		m_minicad.CadSospendiDisegno = True
		m_minicad.CadSvuotaLivelliEStili()
		' Prepara le strutture per il trasferimento degli opzioni
		Dim dop As New OpzioniDisegnoPendio
		dop.DisegnaOrigineAssi = OrigineAssi.Checked
		dop.DisegnaAssiLimiti = AssiLimiti.Checked
		dop.DisegnaStratiNome = NomeInfo.Checked
		dop.DisegnaStratiVertici = Vertici.Checked
		dop.DisegnaStratiVerticiIndice = NumeroVertici.Checked
		dop.DisegnaStratiVerticiCoord = CoordVertici.Checked
		dop.DisegnaFaldaNome = NomeInfo.Checked
		dop.DisegnaFaldaVertici = Vertici.Checked
		dop.DisegnaFaldaVerticiIndice = NumeroVertici.Checked
		dop.DisegnaFaldaVerticiCoord = CoordVertici.Checked
		DisegnaTutto(m_minicad, dop)
		' The view is fitted only when ottim is True; every call in this file passes False, so a
		' redraw keeps the current zoom and pan.
		If ottim Then m_minicad.CadVistaOttimizza(2)
		m_minicad.CadSospendiDisegno = False
	End Sub

	''' <summary>
	''' When the last mouse move found a vertex, draws three concentric circles around it on
	''' Temporaneo2, with radii 0.8, 0.5 and 0.3. Otherwise it activates that layer and empties it.
	''' </summary>
	Public Sub Trappola()
		If gp_snap Then
			' The coordinate arrays are indexed as (point, stratum), the same order the mouse-move
			' search uses when it stores gp_indTrovP and gp_indTrovS.
			Dim punsnap As New G2dPunto(gp_xistra(gp_indTrovP, gp_indTrovS), gp_yistra(gp_indTrovP, gp_indTrovS))
			m_minicad.CadLivelli.Attiva("Temporaneo2")
			m_minicad.CadAggiungiCerchio(punsnap, 0.8, "", Color.Blue)
			m_minicad.CadAggiungiCerchio(punsnap, 0.5, "", Color.Aquamarine)
			m_minicad.CadAggiungiCerchio(punsnap, 0.3, "", Color.Azure)
		ElseIf gp_snap = False Then
			m_minicad.CadLivelli.Attiva("Temporaneo2")
			m_minicad.CadSvuotaLivelloAttivo()
		End If

	End Sub

	' funzione che automatizza l'utilizzo dello zoom a finestra
	Public Sub ZoomFinestra(ByVal p1 As G2dPunto, ByVal p2 As G2dPunto)
		' Sorting the corners lets the two points come in any order: p1 (5, 2) and p2 (1, 7) give
		' a window from x 1 to 5 and from y 2 to 7.
		Dim xmin As Double = Min(p1.x, p2.x)
		Dim xmax As Double = Max(p1.x, p2.x)
		Dim ymin As Double = Min(p1.y, p2.y)
		Dim ymax As Double = Max(p1.y, p2.y)
		m_minicad.CadVistaFinestra(xmin, ymin, xmax, ymax)
	End Sub

	''' <summary>
	''' Coincident points are ignored. Otherwise the squared value from DistanzaPuntoPunto2 is
	''' square-rooted to get the length, and the length is shown multiplied by 100 as centimetres.
	''' </summary>
	Public Sub MisuraDistanza(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto)
		If G2d.DistanzaPuntoPunto2(p0, p1) > 0 Then
			' Worked example: points (0, 0) and (3, 4) give 25, then d = 5, and the message reads
			' 500.00 cm (the separators follow the current culture's N2 format).
			Dim d As Double = Sqrt(G2d.DistanzaPuntoPunto2(p0, p1))
			' The measuring segment goes on Temporaneo2. A further line style is added and its
			' stroke thickness set to 0.4, after the default style is activated.
			m_minicad.CadLivelli.Attiva("Temporaneo2")
			m_minicad.CadStili.AttivaStileTratto("Predefinito")
			Dim stratto As CadStileTratto = m_minicad.CadStili.AggiungiStileTratto(2.0F, True)
			stratto.Tratto.Spessore = 0.4
			' The segment colour is blue with alpha 120, so it is semi-transparent over the
			' drawing.
			m_minicad.CadAggiungiSegmento(p0, p1, "", Color.FromArgb(120, 0, 0, 200))
			' The message box is modal, so the segment stays on screen while the value is read;
			' the layer is emptied as soon as the box is closed.
			MessageBox.Show(String.Format("Valore Distanza misurata = {0:N2} cm", d * 100), "IS Geopendii", MessageBoxButtons.OK, MessageBoxIcon.Information)
			m_minicad.CadSvuotaLivelloAttivo()
		End If
	End Sub

	''' <summary>
	''' Escape cancels the active function through FunzAnnulla. Enter behaves like the
	''' close-function menu entry; passing Nothing is enough because that handler reads neither
	''' argument.
	''' </summary>
	Private Sub Principale_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		If e.KeyCode = Keys.Escape Then
			FunzAnnulla()
		ElseIf e.KeyCode = Keys.Enter Then
			ChiudiFunzioneToolStripMenuItem_Click(Nothing, Nothing)
		End If
	End Sub

	Private Sub Principale_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		' DatiModificati is forced to True, so ProgEsciFile treats the data as changed on every
		' close.
		g_dp.DatiModificati = True
		' The value ProgEsciFile returns becomes e.Cancel, so a True result keeps the form open.
		e.Cancel = g_dp.ProgEsciFile(SaveFileDialog1, AddressOf FileSalva, True, True)
	End Sub

	Private Sub m_minicad_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles m_minicad.DragEnter
		' Only the three list-item types can be dropped; any other data gets effect None, so the
		' control refuses the drop.
		If (e.Data.GetDataPresent(GetType(ScaRinLista))) OrElse (e.Data.GetDataPresent(GetType(InterventoLista))) OrElse (e.Data.GetDataPresent(GetType(TerreniLista))) Then
			' Only a left-button drag is accepted, and only as a copy: KeyState bit 1 is the left
			' button, or Control.MouseButtons where the drag hands KeyState 0 (Mono's X11 drag and drop).
			' The effect is None if the source does not allow copying.
			If (e.KeyState And 1) = 1 OrElse (Control.MouseButtons And MouseButtons.Left) = MouseButtons.Left Then
				e.Effect = e.AllowedEffect And DragDropEffects.Copy
			Else
				e.Effect = DragDropEffects.None
			End If
		Else
			e.Effect = DragDropEffects.None
		End If
	End Sub

	Private Sub m_minicad_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles m_minicad.DragDrop
		' e.X and e.Y are screen coordinates, so they are first turned into client pixels of the
		' control; each branch then maps them to real coordinates. The first two branches pass
		' True as the third argument of CadPuntoRealeDaForm, and the soil branch passes nothing.
		Dim p As Point = m_minicad.PointToClient(New Point(e.X, e.Y))
		' BackUpCrea runs before any branch, so it has already run even when a count limit stops
		' the drop.
		BackUpCrea()
		If (e.Data.GetDataPresent(GetType(ScaRinLista))) Then
			Dim srt As ScaRinLista = CType(e.Data.GetData(GetType(ScaRinLista)), ScaRinLista)
			Dim punrif As G2dPunto = m_minicad.CadPuntoRealeDaForm(p.X, p.Y, True)
			' Only Tipo 0 adds anything here; any other value adds nothing but still reaches the
			' final redraw.
			Select Case srt.Tipo
				Case 0
					' At most 20 backfills can be placed. When gp_nrin is already 20, Return
					' leaves before the final redraw.
					If gp_nrin < 20 Then
						AggiungiRinterro(punrif.x, punrif.y, srt.Indice)
						If ControllaRinterro(gp_nrin - 1) = False Then
							' The check is of the backfill just added; its name is read through gp_punrin,
							' unlike the other items, which index their name arrays directly with srt.Indice.
							MessageBox.Show("Posizione del rinterro " & gp_rinnom(gp_punrin(gp_nrin - 1)) & " non valida." & vbCrLf & "Non verrà considerato in fase di calcolo", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
						Else
							MessageBox.Show("Posizione del rinterro " & gp_rinnom(gp_punrin(gp_nrin - 1)) & " valida." & vbCrLf & "Verrà considerato in fase di calcolo.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
						End If
					Else
						MessageBox.Show("E' stato inserito il numero massimo previsto di rinterri.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
						Return
					End If

			End Select
		ElseIf (e.Data.GetDataPresent(GetType(InterventoLista))) Then
			Dim srt As InterventoLista
			srt = CType(e.Data.GetData(GetType(InterventoLista)), InterventoLista)
			Dim punrif As G2dPunto
			punrif = m_minicad.CadPuntoRealeDaForm(p.X, p.Y, True)
			Select Case srt.Tipo
				Case InsIntervento.muro
					' Walls, anchors and pile walls take their y from TrovaySuperiore at the
					' dropped x, so only the horizontal drop position counts for them. Reinforced
					' earth and steps keep the dropped y.
					punrif.y = TrovaySuperiore(punrif.x)
					AggiungiMuro(punrif.x, punrif.y, srt.Indice)
					' The check is of the entry at gp_nmur - 1, the last wall in the list; the
					' message names the wall through srt.Indice.
					If ControllaMuro(gp_nmur - 1) = False Then
						MessageBox.Show("Posizione del muro " & gp_murnom(srt.Indice) & " non valida." & vbCrLf & "Non verrà considerato in fase di calcolo", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
					Else
						MessageBox.Show("Posizione del muro " & gp_murnom(srt.Indice) & " valida." & vbCrLf & "Verrà considerato in fase di calcolo.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
					End If
				Case InsIntervento.tirante
					punrif.y = TrovaySuperiore(punrif.x)
					' Anchors are placed with no position check and no message, unlike walls,
					' reinforced earth and steps.
					AggiungiTirante2(punrif.x, punrif.y, srt.Indice)

				Case InsIntervento.terrarinf
					AggiungiTerraRinforzata(punrif.x, punrif.y, srt.Indice)
					If ControllaTerraRinforzata(gp_nter - 1) = False Then
						MessageBox.Show("Posizione della terra rinforzata " & gp_ternom(srt.Indice) & " non valida" & vbCrLf & " perchè si deve trovare tutta all'interno del pendio." & vbCrLf & "Non verrà considerata in fase di calcolo.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
					Else
						MessageBox.Show("Posizione della terra rinforzata " & gp_ternom(srt.Indice) & " valida." & vbCrLf & "Verrà considerata in fase di calcolo.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
					End If
				Case InsIntervento.gradonatura
					' At most 30 steps can be placed. When gp_ngra is already 30, the warning is
					' shown and Return skips the final redraw.
					If gp_ngra < 30 Then
						AggiungiGradone(punrif.x, punrif.y, srt.Indice)
						If ControllaGradonatura(gp_ngra - 1) = False Then

							MessageBox.Show("Posizione della gradonatura " & gp_granom(srt.Indice) & " non valida." & vbCrLf & "Non verrà considerata in fase di calcolo", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
						Else
							MessageBox.Show("Posizione della gradonatura " & gp_granom(srt.Indice) & " valida." & vbCrLf & "Verrà considerata in fase di calcolo.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
						End If
					Else
						MessageBox.Show("E' stato inserito il numero massimo previsto di gradonature.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
						Return
					End If
				Case InsIntervento.palificata
					punrif.y = TrovaySuperiore(punrif.x)
					AggiungiPalificata(punrif.x, punrif.y, srt.Indice)
				' Any other intervention type adds nothing, but the drawing is still redrawn at
				' the end.
				Case Else

			End Select

		ElseIf (e.Data.GetDataPresent(GetType(TerreniLista))) Then
			Dim srt As TerreniLista = CType(e.Data.GetData(GetType(TerreniLista)), TerreniLista)
			Dim punrif As G2dPunto = m_minicad.CadPuntoRealeDaForm(p.X, p.Y)
			' TrovaStrato returns -1 when the point lies in no stratum. Otherwise the dropped soil
			' index is stored for that stratum and the drawing is rebuilt.
			Dim strind As Integer = TrovaStrato(punrif.x, punrif.y, 0)
			If strind > -1 Then
				gp_terstr(strind) = srt.Indice
				CadDisegnaTutto(False)
			Else
				MessageBox.Show("Il punto selezionato non appartiene ad uno strato.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			End If
		Else
			Return
		End If
		' Every branch that did not return early ends here, so the drawing always reflects the new
		' arrays.
		CadDisegnaTutto(False)

	End Sub

	Private Sub m_minicad_PriraLorMouseMove(ByVal sender As System.Object, ByVal e As CtrMiniCad.PriraLorMouseEventArgs) Handles m_minicad.PriraLorMouseMove
		' Real coordinates are shown in whole centimetres: x = 2.5 and y = 1.2 display as "x = 250
		' cm, y = 120 cm".
		Dim s As String = String.Format("x = {0:N0} cm, y = {1:N0} cm", e.PuntoReale.x * 100.0, e.PuntoReale.y * 100.0)
		lb_puntatore.Text = s
		lb_puntatore.Invalidate()

		Dim i As Integer
		Dim ii As Integer
		Dim punsnap As G2dPunto
		' The snap state is reset on every move before the search, so a stale match never survives
		' a move away from the vertex.
		gp_snap = False
		gp_indTrovP = -1
		gp_indTrovS = -1
		Dim Miopunto As New G2dPunto(e.PuntoReale.x, e.PuntoReale.y)
		' gp_punstr(i) is the vertex count of stratum i. A vertex closer than 0.5 units (50 cm at
		' the label's scale) is a match. Exit For leaves only the point loop, so a later stratum
		' with a close vertex replaces an earlier match.
		For i = 0 To gp_numstra - 1
			For ii = 0 To gp_punstr(i) - 1
				punsnap = New G2dPunto(gp_xistra(ii, i), gp_yistra(ii, i))
				If Sqrt(G2d.DistanzaPuntoPunto2(Miopunto, punsnap)) < 0.5 Then
					gp_snap = True
					gp_indTrovP = ii
					gp_indTrovS = i
					Exit For
				End If
			Next ii
		Next i

		' The close-function entry shows only while some function is active.
		If f_funatt = NumeroFunzione.Nessuna Then
			ChiudiFunzioneToolStripMenuItem.Visible = False
		Else
			ChiudiFunzioneToolStripMenuItem.Visible = True
		End If
		OttimizzaToolStripMenuItem.Visible = True
		ZoomFinestraToolStripMenuItem.Visible = True
		MisuraDistanzaToolStripMenuItem.Visible = True

		' With no strata, every element's Properties and Delete entries are hidden and no hit test
		' is run.
		If gp_numstra <= 0 Then
			ProprietàStratoToolStripMenuItem.Visible = False
			ProprietàStratoToolStripMenuItem.Visible = False
			ProprietàTiranteToolStripMenuItem.Visible = False
			ProprietàTerraRinforzataToolStripMenuItem.Visible = False
			ProprietàMuroToolStripMenuItem.Visible = False
			CancellaMuroToolStripMenuItem.Visible = False
			ProprietàPalificataToolStripMenuItem.Visible = False
			CancellaPalificataToolStripMenuItem.Visible = False
			ProprietàGradonaturaToolStripMenuItem.Visible = False
			ProprietàCaricoToolStripMenuItem.Visible = False
			CancellaRinterroToolStripMenuItem.Visible = False
			ProprietàRinterroToolStripMenuItem.Visible = False
			CancellaTiranteToolStripMenuItem.Visible = False
			CancellaTerraRinforzataToolStripMenuItem.Visible = False
			CancellaCaricoToolStripMenuItem.Visible = False
			CancellaGradonaturaToolStripMenuItem.Visible = False
			ProprietàFaldaToolStripMenuItem.Visible = False
		Else
			ProprietàStratoToolStripMenuItem.Visible = True
			' gp_strclik is passed to TrovaStratoDiCompetenza here, and the strata Properties
			' click tests it against -1.
			If PuntoEntroStrati(Miopunto.x, Miopunto.y) Then
				ProprietàStratoToolStripMenuItem.Visible = True
				TrovaStratoDiCompetenza(e.PuntoReale.x, e.PuntoReale.y, gp_numstra, gp_strclik, i)
			Else
				ProprietàStratoToolStripMenuItem.Visible = False
			End If

			' Each element kind follows the same pattern. If any exist, the control is asked for
			' the info text within 10 of the mouse position. The key tipo (separator "=") must
			' name this kind, and then indice is parsed into the selected-index global that the
			' menu handlers use. When nothing matches, the index keeps its old value and the
			' entries are hidden. Integer.Parse throws if indice is not numeric.
			If gp_ntir > 0 Then
				m_minicad.CadRicercaInfo(e.PuntoMouse.X, e.PuntoMouse.Y, 10, f_s0, f_s1)
				If FunzioniBanali.EstraiStringaDaTesto(f_s1, "tipo", f_s0, "=") AndAlso f_s0 = "tirante" Then
					If FunzioniBanali.EstraiStringaDaTesto(f_s1, "indice", f_s0, "=") Then
						gp_tirind = Integer.Parse(f_s0)
						ProprietàTiranteToolStripMenuItem.Visible = True
						CancellaTiranteToolStripMenuItem.Visible = True
					Else
						ProprietàTiranteToolStripMenuItem.Visible = False
						CancellaTiranteToolStripMenuItem.Visible = False
					End If
				Else
					ProprietàTiranteToolStripMenuItem.Visible = False
					CancellaTiranteToolStripMenuItem.Visible = False
				End If
			Else
				ProprietàTiranteToolStripMenuItem.Visible = False
				CancellaTiranteToolStripMenuItem.Visible = False
			End If

			' Reinforced earth uses the same hit test, with tipo "terrarinf" stored in gp_terind.
			If gp_nter > 0 Then
				m_minicad.CadRicercaInfo(e.PuntoMouse.X, e.PuntoMouse.Y, 10, f_s0, f_s1)
				If FunzioniBanali.EstraiStringaDaTesto(f_s1, "tipo", f_s0, "=") AndAlso f_s0 = "terrarinf" Then
					If FunzioniBanali.EstraiStringaDaTesto(f_s1, "indice", f_s0, "=") Then
						gp_terind = Integer.Parse(f_s0)
						ProprietàTerraRinforzataToolStripMenuItem.Visible = True
						CancellaTerraRinforzataToolStripMenuItem.Visible = True
					Else
						ProprietàTerraRinforzataToolStripMenuItem.Visible = False
						CancellaTerraRinforzataToolStripMenuItem.Visible = False
					End If
				Else
					ProprietàTerraRinforzataToolStripMenuItem.Visible = False
					CancellaTerraRinforzataToolStripMenuItem.Visible = False
				End If
			Else
				ProprietàTerraRinforzataToolStripMenuItem.Visible = False
				CancellaTerraRinforzataToolStripMenuItem.Visible = False
			End If

			If gp_nmur > 0 Then
				m_minicad.CadRicercaInfo(e.PuntoMouse.X, e.PuntoMouse.Y, 10, f_s0, f_s1)
				If FunzioniBanali.EstraiStringaDaTesto(f_s1, "tipo", f_s0, "=") AndAlso f_s0 = "muro" Then
					If FunzioniBanali.EstraiStringaDaTesto(f_s1, "indice", f_s0, "=") Then
						gp_murind = Integer.Parse(f_s0)
						ProprietàMuroToolStripMenuItem.Visible = True
						CancellaMuroToolStripMenuItem.Visible = True
					Else
						ProprietàMuroToolStripMenuItem.Visible = False
						CancellaMuroToolStripMenuItem.Visible = False
					End If
				Else
					ProprietàMuroToolStripMenuItem.Visible = False
					CancellaMuroToolStripMenuItem.Visible = False
				End If
			Else
				ProprietàMuroToolStripMenuItem.Visible = False
				CancellaMuroToolStripMenuItem.Visible = False
			End If

			If gp_ngra > 0 Then
				m_minicad.CadRicercaInfo(e.PuntoMouse.X, e.PuntoMouse.Y, 10, f_s0, f_s1)
				If FunzioniBanali.EstraiStringaDaTesto(f_s1, "tipo", f_s0, "=") AndAlso f_s0 = "gradonatura" Then
					If FunzioniBanali.EstraiStringaDaTesto(f_s1, "indice", f_s0, "=") Then
						gp_graind = Integer.Parse(f_s0)
						ProprietàGradonaturaToolStripMenuItem.Visible = True
						CancellaGradonaturaToolStripMenuItem.Visible = True
					Else
						ProprietàGradonaturaToolStripMenuItem.Visible = False
						CancellaGradonaturaToolStripMenuItem.Visible = False
					End If
				Else
					ProprietàGradonaturaToolStripMenuItem.Visible = False
					CancellaGradonaturaToolStripMenuItem.Visible = False
				End If
			Else
				ProprietàGradonaturaToolStripMenuItem.Visible = False
				CancellaGradonaturaToolStripMenuItem.Visible = False
			End If

			If gp_npal > 0 Then
				m_minicad.CadRicercaInfo(e.PuntoMouse.X, e.PuntoMouse.Y, 10, f_s0, f_s1)
				If FunzioniBanali.EstraiStringaDaTesto(f_s1, "tipo", f_s0, "=") AndAlso f_s0 = "palificata" Then
					If FunzioniBanali.EstraiStringaDaTesto(f_s1, "indice", f_s0, "=") Then
						gp_palind = Integer.Parse(f_s0)
						ProprietàPalificataToolStripMenuItem.Visible = True
						CancellaPalificataToolStripMenuItem.Visible = True
					Else
						ProprietàPalificataToolStripMenuItem.Visible = False
						CancellaPalificataToolStripMenuItem.Visible = False
					End If
				Else
					ProprietàPalificataToolStripMenuItem.Visible = False
					CancellaPalificataToolStripMenuItem.Visible = False
				End If
			Else
				ProprietàPalificataToolStripMenuItem.Visible = False
				CancellaPalificataToolStripMenuItem.Visible = False
			End If

			' Loads use the same hit test; their index goes to gp_carsel rather than a name ending
			' in ind.
			If gp_numcar > 0 Then
				m_minicad.CadRicercaInfo(e.PuntoMouse.X, e.PuntoMouse.Y, 10, f_s0, f_s1)
				If FunzioniBanali.EstraiStringaDaTesto(f_s1, "tipo", f_s0, "=") AndAlso f_s0 = "carico" Then
					If FunzioniBanali.EstraiStringaDaTesto(f_s1, "indice", f_s0, "=") Then
						gp_carsel = Integer.Parse(f_s0)
						ProprietàCaricoToolStripMenuItem.Visible = True
						CancellaCaricoToolStripMenuItem.Visible = True
					Else
						ProprietàCaricoToolStripMenuItem.Visible = False
						CancellaCaricoToolStripMenuItem.Visible = False
					End If
				Else
					ProprietàCaricoToolStripMenuItem.Visible = False
					CancellaCaricoToolStripMenuItem.Visible = False
				End If
			Else
				ProprietàCaricoToolStripMenuItem.Visible = False
				CancellaCaricoToolStripMenuItem.Visible = False
			End If

			If gp_nrin > 0 Then
				m_minicad.CadRicercaInfo(e.PuntoMouse.X, e.PuntoMouse.Y, 10, f_s0, f_s1)
				If FunzioniBanali.EstraiStringaDaTesto(f_s1, "tipo", f_s0, "=") AndAlso f_s0 = "rinterro" Then
					If FunzioniBanali.EstraiStringaDaTesto(f_s1, "indice", f_s0, "=") Then
						gp_rinind = Integer.Parse(f_s0)
						ProprietàRinterroToolStripMenuItem.Visible = True
						CancellaRinterroToolStripMenuItem.Visible = True
					Else
						ProprietàRinterroToolStripMenuItem.Visible = False
						CancellaRinterroToolStripMenuItem.Visible = False
					End If
				Else
					ProprietàRinterroToolStripMenuItem.Visible = False
					CancellaRinterroToolStripMenuItem.Visible = False
				End If
			Else
				ProprietàRinterroToolStripMenuItem.Visible = False
				CancellaRinterroToolStripMenuItem.Visible = False
			End If
			Dim miopunto2 As New G2dPunto(e.PuntoReale.x, e.PuntoReale.y)
			' And does not short-circuit, so PuntoEntroFalda is called, with tolerance 0.01, even
			' when gp_npfalda is 0.
			If gp_npfalda > 0 And PuntoEntroFalda(miopunto2, 0.01) Then
				ProprietàFaldaToolStripMenuItem.Visible = True
			Else
				ProprietàFaldaToolStripMenuItem.Visible = False
			End If
		End If
		' FunzMouseMove runs last, after the snap fields and selected indices for this move are
		' set.
		FunzMouseMove(e)
	End Sub

	''' <summary>
	''' Clicks go straight to the active-function dispatcher.
	''' </summary>
	Private Sub m_minicad_PriraLorMouseClick(ByVal sender As System.Object, ByVal e As CtrMiniCad.PriraLorMouseEventArgs) Handles m_minicad.PriraLorMouseClick
		FunzMouseClick(e)
	End Sub

	Private Sub ChiudiFunzioneToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChiudiFunzioneToolStripMenuItem.Click
		' With no function active, the entry is only hidden. Otherwise FunzChiudi ends the
		' function and sb_pan1 goes back to the text for the standard held in gp_norma.
		If f_funatt = NumeroFunzione.Nessuna Then
			ChiudiFunzioneToolStripMenuItem.Visible = False
		Else
			FunzChiudi()
			Select Case gp_norma
				Case Norma.dm88
					sb_pan1.Text = "Normativa selezionata: D.M. 1988 + D.M. 1996"
				Case Norma.ec7
					sb_pan1.Text = "Normativa selezionata: Eurocodice 7 + Ordinanza 3274"
				Case Norma.ntc08
					sb_pan1.Text = "Normativa selezionata: Nuove Norme Tecniche 2008"
				Case Else
					sb_pan1.Text = "Nessuna normativa selezionata"
			End Select
		End If
	End Sub

	Private Sub ZoomFinestraToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomFinestraToolStripMenuItem.Click
		FunzAvvia(NumeroFunzione.ZoomFinestra)
	End Sub

	Private Sub OttimizzaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OttimizzaToolStripMenuItem.Click
		' Fits the view with the control's default argument, unlike CadDisegnaTutto, which passes
		' 2.
		m_minicad.CadVistaOttimizza()
	End Sub

	Private Sub MisuraDistanzaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MisuraDistanzaToolStripMenuItem.Click
		FunzAvvia(NumeroFunzione.MisuraDistanza)

	End Sub

	Private Sub ProprietàStratoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProprietàStratoToolStripMenuItem.Click
		' gp_strclik is -1 when the last mouse move found no stratum under the cursor.
		If gp_strclik = -1 Then
			MessageBox.Show("Punto al di fuori della stratigrafia.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
		Else
			' MousePosition is in screen coordinates. With StartPosition set to Manual, the dialog
			' opens at the cursor. No redraw follows, unlike the other property dialogs.
			Dim Location As New G2dPunto(MousePosition.X, MousePosition.Y)
			Dim propStrato As New ProprStrato
			propStrato.StartPosition = FormStartPosition.Manual
			propStrato.Location = New Point(CInt(Location.x), CInt(Location.y))
			propStrato.ShowDialog(Me)
		End If

	End Sub

	Private Sub ProprietàTiranteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProprietàTiranteToolStripMenuItem.Click
		Dim Location As New G2dPunto(MousePosition.X, MousePosition.Y)
		Dim propStati As New ProprTirante
		propStati.StartPosition = FormStartPosition.Manual
		propStati.Location = New Point(CInt(Location.x), CInt(Location.y))
		propStati.ShowDialog(Me)
		' The drawing is rebuilt only when the dialog closes with Yes.
		If propStati.DialogResult = System.Windows.Forms.DialogResult.Yes Then
			CadDisegnaTutto(False)
		End If
	End Sub

	Private Sub CancellaTiranteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancellaTiranteToolStripMenuItem.Click
		' gp_tirind is the anchor under the cursor on the last mouse move that showed this entry.
		BackUpCrea()
		CancellaTirante(gp_tirind)
		CadDisegnaTutto(False)
	End Sub

	Private Sub ProprietàTerraRinforzataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProprietàTerraRinforzataToolStripMenuItem.Click
		Dim Location As New G2dPunto(MousePosition.X, MousePosition.Y)
		Dim proprTerraRinforzata As New ProprTerreRin
		proprTerraRinforzata.StartPosition = FormStartPosition.Manual
		proprTerraRinforzata.Location = New Point(CInt(Location.x), CInt(Location.y))
		proprTerraRinforzata.ShowDialog(Me)
		If proprTerraRinforzata.DialogResult = System.Windows.Forms.DialogResult.Yes Then
			' After a Yes, the drawing is rebuilt first; then the edited reinforced earth
			' (gp_terind) is checked and the result reported.
			CadDisegnaTutto(False)
			If ControllaTerraRinforzata(gp_terind) = False Then
				MessageBox.Show("Posizione della terra rinforzata " & gp_ternom(gp_terind) & " non valida" & vbCrLf & " perchè si deve trovare tutta all'interno del pendio." & vbCrLf & "Non verrà considerata in fase di calcolo.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			Else
				MessageBox.Show("Posizione della terra rinforzata " & gp_ternom(gp_terind) & " valida." & vbCrLf & "Verrà considerata in fase di calcolo.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
			End If
		End If

	End Sub

	Private Sub CancellaTerraRinforzataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancellaTerraRinforzataToolStripMenuItem.Click
		' Same pattern as anchor deletion: a backup, then removal of the entry last hovered
		' (gp_terind), then a full redraw.
		BackUpCrea()
		CancellaTerrarinf(gp_terind)
		CadDisegnaTutto(False)
	End Sub

End Class
