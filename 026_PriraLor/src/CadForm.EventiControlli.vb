' Connects the form's controls to the drawing control c_cad and the command queue c_cmd_coda.
' Clicks on the toolbar, style, level, colour and alignment controls start commands in the queue.
' Where a selection exists, the handler picks the "Selezione…" command; otherwise it picks the
' "Seleziona…" variant. View and trap inputs parse their text and push the value straight into
' c_cad, showing any parse error next to the box through c_errp. Text, mouse and key events go to
' the running command when the queue has one, and are handled here otherwise. Most handlers return
' at once while m_eventoff is set, so code can change control values without triggering them.
Imports MideVan

Partial Public Class CadForm
  Inherits System.Windows.Forms.Form

#Region "Utilità"

  ''' <summary>
  ''' Calls the base OnLoad first, which raises the Load event, and only then runs CtrlInizializza.
  ''' </summary>
  Protected Overrides Sub OnLoad(e As System.EventArgs)
    MyBase.OnLoad(e)
    CtrlInizializza()
  End Sub

#End Region

#Region "Strumenti e stili"

  Private Sub c_tool_vettore_Click(sender As Object, e As EventArgs) Handles c_tool_vettore.Click
    c_cmd_coda.Avvia(New CmdDisegnaVettore(Me))
  End Sub

  ''' <summary>
  ''' Unlike the alignment, style and level handlers, this one does not check c_cmd_coda.Numero, so
  ''' it starts a colour command even while another command is running.
  ''' </summary>
  Private Sub c_sti_col_ISColoreClick(sender As Object, e As EventArgs) Handles c_sti_col.ISColoreClick
    If c_cad.CadSelNumero() > 0 Then
      c_cmd_coda.Avvia(New CmdSelezioneColore(Me, c_sti_col.ColColore))
    Else
      c_cmd_coda.Avvia(New CmdSelezionaColore(Me, c_sti_col.ColColore))
    End If
  End Sub

  ''' <summary>
  ''' The click is silently ignored unless no command is queued and at least one item is selected.
  ''' </summary>
  Private Sub c_sti_allin_ISAllinOrizClick(sender As Object, e As EventArgs) Handles c_sti_allin.ISAllinOrizClick
    If c_cmd_coda.Numero <= 0 AndAlso c_cad.CadSelNumero() > 0 Then
      c_cmd_coda.Avvia(New CmdSelezioneAllinOriz(Me, c_sti_allin.AllineamentoOrizzontale))
    End If
  End Sub

  Private Sub c_sti_allin_ISAllinVertClick(sender As Object, e As EventArgs) Handles c_sti_allin.ISAllinVertClick
    If c_cmd_coda.Numero <= 0 AndAlso c_cad.CadSelNumero() > 0 Then
      c_cmd_coda.Avvia(New CmdSelezioneAllinVert(Me, c_sti_allin.AllineamentoVerticale))
    End If
  End Sub

  ''' <summary>
  ''' Runs only when no command is queued. The Selezione variant is used when something is selected
  ''' and the Seleziona variant otherwise; both receive e.Tipo and e.Indice.
  ''' </summary>
  Private Sub c_cad_sti_PriraLorStileClick(sender As Object, e As MideVan.CtrMiniCadStili.PriraLorStileEventArgs) Handles c_cad_sti.PriraLorStileClick
    If c_cmd_coda.Numero <= 0 Then
      If c_cad.CadSelNumero() > 0 Then
        c_cmd_coda.Avvia(New CmdSelezioneStile(Me, e.Tipo, e.Indice))
      Else
        c_cmd_coda.Avvia(New CmdSelezionaStile(Me, e.Tipo, e.Indice))
      End If
    End If
  End Sub

  Private Sub c_cad_liv_PriraLorLivelloClick(sender As Object, e As MideVan.CtrMiniCadLivelli.PriraLorLivelloEventArgs) Handles c_cad_liv.PriraLorLivelloClick
    If c_cmd_coda.Numero <= 0 Then
      If c_cad.CadSelNumero() > 0 Then
        c_cmd_coda.Avvia(New CmdSelezioneLivello(Me, e.Indice))
      Else
        c_cmd_coda.Avvia(New CmdSelezionaLivello(Me, e.Indice))
      End If
    End If
  End Sub

#End Region

