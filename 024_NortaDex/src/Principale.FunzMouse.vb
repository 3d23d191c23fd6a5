' Turns mouse events from the m_minicad control into steps of the interactive function held in
' f_funatt, and sets up that control's trapping and drawing scale. FunzMouseClick moves a function
' forward. It appends points to f_pun, counts steps in f_indat, updates the prompt in sb_pan1 and
' calls FunzChiudi once enough input is collected. FunzMouseMove reads the same f_pun and f_indat
' to draw previews, or to edit coordinate arrays live while a point is being moved.
' CadSpegniTrappola and CadImpostaTrappola keep the sgnaps controls and the control's trapping
' settings consistent with each other.
Imports System.Math
Imports System.Drawing.Drawing2D
Imports MideVan
Imports MideVan.Cad
Imports MideVan03.FunzioniBanali

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    '***************************************
    '* Sezione CAD
    '***************************************

    Private Sub FunzMouseClick(ByVal e As CtrMiniCad.PriraLorMouseEventArgs)
        ' Every click stores the trapped point as the key point before any branch runs.
        ' CadImpostaTrappola resets it to G2dPunto.Zero.
        m_minicad.CadTrappolaPuntoChiave = e.TrappolaPuntoReale
        Dim n As Integer
        ' When no function is active, a click either locks a node or selects a single object.
        If (f_funatt = NumeroFunzione.Nessuna) Then
            Dim pun As G2dPunto = m_minicad.CadNodiBlocca(e.PuntoReale) 'blocca il punto gestendo gli snap
            ' The coordinates are kept in f_d0 and f_d1 only when at least one node was locked.
            ' Otherwise the click falls through to selection.
            n = m_minicad.CadNodiBloccati
            If (n > 0) Then
                f_d0 = pun.x
                f_d1 = pun.y
            Else
                ' The search radius is 10 form units converted to a real length, so the pick
                ' tolerance stays the same on screen at any zoom. If nothing is found, the current
                ' selection is cleared.
                n = m_minicad.CadSelCreaUno(e.PuntoReale.x, e.PuntoReale.y, m_minicad.CadLunghezzaRealeDaForm(10), MCSelezione.UnoSolo)
                If n = 0 Then m_minicad.CadSelNessuno()
            End If
        Else
            Select Case f_funatt
                Case NumeroFunzione.Nessuna
                Case NumeroFunzione.DisegnaStratoPolilinea
                    Dim pu0 As G2dPunto = New G2dPunto(e.TrappolaPuntoReale.x, e.TrappolaPuntoReale.y)
                    If f_pun.Numero >= 1 Then
                        ' Clicking within 0.1 of the first point in both x and y closes the
                        ' polyline without adding the click. For example, with the first point at
                        ' (2, 3), a click at (2.05, 2.96) differs by 0.05 and 0.04, so FunzChiudi
                        ' runs. The check needs at least one stored point.
                        If ((Abs(e.TrappolaPuntoReale.x - f_pun.Punto(0).x) < 0.1) And (Abs(e.TrappolaPuntoReale.y - f_pun.Punto(0).y) < 0.1)) Then
                            FunzChiudi()
                            Exit Sub
                        End If
                    End If
                    f_pun.Aggiungi(pu0)
                    f_indat += 1
                    ' f_indat has already been incremented, so after the first point the prompt
                    ' asks for point 2.
                    sb_pan1.Text = String.Format("Inserire coordinate del punto {0}:", f_indat + 1)

                Case NumeroFunzione.AggiungiPuntoForbice
                    ' A single trapped point is enough here: it is added and the function closes
                    ' on the same click.
                    f_pun.Aggiungi(e.TrappolaPuntoReale)
                    FunzChiudi()
                Case NumeroFunzione.DisegnaSegmentoTangente
                    f_pun.Aggiungi(e.TrappolaPuntoReale)
                    f_indat += 1
                    sb_pan1.Text = String.Format("Inserire coordinate del punto {0}:", f_indat + 1)

                Case NumeroFunzione.DisegnaRaggio
                    ' Uses the untrapped point. Restarting the same function right after closing
                    ' lets the user keep placing rays with successive clicks.
                    f_pun.Aggiungi(e.PuntoReale)
                    FunzChiudi()
                    FunzAvvia(NumeroFunzione.DisegnaRaggio)
                Case NumeroFunzione.DisegnaCarico
                    ' For load type 0, one click completes the load. Type 1 needs a start click
                    ' and an end click.
                    If gp_tipcar(gp_carsel) = 0 Then
                        f_pun.Aggiungi(e.TrappolaPuntoReale)
                        ' When TrovaySuperiore returns positive infinity for this x, the x is
                        ' adjusted by Correggix and the clicked y is kept. Otherwise the clicked x
                        ' is kept and y is replaced by the returned value.
                        If (TrovaySuperiore(e.TrappolaPuntoReale.x) = Double.PositiveInfinity) Then
                            ' This overwrites index 0, which is the point just added only if f_pun
                            ' was empty when the function started.
                            f_pun.Punto(0) = New G2dPunto(Correggix(e.TrappolaPuntoReale.x, e.TrappolaPuntoReale.y), e.TrappolaPuntoReale.y)
                        Else
                            f_pun.Punto(0) = New G2dPunto(e.TrappolaPuntoReale.x, TrovaySuperiore(e.TrappolaPuntoReale.x))
                        End If
                        FunzChiudi()
                    ElseIf gp_tipcar(gp_carsel) = 1 Then
                        Select Case f_indat
                            Case 0
                                f_pun.Aggiungi(e.TrappolaPuntoReale)
                                If (TrovaySuperiore(e.TrappolaPuntoReale.x) = Double.PositiveInfinity) Then
                                    f_pun.Punto(0) = New G2dPunto(Correggix(e.TrappolaPuntoReale.x, e.TrappolaPuntoReale.y), e.TrappolaPuntoReale.y)
                                Else
                                    f_pun.Punto(0) = New G2dPunto(e.TrappolaPuntoReale.x, TrovaySuperiore(e.TrappolaPuntoReale.x))
                                End If
                                f_indat += 1
                                sb_pan1.Text = "Selezionare il punto finale:"
                            Case 1
                                f_pun.Aggiungi(e.TrappolaPuntoReale)
                                If (TrovaySuperiore(e.TrappolaPuntoReale.x) = Double.PositiveInfinity) Then
                                    ' This overwrites index 1, the end point, using the same rule
                                    ' as the start point.
                                    f_pun.Punto(1) = New G2dPunto(Correggix(e.TrappolaPuntoReale.x, e.TrappolaPuntoReale.y), e.TrappolaPuntoReale.y)
                                Else
                                    f_pun.Punto(1) = New G2dPunto(e.TrappolaPuntoReale.x, TrovaySuperiore(e.TrappolaPuntoReale.x))
                                End If
                                FunzChiudi()
                        End Select
                    End If

                Case NumeroFunzione.CancellaCarico
                    ' CadRicercaInfo searches near the mouse pixel position and fills f_s0 and
                    ' f_s1. The descriptive text in f_s1 is then parsed for key=value pairs.
                    m_minicad.CadRicercaInfo(e.PuntoMouse.X, e.PuntoMouse.Y, 10, f_s0, f_s1)
                    ' The order of the AndAlso chain matters because f_s0 is reused. "tipo" is
                    ' extracted and compared first, and only then is "indice" extracted into the
                    ' same variable. If any step fails, the warning is shown and the function
                    ' stays active.
                    If (EstraiStringaDaTesto(f_s1, "tipo", f_s0, "=") AndAlso f_s0 = "carico" AndAlso EstraiStringaDaTesto(f_s1, "indice", f_s0, "=")) Then
                        ' Integer.Parse throws if the "indice" value is not an integer.
                        f_i0 = Integer.Parse(f_s0)
                        FunzChiudi()
                    Else
                        MessageBox.Show("Cliccare un carico", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If

                Case NumeroFunzione.DisegnaFaldaPolilinea
                    Dim pu0 As G2dPunto = New G2dPunto(e.TrappolaPuntoReale.x, e.TrappolaPuntoReale.y)
                    If f_pun.Numero >= 1 Then
                        ' Uses the same 0.1 closing rule as the layer polyline.
                        If ((Abs(e.TrappolaPuntoReale.x - f_pun.Punto(0).x) < 0.1) And (Abs(e.TrappolaPuntoReale.y - f_pun.Punto(0).y) < 0.1)) Then
                            FunzChiudi()
                            Exit Sub
                        End If
                    End If
                    f_pun.Aggiungi(pu0)
                    f_indat += 1
                    sb_pan1.Text = String.Format("Inserire coordinate del punto {0}:", f_indat + 1)

                Case NumeroFunzione.ZoomFinestra
                    Select Case f_indat
                        Case 0
                            ' Both window corners use the untrapped point.
                            f_pun.Aggiungi(e.PuntoReale)
                            f_indat += 1
                            sb_pan1.Text = "Inserire coordinate del secondo punto:"
                        Case 1
                            f_pun.Aggiungi(e.PuntoReale)
                            FunzChiudi()
                    End Select

                Case NumeroFunzione.MisuraDistanza
                    Select Case f_indat
                        Case 0
                            ' With gp_snap set, the point is read from gp_xistra and gp_yistra at
                            ' gp_indTrovP and gp_indTrovS. Those indices are left as they were
                            ' after the last mouse move, which calls Trappola before redrawing.
                            If gp_snap Then
                                f_pun.Aggiungi(gp_xistra(gp_indTrovP, gp_indTrovS), gp_yistra(gp_indTrovP, gp_indTrovS))
                            ElseIf (Not gp_snap) Then
                                f_pun.Aggiungi(e.TrappolaPuntoReale)
                            End If
                            f_indat += 1
                            sb_pan1.Text = "Selezionare il secondo punto:"
                        Case 1
                            If gp_snap Then
                                f_pun.Aggiungi(gp_xistra(gp_indTrovP, gp_indTrovS), gp_yistra(gp_indTrovP, gp_indTrovS))
                            ElseIf (Not gp_snap) Then
                                f_pun.Aggiungi(e.TrappolaPuntoReale)
                            End If
                            FunzChiudi()
                    End Select

                Case NumeroFunzione.CancellaIntervento
                    m_minicad.CadRicercaInfo(e.PuntoMouse.X, e.PuntoMouse.Y, 10, f_s0, f_s1)
                    ' Each branch re-extracts "tipo" from f_s1 and tests one intervention kind.
                    ' When one matches, f_s0 is left holding the "indice" text that is parsed
                    ' below.
                    If (EstraiStringaDaTesto(f_s1, "tipo", f_s0, "=") AndAlso f_s0 = "tirante" AndAlso EstraiStringaDaTesto(f_s1, "indice", f_s0, "=")) Then
                        gp_interv = InsIntervento.tirante
                    ElseIf (EstraiStringaDaTesto(f_s1, "tipo", f_s0, "=") AndAlso f_s0 = "terrarinf" AndAlso EstraiStringaDaTesto(f_s1, "indice", f_s0, "=")) Then
                        gp_interv = InsIntervento.terrarinf
                    ElseIf (EstraiStringaDaTesto(f_s1, "tipo", f_s0, "=") AndAlso f_s0 = "muro" AndAlso EstraiStringaDaTesto(f_s1, "indice", f_s0, "=")) Then
                        gp_interv = InsIntervento.muro
                    ElseIf (EstraiStringaDaTesto(f_s1, "tipo", f_s0, "=") AndAlso f_s0 = "gradonatura" AndAlso EstraiStringaDaTesto(f_s1, "indice", f_s0, "=")) Then
                        gp_interv = InsIntervento.gradonatura
                    ElseIf (EstraiStringaDaTesto(f_s1, "tipo", f_s0, "=") AndAlso f_s0 = "palificata" AndAlso EstraiStringaDaTesto(f_s1, "indice", f_s0, "=")) Then
                        gp_interv = InsIntervento.palificata
                    Else
                        MessageBox.Show("Cliccare un intervento", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        ' Leaving here keeps the function active so the user can click again.
                        Exit Sub
                    End If
                    f_i0 = Integer.Parse(f_s0)
                    FunzChiudi()

                Case NumeroFunzione.SpostaPunto
                    Select Case f_indat
                        Case 0
                            ' Layer points are searched first. Intervention points are searched
                            ' only when no layer point lies under the click.
                            TrovaPuntoStrati(e.TrappolaPuntoReale, f_ipunistr, 200, False, 0.001)
                            If f_ipunistr.Numero <= 0 Then
                                TrovaPuntoInterventi(e.TrappolaPuntoReale, f_ipuninte, 0.001)
                                If f_ipuninte.Numero <= 0 Then
                                    MessageBox.Show("Cliccare un punto", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    Exit Sub
                                Else
                                    ' Once an intervention point is picked, the listed
                                    ' intervention levels are made non-trappable. This means
                                    ' trapping during the drag ignores them.
                                    m_minicad.CadLivelli.set_StatoIntrappolabile("Muri", False)
                                    m_minicad.CadLivelli.set_StatoIntrappolabile("Paratie", False)
                                    m_minicad.CadLivelli.set_StatoIntrappolabile("Tiranti", False)
                                    m_minicad.CadLivelli.set_StatoIntrappolabile("Terre", False)
                                    m_minicad.CadLivelli.set_StatoIntrappolabile("Gradoni", False)
                                End If
                            Else
                                ' Once a layer point is picked, the "Strati" level is made
                                ' non-trappable for the rest of the move.
                                m_minicad.CadLivelli.set_StatoIntrappolabile("Strati", False)
                            End If
                            f_pun.Aggiungi(e.TrappolaPuntoReale)
                            f_indat += 1
                            sb_pan1.Text = "Inserire coordinate del secondo punto:"
                        Case 1
                            ' The end point is added after Punto(0) has been rewritten on every
                            ' mouse move, so f_pun then holds the last dragged position and the
                            ' final click.
                            f_pun.Aggiungi(e.TrappolaPuntoReale)
                            FunzChiudi()
                    End Select

                Case NumeroFunzione.EliminaPunto
                    Select Case f_indat
                        Case 0
                            ' Only layer points can be deleted. The click is recorded as the
                            ' untrapped point, and the function closes on the same click.
                            TrovaPuntoStrati(e.TrappolaPuntoReale, f_ipunistr, 1, True, 0.001)
                            If f_ipunistr.Numero <= 0 Then
                                MessageBox.Show("Cliccare un punto", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Exit Sub
                            Else
                                f_pun.Aggiungi(e.PuntoReale)
                                f_indat += 1
                                FunzChiudi()
                            End If
                    End Select

                Case NumeroFunzione.EliminaStrati
                    Select Case f_indat
                        Case 0
                            ' f_i0 stays at -1 when no layer contains the click. The first layer
                            ' index j, in order from 0, that contains the point wins.
                            f_i0 = -1
                            For j As Integer = 0 To gp_numstra - 1
                                If PuntoEntroStrato(e.TrappolaPuntoReale, j, 0.001) Then
                                    f_i0 = j
                                    f_indat += 1
                                    Exit For
                                End If
                            Next
                            If f_i0 < 0 Then
                                MessageBox.Show("Cliccare un punto entro uno strato", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                            ' FunzChiudi runs whether or not a layer was found, after the warning
                            ' when none was.
                            FunzChiudi()
                    End Select

                Case NumeroFunzione.CancellaRinterro
                    m_minicad.CadRicercaInfo(e.PuntoMouse.X, e.PuntoMouse.Y, 10, f_s0, f_s1)
                    ' Only the Else branch acts. On a match, f_s0 already holds the "indice" text
                    ' parsed below.
                    If (EstraiStringaDaTesto(f_s1, "tipo", f_s0, "=") AndAlso f_s0 = "rinterro" AndAlso EstraiStringaDaTesto(f_s1, "indice", f_s0, "=")) Then
                    Else
                        MessageBox.Show("Cliccare un rinterro", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    f_i0 = Integer.Parse(f_s0)
                    FunzChiudi()

                Case NumeroFunzione.DisegnaSuperficieGener
                    ' No closing test here: points are simply appended and the prompt number
                    ' advances.
                    f_pun.Aggiungi(e.TrappolaPuntoReale)
                    f_indat += 1
                    sb_pan1.Text = String.Format("Inserire coordinate del punto {0}:", f_indat + 1)

            End Select
        End If
    End Sub

    Private Sub FunzMouseMove(ByVal e As CtrMiniCad.PriraLorMouseEventArgs)
        If (f_funatt = NumeroFunzione.Nessuna) Then
            Exit Sub
        End If
        Select Case f_funatt
            ' Each move redraws the control, then overlays dashed, arrow-headed lines through the
            ' collected points and from the last point to the cursor.
            Case NumeroFunzione.DisegnaStratoPolilinea,
                NumeroFunzione.DisegnaSegmentoTangente,
                NumeroFunzione.DisegnaFaldaPolilinea,
                NumeroFunzione.DisegnaSuperficieGener
                m_minicad.CadFormRidisegna()
                ' The f_indat > 0 test relies on f_indat counting the added points, so
                ' f_pun.Numero - 1 is a valid index.
                If f_indat > 0 Then
                    Dim penmirino As Pen = New Pen(Color.Black, 2) With {.DashStyle = DashStyle.Dash}
                    penmirino.SetLineCap(LineCap.Flat, LineCap.ArrowAnchor, DashCap.Flat)
                    For k As Integer = 0 To f_pun.Numero - 2
                        m_minicad.CadFormLinea(m_minicad.CadPuntoFormDaReale(f_pun.Punto(k).x, f_pun.Punto(k).y), m_minicad.CadPuntoFormDaReale(f_pun.Punto(k + 1).x, f_pun.Punto(k + 1).y), penmirino)
                    Next
                    m_minicad.CadFormLinea(m_minicad.CadPuntoFormDaReale(f_pun.Punto(f_pun.Numero - 1).x, f_pun.Punto(f_pun.Numero - 1).y), e.PuntoMouse, penmirino)
                    ' The pen is created and disposed on every move.
                    penmirino.Dispose()
                End If
            Case NumeroFunzione.DisegnaCarico
                m_minicad.CadFormRidisegna()
                If f_indat > 0 Then
                    ' The type 1 preview projects the cursor the same way the click handler does.
                    ' It then asks TrovaPuntiSuperiori for intermediate points between the start
                    ' and the cursor.
                    If gp_tipcar(gp_carsel) = 1 Then
                        Dim pu0 As G2dPunto
                        If (TrovaySuperiore(e.TrappolaPuntoReale.x) = Double.PositiveInfinity) Then
                            pu0 = New G2dPunto(Correggix(e.TrappolaPuntoReale.x, e.TrappolaPuntoReale.y), e.TrappolaPuntoReale.y)
                        Else
                            pu0 = New G2dPunto(e.TrappolaPuntoReale.x, TrovaySuperiore(e.TrappolaPuntoReale.x))
                        End If
                        Dim pupoli As G2dInsPunti = TrovaPuntiSuperiori(f_pun.Punto(0).x, f_pun.Punto(0).y, pu0.x, pu0.y)
                        ' Drawing is suspended while the "Temporaneo" level is emptied and
                        ' refilled, and resumed afterwards. Each move therefore replaces the
                        ' previous preview instead of adding to it.
                        m_minicad.CadSospendiDisegno = True
                        m_minicad.CadLivelli.Attiva("Temporaneo")
                        m_minicad.CadSvuotaLivelloAttivo()
                        ' With n intermediate points, n + 1 pieces are drawn with indices 0 to n.
                        ' For example, 2 points give start→p0, p0→p1 and p1→cursor with indices 0,
                        ' 1 and 2.
                        If pupoli.Numero > 0 Then
                            DisegnaCarico(m_minicad, gp_carsel, f_pun.Punto(0), pupoli.Punto(0), 0)
                            For j As Integer = 0 To pupoli.Numero - 2
                                DisegnaCarico(m_minicad, gp_carsel, pupoli.Punto(j), pupoli.Punto(j + 1), j + 1)
                            Next
                            DisegnaCarico(m_minicad, gp_carsel, pupoli.Punto(pupoli.Numero - 1), pu0, pupoli.Numero)
                        Else
                            DisegnaCarico(m_minicad, gp_carsel, f_pun.Punto(0), pu0, 0)
                        End If
                        m_minicad.CadSospendiDisegno = False

                    Else
                        ' For other load types, a zero-length piece is drawn at the stored start
                        ' point.
                        DisegnaCarico(m_minicad, gp_carsel, f_pun.Punto(0), f_pun.Punto(0), 0)
                    End If
                End If

            Case NumeroFunzione.ZoomFinestra
                m_minicad.CadFormRidisegna()
                If f_indat > 0 Then
                    Dim penmirino As Pen = New Pen(Color.Black, 2) With {.DashStyle = DashStyle.Dash}
                    penmirino.SetLineCap(LineCap.Flat, LineCap.ArrowAnchor, DashCap.Flat)
                    ' The rectangle runs from the first corner, converted to form coordinates, to
                    ' the raw cursor position.
                    m_minicad.CadFormRettangolo(m_minicad.CadPuntoFormDaReale(f_pun.Punto(0).x, f_pun.Punto(0).y), e.PuntoMouse, penmirino)
                    penmirino.Dispose()
                End If

            Case NumeroFunzione.MisuraDistanza
                ' Trappola runs before the redraw, so the snap indices used by the next click
                ' match the current cursor.
                Trappola()
                m_minicad.CadFormRidisegna()
                If f_indat > 0 Then
                    Dim penmirino As Pen = New Pen(Color.Black, 2) With {.DashStyle = DashStyle.Dash}
                    penmirino.SetLineCap(LineCap.Flat, LineCap.ArrowAnchor, DashCap.Flat)
                    m_minicad.CadFormLinea(m_minicad.CadPuntoFormDaReale(f_pun.Punto(0).x, f_pun.Punto(0).y), e.PuntoMouse, penmirino)
                    penmirino.Dispose()
                End If

            Case NumeroFunzione.SpostaPunto
                If f_indat > 0 Then
                    ' During a move, Punto(0) follows the trapped cursor, and the shared
                    ' coordinate arrays are rewritten straight away so the full redraw shows the
                    ' new geometry.
                    f_pun.Punto(0) = e.TrappolaPuntoReale
                    ' The tooltip shows the untrapped coordinates times 100 with no decimals. For
                    ' example, x = 1.234 is shown as 123.
                    Dim messaggio As String = String.Format("x = {0:N0}, y = {1:N0}", e.PuntoReale.x * 100, e.PuntoReale.y * 100)
                    ttp_puntatore.SetToolTip(m_minicad, messaggio)
                    If f_ipunistr.Numero > 0 Then
                        ' Every layer hit is updated, so a vertex shared by several layers moves
                        ' in all of them together.
                        For j As Integer = 0 To f_ipunistr.Numero - 1
                            gp_xistra(f_ipunistr(j).Ele1, f_ipunistr(j).Ele2) = f_pun.Punto(0).x
                            gp_yistra(f_ipunistr(j).Ele1, f_ipunistr(j).Ele2) = f_pun.Punto(0).y
                        Next
                    ElseIf f_ipuninte.Numero > 0 Then
                        ' Only the first intervention hit is moved. Ele1 selects the array set (0
                        ' walls-array gp_xmur/gp_ymur, then gp_xgra, gp_xtir, gp_xter, gp_xpal),
                        ' and Ele2 is the index within it.
                        Select Case f_ipuninte(0).Ele1
                            Case 0
                                gp_xmur(f_ipuninte(0).Ele2) = f_pun.Punto(0).x
                                gp_ymur(f_ipuninte(0).Ele2) = f_pun.Punto(0).y
                            Case 1
                                gp_xgra(f_ipuninte(0).Ele2) = f_pun.Punto(0).x
                                gp_ygra(f_ipuninte(0).Ele2) = f_pun.Punto(0).y
                            Case 2
                                gp_xtir(f_ipuninte(0).Ele2) = f_pun.Punto(0).x
                                gp_ytir(f_ipuninte(0).Ele2) = f_pun.Punto(0).y
                            Case 3
                                gp_xter(f_ipuninte(0).Ele2) = f_pun.Punto(0).x
                                gp_yter(f_ipuninte(0).Ele2) = f_pun.Punto(0).y
                            Case 4
                                gp_xpal(f_ipuninte(0).Ele2) = f_pun.Punto(0).x
                                gp_ypal(f_ipuninte(0).Ele2) = f_pun.Punto(0).y
                        End Select
                    End If
                    CadDisegnaTutto(False)
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Switches off trapping and node locking and unchecks the sgnaps options. sgnaps itself stays
    ''' enabled so trapping can be turned on again.
    ''' </summary>
    Private Sub CadSpegniTrappola()
        m_minicad.CadTrappolaAttiva = False
        m_minicad.CadNodiAttivi = False
        sgnaps.Checked = False
        sgnaps_griglia.Checked = False
        sgnaps_griglia.Enabled = False
        sgnaps_x0.Enabled = False
        sgnaps_y0.Enabled = False
        sgnaps_px.Enabled = False
        sgnaps_py.Enabled = False
        sgnaps_orto.Enabled = False
        sgnaps_inte.Enabled = False
        sgnaps_elenodi.Enabled = False
    End Sub

    ''' <summary>
    ''' Child options are enabled only while sgnaps is checked. The grid fields also need
    ''' sgnaps_griglia to be checked.
    ''' </summary>
    Private Sub CadImpostaTrappola()
        sgnaps_griglia.Enabled = sgnaps.Checked
        sgnaps_x0.Enabled = sgnaps.Checked AndAlso sgnaps_griglia.Checked
        sgnaps_y0.Enabled = sgnaps.Checked AndAlso sgnaps_griglia.Checked
        sgnaps_px.Enabled = sgnaps.Checked AndAlso sgnaps_griglia.Checked
        sgnaps_py.Enabled = sgnaps.Checked AndAlso sgnaps_griglia.Checked
        sgnaps_orto.Enabled = sgnaps.Checked
        sgnaps_inte.Enabled = sgnaps.Checked
        sgnaps_elenodi.Enabled = sgnaps.Checked
        m_minicad.CadTrappolaPuntoChiave = G2dPunto.Zero
        Dim trap_nodi As Boolean = sgnaps.Checked
        Dim trap_grig As Boolean = sgnaps_griglia.Checked
        Dim trap_orto As Boolean = sgnaps_orto.Checked
        Dim trap_inte As Boolean = sgnaps_inte.Checked
        Dim trap_elen As Boolean = sgnaps_elenodi.Checked
        Dim grid_x0 As Double = 0
        ' On a failed parse, TryParse leaves 0, so the fallback reads the control's current origin
        ' or step instead. For example, a step text of "abc" keeps the existing
        ' CadTrappolaGrigliaPassoX. The parse uses the current culture.
        If Not Double.TryParse(sgnaps_x0.Text, grid_x0) Then
            grid_x0 = m_minicad.CadTrappolaGrigliaOrigine.x
        End If
        Dim grid_y0 As Double = 0
        If Not Double.TryParse(sgnaps_y0.Text, grid_y0) Then
            grid_y0 = m_minicad.CadTrappolaGrigliaOrigine.y
        End If
        Dim grid_px As Double = 100
        If Not Double.TryParse(sgnaps_px.Text, grid_px) Then
            grid_px = m_minicad.CadTrappolaGrigliaPassoX
        End If
        Dim grid_py As Double = 100
        If Not Double.TryParse(sgnaps_py.Text, grid_py) Then
            grid_py = m_minicad.CadTrappolaGrigliaPassoY
        End If
        ' Both trapping as a whole and node locking follow sgnaps. Node trapping follows
        ' sgnaps_elenodi.
        m_minicad.CadTrappolaAttiva = trap_nodi
        m_minicad.CadTrappolaAttivaTipo(CadTipoTrappola.PuntoNodo, trap_elen)
        m_minicad.CadTrappolaAttivaTipo(CadTipoTrappola.PuntoGriglia, trap_grig)
        ' The single sgnaps_inte option drives three trap types together: intersection, tangent
        ' and normal.
        m_minicad.CadTrappolaAttivaTipo(CadTipoTrappola.PuntoInt2Segm, trap_inte)
        m_minicad.CadTrappolaAttivaTipo(CadTipoTrappola.VerticalOrizzontale, trap_orto)
        m_minicad.CadTrappolaAttivaTipo(CadTipoTrappola.Tangente, trap_inte)
        m_minicad.CadTrappolaAttivaTipo(CadTipoTrappola.Normale, trap_inte)
        m_minicad.CadTrappolaGrigliaOrigine = New G2dPunto(grid_x0, grid_y0)
        m_minicad.CadTrappolaGrigliaPassoX = grid_px
        m_minicad.CadTrappolaGrigliaPassoY = grid_py
        m_minicad.CadNodiAttivi = trap_nodi
    End Sub

    ''' <summary>
    ''' The scale is computed from the form's client size and a temporary Graphics, which is
    ''' disposed before the scale is passed to the control with a 0, 0 offset.
    ''' </summary>
    Private Sub CadImpostaScala()
        Dim dimens As Size = Me.ClientSize
        Dim gr As Graphics = Me.CreateGraphics()
        Dim scala As Double = ScalaDisegnoStrati(dimens, gr)
        gr.Dispose()
        m_minicad.CadImpostaScala(scala, 0, 0)
    End Sub

End Class