#Region "Vista"

  ''' <summary>
  ''' The box holds a percentage, so typing 150 sets scale 1.5. The error is cleared before parsing
  ''' and set again on failure, so the marker always reflects the latest text. Double.Parse follows
  ''' the current culture's decimal separator.
  ''' </summary>
  Private Sub c_vista_zoom_TextChanged(sender As Object, e As EventArgs) Handles c_vista_zoom.TextChanged
    If m_eventoff Then Exit Sub
    c_errp.SetError(c_vista_zoom, "")
    Try
      c_cad.CadVistaScala(Double.Parse(c_vista_zoom.Text) / 100.0)
    Catch ex As Exception
      c_errp.SetError(c_vista_zoom, ex.Message)
    End Try
  End Sub

  ''' <summary>
  ''' On leaving the box, any error marker is cleared and CtrlAggiornaVista is called, so unparsable
  ''' text does not stay flagged.
  ''' </summary>
  Private Sub c_vista_zoom_Leave(sender As Object, e As EventArgs) Handles c_vista_zoom.Leave
    If m_eventoff Then Exit Sub
    c_errp.SetError(c_vista_zoom, "")
    CtrlAggiornaVista()
  End Sub

  Private Sub c_vista_scala_TextChanged(sender As Object, e As EventArgs) Handles c_vista_scala.TextChanged
    If m_eventoff Then Exit Sub
    c_errp.SetError(c_vista_scala, "")
    Try
      ' Unlike the zoom box, the scale box passes the parsed number as is, with 0.0 for the other
      ' two arguments.
      c_cad.CadImpostaScala(Double.Parse(c_vista_scala.Text), 0.0, 0.0)
    Catch ex As Exception
      c_errp.SetError(c_vista_scala, ex.Message)
    End Try
  End Sub

  Private Sub c_vista_scala_Leave(sender As Object, e As EventArgs) Handles c_vista_scala.Leave
    If m_eventoff Then Exit Sub
    c_errp.SetError(c_vista_scala, "")
    CtrlAggiornaVista()
  End Sub

  Private Sub c_vista_lar_Leave(sender As Object, e As EventArgs) Handles c_vista_lar.Leave
    If m_eventoff Then Exit Sub
    c_errp.SetError(c_vista_lar, "")
    CtrlAggiornaVista()
  End Sub

  Private Sub c_vista_alt_Leave(sender As Object, e As EventArgs) Handles c_vista_alt.Leave
    If m_eventoff Then Exit Sub
    c_errp.SetError(c_vista_alt, "")
    CtrlAggiornaVista()
  End Sub

#End Region

#Region "Trappola"

  ''' <summary>
  ''' The trap is switched on only when a command is queued and the box is checked. With an empty
  ''' queue it is forced off even if the box is checked. CtrlAggiornaTrappola runs in both cases.
  ''' </summary>
  Private Sub c_tra_attiva_CheckedChanged(sender As Object, e As EventArgs) Handles c_tra_attiva.CheckedChanged
    If m_eventoff Then Exit Sub
    If c_cmd_coda.Numero = 0 Or Not c_tra_attiva.Checked Then
      c_cad.CadTrappolaAttiva = False
    Else
      c_cad.CadTrappolaAttiva = c_tra_attiva.Checked
    End If
    CtrlAggiornaTrappola()
  End Sub

  Private Sub c_tra_att_nodi_CheckedChanged(sender As Object, e As EventArgs) Handles c_tra_att_nodi.CheckedChanged
    If m_eventoff Then Exit Sub
    c_cad.CadTrappolaAttivaTipo(MideVan.CadTipoTrappola.Nodo, c_tra_att_nodi.Checked)
  End Sub

  Private Sub c_tra_att_pmed_CheckedChanged(sender As Object, e As EventArgs) Handles c_tra_att_pmed.CheckedChanged
    If m_eventoff Then Exit Sub
    c_cad.CadTrappolaAttivaTipo(MideVan.CadTipoTrappola.MezzoSegmento, c_tra_att_pmed.Checked)
  End Sub

  Private Sub c_tra_att_vici_CheckedChanged(sender As Object, e As EventArgs) Handles c_tra_att_vici.CheckedChanged
    If m_eventoff Then Exit Sub
    c_cad.CadTrappolaAttivaTipo(MideVan.CadTipoTrappola.Vicino, c_tra_att_vici.Checked)
  End Sub

  Private Sub c_tra_att_inte_CheckedChanged(sender As Object, e As EventArgs) Handles c_tra_att_inte.CheckedChanged
    If m_eventoff Then Exit Sub
    c_cad.CadTrappolaAttivaTipo(MideVan.CadTipoTrappola.Intersezione, c_tra_att_inte.Checked)
  End Sub

  Private Sub c_tra_att_perp_CheckedChanged(sender As Object, e As EventArgs) Handles c_tra_att_perp.CheckedChanged
    If m_eventoff Then Exit Sub
    c_cad.CadTrappolaAttivaTipo(MideVan.CadTipoTrappola.Perpendicolare, c_tra_att_perp.Checked)
  End Sub

  ''' <summary>
  ''' One checkbox drives four grid trap types together, so they are always on or off as a group.
  ''' </summary>
  Private Sub c_tra_att_gri_CheckedChanged(sender As Object, e As EventArgs) Handles c_tra_att_gri.CheckedChanged
    If m_eventoff Then Exit Sub
    c_cad.CadTrappolaAttivaTipo(MideVan.CadTipoTrappola.Griglia, c_tra_att_gri.Checked)
    c_cad.CadTrappolaAttivaTipo(MideVan.CadTipoTrappola.GrigliaX, c_tra_att_gri.Checked)
    c_cad.CadTrappolaAttivaTipo(MideVan.CadTipoTrappola.GrigliaY, c_tra_att_gri.Checked)
    c_cad.CadTrappolaAttivaTipo(MideVan.CadTipoTrappola.GrigliaIntersezione, c_tra_att_gri.Checked)
    CtrlAggiornaTrappola()
  End Sub

  Private Sub c_tra_att_orto_CheckedChanged(sender As Object, e As EventArgs) Handles c_tra_att_orto.CheckedChanged
    If m_eventoff Then Exit Sub
    c_cad.CadTrappolaAttivaTipo(MideVan.CadTipoTrappola.Ortogonale, c_tra_att_orto.Checked)
  End Sub

  ''' <summary>
  ''' Sets the CadTrappolaDinamica flag and also toggles both dynamic trap types to the same value.
  ''' </summary>
  Private Sub c_tra_att_din_CheckedChanged(sender As Object, e As EventArgs) Handles c_tra_att_din.CheckedChanged
    If m_eventoff Then Exit Sub
    c_cad.CadTrappolaDinamica = c_tra_att_din.Checked
    c_cad.CadTrappolaAttivaTipo(MideVan.CadTipoTrappola.Dinamica, c_tra_att_din.Checked)
    c_cad.CadTrappolaAttivaTipo(MideVan.CadTipoTrappola.SegmentoDinamica, c_tra_att_din.Checked)
  End Sub

  ''' <summary>
  ''' If parsing fails, the handler exits with the error shown and the origin unchanged. Otherwise
  ''' it builds a new point from the parsed X and the current Y, leaving Y untouched.
  ''' </summary>
  Private Sub c_tra_gri_x0_TextChanged(sender As Object, e As EventArgs) Handles c_tra_gri_x0.TextChanged
    If m_eventoff Then Exit Sub
    c_errp.SetError(c_tra_gri_x0, "")
    Dim x = c_tra_gri_x0.Text
    Dim dx = 0.0
    Try
      dx = Double.Parse(c_tra_gri_x0.Text)
    Catch ex As Exception
      c_errp.SetError(c_tra_gri_x0, ex.Message)
      Exit Sub
    End Try
    c_cad.CadTrappolaGrigliaOrigine = New MideVan.G2dPunto(dx, c_cad.CadTrappolaGrigliaOrigine.y)
  End Sub

  Private Sub c_tra_gri_y0_TextChanged(sender As Object, e As EventArgs) Handles c_tra_gri_y0.TextChanged
    If m_eventoff Then Exit Sub
    c_errp.SetError(c_tra_gri_y0, "")
    Dim y = c_tra_gri_y0.Text
    Dim dy = 0.0
    Try
      dy = Double.Parse(c_tra_gri_y0.Text)
    Catch ex As Exception
      c_errp.SetError(c_tra_gri_y0, ex.Message)
      Exit Sub
    End Try
    c_cad.CadTrappolaGrigliaOrigine = New MideVan.G2dPunto(c_cad.CadTrappolaGrigliaOrigine.x, dy)
  End Sub

  ''' <summary>
  ''' Zero and negative steps are rejected with their own message. For example, "0" or "-2" leaves
  ''' CadTrappolaGrigliaPassoX at its previous value.
  ''' </summary>
  Private Sub c_tra_gri_dx_TextChanged(sender As Object, e As EventArgs) Handles c_tra_gri_dx.TextChanged
    If m_eventoff Then Exit Sub
    c_errp.SetError(c_tra_gri_dx, "")
    Dim x = c_tra_gri_dx.Text
    Dim dx = 0.0
    Try
      dx = Double.Parse(c_tra_gri_dx.Text)
    Catch ex As Exception
      c_errp.SetError(c_tra_gri_dx, ex.Message)
      Exit Sub
    End Try
    If dx <= 0 Then
      c_errp.SetError(c_tra_gri_dx, "Inserire un numero maggiore di zero.")
      Exit Sub
    End If
    c_cad.CadTrappolaGrigliaPassoX = dx
  End Sub

  Private Sub c_tra_gri_dy_TextChanged(sender As Object, e As EventArgs) Handles c_tra_gri_dy.TextChanged
    If m_eventoff Then Exit Sub
    c_errp.SetError(c_tra_gri_dy, "")
    Dim y = c_tra_gri_dy.Text
    Dim dy = 0.0
    Try
      dy = Double.Parse(c_tra_gri_dy.Text)
    Catch ex As Exception
      c_errp.SetError(c_tra_gri_dy, ex.Message)
      Exit Sub
    End Try
    If dy <= 0 Then
      c_errp.SetError(c_tra_gri_dy, "Inserire un numero maggiore di zero.")
      Exit Sub
    End If
    c_cad.CadTrappolaGrigliaPassoY = dy
  End Sub

#End Region

#Region "Bottoni e rotelle"

  ''' <summary>
  ''' These button handlers have no Handles clause, so they run only if attached to an event
  ''' elsewhere.
  ''' </summary>
  Private Sub c_cmd_annt_Click(sender As Object, e As EventArgs)
    If m_eventoff Then Exit Sub
    c_cmd_coda.AnnullaTutto(True)
  End Sub

  Private Sub c_cmd_ann_Click(sender As Object, e As EventArgs)
    If m_eventoff Then Exit Sub
    c_cmd_coda.Annulla(True)
  End Sub

  Private Sub c_cmd_annp_Click(sender As Object, e As EventArgs)
    If m_eventoff Then Exit Sub
    c_cmd_coda.AnnullaUltimoPasso()
  End Sub

  Private Sub c_cmd_ch_Click(sender As Object, e As EventArgs)
    If m_eventoff Then Exit Sub
  End Sub

#End Region

#Region "Testo"

  Private Sub c_inptast_ISCmdTestoCambiato(sender As Object, e As MideVan.CtrTestoComandi.ISCtrComandiEventArgs) Handles c_inptast.ISCmdTestoCambiato
    If m_eventoff Then Exit Sub
    c_cmd_coda.DatiCmdTestoCambiato(sender, e)
  End Sub

  ''' <summary>
  ''' Non-empty text is forwarded only while a command is queued. Pressing Enter on empty text
  ''' closes the current command with Chiudi, but only when the mouse mode is nessuno. In any other
  ''' mouse mode an empty Enter does nothing.
  ''' </summary>
  Private Sub c_inptast_ISCmdTestoInvio(sender As Object, e As MideVan.CtrTestoComandi.ISCtrComandiEventArgs) Handles c_inptast.ISCmdTestoInvio
    If m_eventoff Then Exit Sub
    If c_inptast.CmdTesto.Length > 0 Then
      If c_cmd_coda.Numero > 0 Then
        c_cmd_coda.DatiCmdTestoInvio(sender, e)
      End If
    Else
      If c_cad.CadModoMouse = CtrMiniCad.ModoMouse.nessuno Then
        If c_cmd_coda.Numero > 0 Then
          c_cmd_coda.Chiudi()
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' When a mouse mode is active, Escape resets it to nessuno and unchecks the two zoom tool
  ''' buttons. m_eventoff is raised around that step so their CheckedChanged handlers stay silent.
  ''' With no mouse mode, Escape goes to the running command or, if none is queued, clears the
  ''' selection.
  ''' </summary>
  Private Sub c_inptast_ISCmdTestoEscape(sender As Object, e As MideVan.CtrTestoComandi.ISCtrComandiEventArgs) Handles c_inptast.ISCmdTestoEscape
    If m_eventoff Then Exit Sub
    If c_cad.CadModoMouse = CtrMiniCad.ModoMouse.nessuno Then
      If c_cmd_coda.Numero > 0 Then
        c_cmd_coda.DatiCmdTestoEscape(sender, e)
      Else
        c_cad.CadSelNessuno()
      End If
    Else
      c_cad.CadModoMouse = CtrMiniCad.ModoMouse.nessuno
      m_eventoff = True
      c_tool_zdt.Checked = False
      c_tool_zdz.Checked = False
      m_eventoff = False
    End If
  End Sub

#End Region

#Region "Mouse"

  ''' <summary>
  ''' With no command queued, a click first tries to lock nodes at the point. If any node is locked,
  ''' a node move starts from the returned point pn. Otherwise the handler tries to select one item
  ''' within a tolerance of 4 form units converted to a real length. When that selects nothing
  ''' (returns 0), a rectangle selection starts and this same click is forwarded to it as its first
  ''' input.
  ''' </summary>
  Private Sub c_cad_PriraLorMouseClick(sender As Object, e As MideVan.CtrMiniCad.PriraLorMouseEventArgs) Handles c_cad.PriraLorMouseClick
    If m_eventoff Then Exit Sub
    If c_cmd_coda.Numero > 0 Then
      c_cmd_coda.DatiCadMouseClick(sender, e)
    Else
      Dim pn = c_cad.CadNodiBlocca(e.PuntoReale)
      If c_cad.CadNodiBloccati > 0 Then
        c_cmd_coda.Avvia(New CmdNodiSposta(Me, pn.x, pn.y))
      Else
        If c_cad.CadSelCreaUno(e.PuntoReale.x, e.PuntoReale.y, c_cad.CadLunghezzaRealeDaForm(4), MetodoCadSelezione()) = 0 Then
          c_cmd_coda.Avvia(New CmdSelezionaRettangolo(Me))
          c_cmd_coda.DatiCadMouseClick(sender, e)
        Else
          CtrlAggiornaSelezione()
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' Every move is forwarded to the queue before the status bar is refreshed. Pixel coordinates are
  ''' shown raw; the other three use N2, so 12.3456 shows as 12.35 with culture-specific separators.
  ''' </summary>
  Private Sub c_cad_PriraLorMouseMove(sender As Object, e As MideVan.CtrMiniCad.PriraLorMouseEventArgs) Handles c_cad.PriraLorMouseMove
    If m_eventoff Then Exit Sub
    c_cmd_coda.DatiCadMouseMove(sender, e)
    c_status_pan_dispix.Text = e.TrappolaPuntoMouse.X.ToString() & ";" & e.TrappolaPuntoMouse.Y.ToString()
    c_status_pan_dismm.Text = String.Format("{0:N2}", e.TrappolaPuntoDisegnatore.x) & ";" & String.Format("{0:N2}", e.TrappolaPuntoDisegnatore.y)
    c_status_pan_foglio.Text = String.Format("{0:N2}", e.TrappolaPuntoFoglio.x) & ";" & String.Format("{0:N2}", e.TrappolaPuntoFoglio.y)
    c_status_pan_reale.Text = String.Format("{0:N2}", e.TrappolaPuntoReale.x) & ";" & String.Format("{0:N2}", e.TrappolaPuntoReale.y)
  End Sub

  Private Sub c_cad_PriraLorMouseVista(sender As Object, e As System.EventArgs) Handles c_cad.PriraLorMouseVista
    If m_eventoff Then Exit Sub
    CtrlAggiornaVista()
  End Sub

#End Region

#Region "Tastiera"

  ''' <summary>
  ''' Keys typed over the drawing are redirected to the command text box. Focus moves to c_inptast,
  ''' the original key is marked handled, and the character is re-sent with SendKeys. Characters
  ''' that SendKeys treats as special are wrapped in braces, so "+" is sent as "{+}" and arrives as
  ''' a literal plus.
  ''' </summary>
  Private Sub c_cad_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles c_cad.KeyPress
    c_inptast.Focus()
    e.Handled = True
    Dim tasto As String = e.KeyChar
    If "+^%~(){}[]".IndexOf(e.KeyChar) >= 0 Then tasto = "{" & tasto & "}"
    SendKeys.Send(tasto)
  End Sub

#End Region

End Class
